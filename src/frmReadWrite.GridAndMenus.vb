' Drives the grid and menus of the read/write form, switching the C1FlexGrid between a flat list
' of one level (intView 0, backed by dtShowGrid) and a tree (intView 1) built from the full dtGrid
' table. Rows in both tables hold a parent id in column 0, an item id in column 1, an indent in
' column 2, a '+' marker in column 3 and field values from column 4 on, which line up with the
' comma lists strType, strColName and strColID. Grid clicks, the view toggle and the copy command
' keep tableRowIndex, treeTableRowIndex and their Edit twins in step with the grid selection. A
' second click on the same row opens frmItemView. The menu handlers disable this form and bring up
' helper forms, or act only in the view chosen in CboViews.
Option Strict Off
Option Explicit On
Imports System.Data
Imports System.Drawing.Color
Imports C1.Win.C1FlexGrid
Imports InTheHand.AdoceNet
Partial Public Class frmReadWrite
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Recursively adds one grid node for each dtGrid row whose ParentID equals index, depth first,
	''' so a child's subtree is built before its next sibling is added. Each child row is also
	''' copied into dtShowTreeTable at the position of its grid row, which keeps that table in grid
	''' order. The table is filled in place, and an index with no child rows adds nothing.
	''' </summary>
	Public Sub addNode(ByRef node As C1.Win.C1FlexGrid.Node, ByVal index As Integer, ByRef dtShowTreeTable As DataTable)
		
        Dim drChild, drShowTree As DataRow
        Dim searchedNode As C1.Win.C1FlexGrid.Node
        Dim arRCName As DataRow()
        Dim drSearch As DataRow
        Dim arSearch As DataRow()
        Dim intUnit, intCount, j As Integer

        ' The filter is built by concatenation, so index must be numeric; the order of the
        ' returned rows sets the sibling order in the grid.
        arRCName = dtGrid.Select("ParentID=" & index & " ")

        For intCount = 0 To arRCName.Length - 1

            drChild = arRCName(intCount)
            ' The first child of an empty node goes in as FirstChild; later siblings go in as
            ' LastChild, so they keep the order of arRCName.
            If node.Children = 0 Then
                node.AddNode(C1.Win.C1FlexGrid.NodeTypeEnum.FirstChild, drChild(ColTree)) 'create Node 
            Else
                node.AddNode(C1.Win.C1FlexGrid.NodeTypeEnum.LastChild, drChild(ColTree)) 'create Node 
            End If
            drShowTree = dtShowTreeTable.NewRow()
            ' Every dtGrid column is copied into the new table row, but only some reach the grid:
            ' column 3 is skipped, and from column 4 on the type at position intUnit - 4 of
            ' strType decides. With strType "Text,Image", for example, column 5 is not written as
            ' cell text.
            For intUnit = 0 To dtGrid.Columns.Count - 1

                drShowTree(intUnit) = drChild(intUnit)

                If intUnit = 3 Then
                ElseIf intUnit > 3 Then
                    If Not (Split(strType, ",")(intUnit - 4) = "Image" Or Split(strType, ",")(intUnit - 4) = "State") Then

                        ' The child's grid row is taken as the parent row plus its child count,
                        ' e.g. a parent at row 4 with 2 children gives row 6.
                        Me.flgGrid(node.Row.Index + node.Children, intUnit) = drChild(intUnit)
                    End If
                Else
                    Me.flgGrid(node.Row.Index + node.Children, intUnit) = drChild(intUnit)
                End If

            Next intUnit
            ' Marking the row as a node and setting its level one deeper than the parent gives the
            ' outline its indentation.
            Me.flgGrid.Rows(node.Row.Index + node.Children).IsNode = True

            searchedNode = Me.flgGrid.Rows(node.Row.Index + node.Children).Node
            searchedNode.Level = node.Level + 1
            ' Grid row 0 is the header, so grid row r maps to table index r - 1, and a row past
            ' the end of the table is appended instead. Grid row 5 with 3 table rows appends,
            ' while grid row 3 with 5 rows inserts at index 2.
            If searchedNode.Row.Index > dtShowTreeTable.Rows.Count Then

                dtShowTreeTable.Rows.Add(drShowTree)
            Else
                dtShowTreeTable.Rows.InsertAt(drShowTree, searchedNode.Row.Index - 1)
            End If
            dtShowTreeTable.AcceptChanges()
            
            ' The parent's column 3 gets the '+' marker, and the parent starts collapsed.
            Me.flgGrid(node.Row.Index, 3) = "+"
            node.Collapsed = True

            ' The loop runs at most once, so j ends as 1 if the child has rows under it and 0
            ' otherwise; only then does the recursion go one level deeper.
            j = 0
            arSearch = dtGrid.Select("ParentId=" & drChild(1) & " ")
            Do While (Not j >= arSearch.Length)
                drSearch = arSearch(j)
                j = j + 1
                Exit Do
            Loop

            If j > 0 Then

                addNode(searchedNode, drChild(1), dtShowTreeTable)
                
            End If
            
        Next intCount
		
		
	End Sub
	
    ''' <summary>
    ''' Scans the grid of Module3.objReadWrite, not Me, for the first data row whose column 1 equals
    ''' nodeid, and returns that row's node. If no row matches, or if an exception is raised, the
    ''' function returns Nothing.
    ''' </summary>
    Public Function searchParent(ByVal nodeid As Integer) As C1.Win.C1FlexGrid.Node
        Try

            For Each r As Row In Module3.objReadWrite.flgGrid.Rows

                If r.Index > 0 Then
                    Dim y As Object

                    y = objReadWrite.flgGrid(r.Index, 1)
                    y = objReadWrite.flgGrid(r.Index, 0)
                    If objReadWrite.flgGrid(r.Index, 1) = nodeid Then

                        Return r.Node
                    End If
                End If

            Next
        Catch ex As Exception

        End Try
    End Function
	
	''' <summary>
	''' Makes the clicked row the only selected row, then updates the view state. In list view the
	''' first click records the row, a second click on it opens its values in frmItemView, and a
	''' click in column 3 drills down. In tree view the click rebuilds dtShowGrid as the clicked
	''' row's siblings. Any exception is swallowed.
	''' </summary>
	Private Sub flgGrid_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles flgGrid.Click
	
        Dim i, intCol, intparent, intChild As Integer
        Dim drChild As DataRow
        Dim arFinal, arChild As DataRow()

        Const row_start As Integer = 1

        Try
            ' A grid that holds only the header row has nothing to select.
            If Me.flgGrid.Rows.Count = 1 Then Exit Sub
            intCol = flgGrid.ColSel
            
            For i = row_start To flgGrid.Rows.Count - 1
                flgGrid.Rows(i).Selected = False
            Next
            
            ' Every column except the clicked one is deselected in the current row.
            For i = flgGrid.Cols.Count - 1 To 0 Step -1
                If i <> flgGrid.ColSel Then flgGrid.Select(flgGrid.RowSel, i, False)
            Next
            flgGrid.Rows(flgGrid.RowSel).Selected = True
            flgGrid.Refresh()
            ' A click on the tree column records the row; a click on column 0 stops here, with
            ' only the selection changed.
            If intCol = ColTree Then
                If intView = 0 Then
                    tableRowIndex = flgGrid.RowSel
                Else
                    treeTableRowIndex = flgGrid.RowSel
                End If
            ElseIf intCol = 0 Then

                Exit Sub
            End If
            
            If intView = 0 Then
                ' The guard skips rows beyond dtShowGrid. tableRowIndex is the grid row less the
                ' header, so grid row 3 is table row 2.
                If dtShowGrid.Rows.Count < flgGrid.RowSel Then

                    Exit Sub
                End If
                
                tableRowIndex = flgGrid.RowSel - 1
                parentID = Val(dtShowGrid.Rows(tableRowIndex)(0))
               
                ' A click on the row recorded by the previous click opens the item view, unless it
                ' lands in column 3. frmItemView is created and set up once, then reused.
                If flgGrid.RowSel - 1 = tableRowIndexEdit And intCol <> 3 Then
                    disable()

                    If objItemView Is Nothing Then
                        objItemView = New frmItemView
                        objItemView.Show()
                        objItemView.lblListName.Text = Me.lblListName.Text
                        objItemView.findControls(strType, strColName, strColID, strLTID) 'pass fld id n type for image

                    End If

                    
                    tableRowIndexEdit = flgGrid.RowSel - 1
                    ' calledFrom is "List View" only while showValues runs and becomes "Item View"
                    ' afterwards; blnLoad is True only while CboViews.Text is assigned.
                    calledFrom = "List View"
                    objItemView.BringToFront()
                    objItemView.showValues(readValue(dtShowGrid, tableRowIndex))
                    calledFrom = "Item View"
                    isFromCell = False
                    objItemView.blnLoad = True
                    objItemView.CboViews.Text = "Item View"
                    objItemView.blnLoad = False
                    enable()
                    Exit Sub
                End If
                
                
                tableRowIndexEdit = flgGrid.RowSel - 1
                ' dtCombo is the navigation list. If the row's NodeID is already in it, intI is
                ' set to Count + 3, a value the For loop never leaves it at, so the check below
                ' can tell a match from no match.
                If intCol = 3 And dtShowGrid.Rows.Count > 0 Then

                    For intI = 0 To dtCombo.Rows.Count - 1
                        If Val(dtShowGrid.Rows(tableRowIndex)("NodeID")) = Val(dtCombo.Rows(intI)(1)) Then
                            intI = dtCombo.Rows.Count + 3
                            Exit For
                        End If
                    Next
                    blnload = True
                    If intI <> dtCombo.Rows.Count + 3 Then
                        ' A new entry is numbered by its position: with 2 entries it becomes "3. "
                        ' followed by the tree column text, or by column 4 when there is no tree
                        ' column.
                        dr = dtCombo.NewRow()
                        If ColTree <> -1 Then
                            dr("Name") = Val(dtCombo.Rows.Count + 1) & ". " & dtShowGrid.Rows(tableRowIndex)(ColTree)
                        Else

                            dr("Name") = Val(dtCombo.Rows.Count + 1) & ". " & dtShowGrid.Rows(tableRowIndex)(4)
                        End If
                        dr("ID") = dtShowGrid.Rows(tableRowIndex)(1)
                        dtCombo.Rows.Add(dr)
                    End If
                    dtCombo.AcceptChanges()
                    blnload = False
                    intI = 0
                    arChild = dtGrid.Select("ParentID=" & dtShowGrid.Rows(tableRowIndex)(1) & " ")
                    
                    intChild = 0
                    ' The loop makes at most one pass, so intI ends as 1 if the row has children
                    ' and 0 if it has none.
                    Do While (Not intChild >= arChild.Length)
                        dr = arChild(intChild)
                        
                        intI = intI + 1
                        Exit Do
                    Loop

                    ' For a row without children, the item view is cleared for a new entry one
                    ' indent deeper than the clicked row, and calledFrom becomes "New".
                    If intI = 0 Then

                        If objItemView Is Nothing Then
                            objItemView = New frmItemView
                            objItemView.Show()
                            objItemView.lblListName.Text = Me.lblListName.Text
                            objItemView.findControls(strType, strColName, strColID, strLTID) 'pass fld id n type for image
                        End If

                        tableRowIndexEdit = flgGrid.RowSel - 1
                        objItemView.txtIndent.Text = Val(dtShowGrid.Rows(tableRowIndex)("Ident")) + 1
                        objItemView.BringToFront()
                        isFromCell = False
                        objItemView.blnLoad = True

                        objItemView.clearControls()
                        objItemView.CboViews.Text = "Item View"
                        objItemView.blnLoad = False
                        calledFrom = "New"
                        tableRowIndexEdit = flgGrid.RowSel - 1
                    Else
                        
                        ' For a row with children, both indices reset and the last navigation
                        ' entry is selected.
                        tableRowIndex = 0
                        tableRowIndexEdit = 0
                        cboNavigation.SelectedIndex = dtCombo.Rows.Count - 1
                    End If
                End If
            Else

                If dtGrid.Rows.Count < flgGrid.RowSel Then
                    
                    Exit Sub
                End If
                
                ' In tree view the grid row is kept as it is in treeTableRowIndex; parentID is
                ' read from the old dtShowGrid before that table is replaced.
                treeTableRowIndex = flgGrid.RowSel
                parentID = Val(dtShowGrid.Rows(tableRowIndex)(0))
                dtShowGrid.Rows.Clear()
                dtShowGrid = dtGrid.Clone
                dtShowGrid.AcceptChanges()
                i = 0

                ' dtShowGrid becomes the rows that share the clicked row's parent (grid column 0),
                ' in dtGrid order. Each row with children gets '+' in column 3, written into the
                ' dtGrid row itself before import. tableRowIndex becomes the clicked row's
                ' position among them, so the third sibling gives 2.
                arFinal = dtGrid.Select("ParentID=" & flgGrid(treeTableRowIndex, 0) & " ")
                
                
                For intparent = 0 To arFinal.Length - 1
                    dr = arFinal(intparent)
                    intI = 0

                    arChild = dtGrid.Select("ParentID=" & dr(1) & " ")
                    
                    intChild = 0
                    Do While (Not intChild >= arChild.Length)
                        drChild = arChild(intChild)
                        
                        intI = intI + 1
                        Exit Do
                    Loop

                    If intI > 0 Then dr(3) = "+"
                    If flgGrid(treeTableRowIndex, 1) = dr(1) Then tableRowIndex = i
                    dtShowGrid.ImportRow(dr)
                    i = i + 1
                Next intparent

                dtShowGrid.AcceptChanges()
                tableRowIndexEdit = tableRowIndex

                ' As in list view, a second click on the row in treeTableRowIndexEdit opens the
                ' item view unless column 3 was clicked; any other click only records the row.
                If flgGrid.RowSel = treeTableRowIndexEdit And intCol <> 3 Then
                    disable()
                    If objItemView Is Nothing Then
                        objItemView = New frmItemView
                        objItemView.Show()
                        objItemView.lblListName.Text = Me.lblListName.Text
                        objItemView.findControls(strType, strColName, strColID, strLTID) 'pass fld id n type for image
                    End If

                    treeTableRowIndexEdit = flgGrid.RowSel
                    calledFrom = "List View"
                    objItemView.BringToFront()
                    objItemView.showValues(readValue(dtShowGrid, tableRowIndex))
                    calledFrom = "Item View"
                    isFromCell = False
                    objItemView.blnLoad = True
                    objItemView.CboViews.Text = "Item View"
                    objItemView.blnLoad = False
                    enable()
                Else
                    treeTableRowIndexEdit = flgGrid.RowSel
                End If
            End If

        Catch ex As Exception
        End Try
        
    End Sub
	
    Private Sub flgGrid_AfterSort(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.SortColEventArgs) Handles flgGrid.AfterSort
        ' A sort reorders the rows, so the grid styling is applied again.
        styleGrid()
    End Sub
	
	''' <summary>
	''' Deselects every data row and selects intRow. The header row is left as it is, and intRow is
	''' not range checked.
	''' </summary>
	Public Sub selectRow(ByVal intRow As Integer)
		Dim i As Integer
        Const row_start As Integer = 1
        For i = row_start To flgGrid.Rows.Count - 1
            flgGrid.Rows(i).Selected = False
        Next
		flgGrid.Rows(intRow).Selected = True
		flgGrid.Refresh()
	End Sub
	
	Public Sub enableMenu()
		' Turns on the same three menu items that disableMenu turns off.
		MenuItem1.Enabled = True
		MenuItem2.Enabled = True
		MenuItem3.Enabled = True
	End Sub
	
	Public Sub disableMenu()
		MenuItem1.Enabled = False
		MenuItem2.Enabled = False
		MenuItem3.Enabled = False
	End Sub
	
	''' <summary>
	''' Toggles between list and tree view. The tree view needs a tree column (ColTree &gt; -1);
	''' entering it hides the list navigation, builds the tree with populate and selects the node of
	''' the current list row, found by its id in column 1. Returning to list view shows the
	''' navigation again, selects its first entry and reloads the top level with showGrid(0).
	''' </summary>
	Public Sub PictureBoxViews_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBoxViews.Click
		
        Try
            If intView = 0 Then
                If ColTree > -1 Then

                    cboNavigation.Visible = False
                    cmdHome.Visible = False
                    PictureBoxViews.Image = ImageListView.Images(1)
                    PictureBoxViews.Refresh()
                    populate(ColTree)
                    flgGrid.Refresh()

                    If dtGrid.Rows.Count > 0 Then
                        Dim n As C1.Win.C1FlexGrid.Node
                        n = searchParent(dtShowGrid.Rows(tableRowIndex)(1))
                        selectRow(n.Row.Index)
                        treeTableRowIndex = n.Row.Index
                        treeTableRowIndexEdit = n.Row.Index
                    Else
                        ' With no data there is no node to select, so both tree indices return to
                        ' 0.
                        treeTableRowIndex = 0
                        treeTableRowIndexEdit = 0

                    End If

                Else
                    MsgBox("This view in not permissible for this list")
                    Exit Sub
                End If
                
                ' An exception in the branch above skips this line, so intView changes only after
                ' the tree was built and selected.
                intView = 1
            Else

                cmdHome.Visible = True
                cboNavigation.Visible = True
                PictureBoxViews.Image = ImageListView.Images(0)
                PictureBoxViews.Refresh()
                intView = 0

                clearGrid()
                cboNavigation.SelectedIndex = 0

                showGrid(0)
            End If
        Catch ex As Exception

        End Try
		

	End Sub
	
	''' <summary>
	''' Copies the current row as a new sibling, both in dtGrid and in the LTValue table. It acts
	''' only when CboViews is on its first entry and tableRowIndex points at a row.
	''' </summary>
	Public Sub MenuItem4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem4.Click

        Dim i As Integer
        Dim n As C1.Win.C1FlexGrid.Node

        Try

            If CboViews.SelectedIndex = 0 Then

                If dtShowGrid.Rows.Count > tableRowIndex Then

                    disable()
                    
                    dr = dtGrid.NewRow()

                    ' The new id is the largest column 1 value plus 1, so ids 3, 7 and 5 give 8.
                    ' This read needs dtGrid to hold at least one row.
                    intI = dtGrid.Rows(0)(1)

                    For j = 1 To dtGrid.Rows.Count - 1
                        If intI < dtGrid.Rows(j)(1) Then

                            intI = dtGrid.Rows(j)(1)
                        End If
                    Next

                    dr(1) = intI + 1
                    ' The parent, the indent and the field values come from the source row; the
                    ' '+' marker is cleared.
                    dr(0) = dtShowGrid.Rows(tableRowIndex)(0)
                    dr(2) = dtShowGrid.Rows(tableRowIndex)(2)
                    dr(3) = ""
                    For intI = 4 To dtGrid.Columns.Count - 1
                        dr(intI) = dtShowGrid.Rows(tableRowIndex)(intI)
                    Next

                    ' intI stops at the source row's index in dtGrid, which places the copy right
                    ' after it.
                    For intI = 0 To dtGrid.Rows.Count - 1
                        If dtGrid.Rows(intI)(1) = dtShowGrid.Rows(tableRowIndex)(1) Then
                            Exit For
                        End If
                    Next

                    ' Ordering by ItemCode and moving to the last record gives the largest code;
                    ' an empty table starts at 1.
                    rec.Open("Select ItemCode From LTValue Order By ItemCode Asc", con)

                    If rec.Count > 0 Then

                        rec.MoveLast()
                        j = rec.Fields(0).Value + 1
                    Else
                        j = 1
                    End If
                    
                    rec.Close()
                    
                    rec.Open("Select * From LTValue", con, LockType.Optimistic)
                    

                    ' One LTValue record is written for each field in strColName, each with the
                    ' next ItemCode, so with codes up to 40 and three fields the copy takes 41, 42
                    ' and 43. Field i takes its ColID from position i of strColID and its value
                    ' from dr(i + 4).
                    For i = 0 To Split(strColName, ",").Length - 1
                        rec.AddNew()
                        rec.Fields("ItemCode").Value = j
                        
                        rec.Fields("DataID").Value = Val(dr(1))
                        rec.Fields("LTID").Value = Me.lblLTID.Text
                        rec.Fields("ColID").Value = Val(Split(strColID, ",")(i))

                        rec.Fields("Value").Value = dr(i + 4)
                        
                        rec.Fields("Ident").Value = Val(dr(2))
                        rec.Fields("ParentId").Value = Val(dr(0))
                        j = j + 1
                        rec.Update()
                    Next
                    rec.Close()
                    dtGrid.Rows.InsertAt(dr, intI + 1)
                    dtGrid.AcceptChanges()


                    If intView = 0 Then


                        ' showGrid reloads the source's level. selectRow takes grid rows, which
                        ' are the table index + 1.
                        showGrid(dtShowGrid.Rows(tableRowIndex)(0))
                        If dtShowGrid.Rows.Count > 0 Then
                            selectRow(tableRowIndex + 1)
                        End If
                        ' The copy is shown right after its source.
                        tableRowIndex = tableRowIndex + 1
                        selectRow(tableRowIndex + 1)
                    Else
                        ' In tree view the tree is rebuilt, and the node of the source row is
                        ' found and selected.
                        populate(ColTree)
                        If dtShowGrid.Rows.Count > tableRowIndex Then
                            n = objReadWrite.searchParent(dtShowGrid.Rows(tableRowIndex)(1))
                            selectRow(n.Row.Index)
                            treeTableRowIndex = n.Row.Index
                            treeTableRowIndexEdit = n.Row.Index

                        End If

                    End If

                    enable()

                End If
                
                
            Else
                MsgBox("This is available only in List View ")
            End If
        Catch ex As Exception
            ' On failure the form is enabled again and the message is shown.
            enable()
            MsgBox(ex.Message)
        End Try
        
    End Sub
	
	Public Sub MenuItem5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
		
        Try
            ' Deletion goes through deleteRec; this item acts only in tree view (CboViews entry 1)
            ' and MenuItem6 only in list view.
            If CboViews.SelectedIndex = 1 Then 'tree view

                deleteRec()
            Else
                MsgBox("This is available only in Tree View ")
            End If
        Catch ex As Exception

        End Try
		
	End Sub
	
	Public Sub MenuItem6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
		
        Try

            If CboViews.SelectedIndex = 0 Then 'list view
                deleteRec()


            Else
                MsgBox("This is available only in List View ")

            End If
        Catch ex As Exception

        End Try
		
	End Sub
	
	Public Sub MenuItem7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
		Try
			' Acts only in list view, with no message otherwise. This form is disabled and sent to
			' the back, and nothing in this handler enables it again; the same holds for the sort,
			' category and export handlers.
			If CboViews.SelectedIndex = 0 Then 'list view

				disable()
				If objClearColumns Is Nothing Then
					objClearColumns = New frmClearColumns
				End If
				
				objClearColumns.populate()
				Me.SendToBack()
				objClearColumns.Show()
				objClearColumns.BringToFront()

			End If
		Catch ex As Exception

			
		End Try
		
	End Sub
	
	Public Sub MenuItem8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        Try

            disable()
            If objSort Is Nothing Then

                objSort = New frmSort
            End If
            ' issorted is set once populate has run, so later openings reuse the sort form's
            ' contents.
            If Not (issorted) Then
                objSort.populate()
                issorted = True
            End If
            Me.SendToBack()
            objSort.Show()
            objSort.BringToFront()

        Catch ex As Exception

        End Try
		
	End Sub
	
	Public Sub MenuItem9_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
		
		If CboViews.SelectedIndex = 1 Then
			' Expands every item of objTreeView when that form exists; otherwise nothing happens.
			If objTreeView IsNot Nothing Then
                objTreeView.TreeItems.ExpandAll()

				
			End If
			
			
		Else
			MsgBox("This is available only in Tree View ")
		End If
		
	End Sub
	
	Public Sub MenuItem10_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
		
		If CboViews.SelectedIndex = 1 Then
			
			If objTreeView IsNot Nothing Then
				' Collapses every item of objTreeView when that form exists.
				objTreeView.TreeItems.CollapseAll()
			End If
			
		Else
			MsgBox("This is available only in Tree View ")
		End If

		
	End Sub
	
	Public Sub MenuItem11_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem11.Click
		
        Try
            disable()
            If objCategory Is Nothing Then

                objCategory = New frmCategory
            End If

            ' Unlike the sort form, the category form is filled again each time it opens.
            objCategory.populate()
            Me.SendToBack()
            objCategory.Show()
            objCategory.BringToFront()
        Catch ex As Exception

        End Try
		
	End Sub
	
	Public Sub MenuItem12_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem12.Click
		
		
        Try
            disable()
            If objExportItem Is Nothing Then

                objExportItem = New frmExportItem
            End If

            ' The export form is also filled again each time it opens.
            objExportItem.populate()
            Me.SendToBack()
            objExportItem.Show()
            objExportItem.BringToFront()
        Catch ex As Exception

        End Try
		
	End Sub
	
	Public Sub MenuItem13_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
		
		hlp.Help()
		
		
	End Sub
	
End Class
