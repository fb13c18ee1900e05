''' <summary>Job 19: the tree view, its check boxes on the Yes/No column and its menus.</summary>
Public Class TreeViewTests
    Implements IDisposable
    Private ReadOnly app As New Running

    Public Sub New()
        SeedList(0)
        app.OpenList("Shopping")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        app.Dispose()
    End Sub

    <Fact>
    Public Sub CheckExpandCollapseAndDeleteCheckedItems()
        app.Do(Sub() objReadWrite.MenuItem9.PerformClick())
        Assert.Equal("This is available only in Tree View ", Running.Messages.Last())

        app.Do(Sub() objReadWrite.CboViews.SelectedIndex = 1)
        Dim items As TreeView = objTreeView.TreeItems
        Assert.True(items.CheckBoxes)
        Assert.Equal({"Item"}, objTreeView.cboTree.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray())
        Assert.Equal(2, items.Nodes.Count)
        Assert.StartsWith("Milk--", items.Nodes(0).Text)
        app.Do(Sub() items.SelectedNode = items.Nodes(0))
        Assert.StartsWith("Skimmed--", items.Nodes(0).Nodes(0).Text)
        Assert.True(items.Nodes(0).Nodes(0).Checked)
        app.Do(Sub() objReadWrite.MenuItem9.PerformClick())
        Assert.True(items.Nodes(0).IsExpanded)
        app.Do(Sub() objReadWrite.MenuItem10.PerformClick())
        Assert.False(items.Nodes(0).IsExpanded)

        app.Do(Sub()
                   items.Nodes(0).Checked = True
                   items.Nodes(1).Checked = True
               End Sub)
        Assert.Equal(True, objReadWrite.dtGrid.Select("NodeID=100")(0)("Done"))
        ' Delete Checked Items takes every checked item at the top.
        Running.Answers.Enqueue("Yes")
        app.Do(Sub() items.Nodes(0).Checked = False)
        app.Do(Sub() objReadWrite.MenuItem5.PerformClick())
        Assert.Equal(0L, Scalar("select count(*) from LTValue where DataID=300"))
        Assert.Equal(1, items.Nodes.Count)

        app.Do(Sub() items.Nodes(0).Checked = True)
        app.Press(objTreeView.ToolBar1, objTreeView.ToolBarButton1)
        Assert.Equal("True", Scalar("select Value from LTValue where DataID=100 and ColID=1"))
    End Sub
End Class
