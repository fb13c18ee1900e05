''' <summary>Job 28: a new list through the wizard, from a template.</summary>
Public Class WizardTests
    Implements IDisposable
    Private ReadOnly app As New Running

    Public Sub New()
        ' The shipped template "To Do" with one item, Pack.
        Exec("INSERT INTO LTValue VALUES(1, 100, 'Template1', 1, 'False', 0, 0); INSERT INTO LTValue VALUES(2, 100, 'Template1', 6, 'Pack', 0, 0);" &
             "INSERT INTO LTValue VALUES(3, 100, 'Template1', 9, '', 0, 0)")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        app.Dispose()
    End Sub

    ''' <summary>A tap on an item of a list view selects that item alone.</summary>
    Private Shared Sub Tap(ByVal list As ListView, ByVal index As Integer)
        For Each i As ListViewItem In list.Items
            i.Selected = (i.Index = index)
        Next
    End Sub

    <Fact>
    Public Sub ChooseOrderAndNameTheColumnsOfTheNewList()
        app.Do(Sub() objHome.CmdNew.PerformClick())
        Dim wz As frmWizardList = objWizardList
        Assert.Equal("To Do", wz.treeTemplate.SelectedNode.Text)
        app.Do(Sub()
                   wz.treeTemplate.SelectedNode = Nothing
                   wz.cmdNextWizard.PerformClick()
               End Sub)
        Assert.Equal("You must select the type of list", Running.Messages.Last())
        app.Do(Sub()
                   wz.treeTemplate.SelectedNode = wz.treeTemplate.Nodes(0)
                   wz.cmdNextWizard.PerformClick()
               End Sub)
        Dim names As Func(Of String()) = Function() wz.cboTree.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray()
        Assert.Equal({"Done", "Item"}, names())

        ' Priority goes in after the selected column; a "New" type comes in under its own name.
        app.Do(Sub()
                   Tap(wz.cboTree, 1)
                   wz.lstSrcCol.SelectedIndex = 0
                   wz.cmdSrcDes.PerformClick()
               End Sub)
        Dim category As Integer = CType(wz.lstSrcCol.DataSource, DataTable).Rows.Cast(Of DataRow).ToList().FindIndex(Function(r) CStr(r("CollumName")) = "New Category")
        app.Do(Sub()
                   Tap(wz.cboTree, 2)
                   wz.lstSrcCol.SelectedIndex = category
                   wz.cmdSrcDes.PerformClick()
               End Sub)
        Assert.Equal({"Done", "Item", "Priority", "Category"}, names())
        app.Do(Sub() Tap(wz.cboTree, 3))
        app.Do(Sub() Running.Raise(wz.cmdUp, "OnClick"))
        Assert.Equal({"Done", "Item", "Category", "Priority"}, names())
        app.Do(Sub()
                   Tap(wz.cboTree, 0)
                   wz.lstSrcCol.SelectedIndex = 0
                   wz.cmdDesSrc.PerformClick()
               End Sub)
        Assert.Equal({"Item", "Category", "Priority"}, names())

        app.Do(Sub()
                   wz.cboTree.Items(0).Checked = False
                   wz.cmdNextWizardCol.PerformClick()
               End Sub)
        Assert.Equal("Please Select the column for Tree View", Running.Messages.Last())
        app.Do(Sub()
                   wz.cboTree.Items(0).Checked = True
                   wz.cmdNextWizardCol.PerformClick()
                   wz.txtName.Text = ""
                   wz.CmdOK.PerformClick()
               End Sub)
        Assert.Equal("Please Enter Name For The New List", Running.Messages.Last())
        app.Do(Sub()
                   wz.txtName.Text = "Trip"
                   wz.CmdOK.PerformClick()
               End Sub)
        Dim ltid As String = CStr(Scalar("select LTID from Master where FolderName='Trip' and IsTemplate = False"))
        Dim categoryId As Object = Scalar("select ColID from ColMaster where CollumName='Category' and DataType='Category'")
        Assert.Equal(New Object() {6L, categoryId, 2L, 9L}, Column("select ColID from Details where LTID='" & ltid & "' order by OrderNo"))
        Assert.Equal(New Object() {"0", "Pack", "", ""}, Column("select Value from LTValue where LTID='" & ltid & "' and DataID=100 order by ColID"))
        Assert.Contains("Trip", objHome.TreeList.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
    End Sub
End Class
