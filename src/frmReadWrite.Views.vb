' Switches a list-editing form between its list, tree, item, note and column views and returns to
' the home form. Each change of the views combo first calls checkCaledFrom, which finishes the
' view named in calledFrom before the new one opens. Shared fields such as dtGrid, dtShowGrid,
' tableRowIndex, parentID and intView carry the current position from one view to the next. A
' navigation combo backed by dtCombo jumps back to earlier levels. populate builds a hierarchical
' FlexGrid from dtGrid, and delete removes checked tree nodes from dtGrid and from the LTValue
' table through ADOCE commands.
Imports InTheHand.Data.Adoce
Partial Public Class frmReadWrite
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Finishes the view named in calledFrom. Text views save a new row or edit the current one, the
  ''' column view saves its columns, and returning from the tree view reselects the current row. The
  ''' case labels must match the strings assigned to calledFrom exactly, including "Collums".
  ''' </summary>
  Public Sub checkCaledFrom()
    Try
      Select Case calledFrom
        Case "New"
          If Not objNoteView Is Nothing Then
            ' A note containing only blanks is not saved, so newRow is skipped.
            If Trim(objNoteView.txtNote.Text) <> "" Then
              newRow()
            End If
          End If
        Case "Next"
          ' When the current level has no rows there is nothing to edit, so the pending entry is
          ' added as a new row.
          If dtShowGrid.Rows.Count > 0 Then
            editRow()
          Else
            newRow()
          End If
        Case "Previous"
          If dtShowGrid.Rows.Count > 0 Then
            editRow()
          Else
            newRow()
          End If
        Case "Note View"
          If dtShowGrid.Rows.Count > 0 Then
            editRow()
          Else
            newRow()
          End If
        Case "Collums"
          ' blnFromCol makes the columns save only once, because it is cleared right after the
          ' save.
          If blnFromCol Then
            ColTree = -1
            objColumnView.saveCollums()
            If Not objItemView Is Nothing Then
              objItemView.Close()
            End If
            blnFromCol = False
          End If
          enable()
        Case "Tree View"
          ' Nothing is reselected when ColCheck is -1 or when there are no rows. If intView is 0,
          ' the level is reloaded from the ID in column 0 of the current row. Otherwise the whole
          ' tree is rebuilt.
          If ColCheck <> -1 And dtShowGrid.Rows.Count > 0 Then
            If intView = 0 Then
              showGrid(CInt(dtShowGrid.Rows(tableRowIndex).Item(0)))
              If dtShowGrid.Rows.Count > 0 Then
                ' The grid row is the table row plus 1, because flgGrid keeps one fixed header row
                ' (see clearGrid). For example, table row 2 is grid row 3.
                selectRow(tableRowIndex + 1)
              End If
            Else
              Dim selnode As C1.Win.C1FlexGrid.Node
              populate(ColTree)
              If dtShowGrid.Rows.Count > tableRowIndex Then
                ' Tree rows do not follow table order, so the node is found by the ID in column 1.
                ' Both tree indexes are then set to that node's grid row.
                selnode = objReadWrite.searchParent(CInt(dtShowGrid.Rows(tableRowIndex).Item(1)))
                selectRow(selnode.Row.Index)
                treeTableRowIndex = selnode.Row.Index
                treeTableRowIndexEdit = selnode.Row.Index
              End If
            End If
          End If

      End Select
    Catch ex As Exception
      MsgBox(ex.Message)
    End Try
  End Sub

  Private Sub CboViews_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboViews.SelectedIndexChanged
    Try
      checkCaledFrom()
      Dim selnode As C1.Win.C1FlexGrid.Node
      ' The indexes are 0 list, 1 tree, 2 item, 3 note, 4 column, and 5 save and return home.
      Select Case CboViews.SelectedIndex
        Case 0
          enableMenu()
          pnlGrid.BringToFront()
          ToolBar1.Enabled = True
          calledFrom = "List View"
          If intView = 0 Then
            If dtShowGrid.Rows.Count > 0 Then
              selectRow(tableRowIndex + 1)
            End If
          Else
            populate(ColTree)
            If dtShowGrid.Rows.Count > tableRowIndex Then
              selnode = objReadWrite.searchParent(CInt(dtShowGrid.Rows(tableRowIndex).Item(1)))
              selectRow(selnode.Row.Index)
              treeTableRowIndex = selnode.Row.Index
              treeTableRowIndexEdit = selnode.Row.Index
            End If
          End If
          objReadWrite.Text = "MxList-List View"
        Case 1

          enableMenu()
          ' An empty strTree blocks the tree view. Exit Sub leaves calledFrom and the title
          ' unchanged.
          If strTree.Length = 0 Then
            MsgBox("Treeview for this list is not permissible")
            Exit Sub
          End If
          If objTreeView Is Nothing Then
            objTreeView = New frmTreeView()
            objTreeView.populate()
          Else
            ' An existing tree form is repopulated only when isTreeLoaded is false. ClearAll and
            ' clearData both reset that flag.
            If Not isTreeLoaded Then
              objTreeView.populate()
            End If
          End If
          SendToBack()
          objTreeView.CboViews.SelectedIndex = CboViews.SelectedIndex
          objTreeView.Show()
          objTreeView.BringToFront()
          calledFrom = "Tree View"
          objReadWrite.Text = "MxList-Tree View"
        Case 2
          disable()
          disableMenu()
          ' The item view is created, and its controls built from the type, name and ID lists,
          ' only the first time. Later visits reuse it.
          If objItemView Is Nothing Then
            objItemView = New frmItemView()
            objItemView.Show()
            objItemView.findControls(strType, strColName, strColID, strLTID)
          End If
          objItemView.lblListName.Text = lblListName.Text
          objItemView.BringToFront()
          ' With no current rows the item view opens in "New" mode. parentID is reset to 0 only
          ' when dtGrid is empty as well, so in the other case it keeps its value.
          If dtShowGrid.Rows.Count > 0 Then
            objItemView.showValues(readValue(dtShowGrid, tableRowIndex))
            calledFrom = "Item View"
            parentID = CInt(Val(dtShowGrid.Rows(tableRowIndex).Item(0)))
          ElseIf dtGrid.Rows.Count > 0 Then
            calledFrom = "New"
          Else
            calledFrom = "New"
            parentID = 0
          End If
          objItemView.blnLoad = True
          objItemView.CboViews.Text = "Item View"
          objItemView.blnLoad = False
          objItemView.Text = "MxList-Item View"
          enable()
        Case 3
          enableMenu()
          If objNoteView Is Nothing Then
            objNoteView = New frmNoteView()
          End If
          objNoteView.populate()
          objNoteView.Show()
          objNoteView.lblListName.Text = lblListName.Text
          objNoteView.BringToFront()
          calledFrom = "Note View"
          objReadWrite.Text = "MxList-Note View"
        Case 4
          disableMenu()
          If objColumnView Is Nothing Then
            objColumnView = New frmColumnView()
          End If
          disable()
          objColumnView.populate()
          SendToBack()
          objColumnView.Show()
          objColumnView.BringToFront()
          calledFrom = "Collums"
          objReadWrite.Text = "MxList-Column View"
        Case 5
          ' Data is saved before the item view closes and the state is cleared.
          saveindb()
          If Not objItemView Is Nothing Then
            objItemView.Close()
          End If
          ClearAll()
          objHome.Show()
          objHome.BringToFront()
          objHome.enable()
      End Select
    Catch ex As Exception
      MsgBox(ex.Message)
    End Try
  End Sub

  ''' <summary>
  ''' Resets navigation state only, leaving the tables and the grid to clearData. Setting blnload to
  ''' True makes cboNavigation's handler exit until it is cleared again.
  ''' </summary>
  Public Sub ClearAll()
    isTreeLoaded = False
    blnFromCol = False
    tableRowIndex = 0
    calledFrom = ""
    isfirstnote = True
    blnload = True
  End Sub
  Public Sub clearData()
    isTreeLoaded = False
    issorted = False
    ' Both the columns and the rows of both tables are cleared, so the next list may bring a
    ' different set of columns.
    dtGrid.Columns.Clear()
    dtGrid.Rows.Clear()
    dtShowGrid.Columns.Clear()
    dtShowGrid.Rows.Clear()
    dtGrid.AcceptChanges()
    dtShowGrid.AcceptChanges()
    clearGrid()
    If Not objTreeView Is Nothing Then
      objTreeView.Close()
    End If
    If Not objSort Is Nothing Then
      objSort.Close()
    End If
  End Sub

  Private Sub cmdHome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHome.Click
    Try
      ' blnload must be cleared before the index changes, or cboNavigation_SelectedIndexChanged
      ' would exit without reloading the top level.
      blnload = False
      cboNavigation.SelectedIndex = 0
      tableRowIndex = 0
      If dtShowGrid.Rows.Count > 0 Then
        parentID = CInt(dtShowGrid.Rows(tableRowIndex).Item(0))
      End If

    Catch ex As Exception
    End Try

  End Sub

  ''' <summary>
  ''' Returns to an earlier level listed in dtCombo, whose column 1 holds the parent ID of each
  ''' level. Entries after the chosen one are then removed. For example, with 4 entries and index 1
  ''' chosen, rows 3 and 2 go and 2 remain. blnload is raised during the removal so that the
  ''' reselection at the end does not rerun this handler.
  ''' </summary>
  Private Sub cboNavigation_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboNavigation.SelectedIndexChanged
    Try
      If blnload Then
        Exit Sub
      End If
      If cboNavigation.SelectedIndex = -1 Then
        Exit Sub
      End If
      If dtGrid.Rows.Count > 0 Then
        showGrid(CInt(dtCombo.Rows(cboNavigation.SelectedIndex).Item(1)))
        ' The level shown is now the chosen one, as after the Home button.
        parentID = CInt(dtCombo.Rows(cboNavigation.SelectedIndex).Item(1))
        j = cboNavigation.SelectedIndex
        blnload = True
        For intI = dtCombo.Rows.Count - 1 To j + 1 Step -1
          dtCombo.Rows.RemoveAt(intI)
        Next
        dtCombo.AcceptChanges()
        cboNavigation.Refresh()
        cboNavigation.SelectedIndex = j
        blnload = False
      End If
    Catch ex As Exception
    End Try
  End Sub
  ''' <summary>
  ''' Works recursively. Each checked node has its matching dtGrid row and LTValue record deleted.
  ''' The first comma-separated item of the node's Tag is compared with column 1 of dtGrid.
  ''' </summary>
  Private Sub delete(ByVal trNode As TreeNode)
    Try
      Dim childNode As TreeNode
      Dim i As Integer
      Dim cmdDelete As AdoceCommand
      If trNode.Nodes.Count > 0 Then
        ' Children are handled before their parent, so a checked subtree is deleted from the
        ' bottom up. The loop walks a copy, as checked children leave trNode.Nodes.
        For Each childNode In New ArrayList(trNode.Nodes)
          delete(childNode)
          If childNode.Checked Then
            trNode.Nodes.Remove(childNode)
          End If
        Next
      End If
      If trNode.Checked Then
        For i = 0 To dtGrid.Rows.Count - 1
          If Split(CType(trNode.Tag, String), ",")(0) = dtGrid.Rows(i)(1) Then
            Exit For
          End If
        Next
        ' If no row matched, the loop ends with i equal to the row count, so nothing is deleted.
        ' Single quotes in the LTID are doubled, and DataID goes through Val, so it enters the SQL
        ' as a number.
        If i < dtGrid.Rows.Count Then
          cmdDelete = New AdoceCommand("Delete From LTValue Where LTID='" & Replace(Me.lblLTID.Text, "'", "''") & "' And DataID=" & Val(dtGrid.Rows(i).Item(1)) & " ", con)
          cmdDelete.ExecuteNonQuery()
          dtGrid.Rows.RemoveAt(i)
        End If
        dtGrid.AcceptChanges()
      End If
    Catch ex As Exception
      MsgBox(ex.Message)
    End Try
  End Sub

  ''' <summary>
  ''' Turns the menus and toolbar back on. The grid panels are re-enabled only for index 0 and index
  ''' 5; the other cases add nothing.
  ''' </summary>
  Public Sub enable()
    MenuItem1.Enabled = True
    MenuItem2.Enabled = True
    MenuItem3.Enabled = True
    ToolBar1.Enabled = True
    Select Case CboViews.SelectedIndex
      Case 0
        pnlGrid.Enabled = True
        Panel2.Enabled = True
      Case 1
      Case 2
      Case 3
      Case 4
      Case 5
        pnlGrid.Enabled = True
        Panel2.Enabled = True
    End Select
  End Sub
  ''' <summary>
  ''' The toolbar stays enabled except under the column view (index 4). The grid panels are disabled
  ''' only for the list view.
  ''' </summary>
  Private Sub disable()
    MenuItem1.Enabled = False
    MenuItem2.Enabled = False
    MenuItem3.Enabled = False
    ToolBar1.Enabled = True
    Select Case CboViews.SelectedIndex
      Case 0
        pnlGrid.Enabled = False
        Panel2.Enabled = False
      Case 1
      Case 2
      Case 3
      Case 4
        ToolBar1.Enabled = False
      Case 5
    End Select
  End Sub
  ''' <summary>
  ''' Column 3 shows one of two tree images, chosen by whether the row's value is "+". Columns from
  ''' 4 on follow strType, a comma-separated list of types. The loop stops at Length - 2, so the
  ''' last split item is never styled.
  ''' </summary>
  Public Sub styleGrid()
    Try
      Dim i As Integer
      Dim j As Integer
      Dim strImagename As String
      flgGrid.Styles.Normal.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.Scale
      flgGrid.Cols(3).Style = Me.flgGrid.Styles.Item("styleImage")
      flgGrid.Cols(3).StyleNew.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.Scale
      For i = 0 To dtShowGrid.Rows.Count - 1
        If dtShowGrid.Rows(i)(3) = "+" Then
          flgGrid.SetCellImage(i + 1, 3, ImageListTree.Images.Item(0))
        Else
          flgGrid.SetCellImage(i + 1, 3, ImageListTree.Images.Item(1))
        End If
      Next
      For j = 0 To Split(strType, ",").Length - 2
        strImagename = Split(strType, ",")(j)
        If strImagename = "Image" Then
          flgGrid.Cols(j + 4).Width = 45
          flgGrid.Cols(j + 4).Style = Me.flgGrid.Styles.Item("styleImage")
          flgGrid.Cols(j + 4).StyleNew.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.Scale
          For i = 1 To flgGrid.Rows.Count - 1
            ' Image and State cells show the image-list entry whose index is the cell's numeric
            ' value. Grid row i maps to table row i - 1.
            flgGrid.SetCellImage(i, j + 4, ImageListFlag.Images.Item(CInt(Val(dtShowGrid.Rows(i - 1).Item(j + 4)))))
          Next
        ElseIf strImagename = "State" Then
          flgGrid.Cols(j + 4).Width = 45
          flgGrid.Cols(j + 4).Style = Me.flgGrid.Styles.Item("styleImage")
          flgGrid.Cols(j + 4).StyleNew.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.Scale
          For i = 1 To flgGrid.Rows.Count - 1
            flgGrid.SetCellImage(i, j + 4, ImageListState.Images.Item(CInt(Val(dtShowGrid.Rows(i - 1).Item(j + 4)))))
          Next
        ElseIf strImagename = "Yes/No" Then
          flgGrid.Cols(j + 4).Width = 40
          flgGrid.Cols(j + 4).DataType = System.Type.GetType("System.Boolean")
        End If
      Next
    Catch ex As Exception
    End Try

  End Sub
  Private Sub frmReadWrite_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Dim mCs As C1.Win.C1FlexGrid.CellStyle
    ' Adds the "styleImage" style that the tree, Image and State columns reuse in styleGrid and
    ' populate.
    mCs = flgGrid.Styles.Add("styleImage")
    mCs.ForeColor = Color.Snow
    mCs.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.Hide
    mCs.BackColor = Color.White
    PictureBoxViews.Image = ImageListView.Images(0)
  End Sub
  Public Sub clearGrid()
    flgGrid.DataSource = Nothing
    flgGrid.Rows.Count = 1
    flgGrid.Rows.Fixed = 1
    flgGrid.Cols.Count = 0
    flgGrid.Refresh()
  End Sub
  ''' <summary>
  ''' Builds a tree grid. Root rows (ParentID = 0) are added first as level-0 nodes, and addNode
  ''' then attaches children to each root that has any. Columns 0 to 3 and the last column get zero
  ''' width. treeCol chooses the column that draws the tree outline, and dtmy collects the roots in
  ''' grid order.
  ''' </summary>
  Public Sub populate(ByVal treeCol As Integer)
    clearGrid()
    Dim lmyC As Integer
    Dim lmyR As Integer
    Dim nodeSe As C1.Win.C1FlexGrid.Node
    Dim ls As String
    Dim dtmy As New DataTable
    dtmy = dtGrid.Clone
    dtmy.AcceptChanges()
    flgGrid.Cols.Count = dtGrid.Columns.Count
    flgGrid.Cols(0).Width = 0
    flgGrid.Cols(1).Width = 0
    flgGrid.Cols(2).Width = 0
    flgGrid.Cols(3).Width = 0
    flgGrid.Cols(flgGrid.Cols.Count - 1).Width = 0
    flgGrid.Tree.Column = treeCol
    For Each dr In dtGrid.Select("ParentID = 0")
      flgGrid.Rows.Add()
      For lmyC = 0 To dtGrid.Columns.Count - 1
        ' Column 3 is skipped, and Image and State values are not written as text because they are
        ' drawn as images later. The strType index is lmyC - 4 because data columns start at 4.
        If lmyC = 3 Then
          GoTo Continue1
        ElseIf lmyC > 3 Then
          If Not (Split(strType, ",")(lmyC - 4) = "Image" Or Split(strType, ",")(lmyC - 4) = "State") Then
            flgGrid(flgGrid.Rows.Count - 1, lmyC) = dr(lmyC)
          End If
        Else
          flgGrid(flgGrid.Rows.Count - 1, lmyC) = dr(lmyC)
        End If
Continue1:
      Next
      flgGrid.Rows(flgGrid.Rows.Count - 1).IsNode = True
      nodeSe = flgGrid.Rows(flgGrid.Rows.Count - 1).Node
      nodeSe.Level = 0
      dtmy.ImportRow(dr)
      dtmy.AcceptChanges()
      nodeSe = Nothing
    Next
    lmyR = 1
    Do While lmyR < flgGrid.Rows.Count
      ' Only grid rows whose column 0 is "0" are root rows. The Select loop only checks whether at
      ' least one child exists before addNode is called.
      If CType(flgGrid(lmyR, 0), String) = "0" Then
        ls = " parentID = " & flgGrid(lmyR, 1)
        lmyC = 0
        nodeSe = flgGrid.Rows(lmyR).Node
        For Each dr In dtGrid.Select("ParentId=" & flgGrid(lmyR, 1) & " ")
          lmyC = lmyC + 1
          Exit For
        Next
        If lmyC > 0 Then
          addNode(nodeSe, CInt(flgGrid(lmyR, 1)), dtmy)
        End If
      End If
      lmyR = lmyR + 1
    Loop
    ' Headers come from strColName, and data column k is placed in grid column k + 4.
    For lmyC = 0 To Split(objReadWrite.strColName, ",").Length - 1
      flgGrid(0, lmyC + 4) = Split(objReadWrite.strColName, ",")(lmyC)
      If Split(objReadWrite.strType, ",")(lmyC) = "Yes/No" Then
        flgGrid.Cols(lmyC + 4).DataType = System.Type.GetType("System.Boolean")
        flgGrid.Cols(lmyC + 4).Width = 40
        flgGrid.Cols(lmyC + 4).AllowEditing = False
      ElseIf Split(objReadWrite.strType, ",")(lmyC) = "Image" Then
        flgGrid.Cols(lmyC + 4).Style = Me.flgGrid.Styles.Item("styleImage")
        flgGrid.Cols(lmyC + 4).Width = 45
        For lmyR = 1 To dtmy.Rows.Count
          ' Grid row lmyR takes its image index from dtmy row lmyR - 1. For example, grid row 1
          ' reads the first root row.
          flgGrid.SetCellImage(lmyR, lmyC + 4, ImageListFlag.Images.Item(CInt(Val(dtmy.Rows(lmyR - 1).Item(lmyC + 4)))))
        Next
      ElseIf (Split(objReadWrite.strType, ",")(lmyC) = "State") Then
        flgGrid.Cols(lmyC + 4).Style = Me.flgGrid.Styles.Item("styleImage")
        flgGrid.Cols(lmyC + 4).Width = 45
        For lmyR = 1 To dtmy.Rows.Count
          flgGrid.SetCellImage(lmyR, lmyC + 4, ImageListState.Images.Item(CInt(Val(dtmy.Rows(lmyR - 1).Item(lmyC + 4)))))
        Next
      End If
    Next
    flgGrid.Refresh()
  End Sub
End Class
