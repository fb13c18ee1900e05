' Handles the list window's toolbar and menu actions: finishing the list, adding, editing and
' deleting items, showing the about and help screens, and choosing a layout on resize. New and
' edit share one item view form that is created on first use, set up once with the list name and
' column settings, and then reused. The shared fields tableRowIndex, parentID and calledFrom carry
' the selected row, the parent for new items and the last action between these methods and the
' rest of the class. Deleting keeps the in-memory table dtGrid and the LTValue database table in
' step, moving children to a new parent before the item's own row is removed.
Imports System
Imports System.AppDomain
Imports System.Data
Imports System.Math
Imports System.Data.SqlTypes


Partial Public Class frmReadWrite
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The about form is created on first use and kept in objAbout, so later clicks reuse the same
    ''' instance; this form is sent back before it is shown.
    ''' </summary>
    Public Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem14.Click
        disable()
        If objAbout Is Nothing Then
            objAbout = New frmAbout
        End If

        SendToBack()
        objAbout.Show()
        objAbout.BringToFront()
        enable()
    End Sub
    Public Sub editRec()
        Try
            ' When the view list is at index 4, editing does nothing.
            If CboViews.SelectedIndex = 4 Then Return
            ' The item view opens only when tableRowIndex falls inside the shown table; otherwise
            ' nothing happens and the form is never disabled.
            If dtShowGrid.Rows.Count > tableRowIndex Then
                disable()
                ' On first use the item view is created and given the list name and column
                ' settings; later calls reuse the existing form without repeating this set-up.
                If objItemView Is Nothing Then
                    objItemView = New frmItemView
                    objItemView.Show()
                    objItemView.lblListName.Text = lblListName.Text
                    objItemView.findControls(strType, strColName, strColID, strLTID)

                End If

                ' Column 0 of the selected row is stored as parentID; Val turns a blank or
                ' non-numeric cell into 0.
                parentID = Val(dtShowGrid.Rows(tableRowIndex).Item(0))
                objItemView.BringToFront()

                ' readValue builds the values of the selected row, which the item view then
                ' displays.
                objItemView.showValues(readValue(dtShowGrid, tableRowIndex))

                calledFrom = "Item View"
                ' blnLoad is True only while the item view's view list text is changed, and is
                ' reset right after.
                objItemView.blnLoad = True
                objItemView.CboViews.Text = "Item View"
                objItemView.blnLoad = False
                enable()
            End If
        Catch ex As Exception
            ' The form is enabled again before the error is shown.
            enable()
            MsgBox(ex.Message)
        End Try

    End Sub
    Public Sub newRec()
        Try

            ' Views 0 and 1 add an item through the item view, view 3 adds a note through
            ' objNoteView, and other views do nothing.
            If CboViews.SelectedIndex = 0 Or CboViews.SelectedIndex = 1 Then
                disable()
                If objItemView Is Nothing Then
                    objItemView = New frmItemView
                    objItemView.Show()
                    objItemView.lblListName.Text = lblListName.Text
                    objItemView.findControls(strType, strColName, strColID, strLTID)
                End If
                objItemView.blnLoad = True
                ' Index 2 of the item view's view list is chosen while blnLoad is raised, as in
                ' editRec.
                objItemView.CboViews.SelectedIndex = 2
                objItemView.blnLoad = False
                objReadWrite.SendToBack()
                objItemView.BringToFront()
                objItemView.clearControls()

                calledFrom = "New"

                ' The new item's indent follows its neighbours: 0 for an empty list; for an empty
                ' sublist, the Ident of the dtGrid row whose NodeID equals parentID (the last
                ' match if there are several); otherwise the Ident of the first shown row.
                If dtGrid.Rows.Count = 0 Then
                    objItemView.txtIndent.Text = 0
                ElseIf dtShowGrid.Rows.Count = 0 Then 'Get Indentation for subitems
                    Dim drr As DataRow()
                    ' parentID is joined into the filter text, so parentID 12 gives the filter
                    ' "NodeID=12".
                    drr = dtGrid.Select("NodeID=" & parentID & "  ")
                    Dim d As Integer
                    For d = 0 To drr.Length - 1
                        dr = drr(d)
                        objItemView.txtIndent.Text = dr("Ident")
                    Next
                Else
                    objItemView.txtIndent.Text = dtShowGrid.Rows(0).Item("Ident")
                End If

                ' parentID takes column 0 of the selected row when rows are shown and becomes 0
                ' for an empty list; for an empty sublist it is left unchanged.
                If dtShowGrid.Rows.Count > 0 Then
                    parentID = Val(dtShowGrid.Rows(tableRowIndex).Item(0))
                ElseIf dtGrid.Rows.Count = 0 Then
                    parentID = 0
                End If

                enable()
            ElseIf CboViews.SelectedIndex = 3 Then
                ' Nothing happens in note view until objNoteView exists.
                If Not objNoteView Is Nothing Then
                    ' For the first note, non-blank text is written with newRow when dtGrid is
                    ' empty and with editRow otherwise, and the flag is cleared. Later notes go
                    ' through checkCaledFrom, and the flag is set again only if calledFrom is
                    ' "New" after that call. Blank text saves nothing.
                    If isfirstnote Then

                        If Trim(objNoteView.txtNote.Text) <> "" Then
                            If dtGrid.Rows.Count = 0 Then
                                newRow()
                            Else
                                editRow()
                            End If

                            isfirstnote = False
                        End If
                    Else
                        If Trim(objNoteView.txtNote.Text) <> "" Then
                            checkCaledFrom()
                            If calledFrom = "New" Then isfirstnote = True
                        End If
                    End If

                    ' The note box is cleared and calledFrom is reset to "New" in every case, even
                    ' when nothing was saved.
                    objNoteView.txtNote.Text = ""
                    calledFrom = "New"
                End If
            End If
        Catch exp As Exception
            MsgBox(exp.Message)
        End Try
    End Sub
    Public Sub doneList()
        Try
            ' From the column editor: when blnFromCol is set, the column settings are saved,
            ' ColTree is reset to -1 and the item view is closed. The view then returns to index 0
            ' and this form stays open.
            If calledFrom = "Collums" Then

                If blnFromCol Then
                    ColTree = -1
                    objColumnView.saveCollums()
                    If Not objItemView Is Nothing Then
                        objItemView.Close()
                    End If
                    blnFromCol = False
                End If
                CboViews.SelectedIndex = 0
            Else
                ' Otherwise the list is finished: the item view is closed, the home form is
                ' brought forward, checkCaledFrom and then saveindb run, and the home form is
                ' enabled again.
                If Not objItemView Is Nothing Then
                    objItemView.Close()
                End If
                objHome.Show()
                objHome.BringToFront()
                checkCaledFrom()
                saveindb()
                objHome.enable()
            End If
            ' ClearAll runs on both paths.
            ClearAll()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Public Sub deleteRec()
        Try
            If CboViews.SelectedIndex = 0 Then

                ' Single-item delete needs a selected row and a non-empty shown table; MsgBox
                ' style 4 shows Yes and No buttons.
                If tableRowIndex >= 0 And dtShowGrid.Rows.Count > 0 Then

                    If MsgBox("Do You Want To Delete The Selected Item", 4) = MsgBoxResult.Yes Then
                        disable()
                        Dim parentid1 As Integer
                        ' Column 0 of the deleted row is kept. It becomes the new parent of the
                        ' children when row 0 is deleted, and it is used afterwards to rebuild the
                        ' list.
                        parentid1 = dtShowGrid.Rows(tableRowIndex).Item(0)

                        Dim i As Integer
                        ' Children are the rows whose ParentId equals the deleted item's column 1;
                        ' they are moved in both dtGrid and LTValue. With a row shown above, they
                        ' go under that row's column 1: deleting shown row 2 with column 1 = 15,
                        ' while row 1 has 12, moves children from ParentId 15 to 12.
                        If tableRowIndex > 0 Then
                            Dim drr As DataRow()
                            drr = dtGrid.Select("ParentId=" & Val(dtShowGrid.Rows(tableRowIndex).Item(1)) & " ")
                            For i = 0 To drr.Length - 1
                                dr = drr(i)
                                dr("ParentId") = Val(dtShowGrid.Rows(tableRowIndex - 1).Item(1))    'set parentid for all children
                                dr.AcceptChanges()
                            Next
                            dtGrid.AcceptChanges()
                            ' The database query is limited to the current list by LTID, with any
                            ' quotes in the label doubled.
                            rec.Open("Select * From LTValue Where ParentId= " & Val(dtShowGrid.Rows(tableRowIndex).Item(1)) & " And LTID='" & Replace(lblLTID.Text, "'", "''") & "' ", con, InTheHand.AdoceNet.LockType.Optimistic)
                            If rec.Count > 0 Then
                                rec.MoveFirst()
                                ' The shared counter Module2.I walks each matched record, updating
                                ' it before moving to the next.
                                For Module2.I = 0 To rec.Count - 1
                                    rec.Fields("ParentId").Value = Val(dtShowGrid.Rows(tableRowIndex - 1).Item(1))    'set parentid for all children
                                    rec.Update()
                                    rec.MoveNext()
                                Next
                            End If
                            rec.Close()
                        Else
                            Dim drr As DataRow()
                            drr = dtGrid.Select("ParentId=" & Val(dtShowGrid.Rows(tableRowIndex).Item(1)) & " ")
                            For i = 0 To drr.Length - 1
                                dr = drr(i)
                                dr("ParentId") = parentid1    'set parentid for all children
                                dr.AcceptChanges()
                            Next
                            dtGrid.AcceptChanges()
                            rec.Open("Select * From LTValue Where ParentId= " & Val(dtShowGrid.Rows(tableRowIndex).Item(1)) & " And LTID='" & Replace(lblLTID.Text, "'", "''") & "' ", con, InTheHand.AdoceNet.LockType.Optimistic)
                            If rec.Count > 0 Then
                                rec.MoveFirst()
                                For Module2.I = 0 To rec.Count - 1
                                    ' Here the parent field is written by its position, 6, with
                                    ' parentid1.
                                    rec.Fields(6).Value = Val(parentid1)    'set parentid for all children
                                    rec.Update()
                                    rec.MoveNext()
                                Next
                            End If
                            rec.Close()
                        End If

                        ' After its children are moved, the item's own LTValue record is deleted
                        ' by DataID and LTID.
                        Dim cm As InTheHand.Data.Adoce.AdoceCommand = New InTheHand.Data.Adoce.AdoceCommand("Delete From LTValue Where LTID='" & Replace(lblLTID.Text, "'", "''") & "' And DataID=" & Val(dtShowGrid.Rows(tableRowIndex).Item(1)) & " ", con)
                        cm.ExecuteNonQuery()

                        Dim j As Short
                        ' dtGrid is searched for the row whose column 1 matches; if none does, j
                        ' ends at Rows.Count and no row is removed.
                        For j = 0 To dtGrid.Rows.Count - 1
                            If dtGrid.Rows(j).Item(1) = dtShowGrid.Rows(tableRowIndex).Item(1) Then Exit For
                        Next

                        If j < dtGrid.Rows.Count Then dtGrid.Rows.RemoveAt(j)
                        dtGrid.AcceptChanges()

                        ' The item shown above the deleted one is selected next, or the first.
                        Dim intShown As Integer = tableRowIndex
                        ' With intView 0, the flat list is rebuilt for parentid1 and grid row
                        ' tableRowIndex + 1 is selected, one ahead of the table index. Otherwise
                        ' the tree is rebuilt with populate(ColTree), and the chosen item's node
                        ' is found by column 1 so its grid row is selected and stored in both tree
                        ' index fields.
                        If intView = 0 Then
                            showGrid(parentid1)
                            tableRowIndex = 0
                            tableRowIndexEdit = tableRowIndex
                            If dtShowGrid.Rows.Count > 0 Then
                                If intShown > 0 Then
                                    tableRowIndex = intShown - 1
                                    tableRowIndexEdit = tableRowIndex
                                End If

                                selectRow(tableRowIndex + 1)
                            End If
                        Else
                            populate(ColTree)
                            tableRowIndex = 0
                            tableRowIndexEdit = tableRowIndex
                            If dtShowGrid.Rows.Count > 0 Then

                                If intShown > 0 Then
                                    tableRowIndex = intShown - 1
                                    tableRowIndexEdit = tableRowIndex
                                End If
                            End If
                            If dtShowGrid.Rows.Count > tableRowIndex Then
                                Dim nd As C1.Win.C1FlexGrid.Node
                                nd = objReadWrite.searchParent(dtShowGrid.Rows(tableRowIndex).Item(1))
                                selectRow(nd.Row.Index)
                                treeTableRowIndex = nd.Row.Index
                                treeTableRowIndexEdit = nd.Row.Index
                            End If
                        End If
                        enable()
                    End If

                End If
            ElseIf CboViews.SelectedIndex = 1 Then

                If MsgBox("Do You Want To Delete The Checked Items", 4) = MsgBoxResult.Yes Then
                    disable()
                    Dim dr As TreeNode
                    ' delete() takes the checked items at every level below each top-level node;
                    ' the scan walks a copy, as checked nodes leave the tree.
                    For Each dr In New ArrayList(objTreeView.TreeItems.Nodes)
                        ' Each top-level node goes to delete() first; it is removed from the tree
                        ' here only if it is checked itself.
                        delete(dr)
                        If dr.Checked Then
                            objTreeView.TreeItems.Nodes.Remove(dr)
                        End If
                    Next
                    objTreeView.TreeItems.Refresh()
                    enable()
                End If
            End If
        Catch ex As Exception
            ' The form is enabled again even when a delete fails partway, and the error is shown.
            enable()
            MsgBox(ex.Message)
        End Try

    End Sub
    Public Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        ' Each toolbar button maps to one action; any other button does nothing.
        If e.Button Is ToolBarButton1 Then
            doneList()
        ElseIf e.Button Is ToolBarButton2 Then
            newRec()
        ElseIf e.Button Is ToolBarButton3 Then
            editRec()
        ElseIf e.Button Is ToolBarButton4 Then
            deleteRec()
        ElseIf e.Button Is ToolBarButton6 Then
            hlp.Help()
        End If

    End Sub

    '--------------------------------------------------------------resizing the form
    Private Sub frmReadWrite_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The layout follows the primary screen's proportions, not the form's size: wider than
        ' high gives landscape, higher than wide gives portrait, and equal sides give square.
        If Screen.PrimaryScreen.Bounds.Width > Screen.PrimaryScreen.Bounds.Height Then
            landscape()
        ElseIf Screen.PrimaryScreen.Bounds.Width < Screen.PrimaryScreen.Bounds.Height Then
            Portrait()
        Else
            square()
        End If
    End Sub
End Class
