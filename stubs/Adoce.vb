' Stand-in for InTheHand.Data.Adoce, the handheld's ADO.NET provider for its database, which can't
' be had here. It hands the work on to SQLite through Mono.Data.Sqlite; the database file keeps
' the name the program gives it.
Imports Mono.Data.Sqlite

Namespace InTheHand.Data.Adoce

    Public Class AdoceConnection
        Friend Inner As SqliteConnection

        Public Sub Open(ByVal path As String)
            Inner = New SqliteConnection("Data Source=" & path.Replace("\"c, IO.Path.DirectorySeparatorChar) & ";FailIfMissing=True")
            Inner.Open()
            Using c As New SqliteCommand("PRAGMA synchronous=OFF", Inner)
                c.ExecuteNonQuery()
            End Using
        End Sub

        Public ReadOnly Property State() As ConnectionState
            Get
                If Inner Is Nothing Then Return ConnectionState.Closed
                Return Inner.State
            End Get
        End Property
    End Class

    Public Class AdoceCommand
        Private ReadOnly cmd As SqliteCommand

        Public Sub New(ByVal sql As String, ByVal con As AdoceConnection)
            cmd = New SqliteCommand(sql, con.Inner)
        End Sub

        Public Function ExecuteNonQuery() As Integer
            Return cmd.ExecuteNonQuery()
        End Function

        Public Function ExecuteReader() As AdoceDataReader
            Return New AdoceDataReader(cmd.ExecuteReader())
        End Function
    End Class

    ''' <summary>
    ''' This stub's reader offers only Close, so rows cannot be read through it; an ADO.NET
    ''' provider's data reader also has Read and field getters.
    ''' </summary>
    Public Class AdoceDataReader
        Private ReadOnly reader As SqliteDataReader

        Friend Sub New(ByVal reader As SqliteDataReader)
            Me.reader = reader
        End Sub

        Public Sub Close()
            reader.Close()
        End Sub
    End Class

    Public Class AdoceDataAdapter
        Private ReadOnly adapter As SqliteDataAdapter

        Public Sub New(ByVal sql As String, ByVal con As AdoceConnection)
            adapter = New SqliteDataAdapter(sql, con.Inner)
        End Sub

        Public Function Fill(ByVal ds As DataSet, ByVal tableName As String) As Integer
            Return adapter.Fill(ds, tableName)
        End Function
    End Class

End Namespace
