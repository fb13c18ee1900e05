Imports InTheHand.Data.Adoce

''' <summary>Reads and seeds the program's database through its own connection.</summary>
Public Module Db
    Public Function Rows(ByVal sql As String) As DataTable
        Dim ds As New DataSet
        Call New AdoceDataAdapter(sql, con).Fill(ds, "t")
        Return ds.Tables("t")
    End Function

    Public Function Scalar(ByVal sql As String) As Object
        Dim t As DataTable = Rows(sql)
        Return If(t.Rows.Count = 0, Nothing, t.Rows(0)(0))
    End Function

    Public Function Column(ByVal sql As String) As Object()
        Return Rows(sql).Rows.Cast(Of DataRow).Select(Function(r) r(0)).ToArray()
    End Function

    Public Sub Exec(ByVal sql As String)
        Call New AdoceCommand(sql, con).ExecuteNonQuery()
    End Sub

    ''' <summary>A folder "Work" (ItemCode 2, LTID F1) holding the list of SeedList.</summary>
    Public Sub SeedFolderWithList()
        Exec("INSERT INTO Master VALUES(2, 'F1', 1, 'Work', 0, '', 0, '')")
        SeedList(2)
    End Sub

    ''' <summary>
    ''' The list "Shopping" (ItemCode 3, LTID L1) with columns Done, Item, Status and Notes, the
    ''' items Milk (100) with child Skimmed (200), and Bread (300) with child Rye (400), and one
    ''' category.
    ''' </summary>
    Public Sub SeedList(ByVal parentCode As Integer)
        Exec("INSERT INTO Master VALUES(3, 'L1', 0, 'Shopping', " & parentCode & ", '', 0, 'buy early');" &
             "INSERT INTO Details VALUES('L1', 1, 0, 0); INSERT INTO Details VALUES('L1', 6, 1, 1);" &
             "INSERT INTO Details VALUES('L1', 4, 2, 0); INSERT INTO Details VALUES('L1', 9, 3, 0);" &
             "INSERT INTO CategoryMaster VALUES('L1', 6, 'Dairy')")
        Dim cols As Integer() = {1, 6, 4, 9}
        Dim code As Integer = 1
        ' DataID, ParentID, Ident, then the values of Done, Item, Status and Notes.
        For Each item As String() In {New String() {"100", "0", "0", "False", "Milk", "1", ""},
                                      New String() {"200", "100", "1", "True", "Skimmed", "2", "low fat"},
                                      New String() {"300", "0", "0", "False", "Bread", "0", ""},
                                      New String() {"400", "300", "1", "False", "Rye", "0", ""}}
            For c As Integer = 0 To cols.Length - 1
                Exec("INSERT INTO LTValue VALUES(" & code & ", " & item(0) & ", 'L1', " & cols(c) & ", '" & item(c + 3) & "', " & item(2) & ", " & item(1) & ")")
                code += 1
            Next
        Next
    End Sub
End Module

Public Module Seeds
    ''' <summary>
    ''' The list "Kit" (ItemCode 4, LTID L2) with a column of every type: Done, Priority, Flag,
    ''' Status, Due Date, Item, Price, Quantity, Aisle (a category column, ColID 20, with the
    ''' values Front and Back) and Notes; and one item, Tent (DataID 100).
    ''' </summary>
    Public Sub SeedEveryType()
        Exec("INSERT INTO Master VALUES(4, 'L2', 0, 'Kit', 0, '', 0, '');" &
             "INSERT INTO ColMaster VALUES(20, 'Aisle', 'Category', 0);" &
             "INSERT INTO CategoryMaster VALUES('L2', 20, 'Front'); INSERT INTO CategoryMaster VALUES('L2', 20, 'Back')")
        Dim cols As Integer() = {1, 2, 3, 4, 5, 6, 7, 8, 20, 9}
        Dim values As String() = {"False", "2", "1", "0", "12/24/2026", "Tent", "99.5", "1", "Front", "big"}
        For c As Integer = 0 To cols.Length - 1
            Exec("INSERT INTO Details VALUES('L2', " & cols(c) & ", " & c & ", " & If(cols(c) = 6, 1, 0) & ");" &
                 "INSERT INTO LTValue VALUES(" & (c + 1) & ", 100, 'L2', " & cols(c) & ", '" & values(c) & "', 0, 0)")
        Next
    End Sub

    ''' <summary>A private field of a form, such as its control arrays.</summary>
    Public Function Field(Of T)(ByVal owner As Object, ByVal name As String) As T
        Return CType(owner.GetType().GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(owner), T)
    End Function

End Module
