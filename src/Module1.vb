' Starts the desktop application and holds its shared state as module-wide fields. Main first
' calls ReadPara, which fills strCon, UserUnit and the two report positions from a local database.
' CheckConnection then opens AppConn with strCon, and a setup dialog is shown if that fails. A
' login dialog follows, and the main form opens only when IsLogin2 is True. GetNumTochina is a
' standalone helper that writes an amount in Chinese capital numerals with currency units.
Option Strict Off
Option Explicit On 


Imports System.Data.SqlClient
Imports System.Data.OleDb
Module Module1
    ''' <summary>
    ''' These are the print offsets for two reports, loaded from the ReportSet table; each stays at
    ''' (0,0) when its row is absent.
    ''' </summary>
    Public InvoiceReportPosition, ShiftReportPosition As Point
    Public UserID As Integer
    Public UserName As String
    Public Userdm As String
    Public UserCode As String
    Public msum As Decimal
    Public ResultSet As New DataSet
    Public DataAdapter As SqlClient.SqlDataAdapter
    Public Sql As String = ""
    Public UserUnit As String '用户所在单位名称
    Public Const MessageBoxTitle As String = "【演示公司】操作提示"
    Public Const ErrTitle As String = "系统出现运行错误，错误信息是："
    Public OleStrCon As String '用于读取服务器参数的OLEDB连接参数
    Public DstPara As String '用于读取服务器参数的OLEDB查询条件
    Public AppConn As New SqlClient.SqlConnection '程序中用的连接
    Public Conn As SqlConnection   '用于登录时和管理时读取服务器端数据
    Public Cmd As SqlCommand       '用于登录时和管理时读取服务器端数据
    Public QueryAdapter As SqlDataAdapter   '用于登录时和管理时读取服务器端数据
    ''' <summary>
    ''' Main checks this after the setup dialog and ends unless it is True by then.
    ''' </summary>
    Public IsLogin As Boolean = False
    Public YearMonth As String
    Public FeeTable As New DataTable("CCRFee") '收费表
    Public strCon As String = "" '数据库连接参数
    ''' <summary>
    ''' Main opens Form1 only when this is True after the login dialog closes.
    ''' </summary>
    Public IsLogin2 As Boolean = False '是否已登陆进入系统主界面
    ''' <summary>
    ''' Windows Forms dialogs need the single-threaded apartment, so Main runs under STAThread.
    ''' </summary>
    <STAThread()> _
    Public Sub Main()
        ' ReadPara must run first because it supplies strCon, which CheckConnection uses.
        If ReadPara() = False Then Return
        If CheckConnection() = False Then
            Dim setupForm As New frmSetSys
            setupForm.ShowDialog()
            If IsLogin = False Then Return
        End If

        Dim loginForm As New denglu
        loginForm.ShowDialog()
        If IsLogin2 Then
            Dim mainForm As New Form1
            mainForm.ShowDialog()
            loginForm.Dispose()
        End If
    End Sub
    Public Function CheckConnection() As Boolean
        ' Only a closed connection is opened; for any other state the function exits with its
        ' default result, False.
        If AppConn.State.ToString = "Closed" Then
            Try
                AppConn.ConnectionString = strCon
                AppConn.Open()
                CheckConnection = True
                Exit Function
            Catch
                ' Any exception from setting the string or opening the connection lands here, and
                ' Main then shows the setup form.
                MsgBox("发生错误，即将中断,请重新设置连接参数", MsgBoxStyle.Critical, MessageBoxTitle)
                CheckConnection = False
                Exit Function
            End Try
        Else
            Exit Function
        End If
    End Function
    Public Function GetNumTochina(ByVal nNum As Double) As String
        Dim Chinanum, danwei, numlastl, numl As String
        Dim i As Short
        ' Amounts from one billion up return a message instead of numerals.
        If nNum >= 1000000000 Then
            GetNumTochina = "数据太大超过一拾亿元。"
        Else
            danwei = "分角元拾佰仟万十百千亿十百"
            numl = "零壹贰叁肆伍陆柒捌玖"
            ' Works on the digits of the amount in whole fen (12.345 is taken as 1235), rightmost
            ' first; each digit takes the unit at its distance from the right. For 12.5, "1250" gives
            ' 壹拾贰元伍角零分, and zero digits are kept, not merged.
            Dim fen As String = LTrim(Str(Math.Round(nNum * 100, MidpointRounding.AwayFromZero)))
            ' For an amount of 0, fen is "0" and the result is 零分.
            For i = Len(fen) To 1 Step -1
                numlastl = Mid(fen, i, 1)
                Chinanum = Mid(numl, Val(numlastl) + 1, 1)
                GetNumTochina = Chinanum + Mid(danwei, Len(fen) - i + 1, 1) + GetNumTochina
            Next
            ' Str gives a negative amount a leading "-", which Val reads as 0, so it yields an
            ' extra 零 plus a unit at the front, and Mid(...,3) drops those two characters. For
            ' -12.5, "-1250" builds 零佰壹拾贰元伍角零分, which becomes 负壹拾贰元伍角零分.
            If nNum < 0 Then GetNumTochina = "负" + Mid(GetNumTochina, 3)
        End If
    End Function
    Private Function ReadPara() As Boolean
        Dim objSp As New frmSplash
        objSp.Show()
        objSp.Refresh()

        Try
            ' The parameter store is a Jet database file in the application's startup folder.
            OleStrCon = "Provider=MicroSoft.Jet.OLEDB.4.0; Data Source=" & Application.StartupPath & "\SysDB.sys;" & "Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
            Dim OleConn As New OleDbConnection(OleStrCon)
            Dim oleCmd As New OleDb.OleDbCommand
            Dim reader As OleDb.OleDbDataReader
            oleCmd.Connection = OleConn
            oleCmd.CommandText = "Select * From SysPara"
            oleCmd.Connection.Open()
            reader = oleCmd.ExecuteReader

            ' Rows are matched on their name column and other names are ignored; if a name
            ' repeats, the last row read wins.
            While (reader.Read())
                If reader("SysParaName").ToString = "连接字符串" Then strCon = reader("SysParaValue").ToString
                If reader("SysParaName").ToString = "用户单位名称" Then UserUnit = reader("SysParaValue").ToString
            End While
            oleCmd.CommandText = "Select * From ReportSet"
            ' The same command and connection are reused, so the first reader is closed before the
            ' ReportSet query runs.
            reader.Close()
            reader = oleCmd.ExecuteReader
            While (reader.Read())
                If reader("RptName").ToString = "门诊发票" Then
                    InvoiceReportPosition.X = CInt(reader("RptLeft"))
                    InvoiceReportPosition.Y = CInt(reader("RptTop"))
                End If
                If reader("RptName").ToString = "收费员当班报表" Then
                    ShiftReportPosition.X = CInt(reader("RptLeft"))
                    ShiftReportPosition.Y = CInt(reader("RptTop"))
                End If
            End While
            OleConn.Close()
            objSp.Close()
            objSp.Dispose()
            Return True
        Catch OlError As OleDbException
            MsgBox("系统文件遭到严重破坏，导致系统无法运行，请与开发商联系。" & "错误信息：" & ControlChars.CrLf & OlError.Message, MsgBoxStyle.Critical, MessageBoxTitle & "ReadPara")
            objSp.Close()
            objSp.Dispose()
            Return False
        Catch SqlError As SqlException
            MsgBox("读取服务器端数据时发生错误，错误信息为：" & ControlChars.CrLf & SqlError.Message, MsgBoxStyle.Critical, MessageBoxTitle & "ReadPara")
            objSp.Close()
            objSp.Dispose()
            Return False
        Catch ex As Exception
            MsgBox(ErrTitle & ex.Message, MsgBoxStyle.Critical, MessageBoxTitle)
            objSp.Close()
            objSp.Dispose()
            Return False
        End Try
    End Function
End Module
