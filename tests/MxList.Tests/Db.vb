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

    Public Sub Exec(ByVal sql As String)
        Call New AdoceCommand(sql, con).ExecuteNonQuery()
    End Sub

    ''' <summary>
    ''' A folder "Work" (ItemCode 2) holding the list "Shopping" (ItemCode 3, LTID L1): columns
    ''' Done, Item and Notes, two items (the second a child of the first) and one category.
    ''' </summary>
    Public Sub SeedFolderWithList()
        Exec("INSERT INTO Master VALUES(2, 'F1', 1, 'Work', 0, '', 0, '');" &
             "INSERT INTO Master VALUES(3, 'L1', 0, 'Shopping', 2, '', 0, 'buy early');" &
             "INSERT INTO Details VALUES('L1', 1, 0, 0); INSERT INTO Details VALUES('L1', 6, 1, 1); INSERT INTO Details VALUES('L1', 9, 2, 0);" &
             "INSERT INTO LTValue VALUES(1, 100, 'L1', 1, 'False', 0, 0); INSERT INTO LTValue VALUES(2, 100, 'L1', 6, 'Milk', 0, 0); INSERT INTO LTValue VALUES(3, 100, 'L1', 9, '', 0, 0);" &
             "INSERT INTO LTValue VALUES(4, 200, 'L1', 1, 'True', 1, 100); INSERT INTO LTValue VALUES(5, 200, 'L1', 6, 'Skimmed', 1, 100); INSERT INTO LTValue VALUES(6, 200, 'L1', 9, 'low fat', 1, 100);" &
             "INSERT INTO CategoryMaster VALUES('L1', 6, 'Dairy')")
    End Sub
End Module
