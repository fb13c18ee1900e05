' Saves the values typed into the form's per-field input controls back into a tree-shaped table
' held by objReadWrite (dtGrid). It also writes them to the LTValue database table and then
' refreshes objReadWrite's display. editRow does the saving: it works out a new parent from the
' indent in txtIndent, updates the dtGrid row, and writes one LTValue record per field. It then
' either trims and reselects the navigation combo (intView = 0) or repaints the row in the
' FlexGrid outline. checkCalledFrom and CboViews_SelectedIndexChanged decide between newRow and
' editRow from objReadWrite.calledFrom, and the remaining handlers reset controls, step the
' indent, and close the new-value panel.
Partial Public Class frmItemView
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' str holds one entry per data field, in the same order as the types in lblType.Text. The
    ''' dtGrid columns it touches are laid out as 0 = parent ID, 1 = node ID, Ident, an unpainted
    ''' column 3, and field values from column 4 on.
    ''' </summary>
    Private Sub editRow(ByRef str() As String)
        Try
            Dim drs As DataRow
            Dim parentIdent As Long
            Dim currentParentID As Integer
            Dim intIRow As Integer

            currentParentID = objReadWrite.dtShowGrid.Rows(objReadWrite.tableRowIndex).Item(0)
            ' Finds the dtGrid row whose NodeID equals the node ID (column 1) of the row selected
            ' in dtShowGrid; the body updates that row in place.
            For Each dr In objReadWrite.dtGrid.Select("NodeID=" & objReadWrite.dtShowGrid.Rows(objReadWrite.tableRowIndex).Item(1) & " ")
                parentIdent = objReadWrite.dtShowGrid.Rows(objReadWrite.tableRowIndex).Item("Ident")
                parentID = objReadWrite.dtShowGrid.Rows(objReadWrite.tableRowIndex).Item(0)
                If Split(objReadWrite.strTree, ",").Length <= 0 Then
                    parentID = 0
                Else
                    ' A deeper indent makes the row displayed just above the new parent. For
                    ' example, a row at index 5 with Ident 1 set to 2 takes the node ID of row 4;
                    ' at index 0 the parent is left unchanged.
                    If parentIdent < Val(Trim(txtIndent.Text)) Then
                        If objReadWrite.tableRowIndex > 0 Then parentID = objReadWrite.dtShowGrid.Rows(objReadWrite.tableRowIndex - 1).Item(1)
                    ElseIf parentIdent > Val(Trim(txtIndent.Text)) Then
                        'search for parent node with the same indentation
                        For Each drs In objReadWrite.dtGrid.Select("NodeID=" & objReadWrite.dtShowGrid.Rows(objReadWrite.tableRowIndex).Item(0) & " ")
                            ' Moves one step up: parentID and parentIdent now describe the current
                            ' parent's own dtGrid row.
                            parentID = drs.Item(0)
                            parentIdent = drs.Item("Ident")
                        Next
                        'loop to find parentID
                        Do
                            ' Climbs ancestors until it reaches the root (0) or an ancestor at the
                            ' requested indent, then takes that ancestor's ParentID so the row
                            ' becomes its sibling. For example, with ancestors at Idents 2, 1 and
                            ' 0 and a new indent of 1, the climb stops at Ident 1 and adopts that
                            ' ancestor's parent.
                            If parentID = 0 Then
                                parentID = 0
                                Exit Do
                            ElseIf parentIdent = Val(Trim(txtIndent.Text)) Then
                                ' drs is the last row matched by the previous Select, so it is the
                                ' ancestor whose Ident just matched.
                                parentID = Val(drs.Item("ParentID"))
                                Exit Do
                            Else
                                For Each drs In objReadWrite.dtGrid.Select("NodeID=" & parentID & " ")
                                    parentID = drs.Item(0)
                                    parentIdent = drs.Item("Ident")
                                Next
                            End If
                        Loop
                    End If
                End If

                'search for parent node
                For Each drs In objReadWrite.dtGrid.Select("NodeID=" & parentID & " ")
                    ' Marks the chosen parent as expandable, and AcceptChanges keeps the edit from
                    ' showing as pending.
                    drs.Item("+/-") = "+"
                    drs.AcceptChanges()
                Next
                'update row to insert in dt grid
                dr(0) = parentID
                ' Val yields 0 for blank or non-numeric text, so such input places the row at the
                ' top level.
                dr("Ident") = Val(Trim(txtIndent.Text))
                'add value of each control
                For intI = 0 To objReadWrite.dtGrid.Columns.Count - 6
                    If str(intI) <> "" Then
                        dr(intI + 4) = str(intI)
                    Else
                        dr(intI + 4) = DefaultValue(Split(lblType.Text, ",")(intI))
                    End If

                Next
                parentIdent = dr(1)
                dr.AcceptChanges()
            Next

            ' Quotes in the LTID are doubled so it stays inside the SQL literal. DataID is the
            ' edited node's ID, and ordering by ItemCode lines the records up with the field
            ' order.
            rec.Open("Select Value,Ident,ParentId,ItemCode From LTValue Where LTID='" & Replace(lblLTID.Text, "'", "''") & "' And DataID= " & CStr(Val(dr(1))) & " Order By ItemCode", con, InTheHand.AdoceNet.LockType.Optimistic)
            rec.MoveFirst()
            ' Each record, one per name in strColName, gets its own field value, while every
            ' record receives the same Ident and ParentId.
            For intI = 0 To UBound(Split(objReadWrite.strColName, ","))
                rec.Fields("Value").Value = dr(intI + 4)
                rec.Fields("Ident").Value = Val(dr(2))
                rec.Fields("ParentId").Value = Val(dr(0))
                rec.Update()
                rec.MoveNext()
            Next


            rec.Close()
            objReadWrite.dtGrid.AcceptChanges()
            ' The flag is cleared because dtGrid has just changed.
            objReadWrite.isTreeLoaded = False
            'change tree view if grid view is off
            If objReadWrite.intView = 0 Then
                ' blnload is held True while the rows are removed and the selection is cleared. It
                ' is set back to False before the final selection, so only that last change is
                ' seen with the flag off.
                objReadWrite.blnload = True
                For intI = objReadWrite.dtCombo.Rows.Count - 1 To 1 Step -1
                    If parentID <> Val(objReadWrite.dtCombo.Rows(intI).Item(1)) Then
                        objReadWrite.dtCombo.Rows.RemoveAt(intI)
                    Else
                        Exit For
                    End If
                Next

                objReadWrite.dtCombo.AcceptChanges()
                objReadWrite.cboNavigation.SelectedIndex = -1
                objReadWrite.blnload = False
                ' Selects the last remaining combo entry, which is the new parent's level.
                objReadWrite.cboNavigation.SelectedIndex = objReadWrite.dtCombo.Rows.Count - 1
                objReadWrite.tableRowIndex = 0
                ' Locates the edited node in the refreshed dtShowGrid; if it is absent,
                ' tableRowIndex stays 0.
                For intI = 0 To objReadWrite.dtShowGrid.Rows.Count - 1
                    If objReadWrite.dtShowGrid.Rows(intI).Item(1) = dr(1) Then
                        objReadWrite.tableRowIndex = intI
                        Exit For
                    End If
                Next
                ' selectRow is given tableRowIndex + 1 here, the same form used again after the
                ' refresh below.
                objReadWrite.selectRow(objReadWrite.tableRowIndex + 1)
            Else
                Dim node As C1.Win.C1FlexGrid.Node
                Dim node1 As C1.Win.C1FlexGrid.Node
                Dim intNewRowIndex As Integer
                'edit row in flexgrid
                If dr(0) = 0 Then
                    ' For a top-level row, the outline node is removed and a level-0 node is
                    ' inserted at the same grid row. Every cell is then rewritten, because the new
                    ' node's row starts empty.
                    node = objReadWrite.searchParent(dr(1))
                    intNewRowIndex = node.Row.Index
                    objReadWrite.flgGrid.Rows.Remove(node.Row.Index)
                    objReadWrite.flgGrid.Rows.InsertNode(intNewRowIndex, 0)

                    For intIRow = 0 To objReadWrite.dtGrid.Columns.Count - 1
                        ' Column 3 is never painted in the grid.
                        If intIRow = 3 Then Continue For
                        If intIRow > 3 Then

                            ' Column intIRow's type is entry intIRow - 4 of strType. Image and
                            ' State fields show a picture from ImageListFlag or ImageListState,
                            ' chosen by the stored number; every other type shows the raw value.
                            If Split(objReadWrite.strType, ",")(intIRow - 4) = "Image" Or Split(objReadWrite.strType, ",")(intIRow - 4) = "State" Then
                                If Split(objReadWrite.strType, ",")(intIRow - 4) = "Image" Then
                                    objReadWrite.flgGrid.SetCellImage(intNewRowIndex, intIRow, objReadWrite.ImageListFlag.Images(CInt(Val(dr(intIRow)))))
                                ElseIf Split(objReadWrite.strType, ",")(intIRow - 4) = "State" Then
                                    objReadWrite.flgGrid.SetCellImage(intNewRowIndex, intIRow, objReadWrite.ImageListState.Images(CInt(Val(dr(intIRow)))))
                                End If
                            Else
                                objReadWrite.flgGrid.Item(intNewRowIndex, intIRow) = dr(intIRow)
                            End If
                        Else
                            objReadWrite.flgGrid.Item(intNewRowIndex, intIRow) = dr(intIRow)
                        End If
                    Next
                Else
                    ' node1 is the edited row and node is its new parent; setting Level one deeper
                    ' re-nests node1 under it in the outline.
                    node1 = objReadWrite.searchParent(dr(1))
                    node = objReadWrite.searchParent(dr(0))
                    node1.Level = node.Level + 1
                    ' Tests whether the parent's row plus its child count reaches the last grid
                    ' row. Both branches write the same cells on node1's row.
                    If node.Row.Index + node.Children = objReadWrite.flgGrid.Rows.Count - 1 Then
                        For intIRow = 0 To objReadWrite.dtGrid.Columns.Count - 1
                            If intIRow = 3 Then Continue For
                            If intIRow > 3 Then
                                If Split(objReadWrite.strType, ",")(intIRow - 4) = "Image" Or Split(objReadWrite.strType, ",")(intIRow - 4) = "State" Then
                                    If Split(objReadWrite.strType, ",")(intIRow - 4) = "Image" Then
                                        objReadWrite.flgGrid.SetCellImage(node1.Row.Index, intIRow, objReadWrite.ImageListFlag.Images(CInt(Val(dr(intIRow)))))
                                    ElseIf Split(objReadWrite.strType, ",")(intIRow - 4) = "State" Then
                                        objReadWrite.flgGrid.SetCellImage(node1.Row.Index, intIRow, objReadWrite.ImageListState.Images(CInt(Val(dr(intIRow)))))
                                    End If
                                Else
                                    objReadWrite.flgGrid.Item(node1.Row.Index, intIRow) = dr(intIRow)
                                End If
                            Else
                                objReadWrite.flgGrid.Item(node1.Row.Index, intIRow) = dr(intIRow)
                            End If
                        Next
                    Else
                        For intIRow = 0 To objReadWrite.dtGrid.Columns.Count - 1
                            If intIRow = 3 Then Continue For
                            If intIRow > 3 Then
                                If Split(objReadWrite.strType, ",")(intIRow - 4) = "Image" Or Split(objReadWrite.strType, ",")(intIRow - 4) = "State" Then
                                    If Split(objReadWrite.strType, ",")(intIRow - 4) = "Image" Then
                                        objReadWrite.flgGrid.SetCellImage(node1.Row.Index, intIRow, objReadWrite.ImageListFlag.Images(CInt(Val(dr(intIRow)))))
                                    ElseIf Split(objReadWrite.strType, ",")(intIRow - 4) = "State" Then
                                        objReadWrite.flgGrid.SetCellImage(node1.Row.Index, intIRow, objReadWrite.ImageListState.Images(CInt(Val(dr(intIRow)))))
                                    End If
                                Else
                                    objReadWrite.flgGrid.Item(node1.Row.Index, intIRow) = dr(intIRow)
                                End If
                            Else
                                objReadWrite.flgGrid.Item(node1.Row.Index, intIRow) = dr(intIRow)
                            End If
                        Next
                    End If
                    objReadWrite.selectRow(node1.Row.Index)
                End If
            End If
            objReadWrite.flgGrid.Refresh()
            objReadWrite.selectRow(objReadWrite.tableRowIndex + 1)
            ' Set after every successful edit, in both view branches.
            objReadWrite.isFromCell = True
        Catch ex As Exception
            ' Any failure along the way shows its message and stops the remaining steps, so
            ' dtGrid, LTValue and the display can be left partly updated.
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Resets each input control to its empty state by the field's type. Category and String fields
    ''' use txtBox; Integer, Number and Currency use txtBoxN; State and Yes/No use chkBox. Date is
    ''' set to today, and Image goes back to image 0. All control arrays share the field's position
    ''' as index.
    ''' </summary>
    Public Sub clearControls()
        Try
            Dim str As String
            For intI = 0 To UBound(Split(Trim(lblType.Text), ","))
                str = Split(Trim(lblType.Text), ",")(intI)
                If str = "State" Then
                    chkBox(intI).Checked = False
                ElseIf str = "Category" Then
                    txtBox(intI).Text = ""
                ElseIf str = "Integer" Then
                    txtBoxN(intI).Text = ""
                ElseIf str = "Date" Then
                    m_picker(intI).Value = Today
                ElseIf str = "Image" Then
                    ImageIndexes(intI) = 0
                    pictureBox(intI).Image = ImageList1.Images(0)
                ElseIf str = "Number" Then
                    txtBoxN(intI).Text = ""
                ElseIf str = "Currency" Then
                    txtBoxN(intI).Text = ""
                ElseIf str = "String" Then
                    txtBox(intI).Text = ""
                ElseIf str = "Yes/No" Then
                    chkBox(intI).Checked = False
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the controls once and saves only if checkControls accepts them. Item View edits when
    ''' dtShowGrid has rows and creates a new row when it is empty; any other calledFrom value saves
    ''' nothing.
    ''' </summary>
    Private Sub checkCalledFrom()
        Try
            Dim str() As String
            str = readFromControls()
            Select Case objReadWrite.calledFrom
                Case "Item View"
                    If objReadWrite.dtShowGrid.Rows.Count > 0 Then
                        If checkControls(str) = True Then editRow(str)
                    Else
                        If checkControls(str) = True Then newRow(str)
                    End If
                Case "New"
                    If checkControls(str) = True Then newRow(str)
                Case "Next"
                    If checkControls(str) = True Then editRow(str)
                Case "Previous"
                    If checkControls(str) = True Then editRow(str)
            End Select
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub CboViews_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboViews.SelectedIndexChanged
        Try
            ' Ignores selection changes made while the form sets blnLoad.
            If blnLoad = True Then Return

            ' The current entry is saved before switching views. Only the New case runs
            ' checkControls first; the edit cases call editRow directly.
            Select Case objReadWrite.calledFrom
                Case "New"
                    Dim str() As String
                    str = readFromControls()
                    If checkControls(str) = True Then newRow(str)
                Case "Next"
                    Dim str() As String
                    str = readFromControls()
                    editRow(str)
                Case "Previous"
                    Dim str() As String
                    str = readFromControls()
                    editRow(str)
                Case "Item View"
                    Dim str() As String
                    str = readFromControls()
                    editRow(str)
            End Select
            ' Index 2 only ends the current mode. Index 5 mirrors the choice to objReadWrite's
            ' combo. Index 0 also ends the mode and brings objReadWrite to the front, and any
            ' other index sends this form back and mirrors the choice.
            If CboViews.SelectedIndex = 2 Then
                objReadWrite.calledFrom = ""
            ElseIf CboViews.SelectedIndex = 5 Then
                objReadWrite.CboViews.SelectedIndex = CboViews.SelectedIndex
            ElseIf CboViews.SelectedIndex = 0 Then
                objReadWrite.calledFrom = ""
                objReadWrite.CboViews.SelectedIndex = CboViews.SelectedIndex
                Me.SendToBack()
                objReadWrite.BringToFront()
            Else
                Me.SendToBack()
                objReadWrite.CboViews.SelectedIndex = CboViews.SelectedIndex
            End If
            ' Runs after every view change, and errors in this handler are discarded without a
            ' message.
            objReadWrite.styleGrid()
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Does everything clearControls does, and also marks each field not loaded. It turns off
    ''' three-state mode for State fields and empties the combos of Category and Integer fields.
    ''' DataSource is cleared first because Items cannot be changed while a combo is bound.
    ''' </summary>
    Private Sub clearVariables()
        Try
            For intI = 0 To UBound(Split(Trim(lblType.Text), ","))
                isLoaded(intI) = False
                Select Case Split(Trim(lblType.Text), ",")(intI)
                    Case "State"
                        chkBox(intI).Checked = False
                        chkBox(intI).ThreeState = False
                    Case "Category"
                        txtBox(intI).Text = ""
                        cbo(intI).DataSource = Nothing
                        cbo(intI).Items.Clear()
                    Case "Integer"
                        txtBoxN(intI).Text = ""
                        cbo(intI).DataSource = Nothing
                        cbo(intI).Items.Clear()
                    Case "Date"
                        m_picker(intI).Value = Today
                    Case "Image"
                        ImageIndexes(intI) = 0
                        pictureBox(intI).Image = ImageList1.Images(0)
                    Case "Number"
                        txtBoxN(intI).Text = ""
                    Case "Currency"
                        txtBoxN(intI).Text = ""
                    Case "String"
                        txtBox(intI).Text = ""
                    Case "Yes/No"
                        chkBox(intI).Checked = False
                End Select
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub cmdIncreaseIndent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdIncreaseIndent.Click
        ' Caps the indent at 20. Non-numeric text counts as 0, so it becomes 1.
        If Val(Trim(txtIndent.Text)) < 20 Then
            txtIndent.Text = Val(Trim(txtIndent.Text)) + 1
        End If
    End Sub

    Private Sub cmdDecreaseIndent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDecreaseIndent.Click
        ' Keeps the indent from going below 0.
        If Val(Trim(txtIndent.Text)) > 0 Then
            txtIndent.Text = Val(Trim(txtIndent.Text)) - 1
        End If
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        lstValue.Enabled = True
        ' The trimmed text is added even when it is empty, and the panel is then hidden with its
        ' text cleared.
        lstValue.Items.Add(Trim(txtNew.Text))
        pnlNew.Visible = False
        txtNew.Text = ""
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Discards the typed value and restores the list exactly as cmdOK does, without adding
        ' anything.
        lstValue.Enabled = True
        pnlNew.Visible = False
        txtNew.Text = ""
    End Sub


End Class
