Partial Class Form1
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents mnuCharge As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRefund As System.Windows.Forms.MenuItem
    Friend WithEvents mnuErrorInvoice As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPrnSet As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSetSys As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.mnuCharge = New System.Windows.Forms.MenuItem("收费开票(&S)")
        Me.mnuRefund = New System.Windows.Forms.MenuItem("退款(&T)")
        Me.mnuErrorInvoice = New System.Windows.Forms.MenuItem("出错发票打印(&E)")
        Me.mnuPrnSet = New System.Windows.Forms.MenuItem("打印设置(&P)")
        Me.mnuSetSys = New System.Windows.Forms.MenuItem("系统运行参数设置(&Y)")
        Me.mnuExit = New System.Windows.Forms.MenuItem("退出(&X)")
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuCharge, Me.mnuRefund, Me.mnuErrorInvoice, Me.mnuPrnSet, Me.mnuSetSys, Me.mnuExit})
        '
        'Form1
        '
        Me.ClientSize = New System.Drawing.Size(800, 500)
        Me.Menu = Me.MainMenu1
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "门诊收费"
    End Sub

End Class
