''' <summary>Job 23: export the items of a list, with the ticked columns, to a new list.</summary>
Public Class ExportTests
    Implements IDisposable
    ''' <summary>
    ''' Each test gets its own Running, released in Dispose.
    ''' </summary>
    Private ReadOnly app As New Running

    Public Sub New()
        SeedList(0)
        app.OpenList("Shopping")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        app.Dispose()
    End Sub

    <Fact>
    Public Sub TickedColumnsAndTheirValuesMakeTheNewList()
        ' MenuItem12 opens the export form, which the test drives through objExportItem.
        app.Do(Sub() objReadWrite.MenuItem12.PerformClick())
        Dim items As ListView.ListViewItemCollection = objExportItem.lstNewListCols.Items
        app.Do(Sub()
                   For Each i As ListViewItem In items
                       i.Checked = False
                   Next
                   objExportItem.cmdOKCollums.PerformClick()
               End Sub)
        ' With every box unticked, OK only reports and makes no list.
        Assert.Equal("Select AtLeast One Collum To Export", Running.Messages.Last())

        ' The middle column, Item, stays behind.
        app.Do(Sub()
                   items(0).Checked = True
                   items(2).Checked = True
                   objExportItem.cmdOKCollums.PerformClick()
                   ' A name of a single space is refused as blank.
                   objExportItem.txtListName.Text = " "
                   objExportItem.cmdNewListOK.PerformClick()
               End Sub)
        Assert.Equal("Enter a name for the list", Running.Messages.Last())
        app.Do(Sub()
                   objExportItem.txtListName.Text = "Export"
                   objExportItem.cmdNewListOK.PerformClick()
               End Sub)
        Dim ltid As String = CStr(Scalar("select LTID from Master where FolderName='Export' and IsTemplate = False"))
        ' The new list gets Done (1), Status (4) and Notes (9), so Notes is present as well as the
        ' two ticked columns.
        Assert.Equal(New Object() {1L, 4L, 9L}, Column("select ColID from Details where LTID='" & ltid & "' order by OrderNo"))
        ' Skimmed (DataID 200) keeps its values for the exported columns: True, 2 and low fat.
        Assert.Equal(New Object() {"True", "2", "low fat"}, Column("select Value from LTValue where LTID='" & ltid & "' and DataID=200 order by ColID"))
        Assert.Equal(New Object() {1L, 4L, 9L}, Column("select ColID from LTValue where LTID='" & ltid & "' and DataID=200 order by ColID"))
        ' Each value row has its own ItemCode, the order the item view reads them in.
        Assert.Equal(12L, Scalar("select count(distinct ItemCode) from LTValue where LTID='" & ltid & "'"))
        Assert.Contains("Export", objHome.TreeList.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
        ' The export form closes once the list is made, which leaves its variable Nothing.
        Assert.Null(objExportItem)

        ' Saving the list then reloads Home's lists tree.
        app.Do(Sub() objHome.isListEdited = True)
        app.Press(objReadWrite.ToolBar1, objReadWrite.ToolBarButton1)
        ' Saving clears the flag, and the reloaded tree holds both lists.
        Assert.False(objHome.isListEdited)
        Assert.Equal({"Shopping", "Export"}, objHome.TreeList.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray())
    End Sub
End Class
