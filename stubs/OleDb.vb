' Stand-in for the Access database engine's OLE DB provider (Microsoft.ACE.OLEDB.12.0), which Mono
' lacks: only the OleDb members that Form1 and Form2 call, doing their work on the SQLite file named
' by the connection string's Data Source, through Mono.Data.Sqlite.
Namespace Global.System.Data.OleDb

    Friend Class OleDbConnection
        Friend ReadOnly Sqlite As Mono.Data.Sqlite.SqliteConnection
        Friend Reader As OleDbDataReader

        Public Sub New(connectionString As String)
            Dim source As String = Text.RegularExpressions.Regex.Match(connectionString, "Data Source\s*=\s*([^;]*)").Groups(1).Value.Trim()
            Sqlite = New Mono.Data.Sqlite.SqliteConnection("Data Source=" & source.Replace("\"c, IO.Path.DirectorySeparatorChar))
        End Sub

        Public Sub Open()
            Sqlite.Open()
        End Sub

        ' Form1 never closes its readers, so the last one is ended with the connection.
        Public Sub Close()
            If Reader IsNot Nothing Then Reader.Sqlite.Close()
            Reader = Nothing
            Sqlite.Close()
        End Sub
    End Class

    Friend Class OleDbCommand
        Private ReadOnly connection As OleDbConnection
        Private ReadOnly Sqlite As Mono.Data.Sqlite.SqliteCommand
        Public ReadOnly Parameters As OleDbParameterCollection

        ' OleDb binds parameters by position: each @name becomes ? and takes the next value added.
        Public Sub New(sql As String, connection As OleDbConnection)
            Me.connection = connection
            Sqlite = New Mono.Data.Sqlite.SqliteCommand(Text.RegularExpressions.Regex.Replace(sql, "@\w+", "?"), connection.Sqlite)
            Parameters = New OleDbParameterCollection With {.Sqlite = Sqlite}
        End Sub

        Public Function ExecuteNonQuery() As Integer
            Return Sqlite.ExecuteNonQuery()
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            connection.Reader = New OleDbDataReader With {.Sqlite = Sqlite.ExecuteReader()}
            Return connection.Reader
        End Function
    End Class

    Friend Class OleDbParameterCollection
        Friend Sqlite As Mono.Data.Sqlite.SqliteCommand

        Public Sub AddWithValue(name As String, value As Object)
            Sqlite.Parameters.Add(New Mono.Data.Sqlite.SqliteParameter With {.Value = value})
        End Sub
    End Class

    Friend Class OleDbDataReader
        Friend Sqlite As Mono.Data.Sqlite.SqliteDataReader

        Public ReadOnly Property HasRows As Boolean
            Get
                Return Sqlite.HasRows
            End Get
        End Property

        Public Function Read() As Boolean
            Return Sqlite.Read()
        End Function

        Default Public ReadOnly Property Item(name As String) As Object
            Get
                Return Sqlite(name)
            End Get
        End Property
    End Class

End Namespace
