''' <summary>Job 20: the column view ticks, orders, adds and renames the columns of a list.</summary>
Public Class ColumnViewTests
    Implements IDisposable
    ''' <summary>
    ''' Each test gets its own Running, released in Dispose.
    ''' </summary>
    Private ReadOnly app As New Running

    ''' <summary>Shopping with a category column Aisle (ColID 20: Front, Back) before Notes.</summary>
    Public Sub New()
        SeedList(0)
        ' Aisle takes OrderNo 3 and Notes moves to 4. The copy gives each of the four items a
        ' Front value for ColID 20, keyed off its Done row. The ItemCodes 1, 5, 9 and 13 become
        ' 101, 105, 109 and 113, clear of the codes 1 to 16 that SeedList uses.
        Exec("INSERT INTO ColMaster VALUES(20, 'Aisle', 'Category', 0); INSERT INTO Details VALUES('L1', 20, 3, 0); update Details set OrderNo=4 where LTID='L1' and ColID=9;" &
             "INSERT INTO LTValue SELECT ItemCode + 100, DataID, LTID, 20, 'Front', Ident, ParentID FROM LTValue WHERE ColID = 1;" &
             "INSERT INTO CategoryMaster VALUES('L1', 20, 'Front'); INSERT INTO CategoryMaster VALUES('L1', 20, 'Back')")
        app.OpenList("Shopping")
        ' Entry 4 of the views combo brings up the column view that every test here reads through
        ' objColumnView.
        app.Do(Sub() objReadWrite.CboViews.SelectedIndex = 4)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        app.Dispose()
    End Sub

    Private Function Names() As String()
        Return objColumnView.lstCollumn.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray()
    End Function

    ''' <summary>Selects a column and renames it through the Rename button's panel.</summary>
    Private Sub Rename(ByVal index As Integer, ByVal name As String)
        Dim cv As frmColumnView = objColumnView
        ' Focusing the item marks the column that the Rename toolbar button then acts on.
        app.Do(Sub() cv.lstCollumn.Items(index).Focused = True)
        app.Press(cv.ToolBar1, cv.ToolBarButton3)
        app.Do(Sub()
                   cv.txtNewCollumName.Text = name
                   cv.cmdNewCollumOK.PerformClick()
               End Sub)
    End Sub

    <Fact>
    Public Sub AddReorderAndSaveTheColumns()
        Dim cv As frmColumnView = objColumnView
        ' The four ticked columns come first, in list order, followed by the unticked ones. Notes
        ' is not listed here although it is in Details.
        Assert.Equal({"Done", "Item", "Status", "Aisle", "Priority", "Flag", "Due Date", "Price", "Quantity"}, Names())
        Assert.Equal(4, cv.lstCollumn.CheckedItems.Count)

        app.Press(cv.ToolBar1, cv.ToolBarButton2)
        ' With no name typed, OK only reports.
        app.Do(Sub() cv.cmdNewCollumOK.PerformClick())
        Assert.Equal("First Enter the column name", Running.Messages.Last())
        app.Do(Sub()
                   cv.txtNewCollumName.Text = "Brand"
                   cv.lstNewCollum.SelectedIndex = -1
                   cv.cmdNewCollumOK.PerformClick()
               End Sub)
        Assert.Equal("Select the type of collum", Running.Messages.Last())
        Assert.Equal({"String", "Category", "Number", "Currency", "Date", "Yes/No"}, cv.lstNewCollum.Items.Cast(Of DataRowView).Select(Function(r) CStr(r(0))).ToArray())
        app.Do(Sub()
                   ' Index 2 is Number, and the new column joins the end of the list.
                   cv.lstNewCollum.SelectedIndex = 2
                   cv.cmdNewCollumOK.PerformClick()
               End Sub)
        Assert.Equal("Brand", Names().Last())

        ' Status moves up above Item; Flag is ticked.
        app.Do(Sub() cv.lstCollumn.Items(2).Focused = True)
        ' Status is focused, so Up swaps it with Item.
        app.Do(Sub() Running.Raise(cv.cmdUp, "OnClick"))
        app.Do(Sub() cv.lstCollumn.Items(5).Checked = True)
        Assert.Equal({"Done", "Status", "Item"}, Names().Take(3).ToArray())

        app.Do(Sub() cv.CboViews.SelectedIndex = 0)
        Dim brand As Object = Scalar("select ColID from ColMaster where CollumName='Brand' and DataType='Number'")
        ' Switching back to the grid writes the new order at once: the ticked columns in list
        ' order, the added Brand after Flag, and Notes (ColID 9) last even though the view never
        ' listed it. Grid header cells begin at column 4.
        Assert.Equal(New Object() {1L, 4L, 6L, 20L, 3L, brand, 9L}, Column("select ColID from Details where LTID='L1' order by OrderNo"))
        Assert.Equal({"Done", "Status", "Item", "Aisle", "Flag", "Brand"}, {4, 5, 6, 7, 8, 9}.Select(Function(c) CStr(objReadWrite.flgGrid(0, c))).ToArray())
        Assert.Equal("Item,Aisle,Brand", objReadWrite.strTree)
        ' The values follow when the list is saved.
        app.Press(objReadWrite.ToolBar1, objReadWrite.ToolBarButton1)
        ' Both columns new to the list, Flag (3) and Brand, get "0" for Milk once the list is
        ' saved.
        Assert.Equal(New Object() {"0", "0"}, Column("select Value from LTValue where LTID='L1' and DataID=100 and ColID in (3, " & brand & ") order by ColID"))
    End Sub

    <Fact>
    Public Sub TickingOneColumnAndUntickingAnotherKeepsEachColumnsValues()
        Dim cv As frmColumnView = objColumnView
        app.Do(Sub()
                   ' Index 2 is Status, now unticked; index 4 is Priority, now ticked.
                   cv.lstCollumn.Items(2).Checked = False
                   cv.lstCollumn.Items(4).Checked = True
               End Sub)
        app.Do(Sub() cv.CboViews.SelectedIndex = 0)
        Assert.Equal({"Done", "Item", "Aisle", "Priority"}, {4, 5, 6, 7}.Select(Function(c) CStr(objReadWrite.flgGrid(0, c))).ToArray())
        app.Press(objReadWrite.ToolBar1, objReadWrite.ToolBarButton1)
        ' Milk's rows sorted by ColID are Done (1), Priority (2) with a fresh "0", Item (6), Notes
        ' (9) and Aisle (20), still Front. Status (4) has no row left. The query needs no LTID
        ' filter because L1 is the only list seeded.
        Assert.Equal(New Object() {"False", "0", "Milk", "", "Front"}, Column("select Value from LTValue where DataID=100 order by ColID"))
    End Sub

    <Fact>
    Public Sub RenamingACategoryColumnKeepsItsValues()
        Dim cv As frmColumnView = objColumnView
        ' Index 3 is Aisle, the category column.
        Rename(3, "Zone")
        app.Do(Sub() cv.CboViews.SelectedIndex = 0)
        app.Press(objReadWrite.ToolBar1, objReadWrite.ToolBarButton1)
        ' The renamed column is looked up by its new name, so the check holds whichever ColID the
        ' rename leaves it with.
        Dim zone As Object = Scalar("select ColID from ColMaster where CollumName='Zone'")
        Assert.Equal(New Object() {"Front", "Back"}, Column("select CategoryName from CategoryMaster where LTID='L1' and ColID=" & zone))
    End Sub

    <Fact>
    Public Sub ARenamedColumnKeepsItsNameWhenMoved()
        Dim cv As frmColumnView = objColumnView
        Rename(1, "Thing")
        ' Thing is still focused from the rename, so Up moves it above Done.
        app.Do(Sub() Running.Raise(cv.cmdUp, "OnClick"))
        Assert.Equal({"Thing", "Done"}, Names().Take(2).ToArray())
        app.Do(Sub() cv.CboViews.SelectedIndex = 0)
        Assert.Equal({"Thing", "Done"}, {4, 5}.Select(Function(c) CStr(objReadWrite.flgGrid(0, c))).ToArray())
        ' The rename does not touch the shared Item row of ColMaster, so exactly one remains. L1's
        ' first column is now Thing's ColID.
        Assert.Equal(1L, Scalar("select count(*) from ColMaster where CollumName='Item'"))
        Dim thing As Object = Scalar("select ColID from ColMaster where CollumName='Thing'")
        Assert.Equal(thing, Column("select ColID from Details where LTID='L1' order by OrderNo")(0))
    End Sub
End Class
