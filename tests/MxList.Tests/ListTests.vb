''' <summary>Jobs 12, 13, 17, 18, 21, 22 and 25: the list screen and its grid.</summary>
Public Class ListTests
    Implements IDisposable
    ''' <summary>
    ''' Each test gets a fresh program. The constructor then seeds list 0, which the tests open by
    ''' the name Shopping: Milk (100) with child Skimmed (200) and Bread (300) with child Rye (400),
    ''' each item holding four values.
    ''' </summary>
    Private ReadOnly app As New Running

    Public Sub New()
        SeedList(0)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        app.Dispose()
    End Sub

    <Fact>
    Public Sub OpenShowsTheColumnsAndTopLevelItems()
        app.OpenList("Shopping")
        Assert.True(objReadWrite.Visible)
        ' strColID lists the list's four column IDs. Header row 0 names columns 1, 6 and 4 in grid
        ' cells 4 to 6, while grid column 1 is kept at zero width.
        Assert.Equal("1,6,4,9", objReadWrite.strColID)
        Assert.Equal({"Done", "Item", "Status"}, {objReadWrite.flgGrid(0, 4), objReadWrite.flgGrid(0, 5), objReadWrite.flgGrid(0, 6)})
        Assert.Equal({"Milk", "Bread"}, app.GridColumn(5))
        Assert.Equal({"False", "False"}, app.GridColumn(4))
        ' Milk, the first row of dtShowGrid, has a child and carries + in the fourth column.
        Assert.Equal("+", objReadWrite.dtShowGrid.Rows(0)(3))
        Assert.Equal(0, objReadWrite.flgGrid.Cols(1).Width)
    End Sub

    <Fact>
    Public Sub APasswordIsAskedBeforeTheListOpens()
        ' A wrong password leaves the list closed. The loop then shows the right password opening
        ' it twice: Done (ToolBarButton1) returns to Home, OpenList asks for the password again,
        ' and CmdNew stays disabled while the list is open.
        Exec("update Master set Password='pw' where LTID='L1'")
        app.OpenList("Shopping")
        Assert.Null(objReadWrite)
        app.Do(Sub()
                   objPassword.txtPassAgain.Text = "px"
                   objPassword.cmdPassOK.PerformClick()
               End Sub)
        Assert.Equal("Please enter correct password", Running.Messages.Last())
        Assert.Null(objReadWrite)
        ' The right password opens the list, the first time and again after Done, and Home
        ' stays behind it.
        For Each time As Integer In {1, 2}
            app.Do(Sub()
                       objPassword.txtPassAgain.Text = "pw"
                       objPassword.cmdPassOK.PerformClick()
                   End Sub)
            Assert.Equal({"Milk", "Bread"}, app.GridColumn(5))
            Assert.Null(objPassword)
            Assert.False(objHome.CmdNew.Enabled)
            app.Press(objReadWrite.ToolBar1, objReadWrite.ToolBarButton1)
            app.OpenList("Shopping")
        Next
    End Sub

    <Fact>
    Public Sub NavigateIntoChildrenBackAndAsATree()
        app.OpenList("Shopping")
        ' Tapping column 3 of grid row 2 enters Bread's level, which shows Rye. dtCombo, behind
        ' cboNavigation, gains a row for each level entered, with the top level at index 0.
        app.Tap(2, 3)
        Assert.Equal({"Rye"}, app.GridColumn(5))
        Assert.Equal(2, objReadWrite.dtCombo.Rows.Count)
        Assert.Equal("2. Bread", objReadWrite.dtCombo.Rows(1)("Name"))
        app.Do(Sub() objReadWrite.cboNavigation.SelectedIndex = 0)
        Assert.Equal({"Milk", "Bread"}, app.GridColumn(5))
        Assert.Equal(1, objReadWrite.dtCombo.Rows.Count)

        app.Tap(1, 3)
        Assert.Equal({"Skimmed"}, app.GridColumn(5))
        ' cmdHome returns straight to the top level, just as index 0 of cboNavigation does.
        app.Do(Sub() objReadWrite.cmdHome.PerformClick())
        Assert.Equal({"Milk", "Bread"}, app.GridColumn(5))

        ' The view icon shows every level at once, children after their parent.
        app.Do(Sub() objReadWrite.PictureBoxViews_Click(Nothing, EventArgs.Empty))
        Assert.Equal(1S, objReadWrite.intView)
        Assert.Equal({"Milk", "Skimmed", "Bread", "Rye"}, app.GridColumn(5))
        Dim g As C1.Win.C1FlexGrid.C1FlexGrid = objReadWrite.flgGrid
        ' Grid rows 1 to 4 hold nodes of levels 0, 1, 0 and 1, and Milk's node has one child.
        Assert.Equal({0, 1, 0, 1}, Enumerable.Range(1, 4).Select(Function(r) g.Rows(r).Node.Level).ToArray())
        Assert.Equal(1, g.Rows(1).Node.Children)
        ' A second click with no sender switches intView back to 0, and only the top level shows
        ' again.
        app.Do(Sub() objReadWrite.PictureBoxViews_Click(Nothing, EventArgs.Empty))
        Assert.Equal({"Milk", "Bread"}, app.GridColumn(5))
    End Sub

    <Fact>
    Public Sub TreeModeNeedsATextColumn()
        ' A list opened before, with a text column, does not lend it its tree column.
        Exec("INSERT INTO Master VALUES(5, 'L3', 0, 'Ticks', 0, '', 0, ''); INSERT INTO Details VALUES('L3', 1, 0, 0); INSERT INTO Details VALUES('L3', 9, 1, 0)")
        app.OpenList("Shopping")
        app.Press(objReadWrite.ToolBar1, objReadWrite.ToolBarButton1)
        app.OpenList("Ticks")
        app.Do(Sub() objReadWrite.PictureBoxViews_Click(Nothing, EventArgs.Empty))
        Assert.Equal("This view in not permissible for this list", Running.Messages.Last())
        Assert.Equal(0S, objReadWrite.intView)
    End Sub

    <Fact>
    Public Sub DuplicateCopiesTheSelectedItemInListViewOnly()
        app.OpenList("Shopping")
        app.Tap(1, 5)
        ' MenuItem4 duplicates the selected Milk in grid row 1. The copy is stored as DataID 401
        ' with Milk's four values, read here in ItemCode order.
        app.Do(Sub() objReadWrite.MenuItem4.PerformClick())
        Assert.Equal({"Milk", "Milk", "Bread"}, app.GridColumn(5))
        Assert.Equal(New Object() {"False", "Milk", "1", ""}, Column("select Value from LTValue where LTID='L1' and DataID=401 order by ItemCode"))
        ' The copy is the item selected next.
        Assert.Equal(1, objReadWrite.tableRowIndex)
        ' Grid row 2 is the copy, because row 0 is the header and row 1 is the original.
        Assert.True(objReadWrite.flgGrid.Rows(2).Selected)

        ' Inside a level, the copy shows beside its original.
        app.Tap(1, 3)
        app.Tap(1, 5)
        app.Do(Sub() objReadWrite.MenuItem4.PerformClick())
        Assert.Equal({"Skimmed", "Skimmed"}, app.GridColumn(5))
        ' pnlGrid is still enabled after a copy is made inside a level.
        Assert.True(objReadWrite.pnlGrid.Enabled)

        ' Index 1 of CboViews opens the tree view form. From there, MenuItem4 only shows the
        ' message and copies nothing.
        app.Do(Sub() objReadWrite.CboViews.SelectedIndex = 1)
        app.Do(Sub() objReadWrite.MenuItem4.PerformClick())
        Assert.Equal("This is available only in List View ", Running.Messages.Last())
    End Sub

    <Fact>
    Public Sub DeleteMovesTheChildrenUp()
        app.OpenList("Shopping")
        app.Tap(2, 5)
        ' The message box answerer takes the answers in order. No declines the confirmation, so
        ' Bread's four values stay.
        Running.Answers.Enqueue("No")
        app.Press(objReadWrite.ToolBar1, objReadWrite.ToolBarButton4)
        Assert.Equal(4L, Scalar("select count(*) from LTValue where DataID=300"))

        ' Bread's child goes under Milk, the item shown above it.
        Running.Answers.Enqueue("Yes")
        app.Press(objReadWrite.ToolBar1, objReadWrite.ToolBarButton4)
        Assert.Equal(0L, Scalar("select count(*) from LTValue where DataID=300"))
        ' Only ParentID 100, Milk's data ID, remains among Rye's rows.
        Assert.Equal(New Object() {100L}, Rows("select distinct ParentID from LTValue where DataID=400").Rows.Cast(Of DataRow).Select(Function(r) r(0)).ToArray())
        Assert.Equal({"Milk"}, app.GridColumn(5))

        ' The first item has none above it, so its children go to its own level.
        Running.Answers.Enqueue("Yes")
        ' tableRowIndex 0 selects Milk, the first item of the level. After the delete, Skimmed
        ' (200) and Rye (400) both get ParentID 0.
        app.Do(Sub() objReadWrite.tableRowIndex = 0)
        app.Press(objReadWrite.ToolBar1, objReadWrite.ToolBarButton4)
        Assert.Equal(New Object() {0L}, Rows("select distinct ParentID from LTValue where DataID in (200, 400)").Rows.Cast(Of DataRow).Select(Function(r) r(0)).ToArray())
        ' The column is sorted before the comparison, so only which items show is checked, not
        ' their order.
        Assert.Equal({"Skimmed", "Rye"}, app.GridColumn(5).OrderByDescending(Function(s) s).ToArray())
    End Sub

    <Fact>
    Public Sub DeleteInsideALevelSelectsTheItemAbove()
        ' Whole (500) is a copy of Skimmed with the same parent, so Milk's level holds two items.
        ' Deleting the second, grid row 2, leaves Skimmed at index 0 with grid row 1 selected.
        Exec("INSERT INTO LTValue SELECT ItemCode + 100, 500, LTID, ColID, CASE WHEN ColID = 6 THEN 'Whole' ELSE Value END, Ident, ParentID FROM LTValue WHERE DataID = 200")
        app.OpenList("Shopping")
        app.Tap(1, 3)
        app.Tap(2, 5)
        Running.Answers.Enqueue("Yes")
        app.Press(objReadWrite.ToolBar1, objReadWrite.ToolBarButton4)
        Assert.Equal({"Skimmed"}, app.GridColumn(5))
        Assert.Equal(0, objReadWrite.tableRowIndex)
        Assert.True(objReadWrite.flgGrid.Rows(1).Selected)
    End Sub

    ''' <summary>Bread is done, and Eggs (500) is a third item at the top.</summary>
    Private Sub SeedEggsAndBreadDone()
        ' Bread's Done value becomes True, and Eggs copies Milk's values. MenuItem8 then leaves
        ' objSort open for the caller.
        Exec("update LTValue set Value='True' where DataID=300 and ColID=1;" &
             "INSERT INTO LTValue SELECT ItemCode + 100, 500, LTID, ColID, CASE WHEN ColID = 6 THEN 'Eggs' ELSE Value END, Ident, ParentID FROM LTValue WHERE DataID = 100")
        app.OpenList("Shopping")
        app.Do(Sub() objReadWrite.MenuItem8.PerformClick())
    End Sub

    <Fact>
    Public Sub SortByLeadsThenByBreaksItsTiesAndClear()
        SeedEggsAndBreadDone()
        ' The expected order follows from sorting by Done, where Milk and Eggs are False and Bread
        ' is True, then breaking the Milk and Eggs tie by Item, which puts Eggs before Milk.
        app.Do(Sub()
                   objSort.cboSort1.SelectedIndex = 1
                   objSort.cboSort2.SelectedIndex = 2
                   objSort.cmdSortOK.PerformClick()
               End Sub)
        Assert.Equal({"Eggs", "Milk", "Bread"}, app.GridColumn(5))
        app.Do(Sub() objSort.cmdSortClear.PerformClick())
        Assert.Equal({"Milk", "Bread", "Eggs"}, app.GridColumn(5))
        ' Clear restores the order of the data IDs, children included: dtGrid's second column runs
        ' 100, 200, 300, 400, 500.
        Assert.Equal(New Object() {100L, 200L, 300L, 400L, 500L}, objReadWrite.dtGrid.Rows.Cast(Of DataRow).Select(Function(r) r(1)).ToArray())
    End Sub

    <Fact>
    Public Sub ASortStaysAfterVisitingChildren()
        SeedEggsAndBreadDone()
        ' Item sorted with lstSort1 at index 1 gives Milk, Eggs, Bread, reverse alphabetical.
        ' Entering Milk's level and returning through cboNavigation keeps that order.
        app.Do(Sub()
                   objSort.cboSort1.SelectedIndex = 2
                   objSort.lstSort1.SelectedIndex = 1
                   objSort.cmdSortOK.PerformClick()
               End Sub)
        Assert.Equal({"Milk", "Eggs", "Bread"}, app.GridColumn(5))
        app.Tap(1, 3)
        app.Do(Sub() objReadWrite.cboNavigation.SelectedIndex = 0)
        Assert.Equal({"Milk", "Eggs", "Bread"}, app.GridColumn(5))
    End Sub

    <Fact>
    Public Sub ClearColumnWritesTheTypeDefault()
        app.OpenList("Shopping")
        ' MenuItem7 opens objClearColumns, which lists the three shown column names in grid order.
        app.Do(Sub() objReadWrite.MenuItem7.PerformClick())
        Assert.Equal({"Done", "Item", "Status"}, objClearColumns.lstClearColumn.Items.Cast(Of String).ToArray())
        app.Do(Sub()
                   ' Clearing Item (index 1) stores an empty string in every row. Clearing Status
                   ' (index 2) below stores 0.
                   objClearColumns.lstClearColumn.SelectedIndex = 1
                   objClearColumns.cmdClear.PerformClick()
               End Sub)
        Assert.Equal({"", ""}, app.GridColumn(5))
        Assert.Equal(New Object() {""}, Column("select distinct Value from LTValue where LTID='L1' and ColID=6"))

        app.Do(Sub() objReadWrite.MenuItem7.PerformClick())
        app.Do(Sub()
                   objClearColumns.lstClearColumn.SelectedIndex = 2
                   objClearColumns.cmdClear.PerformClick()
               End Sub)
        Assert.Equal(New Object() {"0"}, Column("select distinct Value from LTValue where LTID='L1' and ColID=4"))
    End Sub

    <Fact>
    Public Sub DoneSavesEveryValueAndReturnsHome()
        app.OpenList("Shopping")
        app.Tap(2, 5)
        ' Bread is duplicated, and Skimmed (NodeID 200) is renamed Oat in dtGrid before Done. The
        ' 16 seeded values plus the copy's 4 give 20 rows.
        app.Do(Sub() objReadWrite.MenuItem4.PerformClick())
        app.Do(Sub() objReadWrite.dtGrid.Select("NodeID=200")(0)("Item") = "Oat")
        app.Press(objReadWrite.ToolBar1, objReadWrite.ToolBarButton1)
        Assert.Equal(20L, Scalar("select count(*) from LTValue where LTID='L1'"))
        Assert.Equal("Oat", Scalar("select Value from LTValue where LTID='L1' and DataID=200 and ColID=6"))
        ' Done also leaves IsDefault set to True on the Details row of column 6, the Item column.
        Assert.Equal(New Object() {True}, Column("select IsDefault from Details where LTID='L1' and ColID=6"))
        Assert.True(objHome.Enabled)

        ' Reopened, the list shows what was saved.
        app.Do(Sub() objHome.previousList = "")
        app.OpenList("Shopping")
        Assert.Equal({"Milk", "Bread", "Bread"}, app.GridColumn(5))
    End Sub
End Class
