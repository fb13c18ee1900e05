''' <summary>Job 20: the column view ticks, orders, adds and renames the columns of a list.</summary>
Public Class ColumnViewTests
    Implements IDisposable
    Private ReadOnly app As New Running

    Public Sub New()
        SeedList(0)
        app.OpenList("Shopping")
        app.Do(Sub() objReadWrite.CboViews.SelectedIndex = 4)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        app.Dispose()
    End Sub

    Private Function Names() As String()
        Return objColumnView.lstCollumn.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray()
    End Function

    <Fact>
    Public Sub AddReorderAndSaveTheColumns()
        Dim cv As frmColumnView = objColumnView
        Assert.Equal({"Done", "Item", "Status", "Priority", "Flag", "Due Date", "Price", "Quantity"}, Names())
        Assert.Equal(3, cv.lstCollumn.CheckedItems.Count)

        app.Press(cv.ToolBar1, cv.ToolBarButton2)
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
                   cv.lstNewCollum.SelectedIndex = 2
                   cv.cmdNewCollumOK.PerformClick()
               End Sub)
        Assert.Equal("Brand", Names().Last())

        ' Status moves up above Item; Flag is ticked.
        app.Do(Sub() cv.lstCollumn.Items(2).Focused = True)
        app.Do(Sub() Running.Raise(cv.cmdUp, "OnClick"))
        app.Do(Sub() cv.lstCollumn.Items(4).Checked = True)
        Assert.Equal({"Done", "Status", "Item"}, Names().Take(3).ToArray())

        app.Do(Sub() cv.CboViews.SelectedIndex = 0)
        Dim brand As Object = Scalar("select ColID from ColMaster where CollumName='Brand' and DataType='Number'")
        Assert.Equal(New Object() {1L, 4L, 6L, 3L, brand, 9L}, Column("select ColID from Details where LTID='L1' order by OrderNo"))
        Assert.Equal({"Done", "Status", "Item", "Flag", "Brand"}, {4, 5, 6, 7, 8}.Select(Function(c) CStr(objReadWrite.flgGrid(0, c))).ToArray())
        ' The values follow when the list is saved.
        app.Press(objReadWrite.ToolBar1, objReadWrite.ToolBarButton1)
        Assert.Equal(New Object() {"0", "0"}, Column("select Value from LTValue where LTID='L1' and DataID=100 and ColID in (3, " & brand & ") order by ColID"))
    End Sub
End Class
