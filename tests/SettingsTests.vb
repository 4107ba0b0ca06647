''' <summary>
''' The system settings (frmSetSys) and the print settings (frmPrnSet), both kept in SysDB.sys.
''' </summary>
Public Class SettingsTests
    Inherits AppTest

    Private Function Fill(ByVal password As String) As frmSetSys
        Dim settings As New frmSetSys
        settings.Show()
        settings.txtUnit.Text = "第二医院"
        settings.txtServer.Text = "127.0.0.1," & ConnectionString.Split(","c, ";"c)(1)
        settings.txtDB.Text = "mzsf"
        settings.txtUser.Text = "sa"
        settings.txtPass.Text = password
        Return settings
    End Function

    <Fact>
    Public Sub Test_OpensTheConnectionOnlyWithTheRightSettings()
        Dim settings As frmSetSys = Fill("wrong")
        ' Enter in the unit box moves focus to the server box.
        PressEnter(settings.txtUnit)
        Assert.Same(settings.txtServer, settings.ActiveControl)
        ' A wrong password fails the test and leaves Save disabled; only a passing test enables
        ' it.
        settings.btnTest.PerformClick()
        Assert.Contains("测试失败", Messages.Single())
        Assert.False(settings.btnSave.Enabled)

        settings.txtPass.Text = "mzsf2026"
        settings.btnTest.PerformClick()
        Assert.Contains("测试成功", Messages(1))
        Assert.True(settings.btnSave.Enabled)
    End Sub

    <Fact>
    Public Sub Save_RefusesAnEmptyFieldAndWritesTheEditedSettings()
        Dim settings As frmSetSys = Fill("mzsf2026")
        ' Save stays off until a test passes.
        Assert.False(settings.btnSave.Enabled)
        settings.btnTest.PerformClick()
        ' Emptying a field after the test makes Save answer with the untested-connection message
        ' and leaves the stored connection string unchanged.
        settings.txtDB.Text = ""
        settings.btnSave.PerformClick()
        Assert.Contains("你还没有进行连接测试", Messages(1))
        Assert.Equal(ConnectionString, SysDB("select SysParaValue from SysPara where SysParaName='连接字符串'").Rows(0)(0))

        ' Filled again, the fields save without another test: the built connection string and the
        ' unit go to SysDB.sys and into strCon and UserUnit, IsLogin is set, and the window hides.
        settings.txtDB.Text = "his"
        settings.btnSave.PerformClick()
        Dim saved As String = "data source=" & settings.txtServer.Text & ";initial catalog=his;user id=sa;PWD=mzsf2026"
        Assert.Equal(saved, SysDB("select SysParaValue from SysPara where SysParaName='连接字符串'").Rows(0)(0))
        Assert.Equal("第二医院", SysDB("select SysParaValue from SysPara where SysParaName='用户单位名称'").Rows(0)(0))
        Assert.Equal(saved, strCon)
        Assert.Equal("第二医院", UserUnit)
        Assert.True(IsLogin)
        Assert.False(settings.Visible)
    End Sub

    <Fact>
    Public Sub PrintSettings_SaveTheInvoiceOffsets()
        Dim printing As New frmPrnSet
        printing.Show()
        Assert.Equal({"门诊发票", "收费员当班报表"}, printing.lstRpts.Items.Cast(Of DataRowView).Select(Function(r) CStr(r("RptName"))))
        ' Focus moves to each box before its value changes and on to Save before the click, as a
        ' user's own clicks would.
        printing.tbLeft.Focus()
        printing.tbLeft.Value = 12
        printing.tbTop.Focus()
        printing.tbTop.Value = 7
        printing.btnSave.Focus()
        printing.btnSave.PerformClick()
        Assert.Empty(Messages)
        Dim invoice As DataRow = SysDB("select RptLeft, RptTop from ReportSet where RptName='门诊发票'").Rows(0)
        ' The invoice offsets 12 and 7 are stored and become InvoiceReportPosition.
        Assert.Equal({12, 7}, New Object() {invoice(0), invoice(1)})
        Assert.Equal(New Point(12, 7), InvoiceReportPosition)
        Assert.False(printing.Visible)
    End Sub

End Class
