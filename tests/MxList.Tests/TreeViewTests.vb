''' <summary>Job 19: the tree view, its check boxes on the Yes/No column and its menus.</summary>
Public Class TreeViewTests
    Implements IDisposable
    Private ReadOnly app As New Running

    Public Sub New()
        SeedList(0)
        ' Copies the rows of DataID 200 and 400 with DataID raised by 50 and ItemCode by 100,
        ' keeping LTID, ColID, Ident and ParentID, so each copy sits under the same parent as its
        ' source. Only column 6 changes: 'Whole' for the copy of 200 (DataID 250) and 'Wheat' for
        ' the copy of 400 (DataID 450).
        Exec("INSERT INTO LTValue SELECT ItemCode + 100, DataID + 50, LTID, ColID, CASE WHEN ColID <> 6 THEN Value WHEN DataID = 200 THEN 'Whole' ELSE 'Wheat' END, Ident, ParentID FROM LTValue WHERE DataID IN (200, 400)")
        app.OpenList("Shopping")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        app.Dispose()
    End Sub

    ''' <summary>Taps the check box of a node.</summary>
    Private Sub Tick(ByVal node As TreeNode)
        app.TapNode(node, -9)
    End Sub

    <Fact>
    Public Sub CheckExpandCollapseAndDeleteCheckedItems()
        ' The list view is still showing, so the expand item only reports that it needs the tree
        ' view.
        app.Do(Sub() objReadWrite.MenuItem9.PerformClick())
        Assert.Equal("This is available only in Tree View ", Running.Messages.Last())

        ' Index 1 of the views combo switches to the tree view, whose TreeItems control shows
        ' check boxes.
        app.Do(Sub() objReadWrite.CboViews.SelectedIndex = 1)
        Dim items As TreeView = objTreeView.TreeItems
        Assert.True(items.CheckBoxes)
        Assert.Equal({"Item"}, objTreeView.cboTree.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray())
        Assert.Equal(2, items.Nodes.Count)
        ' A column not ticked in "Column For Tree" stays out of the text.
        Assert.Equal("Milk--", items.Nodes(0).Text)
        ' The child node's check box follows the Done value stored for it.
        app.Do(Sub() items.SelectedNode = items.Nodes(0))
        Assert.Equal("Skimmed--", items.Nodes(0).Nodes(0).Text)
        Assert.True(items.Nodes(0).Nodes(0).Checked)
        ' MenuItem9 expands the selected node and MenuItem10 collapses it.
        app.Do(Sub() objReadWrite.MenuItem9.PerformClick())
        Assert.True(items.Nodes(0).IsExpanded)
        app.Do(Sub() objReadWrite.MenuItem10.PerformClick())
        Assert.False(items.Nodes(0).IsExpanded)

        app.Do(Sub() items.SelectedNode = items.Nodes(1))
        app.Do(Sub() items.ExpandAll())
        Tick(items.Nodes(0))
        Tick(items.Nodes(1).Nodes(0))
        ' A tick writes straight into the grid's Done column for that node, and the first
        ' top-level node is NodeID 100.
        Assert.Equal(True, objReadWrite.dtGrid.Select("NodeID=100")(0)("Done"))
        ' Delete Checked Items takes every checked item, at every level.
        Running.Answers.Enqueue("Yes")
        app.Do(Sub() objReadWrite.MenuItem5.PerformClick())
        ' Node 100 goes with every child under it, and ticked child 400 goes too, so only parent
        ' 300 and its unticked child 450 are left.
        Assert.Equal(New Object() {300L, 450L}, Column("select distinct DataID from LTValue order by DataID"))
        Assert.Equal(1, items.Nodes.Count)

        Tick(items.Nodes(0))
        ' ToolBarButton1 saves the tick, so ColID 1 of DataID 300 is stored as the text "True".
        app.Press(objTreeView.ToolBar1, objTreeView.ToolBarButton1)
        Assert.Equal("True", Scalar("select Value from LTValue where DataID=300 and ColID=1"))
    End Sub

    <Fact>
    Public Sub TickingAnItemTicksEachOfItsChildren()
        app.Do(Sub() objReadWrite.CboViews.SelectedIndex = 1)
        Dim items As TreeView = objTreeView.TreeItems
        app.Do(Sub()
                   items.SelectedNode = items.Nodes(1)
                   items.ExpandAll()
               End Sub)
        Tick(items.Nodes(1))
        Assert.Equal({True, True, True}, {items.Nodes(1).Checked, items.Nodes(1).Nodes(0).Checked, items.Nodes(1).Nodes(1).Checked})
        Assert.Equal(New Object() {True, True, True}, objReadWrite.dtGrid.Select("NodeID in (300, 400, 450)").Select(Function(r) r("Done")).ToArray())
    End Sub
End Class
