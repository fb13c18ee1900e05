' Stand-in for InTheHand.AdoceNet, the handheld's ADO-style Recordset library, which can't be had
' here. A Recordset reads its rows from SQLite through InTheHand.Data.Adoce's connection; AddNew
' and every field set on the current row are written to the file at once, found again by SQLite's
' rowid, so a SELECT without a key column can still change its rows.
Imports System.Text.RegularExpressions
Imports InTheHand.Data.Adoce
Imports Mono.Data.Sqlite

Namespace InTheHand.AdoceNet

    Public Enum LockType
        [ReadOnly] = 1
        Optimistic = 3
    End Enum

    Public Class Recordset
        Private con As AdoceConnection
        Private table As String
        Private names As New List(Of String)
        Private types As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Private rows As New List(Of Object())
        Private rowIds As New List(Of Long)
        Private pos As Integer
        Private opened As Boolean

        ''' <summary>
        ''' The lock argument is ignored. A recordset opened ReadOnly still writes every field set
        ''' to the file, whereas an ADO read-only recordset refuses the change.
        ''' </summary>
        Public Sub Open(ByVal sql As String, ByVal con As AdoceConnection, Optional ByVal lock As LockType = LockType.ReadOnly)
            Me.con = con
            names.Clear() : rows.Clear() : rowIds.Clear() : types.Clear()
            pos = 0
            table = Nothing
            ' Only a SELECT of one table can be written back; its rows carry their rowid.
            Dim m As Match = Regex.Match(sql, "^\s*select\s+(.*?)\s+from\s+(\w+)(.*)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            Dim query As String = sql
            If m.Success AndAlso Not Regex.IsMatch(m.Groups(3).Value, "\bjoin\b|^\s*,", RegexOptions.IgnoreCase) Then
                table = m.Groups(2).Value
                query = "SELECT rowid, " & m.Groups(1).Value & " FROM " & table & m.Groups(3).Value
                Using cmd As New SqliteCommand("PRAGMA table_info(" & table & ")", con.Inner), reader As SqliteDataReader = cmd.ExecuteReader()
                    While reader.Read()
                        types(CStr(reader("name"))) = CStr(reader("type"))
                    End While
                End Using
            End If
            Dim first As Integer = If(table Is Nothing, 0, 1)
            Using cmd As New SqliteCommand(query, con.Inner), reader As SqliteDataReader = cmd.ExecuteReader()
                For i As Integer = first To reader.FieldCount - 1
                    names.Add(reader.GetName(i))
                Next
                While reader.Read()
                    Dim values(reader.FieldCount - 1 - first) As Object
                    For i As Integer = first To reader.FieldCount - 1
                        values(i - first) = reader.GetValue(i)
                    Next
                    rows.Add(values)
                    If table IsNot Nothing Then rowIds.Add(Convert.ToInt64(reader.GetValue(0)))
                End While
            End Using
            opened = True
        End Sub

        Public Sub Close()
            opened = False
            rows.Clear() : rowIds.Clear()
        End Sub

        Public ReadOnly Property State() As Integer
            Get
                Return If(opened, 1, 0)
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return rows.Count
            End Get
        End Property

        Public ReadOnly Property EOF() As Boolean
            Get
                Return pos >= rows.Count
            End Get
        End Property

        Public Sub MoveNext()
            pos += 1
        End Sub

        Public Sub MoveFirst()
            pos = 0
        End Sub

        Public Sub MoveLast()
            pos = rows.Count - 1
        End Sub

        Public ReadOnly Property Fields(ByVal index As Object) As Field
            Get
                Dim i As Integer
                If TypeOf index Is String Then
                    i = names.FindIndex(Function(n) String.Equals(n, CStr(index), StringComparison.OrdinalIgnoreCase))
                    If i < 0 Then Throw New ArgumentException("No field " & CStr(index))
                Else
                    i = CInt(index)
                End If
                Return New Field(Me, i)
            End Get
        End Property

        ''' <summary>Inserts an empty row at once and makes it the current row.</summary>
        Public Sub AddNew()
            ' In ADO a new row reaches the table only on Update; here the INSERT runs at once. A
            ' row whose fields are never set therefore stays in the table with its column
            ' defaults.
            Using cmd As New SqliteCommand("INSERT INTO " & table & " DEFAULT VALUES; SELECT last_insert_rowid()", con.Inner)
                rowIds.Add(Convert.ToInt64(cmd.ExecuteScalar()))
            End Using
            Dim values(names.Count - 1) As Object
            For i As Integer = 0 To values.Length - 1
                values(i) = DBNull.Value
            Next
            rows.Add(values)
            pos = rows.Count - 1
        End Sub

        ''' <summary>Every change has reached the file already.</summary>
        Public Sub Update()
        End Sub

        Friend Function GetValue(ByVal index As Integer) As Object
            Return rows(pos)(index)
        End Function

        Friend Sub SetValue(ByVal index As Integer, ByVal value As Object)
            Dim row As Object() = rows(pos)
            Dim type As String = ""
            types.TryGetValue(names(index), type)
            ' Booleans are 1/0 in a BOOLEAN column and "True"/"False" in a text one, as the
            ' handheld's database gave them back.
            If value Is Nothing OrElse IsDBNull(value) Then
                value = DBNull.Value
            ElseIf type = "BOOLEAN" Then
                value = CBool(value)
            ElseIf type = "TEXT" Then
                value = CStr(value)
            End If
            Using cmd As New SqliteCommand("UPDATE " & table & " SET [" & names(index) & "] = @v WHERE rowid = @id", con.Inner)
                cmd.Parameters.AddWithValue("@v", value)
                cmd.Parameters.AddWithValue("@id", rowIds(pos))
                cmd.ExecuteNonQuery()
            End Using
            row(index) = value
        End Sub
    End Class

    Public Class Field
        Private ReadOnly rs As Recordset
        Private ReadOnly index As Integer

        Friend Sub New(ByVal rs As Recordset, ByVal index As Integer)
            Me.rs = rs
            Me.index = index
        End Sub

        Public Property Value() As Object
            Get
                Return rs.GetValue(index)
            End Get
            Set(ByVal v As Object)
                rs.SetValue(index, v)
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return Convert.ToString(Value)
        End Function
    End Class

End Namespace
