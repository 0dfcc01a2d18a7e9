' Stand-in for System.Data.OleDb, which Mono does not implement: only what Latina calls. The SQL
' and its parameters are handed on to SQLite (Mono.Data.Sqlite) on the file that the connection
' string names as its data source.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb
    Public Class OleDbConnection
        Friend Sqlite As SqliteConnection
        Friend Commands As New List(Of SqliteCommand)
        Public Sub New(ByVal ConnStr As String)
            Dim Source As String = ""
            For Each Part As String In Split(ConnStr, ";")
                If LCase(Trim(Split(Part, "=")(0))) = "data source" Then Source = Mid(Part, InStr(Part, "=") + 1)
            Next
            Sqlite = New SqliteConnection("Data Source=" & Replace(Source, "\", "/") & ";FailIfMissing=True")
        End Sub
        Public Sub Open()
            Sqlite.Open()
        End Sub
        ''' <summary>
        ''' Like OleDb's, this ends the commands made on the connection too, so that the file is let go.
        ''' </summary>
        Public Sub Close()
            For Each Command As SqliteCommand In Commands
                Command.Dispose()
            Next
            Sqlite.Close()
        End Sub
    End Class

    Public Class OleDbCommand
        Dim Command As SqliteCommand
        Public ReadOnly Property Parameters As OleDbParameterCollection
        Public Sub New(ByVal Sql As String, ByVal Conn As OleDbConnection)
            Command = New SqliteCommand(Sql, Conn.Sqlite)
            Conn.Commands.Add(Command)
            Parameters = New OleDbParameterCollection(Command)
        End Sub
        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(Command.ExecuteReader())
        End Function
    End Class

    Public Class OleDbParameterCollection
        Dim Command As SqliteCommand
        Friend Sub New(ByVal Command As SqliteCommand)
            Me.Command = Command
        End Sub
        ''' <summary>
        ''' OleDb binds each "?" by position, so the name is not handed on.
        ''' </summary>
        Public Sub AddWithValue(ByVal Name As String, ByVal Value As Object)
            Command.Parameters.Add(New SqliteParameter() With {.Value = Value})
        End Sub
    End Class

    Public Class OleDbDataReader
        Dim Reader As SqliteDataReader
        Friend Sub New(ByVal Reader As SqliteDataReader)
            Me.Reader = Reader
        End Sub
        Public Function Read() As Boolean
            Return Reader.Read()
        End Function
        Public Sub Close()
            Reader.Close()
        End Sub
        Default Public ReadOnly Property Item(ByVal i As Integer) As Object
            Get
                Return Reader(i)
            End Get
        End Property
    End Class
End Namespace
