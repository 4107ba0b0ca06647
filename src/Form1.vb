''' <summary>
''' The main window: one menu item for each screen, and exit.
''' </summary>
Public Class Form1

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Reads UserUnit and UserName only when the window loads, so the title shows whoever was
        ' signed in at that moment; changing either later does not update it.
        Me.Text = "门诊收费 - " & UserUnit & " - 收费员：" & UserName
    End Sub

    Private Sub mnuCharge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCharge.Click
        ' OutpatientChargeForm disposes itself when it closes.
        Dim f As New OutpatientChargeForm
        f.ShowDialog()
    End Sub

    Private Sub mnuRefund_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRefund.Click
        Dim f As New RefundForm
        f.ShowDialog()
        ' ShowDialog leaves a closed form hidden but not disposed, so each handler except
        ' mnuCharge disposes its dialog once it returns. Each click builds a fresh instance, so no
        ' state carries over between openings.
        f.Dispose()
    End Sub

    Private Sub mnuErrorInvoice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuErrorInvoice.Click
        Dim f As New ErrorInvoicePrintForm
        f.ShowDialog()
        f.Dispose()
    End Sub

    Private Sub mnuPrnSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrnSet.Click
        Dim f As New frmPrnSet
        f.ShowDialog()
        f.Dispose()
    End Sub

    Private Sub mnuSetSys_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSetSys.Click
        Dim f As New frmSetSys
        f.ShowDialog()
        f.Dispose()
    End Sub

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub

End Class
