Imports System.Reflection
Imports Mono.Data.Sqlite

''' <summary>
''' Each test gets its own SQL Server stand-in on a fresh database, a fresh SysDB.sys beside the
''' runner that points the program at it, and a logged-in cashier (001, 李收费, Userdm 01). Message
''' boxes are closed as they appear and their text kept in Messages.
''' </summary>
Public MustInherit Class AppTest
    Implements IDisposable

    Private Shared lastPort As Integer = 14330
    Protected Shared ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory
    Protected ReadOnly ConnectionString As String
    Protected ReadOnly Messages As New List(Of String)
    Private ReadOnly started As DateTime = DateTime.Now
    Private ReadOnly server As Process
    Private ReadOnly timers As New List(Of Timer)

    Protected Sub New()
        lastPort += 1
        File.Delete(Path.Combine(Folder, "test.db"))
        Dim start As New ProcessStartInfo("mono", "sqlserver.exe test.db schema.sql sa mzsf2026 mzsf " & lastPort)
        start.WorkingDirectory = Folder
        start.UseShellExecute = False
        start.RedirectStandardOutput = True
        server = Process.Start(start)
        server.StandardOutput.ReadLine()
        ConnectionString = "data source=127.0.0.1," & lastPort & ";initial catalog=mzsf;user id=sa;PWD=mzsf2026"
        File.Copy(Path.Combine(Folder, "SysDB.orig"), Path.Combine(Folder, "SysDB.sys"), True)
        SysDB("update SysPara set SysParaValue=@p0 where SysParaName='连接字符串'", ConnectionString)
        OleStrCon = "Provider=MicroSoft.Jet.OLEDB.4.0; Data Source=" & Folder & "\SysDB.sys;"
        strCon = ConnectionString
        AppConn.Close()
        AppConn = New SqlClient.SqlConnection
        ResultSet = New DataSet
        FeeTable = New DataTable("CCRFee")
        msum = 0
        IsLogin = False
        IsLogin2 = False
        UserID = 1
        UserCode = "001"
        UserName = "李收费"
        Userdm = "01"
        Every(Sub()
                  For Each box As Form In Application.OpenForms.Cast(Of Form).ToList()
                      If box.Visible AndAlso box.GetType().Name = "MessageBoxForm" Then
                          Messages.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                          box.Close()
                      End If
                  Next
              End Sub)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each t As Timer In timers
            t.Dispose()
        Next
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
        AppConn.Close()
        server.Kill()
        server.WaitForExit()
    End Sub

    Private Function Every(ByVal check As Action) As Timer
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub() check()
        timers.Add(t)
        t.Start()
        Return t
    End Function

    ''' <summary>
    ''' Runs action once a form of type T shows, as a user would act on a dialog that the next step
    ''' opens. Each dialog gets its own timer, so that one opened from inside another is seen too.
    ''' </summary>
    Protected Sub WhenShown(Of T As Form)(ByVal action As Action(Of T))
        Dim done As Boolean = False
        Dim watch As Timer = Nothing
        watch = Every(Sub()
                          Dim f As T = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(x) x.Visible)
                          If done OrElse f Is Nothing Then Return
                          done = True
                          watch.Stop()
                          action(f)
                      End Sub)
    End Sub

    ''' <summary>
    ''' The key as the control's KeyDown handlers receive it when it has the focus.
    ''' </summary>
    Protected Shared Sub Key(ByVal control As Control, ByVal keyCode As Keys)
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, New Object() {New KeyEventArgs(keyCode)})
    End Sub

    Protected Shared Sub Type(ByVal control As Control, ByVal text As String)
        control.Text = text
        Key(control, Keys.Enter)
    End Sub

    Protected Shared Sub PressEnter(ByVal control As Control)
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, New Object() {New KeyPressEventArgs(ChrW(13))})
    End Sub

    ''' <summary>
    ''' Runs SQL on the stand-in with values @p0, @p1, ...
    ''' </summary>
    Protected Function Query(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
        Using connection As New SqlClient.SqlConnection(ConnectionString)
            Dim command As New SqlClient.SqlCommand(sql, connection)
            For i As Integer = 0 To values.Length - 1
                command.Parameters.AddWithValue("@p" & i, values(i))
            Next
            Dim rows As New DataTable
            Dim adapter As New SqlClient.SqlDataAdapter(command)
            adapter.Fill(rows)
            Return rows
        End Using
    End Function

    ''' <summary>
    ''' A stored, unposted invoice of patient 病人乙 (doctor 张明, 内科): one row per amount, fee items
    ''' 1 (血常规), 4 (西药费), 3 (胸部透视) in turn.
    ''' </summary>
    Protected Sub Invoice(ByVal sxCode As String, ByVal user As Integer, ByVal ParamArray amounts() As Decimal)
        Dim items() As Integer = {1, 4, 3}
        For i As Integer = 0 To amounts.Length - 1
            Query("insert into CRFee(SxCode,ValeName,DctID,MzksID,MzFeeID,FeePelf,yjksID,UserID,UserTime,IsJz,IsBack,YearMonth) values(@p0,@p1,1,1,@p2,@p3,@p4,@p5,@p6,0,0,'202612')", sxCode, "病人乙", items(i), amounts(i), If(items(i) = 4, 3, items(i)), user, DateTime.Now)
        Next
    End Sub

    Protected Shared Function SysDB(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
        Using connection As New SqliteConnection("Data Source=" & Path.Combine(Folder, "SysDB.sys"))
            Dim adapter As New SqliteDataAdapter(sql, connection)
            For i As Integer = 0 To values.Length - 1
                adapter.SelectCommand.Parameters.AddWithValue("@p" & i, values(i))
            Next
            Dim rows As New DataTable
            adapter.Fill(rows)
            Return rows
        End Using
    End Function

    ''' <summary>
    ''' The first page that the PDF printer wrote since the test began shows each of these.
    ''' </summary>
    Protected Sub AssertPrinted(ByVal ParamArray shown() As String)
        Dim page As String = PrintedText()
        For Each text As String In shown
            Assert.Contains(text, page)
        Next
    End Sub

    Private Function PrintedText() As String
        Dim output As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        For i As Integer = 1 To 120
            Dim pdf As FileInfo = Nothing
            If Directory.Exists(output) Then pdf = New DirectoryInfo(output).GetFiles("*.pdf").Where(Function(f) f.LastWriteTime >= started).OrderBy(Function(f) f.LastWriteTime).FirstOrDefault()
            If pdf IsNot Nothing AndAlso DateTime.Now - pdf.LastWriteTime > TimeSpan.FromSeconds(1) Then
                Dim text As New ProcessStartInfo("pdftotext", "-l 1 """ & pdf.FullName & """ -")
                text.UseShellExecute = False
                text.RedirectStandardOutput = True
                Return Process.Start(text).StandardOutput.ReadToEnd()
            End If
            Threading.Thread.Sleep(500)
        Next
        Return ""
    End Function

End Class
