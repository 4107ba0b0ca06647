Partial Class frmPrnSet
    Inherits System.Windows.Forms.Form

    '窗体重写 dispose 以清理组件列表。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lstRpts As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chkSB As System.Windows.Forms.CheckBox
    Friend WithEvents label3 As System.Windows.Forms.Label
    Friend WithEvents tbLeft As System.Windows.Forms.TrackBar
    Friend WithEvents labLeft As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tbTop As System.Windows.Forms.TrackBar
    Friend WithEvents labTop As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lstRpts = New System.Windows.Forms.ListBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkSB = New System.Windows.Forms.CheckBox
        Me.tbLeft = New System.Windows.Forms.TrackBar
        Me.label3 = New System.Windows.Forms.Label
        Me.labTop = New System.Windows.Forms.Label
        Me.labLeft = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.tbTop = New System.Windows.Forms.TrackBar
        Me.GroupBox1.SuspendLayout()
        CType(Me.tbLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(254, 194)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(77, 24)
        Me.btnSave.TabIndex = 1
        Me.btnSave.Text = "保存(&S)"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(360, 194)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(77, 24)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "取消(&C)"
        '
        'lstRpts
        '
        Me.lstRpts.ItemHeight = 12
        Me.lstRpts.Location = New System.Drawing.Point(19, 18)
        Me.lstRpts.Name = "lstRpts"
        Me.lstRpts.Size = New System.Drawing.Size(121, 160)
        Me.lstRpts.TabIndex = 7
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.chkSB, Me.tbLeft, Me.label3, Me.labTop, Me.labLeft, Me.Label5, Me.Label2, Me.Label1, Me.tbTop})
        Me.GroupBox1.Location = New System.Drawing.Point(146, 13)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(315, 166)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        '
        'chkSB
        '
        Me.chkSB.Location = New System.Drawing.Point(84, 142)
        Me.chkSB.Name = "chkSB"
        Me.chkSB.Size = New System.Drawing.Size(118, 18)
        Me.chkSB.TabIndex = 15
        Me.chkSB.Text = "打印前显示预览"
        '
        'tbLeft
        '
        Me.tbLeft.Location = New System.Drawing.Point(4, 32)
        Me.tbLeft.Maximum = 50
        Me.tbLeft.Name = "tbLeft"
        Me.tbLeft.Size = New System.Drawing.Size(306, 42)
        Me.tbLeft.TabIndex = 8
        '
        'label3
        '
        Me.label3.Location = New System.Drawing.Point(200, 81)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(32, 12)
        Me.label3.TabIndex = 13
        Me.label3.Text = "毫米"
        '
        'labTop
        '
        Me.labTop.Location = New System.Drawing.Point(176, 81)
        Me.labTop.Name = "labTop"
        Me.labTop.Size = New System.Drawing.Size(19, 12)
        Me.labTop.TabIndex = 14
        Me.labTop.Text = "0"
        '
        'labLeft
        '
        Me.labLeft.Location = New System.Drawing.Point(176, 15)
        Me.labLeft.Name = "labLeft"
        Me.labLeft.Size = New System.Drawing.Size(19, 12)
        Me.labLeft.TabIndex = 12
        Me.labLeft.Text = "0"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(200, 15)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(32, 12)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "毫米"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(88, 81)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 12)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "票据上边距"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(88, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 12)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "票据左边距"
        '
        'tbTop
        '
        Me.tbTop.Location = New System.Drawing.Point(4, 99)
        Me.tbTop.Maximum = 50
        Me.tbTop.Name = "tbTop"
        Me.tbTop.Size = New System.Drawing.Size(306, 42)
        Me.tbTop.TabIndex = 7
        '
        'frmPrnSet
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(483, 230)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.GroupBox1, Me.lstRpts, Me.btnSave, Me.btnCancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPrnSet"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "打印设置"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.tbLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
