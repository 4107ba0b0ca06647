' Stand-in for System.Data.OleDb (Jet) under Mono, whose OleDb classes throw NotImplementedException.
' Only the members that the program calls. The work is handed on to SQLite through Mono.Data.Sqlite:
' the Data Source of the connection string names the SQLite file (SysDB.sys). part.vbproj compiles
' this file into the program when it is not built on Windows, where the real OleDb stays.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbException
        Inherits Exception

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class OleDbConnection
        Friend ReadOnly Sqlite As New SqliteConnection
        Public Property ConnectionString As String

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        ''' <summary>
        ''' A missing file fails here, as Jet does, instead of SQLite creating an empty one.
        ''' </summary>
        Public Sub Open()
            Dim file As String = DataSource(ConnectionString)
            If Not IO.File.Exists(file) Then Throw New OleDbException("找不到文件 " & file)
            Sqlite.ConnectionString = "Data Source=" & file
            Sqlite.Open()
        End Sub

        Public Sub Close()
            Sqlite.Close()
        End Sub

        ''' <summary>
        ''' The file named by Data Source, with Windows' backslashes turned into this system's
        ''' separator.
        ''' </summary>
        Friend Shared Function DataSource(ByVal connectionString As String) As String
            For Each part As String In connectionString.Split(";"c)
                Dim pair() As String = part.Split(New Char() {"="c}, 2)
                If pair(0).Trim.Equals("Data Source", StringComparison.OrdinalIgnoreCase) Then
                    Return pair(1).Trim.Replace("\"c, IO.Path.DirectorySeparatorChar)
                End If
            Next
            Return ""
        End Function
    End Class

    Public Class OleDbParameterCollection
        Friend ReadOnly Values As New Collections.Generic.List(Of Object)

        ''' <summary>
        ''' OLE DB binds its ? placeholders by position, so the name is not used.
        ''' </summary>
        Public Sub AddWithValue(ByVal parameterName As String, ByVal value As Object)
            Values.Add(value)
        End Sub

        Public Sub Clear()
            Values.Clear()
        End Sub
    End Class

    Public Class OleDbCommand
        Public Property Connection As OleDbConnection
        Public Property CommandText As String
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(SqliteCommand.ExecuteReader())
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return SqliteCommand.ExecuteNonQuery()
        End Function

        Private Function SqliteCommand() As SqliteCommand
            Dim command As New SqliteCommand(CommandText, Connection.Sqlite)
            For Each value As Object In Parameters.Values
                command.Parameters.Add(New SqliteParameter With {.Value = value})
            Next
            Return command
        End Function
    End Class

    Public Class OleDbDataReader
        Private ReadOnly reader As SqliteDataReader

        Friend Sub New(ByVal reader As SqliteDataReader)
            Me.reader = reader
        End Sub

        Public Function Read() As Boolean
            Return reader.Read()
        End Function

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return reader(name)
            End Get
        End Property

        Public Sub Close()
            reader.Close()
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Friend ReadOnly Sqlite As SqliteDataAdapter

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnectionString As String)
            Sqlite = New SqliteDataAdapter(selectCommandText, "Data Source=" & OleDbConnection.DataSource(selectConnectionString))
        End Sub

        Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            Return Sqlite.Fill(dataSet, srcTable)
        End Function

        Public Function Update(ByVal dataTable As DataTable) As Integer
            Return Sqlite.Update(dataTable)
        End Function
    End Class

    Public Class OleDbCommandBuilder
        Private ReadOnly Sqlite As SqliteCommandBuilder

        Public Sub New(ByVal adapter As OleDbDataAdapter)
            Sqlite = New SqliteCommandBuilder(adapter.Sqlite)
        End Sub
    End Class

End Namespace
