''' <summary>
''' The start (Module1.Main), the login, the main window and the amount in capitals.
''' </summary>
Public Class StartTests
    Inherits AppTest

    <Fact>
    Public Sub Start_ReadsTheSettingsThenLogsInToTheMainWindow()
        ' Distinct offsets for the two reports show that Main reads each into its own position.
        SysDB("update ReportSet set RptLeft=3, RptTop=4 where RptName='门诊发票'")
        SysDB("update ReportSet set RptLeft=5, RptTop=6 where RptName='收费员当班报表'")
        ' strCon is emptied so the asserted connection string can only come from Main reading the
        ' settings file.
        strCon = ""
        Dim caption As String = Nothing
        ' Both handlers are registered before Main, which shows the login window and then the main
        ' window; logging in as 002 with 456 reaches the main window, whose caption is captured
        ' before it closes.
        WhenShown(Of denglu)(Sub(login)
                                 login.txtUserCode.Text = "002"
                                 login.txtPassword.Text = "456"
                                 login.btnOK.PerformClick()
                             End Sub)
        WhenShown(Of Form1)(Sub(main)
                                caption = main.Text
                                main.Close()
                            End Sub)
        Module1.Main()
        Assert.Equal(ConnectionString, strCon)
        Assert.Equal("演示医院", UserUnit)
        Assert.Equal(New Point(3, 4), InvoiceReportPosition)
        Assert.Equal(New Point(5, 6), ShiftReportPosition)
        ' The caption names both the unit and the logged-in cashier.
        Assert.Contains("演示医院", caption)
        Assert.Contains("王收费", caption)
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub Start_EndsOnAMissingSettingsFileAndAsksForSettingsWhenTheServerRefuses()
        ' With the settings file gone, Main stops with the damaged-system-file message and never
        ' shows the login window.
        File.Delete(Path.Combine(Folder, "SysDB.sys"))
        Dim screens As New List(Of String)
        WhenShown(Of denglu)(Sub(login) screens.Add(login.Name))
        Module1.Main()
        Assert.Contains("系统文件遭到严重破坏", Messages.Single())
        Assert.Empty(screens)

        ' The file is restored from SysDB.orig; Main then asks for the connection settings to be
        ' set again and opens frmSetSys, and cancelling it still shows no login window.
        File.Copy(Path.Combine(Folder, "SysDB.orig"), Path.Combine(Folder, "SysDB.sys"), True)
        WhenShown(Of frmSetSys)(Sub(settings)
                                    screens.Add(settings.Name)
                                    settings.btnCancel.PerformClick()
                                End Sub)
        Module1.Main()
        Assert.Contains("请重新设置连接参数", Messages(1))
        Assert.Equal({"frmSetSys"}, screens)
    End Sub

    <Fact>
    Public Sub Login_RefusesAWrongPasswordAndAnEmptyCodeAndSetsTheUserOnAMatch()
        ' UserID is cleared so the later assertion proves the login set it.
        UserID = 0
        Dim login As New denglu
        login.Show()
        login.txtUserCode.Text = "002"
        ' The right code with a wrong password gives the wrong-password message.
        login.txtPassword.Text = "123"
        login.btnOK.PerformClick()
        Assert.Contains("密码错误", Messages.Single())
        ' A code of only a space counts as empty; neither refusal logs in or hides the window.
        login.txtUserCode.Text = " "
        login.btnOK.PerformClick()
        Assert.Contains("用户代码不能为空", Messages(1))
        Assert.False(IsLogin2)
        Assert.True(login.Visible)

        login.txtUserCode.Text = "002"
        login.txtPassword.Text = "456"
        login.btnOK.PerformClick()
        Assert.True(IsLogin2)
        ' A match fills the shared user fields: id 2, code 002, the user's name and the code 02.
        Assert.Equal({2, "002", "王收费", "02"}, New Object() {UserID, UserCode, UserName, Userdm})
        Assert.False(login.Visible)
    End Sub

    <Fact>
    Public Sub MainWindow_EachMenuItemOpensItsScreen()
        Dim main As New Form1
        main.Show()
        Dim opened As New List(Of String)
        ' Each screen's name is recorded and the screen closed at once, so the menu click returns.
        Dim look As Action(Of Form) = Sub(screen)
                                          opened.Add(screen.Name)
                                          screen.Close()
                                      End Sub
        WhenShown(Of OutpatientChargeForm)(look)
        main.mnuCharge.PerformClick()
        WhenShown(Of RefundForm)(look)
        main.mnuRefund.PerformClick()
        WhenShown(Of ErrorInvoicePrintForm)(look)
        main.mnuErrorInvoice.PerformClick()
        WhenShown(Of frmPrnSet)(look)
        main.mnuPrnSet.PerformClick()
        ' The settings window is left through its Cancel button instead.
        WhenShown(Of frmSetSys)(Sub(settings)
                                    opened.Add(settings.Name)
                                    settings.btnCancel.PerformClick()
                                End Sub)
        main.mnuSetSys.PerformClick()
        Assert.Equal({"OutpatientChargeForm", "RefundForm", "ErrorInvoicePrintForm", "frmPrnSet", "frmSetSys"}, opened)
        ' Exit hides the main window.
        main.mnuExit.PerformClick()
        Assert.False(main.Visible)
    End Sub

    <Fact>
    Public Sub GetNumTochina_WritesAmountsInCapitals()
        Assert.Equal("壹拾贰元伍角零分", GetNumTochina(12.5))
        ' 12.345 is written with 5 fen, so the amount rounds to 12.35.
        Assert.Equal("壹拾贰元叁角伍分", GetNumTochina(12.345))
        Assert.StartsWith("负", GetNumTochina(-12.5))
        ' One billion is already refused with the too-large message.
        Assert.Equal("数据太大超过一拾亿元。", GetNumTochina(1000000000))
    End Sub

End Class
