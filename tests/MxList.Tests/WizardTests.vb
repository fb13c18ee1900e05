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
            ' Only the item at index is selected and every other item is cleared, so an index
            ' outside the list clears them all.
            i.Selected = (i.Index = index)
        Next
    End Sub

    ''' <summary>The place of a column among the wizard's available columns.</summary>
    Private Shared Function SourceIndex(ByVal wz As frmWizardList, ByVal name As String) As Integer
        ' Looks up the CollumName field in the data table bound to lstSrcCol, and FindIndex gives
        ' -1 when no row has that name.
        Return CType(wz.lstSrcCol.DataSource, DataTable).Rows.Cast(Of DataRow).ToList().FindIndex(Function(r) CStr(r("CollumName")) = name)
    End Function

    <Fact>
    Public Sub ChooseOrderAndNameTheColumnsOfTheNewList()
        ' CmdNew opens the wizard with the first template already selected.
        app.Do(Sub() objHome.CmdNew.PerformClick())
        Dim wz As frmWizardList = objWizardList
        Assert.Equal("To Do", wz.treeTemplate.SelectedNode.Text)
        app.Do(Sub()
                   ' With no template selected, Next refuses to go on and shows a message.
                   wz.treeTemplate.SelectedNode = Nothing
                   wz.cmdNextWizard.PerformClick()
               End Sub)
        Assert.Equal("You must select the type of list", Running.Messages.Last())
        app.Do(Sub()
                   wz.treeTemplate.SelectedNode = wz.treeTemplate.Nodes(0)
                   wz.cmdNextWizard.PerformClick()
               End Sub)
        Dim names As Func(Of String()) = Function() wz.cboTree.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray()
        ' After the template step, the wizard's column list holds the template's columns.
        Assert.Equal({"Done", "Item"}, names())

        ' Priority goes in after the selected column; a "New" type comes in under its own name.
        app.Do(Sub()
                   ' The source column at index 0 goes in just after the tapped Item, so it lands
                   ' at index 2 as Priority.
                   Tap(wz.cboTree, 1)
                   wz.lstSrcCol.SelectedIndex = 0
                   wz.cmdSrcDes.PerformClick()
               End Sub)
        ' The "New Category" entry is looked up by name because its place among the source columns
        ' is not fixed.
        Dim category As Integer = SourceIndex(wz, "New Category")
        app.Do(Sub()
                   ' Tapping Priority at index 2 puts the new column after it, where it shows as
                   ' Category.
                   Tap(wz.cboTree, 2)
                   wz.lstSrcCol.SelectedIndex = category
                   wz.cmdSrcDes.PerformClick()
               End Sub)
        Assert.Equal({"Done", "Item", "Priority", "Category"}, names())
        app.Do(Sub() Tap(wz.cboTree, 3))
        ' cmdUp moves the tapped Category, at index 3, one place up, so it comes before Priority.
        app.Do(Sub() Running.Raise(wz.cmdUp, "OnClick"))
        Assert.Equal({"Done", "Item", "Category", "Priority"}, names())
        app.Do(Sub()
                   Tap(wz.cboTree, 0)
                   wz.lstSrcCol.SelectedIndex = 0
                   ' cmdDesSrc takes the tapped column, Done at index 0, out of the new list.
                   wz.cmdDesSrc.PerformClick()
               End Sub)
        Assert.Equal({"Item", "Category", "Priority"}, names())

        app.Do(Sub()
                   ' Unticking Item, the only column ticked for the tree, makes the next step
                   ' refuse.
                   wz.cboTree.Items(0).Checked = False
                   wz.cmdNextWizardCol.PerformClick()
               End Sub)
        Assert.Equal("Please Select the column for Tree View", Running.Messages.Last())
        app.Do(Sub()
                   wz.cboTree.Items(0).Checked = True
                   wz.cmdNextWizardCol.PerformClick()
                   ' A blank name on the name step is refused with a message.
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
        ' The saved column order follows the wizard's list, and ColID 9 comes last even though it
        ' was never among the names shown.
        Assert.Equal(New Object() {6L, categoryId, 2L, 9L}, Column("select ColID from Details where LTID='" & ltid & "' order by OrderNo"))
        ' The template item Pack is copied into the new list under DataID 100, with four values
        ' ordered by ColID.
        Assert.Equal(New Object() {"0", "Pack", "", ""}, Column("select Value from LTValue where LTID='" & ltid & "' and DataID=100 order by ColID"))
        Assert.Contains("Trip", objHome.TreeList.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
    End Sub

    <Fact>
    Public Sub ANewTypeTwiceABlankRenameAndANameCancelled()
        app.Do(Sub() objHome.CmdNew.PerformClick())
        Dim wz As frmWizardList = objWizardList
        ' Next with the preselected template goes straight on to the column step.
        app.Do(Sub() wz.cmdNextWizard.PerformClick())
        Dim newString As Integer = SourceIndex(wz, "New String")
        app.Do(Sub()
                   Tap(wz.cboTree, 1)
                   ' Adding "New String" twice gives two distinct columns, and the last assert
                   ' finds them named String and String1.
                   For Each time As Integer In {1, 2}
                       wz.lstSrcCol.SelectedIndex = newString
                       wz.cmdSrcDes.PerformClick()
                   Next
               End Sub)
        ' A blank name when renaming a column closes the panel and the wizard goes on.
        app.Do(Sub()
                   ' The column details panel reuses txtName, so a blank name followed by OK only
                   ' closes the panel.
                   wz.cmdColumnDetails.PerformClick()
                   wz.txtName.Text = ""
                   wz.CmdOK.PerformClick()
               End Sub)
        Assert.True(wz.pnlWizardColumns.Enabled)
        ' Cancel on the name step, then Next again: the list still gets one Notes column.
        app.Do(Sub()
                   wz.cmdNextWizardCol.PerformClick()
                   wz.cmdCancel.PerformClick()
                   wz.cmdNextWizardCol.PerformClick()
                   wz.txtName.Text = "Trip"
                   wz.CmdOK.PerformClick()
               End Sub)
        Dim ltid As String = CStr(Scalar("select LTID from Master where FolderName='Trip'"))
        ' OrderNo above 3 finds only ColID 9, so the repeated Next does not add it a second time.
        Assert.Equal(New Object() {9L}, Column("select ColID from Details where LTID='" & ltid & "' and OrderNo > 3"))
        Assert.Equal(New Object() {"String", "String"}, Column("select DataType from ColMaster where CollumName in ('String', 'String1')"))
    End Sub

    <Fact>
    Public Sub NoMoreThanTwentyFiveColumns()
        ' Adds 24 extra columns, 30 through 53, to Template1 alongside its own columns, which
        ' takes the new list past 25 columns.
        For c As Integer = 30 To 53
            Exec("INSERT INTO ColMaster VALUES(" & c & ", 'Extra " & c & "', 'String', 0); INSERT INTO Details VALUES('Template1', " & c & ", " & c & ", 0)")
        Next
        app.Do(Sub() objHome.CmdNew.PerformClick())
        Dim wz As frmWizardList = objWizardList
        app.Do(Sub()
                   wz.cmdNextWizard.PerformClick()
                   wz.cmdNextWizardCol.PerformClick()
               End Sub)
        Assert.Equal("Can't Enter More Than TwentyFive Collums", Running.Messages.Last())
        ' On the limit message the columns panel stays visible and the wizard does not move on.
        Assert.True(wz.pnlWizardColumns.Visible)
    End Sub
End Class
