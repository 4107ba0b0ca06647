' Collects a unit name and SQL Server settings (server, database, user, password), builds a
' connection string from them, opens it as a test, and writes the string and unit name into the
' SysPara table through the OleDb connection in OleStrCon. IsChecked tracks whether ConnStr
' matches the current text: any edit clears it, and CheckInPut rebuilds ConnStr and sets it. The
' form cancels every close until NoCloseing is cleared by a successful save or by Cancel. Enter in
' each field moves focus along unit, server, database, user, password, then the Test button.
Option Strict Off
Option Explicit On 

Imports System.Data.SqlClient

Public Class frmSetSys

    Public Sub New()
        MyBase.New()

        '该调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        '在 InitializeComponent() 调用之后添加任何初始化

    End Sub

#Region "-----  窗体变量 ----"
    ''' <summary>
    ''' False whenever a field has been edited since ConnStr was last built; set again by CheckInPut
    ''' and at the end of btnTest_Click.
    ''' </summary>
    Dim IsChecked As Boolean = False
    ''' <summary>
    ''' While True the Closing handler cancels every close request, including the window's close
    ''' box.
    ''' </summary>
    Dim NoCloseing As Boolean = True
    ''' <summary>
    ''' Built from the trimmed field text as data source=...;initial catalog=...;user
    ''' id=...;PWD=..., and copied to strCon on save.
    ''' </summary>
    Dim ConnStr As String
#End Region

#Region "-----  窗体控件事件及常用方法 ----"
    Private Sub txtUnit_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUnit.TextChanged
        '用户改动了数据库连接设置，需要重新进行检测
        IsChecked = False
    End Sub

    Private Sub txtUnit_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtUnit.KeyPress
        '用户按了回车键
        If Asc(e.KeyChar) <> 13 Then Exit Sub
        '和木有输入内容
        If txtUnit.Text.Trim.Length = 0 Then Exit Sub
        '将焦点转入下一个控件
        txtServer.Focus()
        ' Selecting the whole text lets the next typed value replace what is already there.
        txtServer.Select(0, txtServer.Text.Length)
    End Sub

    Private Sub txtServer_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtServer.KeyPress
        '用户按了回车键
        If Asc(e.KeyChar) <> 13 Then Exit Sub
        '和木有输入内容
        If txtServer.Text.Trim.Length = 0 Then Exit Sub
        '将焦点转入下一个控件
        txtDB.Focus()
        txtDB.Select(0, txtDB.Text.Length)
    End Sub

    Private Sub txtDB_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDB.KeyPress
        '用户按了回车键
        If Asc(e.KeyChar) <> 13 Then Exit Sub
        '和木有输入内容
        If txtDB.Text.Trim.Length = 0 Then Exit Sub
        '将焦点转入下一个控件
        txtUser.Focus()
        txtUser.Select(0, txtUser.Text.Length)
    End Sub

    Private Sub txtUser_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtUser.KeyPress
        '用户按了回车键
        If Asc(e.KeyChar) <> 13 Then Exit Sub
        '和木有输入内容
        If txtUser.Text.Trim.Length = 0 Then Exit Sub
        '将焦点转入下一个控件
        txtPass.Focus()
        txtPass.Select(0, txtPass.Text.Length)
    End Sub

    Private Sub txtPass_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPass.KeyPress
        '用户按了回车键
        If Asc(e.KeyChar) <> 13 Then Exit Sub
        '和木有输入内容
        If txtServer.Text.Trim.Length = 0 Then Exit Sub
        '将焦点转入下一个控件
        btnTest.Focus()
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' When IsChecked is True the ConnStr from the last test or check is kept; otherwise a
        ' failing CheckInPut stops the save here.
        If Not IsChecked Then
            If CheckInPut() = False Then
                MsgBox("你还没有进行连接测试，请在测试后再保存。", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "【星辰软件】操作提示")
                Exit Sub
            End If
        End If
        '保存参数到数据库中
        Try
            ' strCon and UserUnit are assigned before the database is touched, so they hold the
            ' new values even if the update below throws.
            strCon = ConnStr
            UserUnit = txtUnit.Text

            Dim Objcn As New OleDb.OleDbConnection(OleStrCon)
            Dim ObjCmd As New OleDb.OleDbCommand
            ObjCmd.Connection = Objcn
            Objcn.Open()
            ' OleDb binds ? markers by position, not by name, so each pair of AddWithValue calls
            ' must add the value before the parameter name.
            ObjCmd.CommandText = "Update SysPara Set SysParaValue=? where SysParaName=?"
            ObjCmd.Parameters.AddWithValue("@SysParaValue", strCon)
            ObjCmd.Parameters.AddWithValue("@SysParaName", "连接字符串")
            ObjCmd.ExecuteNonQuery()

            ' The same command and open connection are reused for the second row; clearing keeps
            ' it at two parameters instead of four.
            ObjCmd.Parameters.Clear()
            ObjCmd.Parameters.AddWithValue("@SysParaValue", txtUnit.Text.Trim)
            ObjCmd.Parameters.AddWithValue("@SysParaName", "用户单位名称")
            ObjCmd.ExecuteNonQuery()
            Objcn.Close()

            MsgBox("您所设置的系统运行参数已经保存，它们将应用在以后的系统运行中！", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "【星辰软件】操作提示")

            ' Closing is allowed only after both updates succeed. Mono raises Closing as soon as the
            ' button sets DialogResult, before this handler runs, so the dialog is closed here.
            NoCloseing = False
            IsLogin = True
            Me.Close()
        Catch ex As Exception
            ' NoCloseing stays True here, so the form remains open for another attempt.
            MsgBox(ex.Message & ControlChars.CrLf & "数据保存失败！请检查您的操作！", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "【星辰软件】操作提示")
        End Try
    End Sub

    ''' <summary>
    ''' Checks unit, server, database and user in that order, focusing the first one that is empty
    ''' or only spaces and returning False; an empty password passes only if the user answers Yes.
    ''' On success ConnStr is ready to use right after the True result.
    ''' </summary>
    Private Function CheckInPut() As Boolean
        '单位名称
        If txtUnit.Text.Trim.Length = 0 Then
            txtUnit.Focus()
            Return False
        End If

        If txtServer.Text.Trim.Length = 0 Then
            txtServer.Focus()
            Return False
        End If

        If txtDB.Text.Trim.Length = 0 Then
            txtDB.Focus()
            Return False
        End If

        If txtUser.Text.Trim.Length = 0 Then
            txtUser.Focus()
            Return False
        End If

        If txtPass.Text.Trim.Length = 0 Then
            '密码可以为空
            If MsgBox("您没有提供登录系统数据库的密码，是否忽略密码？", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "【星辰软件】操作提示") = MsgBoxResult.No Then
                txtPass.Focus()
                Return False
            End If
        End If

        ' Example: server srv, database db, user sa and an empty password give data
        ' source=srv;initial catalog=db;user id=sa;PWD=.
        ConnStr = "data source=" & txtServer.Text.Trim() & ";initial catalog=" & txtDB.Text.Trim() & _
                  ";user id=" & txtUser.Text.Trim & ";PWD=" & txtPass.Text.Trim()
        IsChecked = True
        Return True
    End Function

    Private Sub btnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest.Click
        If Not IsChecked Then
            If CheckInPut() = False Then
                Exit Sub
            End If
        End If

        '设置数据库连接字符串，并连接数据库测试
        Try
            ' The opened connection is kept in AppConn, and the one it held before is closed.
            AppConn.Close()
            ' If Open throws, AppConn still refers to this new, unopened connection.
            AppConn = New SqlConnection(ConnStr)
            AppConn.Open()
            MsgBox("系统数据库连接测试成功! 请单击（保存）按钮对您的设置进行保存！", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation)
            ' Save stays disabled until a test succeeds, and a failed test disables it again.
            btnSave.Enabled = True
            btnSave.Focus()
        Catch ex As Exception
            MsgBox(ex.Message & ControlChars.CrLf & "系统数据库连接测试失败！请与系统管理员联系！", MsgBoxStyle.Critical)
            btnSave.Enabled = False
            txtServer.Focus()
            txtServer.Select(0, txtServer.Text.Length)
        End Try

        ' Rebuilt from the current text after either outcome, with IsChecked set, so a later Save
        ' uses these values without calling CheckInPut.
        ConnStr = "data source=" & txtServer.Text.Trim() & ";initial catalog=" & txtDB.Text.Trim() & _
                  ";user id=" & txtUser.Text.Trim & ";PWD=" & txtPass.Text.Trim()
        IsChecked = True
    End Sub

    Private Sub txtServer_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtServer.TextChanged
        '用户改动了数据库连接设置，需要重新进行检测
        IsChecked = False
    End Sub

    Private Sub txtDB_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDB.TextChanged
        '用户改动了数据库连接设置，需要重新进行检测
        IsChecked = False
    End Sub

    Private Sub txtUser_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUser.TextChanged
        '用户改动了数据库连接设置，需要重新进行检测
        IsChecked = False
    End Sub

    Private Sub txtPass_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPass.TextChanged
        '用户改动了数据库连接设置，需要重新进行检测
        IsChecked = False
    End Sub

    Private Sub frmSetSys_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '保存按钮一开始是不能用的
        btnSave.Enabled = False
    End Sub


    '窗体关闭事件，没有保存则不能退出
    Private Sub frmSetSys_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Cancelling here blocks closing by any route until btnSave_Click or btnCancel_Click
        ' clears the flag.
        If NoCloseing Then
            e.Cancel = True
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Clears the flag, then closes: under Mono the Cancel DialogResult raises Closing before
        ' this handler runs, while the flag still blocks it.
        NoCloseing = False
        ' Nothing is written in this path, so strCon, UserUnit and SysPara keep whatever they held
        ' before.
        Me.Close()
    End Sub

#End Region


End Class
