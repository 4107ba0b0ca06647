Option Strict Off
Option Explicit On

''' <summary>
''' The login: checks the user code and password against P_User and, on a match, fills the user
''' globals and sets IsLogin2 so that Main opens the main window.
''' </summary>
Public Class denglu

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Only the user code is trimmed and must be non-empty. The password may be empty and is
        ' sent exactly as typed, so spaces around it count.
        If txtUserCode.Text.Trim.Length = 0 Then
            MsgBox("用户代码不能为空，请输入", MsgBoxStyle.Exclamation, MessageBoxTitle)
            txtUserCode.Focus()
            Exit Sub
        End If
        Try
            ' Conn, Cmd and QueryAdapter are shared globals, replaced on each attempt. Fill opens
            ' the closed connection itself and closes it again afterwards.
            Conn = New SqlClient.SqlConnection(strCon)
            Cmd = New SqlClient.SqlCommand("select * from P_User where UserCode=@UserCode and Password=@Password", Conn)
            Cmd.Parameters.AddWithValue("@UserCode", txtUserCode.Text.Trim)
            Cmd.Parameters.AddWithValue("@Password", txtPassword.Text)
            QueryAdapter = New SqlClient.SqlDataAdapter(Cmd)
            Dim users As New DataTable
            QueryAdapter.Fill(users)
            ' No row means the code or the password is wrong. If several rows match, only the
            ' first one fills the globals below.
            If users.Rows.Count = 0 Then
                MsgBox("用户代码或密码错误，请重新输入", MsgBoxStyle.Critical, MessageBoxTitle)
                txtPassword.Focus()
                Exit Sub
            End If
            UserID = users.Rows(0)("UserID")
            UserCode = users.Rows(0)("UserCode")
            UserName = users.Rows(0)("UserName")
            Userdm = users.Rows(0)("Userdm")
            IsLogin2 = True
            Me.Close()
        Catch ex As Exception
            ' Any database or conversion failure ends up here. It leaves IsLogin2 as it was and
            ' keeps the form open for another try.
            MsgBox(ErrTitle & ex.Message, MsgBoxStyle.Critical, MessageBoxTitle)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        IsLogin2 = False
        Me.Close()
    End Sub

End Class
