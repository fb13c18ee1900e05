Option Explicit On 
Imports System.Drawing.Printing

''' <summary>
''' Tree screen for the current list. It reads list settings and dtGrid from objReadWrite and writes
''' check changes back into dtGrid.
''' </summary>
Public Class frmTreeView
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared scratch row reused by every method here, including the recursive ones, so each call
    ''' overwrites it. Never rely on its value after calling another method.
    ''' </summary>
    Dim dr As DataRow
    ''' <summary>
    ''' Working copy of dtGrid: columns 0 and 1, the chosen text columns and the check column, with
    ''' all grid rows. Rebuilt by populate and cmdRefreshTree_Click.
    ''' </summary>
    Dim dtTree As New DataTable
    Dim lstItem As ListViewItem
    Dim subLstItem As ListViewItem.ListViewSubItem

#Region " Windows Form Designer generated code "


    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

    ''' <summary>
    ''' Unlike landscape and square, this leaves the toolbar image size as it was.
    ''' </summary>
    Protected Function Portrait()
        Dim lstItem As New ListViewItem
        Dim Resources As New Resources.ResourceManager(GetType(frmTreeView))
        pnlTree.Location = New Point(0, 26)
        pnlTree.Size = New Size(245, 246)
        cmdRefreshTree.Location = New Point(4, 34)
        cmdRefreshTree.Size = New Size(72, 21)
        cboTree.Location = New Point(112, 2)
        cboTree.Size = New Size(120, 52)
        Label7.Location = New Point(5, 9)
        Label7.Size = New Size(102, 19)
        TreeItems.Location = New Point(3, 60)
        TreeItems.Size = New Size(229, 185)
        Panel1.Location = New Point(0, 1)
        Panel1.Size = New Size(245, 40)
        CboViews.Location = New Point(132, 3)
        CboViews.Size = New Size(107, 22)
        lblListName.Location = New Point(1, 4)
        lblListName.Size = New Size(133, 20)
        Me.ClientSize = New Size(245, 300)

    End Function
    Protected Function landscape()
        Dim lstItem As New ListViewItem
        Dim Resources As New Resources.ResourceManager(GetType(frmTreeView))
        pnlTree.Location = New Point(0, 32)
        pnlTree.Size = New Size(319, 148)
        cmdRefreshTree.Location = New Point(16, 24)
        cmdRefreshTree.Size = New Size(72, 21)
        cboTree.Location = New Point(112, 8)
        cboTree.Size = New Size(206, 34)
        Label7.Location = New Point(5, 9)
        Label7.Size = New Size(102, 15)
        TreeItems.Location = New Point(1, 46)
        TreeItems.Size = New Size(318, 100)
        Panel1.Location = New Point(0, 1)
        Panel1.Size = New Size(320, 30)
        CboViews.Location = New Point(132, 3)
        CboViews.Size = New Size(187, 22)
        lblListName.Location = New Point(1, 4)
        lblListName.Size = New Size(119, 20)
        ImageListToolBar.ImageSize = New Size(24, 18)
        Me.ClientSize = New Size(320, 208)
    End Function
    Protected Function square()
        Dim lstItem As New ListViewItem
        Dim Resources As New Resources.ResourceManager(GetType(frmTreeView))
        pnlTree.Location = New Point(0, 32)
        pnlTree.Size = New Size(236, 136)
        cmdRefreshTree.Location = New Point(16, 24)
        cmdRefreshTree.Size = New Size(72, 21)
        cboTree.Location = New Point(112, 8)
        cboTree.Size = New Size(120, 32)
        Label7.Location = New Point(5, 9)
        Label7.Size = New Size(102, 15)
        TreeItems.Location = New Point(0, 47)
        TreeItems.Size = New Size(232, 87)
        Panel1.Location = New Point(1, 1)
        Panel1.Size = New Size(239, 30)
        CboViews.Location = New Point(127, 3)
        CboViews.Size = New Size(104, 22)
        lblListName.Location = New Point(1, 4)
        lblListName.Size = New Size(125, 20)
        ImageListToolBar.ImageSize = New Size(24, 18)
        Me.ClientSize = New Size(240, 196)

    End Function
    
    Private Sub frmTreeView_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
    Handles MyBase.Closing
        ' objTreeView is cleared on close, so it must not be used to reach this form after that.
        objTreeView = Nothing
    End Sub
    ''' <summary>
    ''' Fills the column boxes from strTree, rebuilds dtTree and shows the top level of the tree.
    ''' </summary>
    Sub populate()
        '   loads tree and grid (dtTree) The Global datatabel used in both TreeView
        '  and ItemView
        '  set the lblListname to current ListName
        lblListName.Text = objreadwrite.lblListName.Text
        '  clear out cboTree   -- the list of checkbox checkoxes for treeview
        cboTree.Items.Clear()
        cboTree.Refresh()
        Dim lItem As ListViewItem
        Dim c As Integer
        Dim totalNumberOfcolumns As Long
        Dim drGrid As DataRow()
        Dim origName As String

        '  strTree is a comma delimited string -- Tree and Grid contain eachother
        '  load treeview and grid. Boxes for possible Colums to Display in treeview
        '                                    Marked Boxes have Check values to be displayed with Tree nodes
        totalNumberOfcolumns = UBound(Split(objReadWrite.strTree, ","))
        ' totalNumberOfcolumns holds the last index, not the count. "A,B,C" gives 2, and the loop
        ' adds three boxes.
        For I = 0 To totalNumberOfcolumns
            '  add the colume (box)
            lItem = New ListViewItem()
            ' strTreeIsDefault is read by the same index, so it needs at least as many entries as
            ' strTree. Only the exact text "True" checks a box.
            lItem.Text = Split(objReadWrite.strTree, ",")(I)
            '   if the default for column (I) is true, set the box (I) checked.
            If Split(objReadWrite.strTreeIsDefault, ",")(I) = "True" Then
                lItem.Checked = True
            End If
            '   add the list item and reset the current lItem to NOT being any item
            cboTree.Items.Add(lItem)
            lItem = Nothing

        Next
        cboTree.Refresh()
        '    clear out the 'Global use' datatable DtTree
        '   the datable corrusponds to how we want the Data stucture of the tree viewed
        '   not neccisarilly what the data strucutre for a List is
        dtTree = objReadWrite.dtGrid.Clone()
        '  remove any colums you are NOT going to use on tree, assume will use all
        '   remove ViewSeq, Nodeid, ParentID, the last check box which is always last
        '   from the datatable. All of these are permanent columns.
        ' Order matters. The last column goes first, while dtTree still has as many columns as
        ' dtGrid. Then index 2 is removed twice, which drops the columns first at 2 and 3. Columns
        ' 0 and 1 stay, and every text loop starts at 2, so they are never shown.
        dtTree.Columns.RemoveAt(objReadWrite.dtGrid.Columns.Count - 1)
        dtTree.Columns.RemoveAt(2)
        dtTree.Columns.RemoveAt(2)

        '   for the non special case there are some cboTree boxes that 
        '   Select some Column names to use for the tree
        '   remobe the names not selected
        For intI = 0 To UBound(Split(objReadWrite.strType, ",")) - 1
            ' Every type entry but the last, Notes, is looked at. With five types, intI runs 0 to
            ' 3.
            If Split(objReadWrite.strType, ",")(intI) <> "Image" And Split(objReadWrite.strType, ",")(intI) <> "Yes/No" Then
                '      transfer ColName(I) to origName for later use
                origName = Split(objReadWrite.strColName, ",")(intI)
                For j = 0 To cboTree.Items.Count - 1
                    If origName = cboTree.Items.Item(j).Text And cboTree.Items.Item(j).Checked = True Then
                        ' Sentinel: Exit For leaves j at Count + 4, but a loop that runs out
                        ' leaves j at Count. So the test below removes the column unless a checked
                        ' box with this name was found. The +4 here and in the test must change
                        ' together.
                        j = cboTree.Items.Count + 4
                        Exit For
                    End If
                Next j
                '      if not found on cboTree or if it is found and NOT checked (bypassed getting the end)
                '       remove this column and retry
                If j <> cboTree.Items.Count + 4 Then
                    ' populate has no Try, so a name that is not a column of dtTree throws out to
                    ' the caller.
                    dtTree.Columns.Remove(origName)
                End If
            Else
                '   If the column is an image or a yesno type it can't be displayed in the treeview
                'so these types of fields are not displayed in the tree by default
                If intI <> objReadWrite.ColCheck - 4 Then
                    ' The check column is the one Image or Yes/No column kept, because showTree
                    ' and TreeItems_AfterSelect read check states from it in dtTree. ColCheck is a
                    ' grid column index and strColName is offset by 4, so ColCheck 7 maps to name
                    ' entry 3.
                    dtTree.Columns.Remove(Split(objReadWrite.strColName, ",")(intI))
                End If
            End If
        Next intI
        '  load elemens from the datatable -- 3 step process
        '   drgrid() will retrieve a SET consisting of all the rows in dtGrid (dtgridview)
        drGrid = objReadWrite.dtGrid.Select
        '   then loop through that set, by placing record of the set into the dr record
        '   that is global,
        For c = 0 To drGrid.Length - 1 Step 1
            dr = drGrid(c)
            ' ImportRow fills only the columns still in dtTree; values of the removed columns are
            ' dropped.
            dtTree.ImportRow(dr)
        Next
        '  makes sure the datatable is Updated
        dtTree.AcceptChanges()
        '   Calls Treeview - fill Treeitems with Nodes
        showTree()
        ' showTree swallows its own errors, so this flag is set even when the tree was only partly
        ' built.
        objReadWrite.isTreeLoaded = True
    End Sub
    ''' <summary>
    ''' Writes the node's new state into every dtGrid row with its NodeId, then spreads it. Checking
    ''' cascades down to loaded children and re-evaluates the ancestors. Unchecking only clears
    ''' checked ancestors and leaves the children as they are. Any exception is swallowed, which can
    ''' leave the grid partly updated.
    ''' </summary>
    Private Sub TreeItems_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) _
    Handles TreeItems.AfterCheck
        Try
            ' Only a tap is handled here: checkChildren, checkparent and uncheckParents set the boxes
            ' of the other nodes and their rows themselves, and so does building the nodes.
            If e.Action = TreeViewAction.Unknown Then Exit Sub
            Dim drGrid As DataRow()
            ' Tags are built as NodeID,ParentID, so Split(...)(0) is the node id. Tag "12,3" gives
            ' the filter "NodeId=12".
            Dim I As Integer
            '  drgrid is all rows inthe grid, getting all attributers SELECTED
            '   CHECKED OR UNCHECKED of the Node
            drGrid = objReadWrite.dtGrid.Select("NodeId=" & Val(Split(e.Node.Tag, ",")(0)) & "  ")
            '  for the row in drgrid means for the node,update the corrusponding row in the grid
            '   unlike other locations this is for one node only, either check or uncheck.
            For I = 0 To drGrid.Length - 1 Step 1
                dr = drGrid(I)
                dr(objReadWrite.ColCheck) = e.Node.Checked
                dr.AcceptChanges()
            Next I
            ' AcceptChanges marks the rows Unchanged, so these edits leave no pending changes in
            ' dtGrid.
            objReadWrite.dtGrid.AcceptChanges()
            '   either check the children of the item or UNCHECK its parents

            If e.Node.Checked = True Then
                checkChildren(e.Node)
                '   accordingly check, UNCHECK the parent
                Call checkparent(e.Node)
            Else
                Call uncheckParents(e.Node)
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Children are built lazily. A node with no children gets one child per dtTree row whose
    ''' ParentID equals its NodeID. A leaf with no child rows stays empty and is queried again each
    ''' time it is selected.
    ''' </summary>
    Private Sub TreeItems_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) _
        Handles TreeItems.AfterSelect
        Dim var As String
        Dim curarr, drarr As DataRow()
        Dim i, n As Integer
        Dim trNode As TreeNode

        Try
            '  any childe nodes    Nodes.Count bypass if nothing
            If e.Node.Nodes.Count = 0 Then
                '  if there is a Checkbox to be checked
                If objReadWrite.ColCheck <> -1 Then
                    var = Split(objReadWrite.strColName, ",")(objReadWrite.ColCheck - 4)
                    '  find all the records with ParentID = to the just selected node - these will be its children

                    curarr = dtTree.Select("ParentID=" & Val(Split(e.Node.Tag, ",")(0)) & " ")
                    '   for each child, load attribute to the private lnode dirived from dr.... and into trNOde.Nodes
                    For n = 0 To curarr.Length - 1 Step 1
                        dr = curarr(n)
                        trNode = New TreeNode
                        '    for each attribute after the ParentID, NodeID add a line to display to the first row of the new node
                        '     when we get to the Collumn that will be on the checkbox skip this (we will create new Box to be checked)
                        For j = 2 To dtTree.Columns.Count - 1
                            If dtTree.Columns(j).ColumnName.ToString <> var Then
                                ' Node text is each shown column after the first two, each
                                ' followed by "--", so values Milk and 2 give "Milk--2--". The
                                ' check column is left out.
                                trNode.Text = trNode.Text & dr(j) & "--"
                            End If
                        Next j
                        '    NodeID, parentID required for the tag for selecting the row. this isthe two concatinated
                        trNode.Tag = dr("NodeID") & "," & dr("ParentID")
                        '   add the node
                        e.Node.Nodes.Add(trNode)
                        trNode = Nothing
                    Next n
                    '   check the nodes -- unfortunetally you must re-select the child nodes to check them.
                    '    down the chain of selectd childs
                    For Each trNode In e.Node.Nodes
                        '   retrieve
                        drarr = dtTree.Select("NodeID=" & Val(Split(trNode.Tag, ",")(0)) & " ")
                        '   required loop -- but only go once
                        For i = 0 To drarr.Length - 1 Step 1
                            dr = drarr(i)
                            ' Check state is set only after the node is in the tree, from the
                            ' check column of its dtTree row.
                            trNode.Checked = dr(var)
                        Next i
                    Next
                Else
                    '  no colum to check -- find all children, buield and add a node
                    '   child comp;ete duplicate of above without the checkbox stuff.
                    curarr = dtTree.Select("ParentID=" & Val(Split(e.Node.Tag, ",")(0)) & " ")
                    For n = 0 To curarr.Length - 1 Step 1
                        dr = curarr(n)
                        trNode = New TreeNode
                        For j = 2 To dtTree.Columns.Count - 1
                            trNode.Text = trNode.Text & dr(j) & "--"
                        Next j
                        trNode.Tag = dr("NodeID") & "," & dr("ParentID")
                        e.Node.Nodes.Add(trNode)
                        trNode = Nothing
                    Next n
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Recurses through loaded children only. Descendants not yet expanded have no nodes, so their
    ''' grid rows are not changed.
    ''' </summary>
    Private Sub checkChildren(ByRef trnode As TreeNode)
        Dim trn As TreeNode
        Dim drGrid As DataRow()
        Dim I As Integer
        '  loop all children (trn) of trnode: if trnode is checked its children
        '   are checked too, otherwise they are unchecked (in the grid as well).
        Try
            For Each trn In trnode.Nodes
                If trnode.Checked = True Then
                    '   for ALL nodes (and grid, and datatable) update to checked
                    trn.Checked = True
                    drGrid = objReadWrite.dtGrid.Select("NodeId=" & Val(Split(trn.Tag, ",")(0)) & "  ")
                    For I = 0 To drGrid.Length - 1 Step 1
                        dr = drGrid(I)
                        dr(objReadWrite.ColCheck) = True
                        dr.AcceptChanges()
                    Next I
                    objReadWrite.dtGrid.AcceptChanges()
                    '  recurse to do for every child
                    checkChildren(trn)
                    '    Find the checked box (and the grid one too)and clear it.
                Else
                    drGrid = objReadWrite.dtGrid.Select("NodeId=" & Val(Split(trn.Tag, ",")(0)) & "  ")
                    For I = 0 To drGrid.Length - 1 Step 1
                        dr = drGrid(I)
                        dr(objReadWrite.ColCheck) = False
                        dr.AcceptChanges()
                    Next I
                    objReadWrite.dtGrid.AcceptChanges()
                    trn.Checked = False
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Walks up to the root. Each ancestor is checked only if all of its loaded children are
    ''' checked. Children A checked and B unchecked leave the parent unchecked, both in the tree and
    ''' in dtGrid.
    ''' </summary>
    Private Sub checkparent(ByVal trNode As TreeNode)
        Dim tNode As TreeNode
        Dim drGrid As DataRow()
        Dim I As Integer
        Dim allChecked As Boolean = True
        Try
            '   loops recursively break if you get to a Nothing parent  
            If trNode.Parent Is Nothing Then

            Else
                trNode = trNode.Parent
                '   if any of the children of a this node is UNchecked then uncheck it
                '   totally recursize
                For Each tNode In trNode.Nodes
                    If tNode.Checked = False Then
                        allChecked = False
                        Exit For
                    End If
                Next
                trNode.Checked = allChecked
                '   do the same to the source (grid)
                drGrid = objReadWrite.dtGrid.Select("NodeId=" & Val(Split(trNode.Tag, ",")(0)) & "  ")
                For I = 0 To drGrid.Length - 1 Step 1
                    dr = drGrid(I)
                    dr(objReadWrite.ColCheck) = allChecked
                    dr.AcceptChanges()
                Next I
                objReadWrite.dtGrid.AcceptChanges()
                '  move on to the next generation
                checkparent(trNode)
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Clears checked ancestors upward and stops at the first ancestor that is already unchecked.
    ''' </summary>
    Private Sub uncheckParents(ByRef trNode As TreeNode)
        Dim val1 As String
        Dim drGrid As DataRow()
        Dim I As Integer

        Try
            '   if you get to the top leve do nothing else
            If trNode.Parent Is Nothing Then
            Else
                If trNode.Parent.Checked = True Then
                    val1 = trNode.Parent.Text

                    trNode.Parent.Checked = False
                    drGrid = objReadWrite.dtGrid.Select("NodeId=" & Val(Split(trNode.Parent.Tag, ",")(0)) & "  ")
                    For I = 0 To drGrid.Length - 1 Step 1
                        dr = drGrid(I)
                        dr(objReadWrite.ColCheck) = False
                        dr.AcceptChanges()
                    Next I
                    objReadWrite.dtGrid.AcceptChanges()
                    uncheckParents(trNode.Parent)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds dtTree from the current box choices, then rewrites the text of nodes already in the
    ''' tree in place. No nodes are added or removed, so expanded branches stay loaded.
    ''' </summary>
    Private Sub cmdRefreshTree_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefreshTree.Click
        '
        '  take the data from objReadWrite:DtGrid
        '  creates refresh values for DtTree and re-show the tree.
        '
        '   initialization similar to populate 
        '
        Dim n As Long
        Dim trNode As TreeNode
        Dim var As String
        Dim origName As String
        Dim curNode, curarr As DataRow()
        Dim i As Integer
        Dim trn As TreeNode
        '  clear out the 'Global use' datatable DtTree
        '   the datable corrusponds to how we want the Data stucture of the tree viewed
        '   not neccisarilly what the data strucutre for a List is
        Try
            dtTree = objReadWrite.dtGrid.Clone()
            '  remove any colums you are NOT going to use on tree, assume will use all
            '   remove ViewSeq, Nodeid, ParentID, the last check box which is always last
            '   from the datatable. All of these are permanent columns.
            dtTree.Columns.RemoveAt(objReadWrite.dtGrid.Columns.Count - 1)
            dtTree.Columns.RemoveAt(2)
            dtTree.Columns.RemoveAt(2)

            '   for the non special case there are some cboTree boxes that 
            '   Select some Column names to use for the tree
            '   remobe the names not selected
            For intI = 0 To UBound(Split(objReadWrite.strType, ",")) - 1
                If Split(objReadWrite.strType, ",")(intI) <> "Image" And Split(objReadWrite.strType, ",")(intI) <> "Yes/No" Then
                    '      transfer ColName(I) to origName for later use
                    origName = Split(objReadWrite.strColName, ",")(intI)
                    For j = 0 To cboTree.Items.Count - 1
                        If origName = cboTree.Items.Item(j).Text And cboTree.Items.Item(j).Checked = True Then
                            ' Same sentinel as in populate but with +3. It must match the test
                            ' below, not the value used in populate.
                            j = cboTree.Items.Count + 3
                            Exit For
                        End If
                    Next j
                    '      if not found on cboTree or if it is found and NOT checked (bypassed getting the end)
                    '       remove this column and retry
                    If j <> cboTree.Items.Count + 3 Then
                        dtTree.Columns.Remove(origName)
                    End If
                Else
                    '   If the column is an image or a yesno type it can't be displayed in the treeview
                    'so these types of fields are not displayed in the tree by default
                    If intI <> objReadWrite.ColCheck - 4 Then
                        dtTree.Columns.Remove(Split(objReadWrite.strColName, ",")(intI))
                    End If
                End If
            Next intI
            '  load elemens from the datatable -- 3 step process
            '   drgrid() will retrieve a SET consisting of all the rows in dtGrid (dtgridview)
            curNode = objReadWrite.dtGrid.Select
            '   then loop through that set, by placing record of the set into the dr record
            '   that is global,
            For n = 0 To curNode.Length - 1 Step 1
                dr = curNode(n)
                dtTree.ImportRow(dr)
            Next
            '  makes sure the datatable is Updated
            dtTree.AcceptChanges()
            If objReadWrite.ColCheck <> -1 Then
                var = Split(objReadWrite.strColName, ",")(objReadWrite.ColCheck - 4)
                For Each trNode In TreeItems.Nodes
                    ' if there are any children, recurability
                    If trNode.Nodes.Count > 0 Then
                        ' Children are rewritten before their parent.
                        refreshTree(trNode)
                    End If
                    curarr = dtTree.Select("NodeId=" & Val(Split(trNode.Tag, ",")(0)) & "  ")
                    For i = 0 To curarr.Length - 1 Step 1
                        dr = curarr(i)
                        ' Text is cleared only when a row with this NodeId exists, so a node whose
                        ' row is gone keeps its old text.
                        trNode.Text = ""
                        '    for each attribute after the ParentID, NodeID add a line to display to the first row of the new node
                        '     when we get to the Collumn that will be on the checkbox skip this (we will create new Box to be checked)
                        For j = 2 To dtTree.Columns.Count - 1
                            If dtTree.Columns(j).ColumnName.ToString <> var Then
                                trn = trNode
                                trn.Text = trn.Text & dr(j) & "--"
                            End If
                        Next j
                    Next i
                    trNode = Nothing
                Next
            Else
                For Each trNode In TreeItems.Nodes
                    If trNode.Nodes.Count > 0 Then
                        refreshTree(trNode)
                    End If
                    curarr = dtTree.Select("NodeId=" & Val(Split(trNode.Tag, ",")(0)) & "  ")
                    For i = 0 To curarr.Length - 1 Step 1
                        dr = curarr(i)
                        trNode.Text = ""
                        '   copy above, but no Checkbox
                        For j = 2 To dtTree.Columns.Count - 1
                            trn = trNode
                            trn.Text = trn.Text & dr(j) & "--"
                        Next j
                    Next i
                    trNode = Nothing
                Next
            End If
            objReadWrite.isTreeLoaded = True
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Recursive text rewrite for every loaded descendant of node, children before parent, by the
    ''' same rules as cmdRefreshTree_Click.
    ''' </summary>
    Private Sub refreshTree(ByVal node As TreeNode)
        Dim trNode, trn As TreeNode
        Dim var As String
        Dim curarr As DataRow()
        Dim i As Integer
        ' added to actually read and write the content of data to the screen
        '  All we need to do is call the function -- it is recursive
        '  all nodes have been initialized.  This time we are just populating the text 
        Try
            '   if there is a checkbox column, read it so it is left out of the node text
            If objReadWrite.ColCheck <> -1 Then
                var = Split(objReadWrite.strColName, ",")(objReadWrite.ColCheck - 4)
                ' foreach child node - 
                For Each trNode In node.Nodes
                    ' if there are any children, recurability
                    If trNode.Nodes.Count > 0 Then
                        refreshTree(trNode)
                    End If
                    curarr = dtTree.Select("NodeId=" & Val(Split(trNode.Tag, ",")(0)) & "  ")
                    For i = 0 To curarr.Length - 1 Step 1
                        dr = curarr(i)
                        '  clear the text of this one
                        trNode.Text = ""
                        For j = 2 To dtTree.Columns.Count - 1
                            If dtTree.Columns(j).ColumnName.ToString <> var Then
                                trn = trNode
                                trn.Text = trn.Text & dr(j) & "--"
                            End If
                        Next j
                        trNode = Nothing
                    Next i
                Next
            Else
                '  same without the check column 
                For Each trNode In node.Nodes
                    If trNode.Nodes.Count > 0 Then
                        refreshTree(trNode)
                    End If
                    curarr = dtTree.Select("NodeId=" & Val(Split(trNode.Tag, ",")(0)) & "  ")
                    For i = 0 To curarr.Length - 1 Step 1
                        dr = curarr(i)
                        trNode.Text = ""
                        For j = 2 To dtTree.Columns.Count - 1
                            trn = trNode
                            trn.Text = trn.Text & dr(j) & "--"
                        Next j
                    Next i
                    trNode = Nothing
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Indexes follow the order of the CboViews items: 0 List View, 1 Tree View, 5 All Lists.
    ''' Reordering the items breaks this. Index 1 is this screen, so nothing happens.
    ''' </summary>
    Private Sub CboViews_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboViews.SelectedIndexChanged
        If CboViews.SelectedIndex = 1 Then
        ElseIf CboViews.SelectedIndex = 5 Then
            objReadWrite.CboViews.SelectedIndex = CboViews.SelectedIndex
            objReadWrite.isTreeLoaded = False
        ElseIf CboViews.SelectedIndex = 0 Then
            SendToBack()
            objReadWrite.CboViews.SelectedIndex = CboViews.SelectedIndex
            objReadWrite.Show()
            objReadWrite.BringToFront()
        Else
            objReadWrite.CboViews.SelectedIndex = CboViews.SelectedIndex
        End If
    End Sub
    ''' <summary>
    ''' Clears and rebuilds the top level only: roots are rows with ParentID = 0. Deeper levels are
    ''' added later by TreeItems_AfterSelect.
    ''' </summary>
    Private Sub showTree()
        Dim trNode As TreeNode
        Dim val1, val2 As String
        Dim dr2 As DataRow()
        Dim dt1 As DataTable
        Dim drRoot As DataRow()
        Dim i, n As Integer
        ' find out what the tree is supposed to look like and refresh it so the user can see it
        '   fill dt1 with teh things needed for TreeView
        '   keep only the top level records (parent = 0)
        Try
            dt1 = dtTree.Clone
            drRoot = dtTree.Select("ParentID = 0")
            For n = 0 To drRoot.Length - 1 Step 1
                dr = drRoot(n)
                dt1.ImportRow(dr)
            Next
            TreeItems.Nodes.Clear()
            val1 = Split(objReadWrite.strColName, ",")(objReadWrite.ColTree - 4)
            '  there are 2 propertis. Tree and Tree showing values
            '   if there is no checkbox then no values shown
            If objReadWrite.ColCheck <> -1 Then
                ' Checkboxes are shown only when a check column exists (ColCheck <> -1).
                TreeItems.CheckBoxes = True
                val2 = Split(objReadWrite.strColName, ",")(objReadWrite.ColCheck - 4)
                '   going thru every row (item) on first sequence -- load next row (tree recursive loop)
                '    determine if it is to be displayed
                For intI = 0 To dt1.Rows.Count - 1
                    trNode = New TreeNode
                    '    for each attribute after the ParentID, NodeID add a line to display to the
                    '    first row of the new node if not the check
                    For j = 2 To dtTree.Columns.Count - 1
                        If dtTree.Columns(j).ColumnName.ToString <> val2 Then
                            trNode.Text = trNode.Text & dt1.Rows.Item(intI).Item(j) & "--"
                        End If
                    Next j
                    trNode.Tag = dt1.Rows.Item(intI).Item("NodeID") & "," & dt1.Rows.Item(intI).Item("ParentID")
                    '   default unless turned on
                    If dt1.Rows.Item(intI).Item(val2) = "True" Then
                        trNode.Checked = True
                    Else
                        trNode.Checked = False
                    End If
                    '   first loop
                    TreeItems.Nodes.Add(trNode)
                    trNode = Nothing
                Next intI
                '  set the check state of each top level node from its row
                For Each trNode In TreeItems.Nodes
                    ' dt1 is reused as scratch here, so after this loop it holds only the last
                    ' node's row, not the roots. Rows(0) throws when no row has the NodeID, and
                    ' the Catch then ends the pass.
                    dt1.Rows.Clear()
                    dt1.AcceptChanges()
                    dr2 = dtTree.Select("NodeID=" & Val(Split(trNode.Tag, ",")(0)) & " ")
                    For i = 0 To dr2.Length - 1 Step 1
                        dr = dr2(i)
                        dt1.ImportRow(dr)
                    Next i
                    If dt1.Rows(0).Item(val2) = "True" Then
                        trNode.Checked = True
                    Else
                        trNode.Checked = False
                    End If
                Next
            Else
                TreeItems.CheckBoxes = False
                For intI = 0 To dt1.Rows.Count - 1
                    trNode = New TreeNode
                    For j = 2 To dtTree.Columns.Count - 1
                        trNode.Text = trNode.Text & dt1.Rows.Item(intI).Item(j) & "--"
                    Next j
                    trNode.Tag = dt1.Rows.Item(intI).Item("NodeID") & "," & dt1.Rows.Item(intI).Item("ParentID")
                    TreeItems.Nodes.Add(trNode)
                Next intI
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' ToolBarButton4 has no click action; its drop-down shows ContextMenuAll.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        If e.Button Is ToolBarButton1 Then
            objReadWrite.doneList()
        ElseIf e.Button Is ToolBarButton2 Then
            objReadWrite.newRec()
        ElseIf e.Button Is ToolBarButton3 Then
            objReadWrite.deleteRec()
        ElseIf e.Button Is ToolBarButton4 Then
        ElseIf e.Button Is ToolBarButton5 Then
            hlp.Help()
        End If
    End Sub
    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem14.Click
        ' One frmAbout is created and then reused.
        If objAbout Is Nothing Then
            objAbout = New frmAbout
        End If
        SendToBack()
        objAbout.Show()
        objAbout.BringToFront()
    End Sub

    ''' <summary>
    ''' Each menu handler forwards to the handler of the same name on objReadWrite, passing this
    ''' form's menu item as sender.
    ''' </summary>
    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        objReadWrite.MenuItem4_Click(sender, e)
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        objReadWrite.MenuItem5_Click(sender, e)
    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        objReadWrite.MenuItem6_Click(sender, e)
    End Sub

    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        objReadWrite.MenuItem7_Click(sender, e)
    End Sub

    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        objReadWrite.MenuItem8_Click(sender, e)
    End Sub

    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        objReadWrite.MenuItem9_Click(sender, e)
    End Sub

    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        objReadWrite.MenuItem10_Click(sender, e)
    End Sub

    Private Sub MenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem11.Click
        objReadWrite.MenuItem11_Click(sender, e)
    End Sub

    Private Sub MenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles MenuItem12.Click
        objReadWrite.MenuItem12_Click(sender, e)
        

    End Sub

    Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        hlp.Help()
    End Sub
    ''' <summary>
    ''' Layout follows the screen bounds, not the form size. Wider than tall is landscape, taller is
    ''' portrait, and equal is square.
    ''' </summary>
    Private Sub frmTreeView_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        '    shows three possibilities for the screen
        Dim Width As Integer = Screen.PrimaryScreen.Bounds.Width
        If Width > Screen.PrimaryScreen.Bounds.Height Then
            Landscape()
        ElseIf Screen.PrimaryScreen.Bounds.Width < Screen.PrimaryScreen.Bounds.Height Then
            Portrait()
        Else
            square()
        End If
      
       
    End Sub


    Private Sub pnlTree_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlTree.GotFocus
    End Sub

    Private Sub frmTreeView_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
