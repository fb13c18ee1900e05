' Event handlers for an item form laid out as up to 25 numbered slots. Each slot has a text box
' (txtBox for "Category" fields, txtBoxN for the others), a combo box cbo stacked in the same
' place, and a picture box that toggles between two images. The handlers find the slot from the
' sender and swap which control is on top: focus brings the combo forward, and a selection or lost
' focus brings the text box back. The combo list is filled once per slot, tracked by isLoaded, and
' each slot's field type is read from the comma-separated list in lblType. The toolbar handler
' moves between grid rows through objReadWrite.
Imports InTheHand.Data.Adoce

Partial Public Class frmItemView
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Finds the slot by comparing the sender's reference against txtBox(0) to txtBox(24). The
    ''' combo is swapped in only when that slot's lblType entry is exactly "Category". For example,
    ''' with lblType "Name,Category", focusing txtBox(1) swaps in cbo(1). Entries are not trimmed
    ''' one by one, so "Name, Category" yields " Category" and no swap happens.
    ''' </summary>
    Private Sub Textbox_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Textbox.GotFocus
        Try
            ' -1 marks a sender that is none of the 25 text boxes, so nothing is done.
            Dim id As Short = -1
            If sender Is txtBox(0) Then
                id = 0
            ElseIf sender Is txtBox(1) Then
                id = 1
            ElseIf sender Is txtBox(2) Then
                id = 2
            ElseIf sender Is txtBox(3) Then
                id = 3
            ElseIf sender Is txtBox(4) Then
                id = 4
            ElseIf sender Is txtBox(5) Then
                id = 5
            ElseIf sender Is txtBox(6) Then
                id = 6
            ElseIf sender Is txtBox(7) Then
                id = 7
            ElseIf sender Is txtBox(8) Then
                id = 8
            ElseIf sender Is txtBox(9) Then
                id = 9
            ElseIf sender Is txtBox(10) Then
                id = 10
            ElseIf sender Is txtBox(11) Then
                id = 11
            ElseIf sender Is txtBox(12) Then
                id = 12
            ElseIf sender Is txtBox(13) Then
                id = 13
            ElseIf sender Is txtBox(14) Then
                id = 14
            ElseIf sender Is txtBox(15) Then
                id = 15
            ElseIf sender Is txtBox(16) Then
                id = 16
            ElseIf sender Is txtBox(17) Then
                id = 17
            ElseIf sender Is txtBox(18) Then
                id = 18
            ElseIf sender Is txtBox(19) Then
                id = 19
            ElseIf sender Is txtBox(20) Then
                id = 20
            ElseIf sender Is txtBox(21) Then
                id = 21
            ElseIf sender Is txtBox(22) Then
                id = 22
            ElseIf sender Is txtBox(23) Then
                id = 23
            ElseIf sender Is txtBox(24) Then
                id = 24
            End If

            If id <> -1 Then
                ' If lblType has fewer than id+1 entries, the index throws and the empty Catch
                ' swallows it, so the focus change does nothing.
                If (Split(Trim(lblType.Text), ","))(id) = "Category" Then
                    ' Focusing the combo runs Combobox_GotFocus, which fills the list on first use
                    ' and puts the combo on top.
                    cbo(id).Focus()
                    txtBox(id).SendToBack()
                    cbo(id).BringToFront()
                    ' The combo starts with the text box's current value, so the shown value does
                    ' not change at the swap.
                    cbo(id).Text = txtBox(id).Text
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Left empty: the controls are swapped back in Combobox_LostFocus, not here.
    ''' </summary>
    Private Sub Textbox_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Textbox.LostFocus
    End Sub

    ''' <summary>
    ''' Same slot lookup as Textbox_GotFocus, over the numeric boxes txtBoxN. The swap happens only
    ''' for the type "Integer". Any other type besides "Category" leaves the text box in place, even
    ''' though the combo handlers send every non-"Category" slot back to txtBoxN.
    ''' </summary>
    Private Sub TextboxN_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextboxN.GotFocus
        Try
            Dim id As Short = -1
            If sender Is txtBoxN(0) Then
                id = 0
            ElseIf sender Is txtBoxN(1) Then
                id = 1
            ElseIf sender Is txtBoxN(2) Then
                id = 2
            ElseIf sender Is txtBoxN(3) Then
                id = 3
            ElseIf sender Is txtBoxN(4) Then
                id = 4
            ElseIf sender Is txtBoxN(5) Then
                id = 5
            ElseIf sender Is txtBoxN(6) Then
                id = 6
            ElseIf sender Is txtBoxN(7) Then
                id = 7
            ElseIf sender Is txtBoxN(8) Then
                id = 8
            ElseIf sender Is txtBoxN(9) Then
                id = 9
            ElseIf sender Is txtBoxN(10) Then
                id = 10
            ElseIf sender Is txtBoxN(11) Then
                id = 11
            ElseIf sender Is txtBoxN(12) Then
                id = 12
            ElseIf sender Is txtBoxN(13) Then
                id = 13
            ElseIf sender Is txtBoxN(14) Then
                id = 14
            ElseIf sender Is txtBoxN(15) Then
                id = 15
            ElseIf sender Is txtBoxN(16) Then
                id = 16
            ElseIf sender Is txtBoxN(17) Then
                id = 17
            ElseIf sender Is txtBoxN(18) Then
                id = 18
            ElseIf sender Is txtBoxN(19) Then
                id = 19
            ElseIf sender Is txtBoxN(20) Then
                id = 20
            ElseIf sender Is txtBoxN(21) Then
                id = 21
            ElseIf sender Is txtBoxN(22) Then
                id = 22
            ElseIf sender Is txtBoxN(23) Then
                id = 23
            ElseIf sender Is txtBoxN(24) Then
                id = 24
            End If

            If id <> -1 Then
                If (Split(Trim(lblType.Text), ","))(id) = "Integer" Then
                    cbo(id).Focus()
                    txtBoxN(id).SendToBack()
                    cbo(id).BringToFront()
                    cbo(id).Text = txtBoxN(id).Text
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Left empty, like Textbox_LostFocus.
    ''' </summary>
    Private Sub TextboxN_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextboxN.LostFocus
    End Sub


    ''' <summary>
    ''' Copies the chosen combo value back into the slot's text box and brings that box forward. For
    ''' "Category" slots, choosing the "Edit Values...." entry opens the category panel instead.
    ''' </summary>
    Private Sub Combobox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Combobox.SelectedIndexChanged
        Try
            Dim id As Short = -1
            If sender Is cbo(0) Then
                id = 0
            ElseIf sender Is cbo(1) Then
                id = 1
            ElseIf sender Is cbo(2) Then
                id = 2
            ElseIf sender Is cbo(3) Then
                id = 3
            ElseIf sender Is cbo(4) Then
                id = 4
            ElseIf sender Is cbo(5) Then
                id = 5
            ElseIf sender Is cbo(6) Then
                id = 6
            ElseIf sender Is cbo(7) Then
                id = 7
            ElseIf sender Is cbo(8) Then
                id = 8
            ElseIf sender Is cbo(9) Then
                id = 9
            ElseIf sender Is cbo(10) Then
                id = 10
            ElseIf sender Is cbo(11) Then
                id = 11
            ElseIf sender Is cbo(12) Then
                id = 12
            ElseIf sender Is cbo(13) Then
                id = 13
            ElseIf sender Is cbo(14) Then
                id = 14
            ElseIf sender Is cbo(15) Then
                id = 15
            ElseIf sender Is cbo(16) Then
                id = 16
            ElseIf sender Is cbo(17) Then
                id = 17
            ElseIf sender Is cbo(18) Then
                id = 18
            ElseIf sender Is cbo(19) Then
                id = 19
            ElseIf sender Is cbo(20) Then
                id = 20
            ElseIf sender Is cbo(21) Then
                id = 21
            ElseIf sender Is cbo(22) Then
                id = 22
            ElseIf sender Is cbo(23) Then
                id = 23
            ElseIf sender Is cbo(24) Then
                id = 24
            End If

            If id <> -1 Then

                ' isLoaded(id) is still False while Combobox_GotFocus binds the list. Selection
                ' changes raised during that binding therefore exit here and do not overwrite the
                ' text box. When bln_from_values is True, selections are also not copied.
                If (bln_from_values = True) Or (isLoaded(id) = False) Then
                    Exit Sub
                End If

                cbo(id).SendToBack()

                If (Split(Trim(lblType.Text), ","))(id) = "Category" Then
                    ' "Edit Values...." is the extra row appended to the bound table in
                    ' Combobox_GotFocus, so it appears as the last choice.
                    If cbo(id).Text = "Edit Values...." Then
                        pnlCategory.BringToFront()
                        pnlCategory.Top = 0
                        pnlCategory.Left = 0
                        pnlCategory.Visible = True
                        ' The form-level id and cmb record which slot and combo the panel is
                        ' editing. The handlers below that work on that slot depend on these
                        ' values.
                        Me.id = id
                        Me.cmb = cbo(id)
                        inListBox(cbo(id))
                        lblName.Text = lbl(id).Text
                        ' All six toolbar buttons are hidden while the panel covers the form, so
                        ' ToolBar1_ButtonClick cannot be triggered from them meanwhile.
                        Me.ToolBarButton1.Visible = False
                        Me.ToolBarButton2.Visible = False
                        Me.ToolBarButton3.Visible = False
                        Me.ToolBarButton4.Visible = False
                        Me.ToolBarButton5.Visible = False
                        Me.ToolBarButton6.Visible = False
                        ' Exiting here leaves the combo sent back and the text box not brought
                        ' forward; the panel is now the visible surface.
                        Exit Sub
                    Else
                        txtBox(id).Text = cbo(id).Text
                        txtBox(id).BringToFront()
                    End If
                Else
                    ' Any type other than "Category" writes to the numeric box, including types
                    ' that Textbox_GotFocus never swaps.
                    txtBoxN(id).Text = cbo(id).Text
                    txtBoxN(id).BringToFront()
                End If
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Swaps the text box back on top without copying the combo text. A value reaches the text box
    ''' only through Combobox_SelectedIndexChanged, so typed but unselected text is not kept.
    ''' </summary>
    Private Sub Combobox_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Combobox.LostFocus
        Try
            Dim id As Short = -1
            If sender Is cbo(0) Then
                id = 0
            ElseIf sender Is cbo(1) Then
                id = 1
            ElseIf sender Is cbo(2) Then
                id = 2
            ElseIf sender Is cbo(3) Then
                id = 3
            ElseIf sender Is cbo(4) Then
                id = 4
            ElseIf sender Is cbo(5) Then
                id = 5
            ElseIf sender Is cbo(6) Then
                id = 6
            ElseIf sender Is cbo(7) Then
                id = 7
            ElseIf sender Is cbo(8) Then
                id = 8
            ElseIf sender Is cbo(9) Then
                id = 9
            ElseIf sender Is cbo(10) Then
                id = 10
            ElseIf sender Is cbo(11) Then
                id = 11
            ElseIf sender Is cbo(12) Then
                id = 12
            ElseIf sender Is cbo(13) Then
                id = 13
            ElseIf sender Is cbo(14) Then
                id = 14
            ElseIf sender Is cbo(15) Then
                id = 15
            ElseIf sender Is cbo(16) Then
                id = 16
            ElseIf sender Is cbo(17) Then
                id = 17
            ElseIf sender Is cbo(18) Then
                id = 18
            ElseIf sender Is cbo(19) Then
                id = 19
            ElseIf sender Is cbo(20) Then
                id = 20
            ElseIf sender Is cbo(21) Then
                id = 21
            ElseIf sender Is cbo(22) Then
                id = 22
            ElseIf sender Is cbo(23) Then
                id = 23
            ElseIf sender Is cbo(24) Then
                id = 24
            End If

            If id <> -1 Then
                cbo(id).SendToBack()
                If (Split(Trim(lblType.Text), ","))(id) = "Category" Then
                    txtBox(id).BringToFront()
                Else
                    txtBoxN(id).BringToFront()
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Fills the slot's combo list the first time it gets focus, then brings the combo forward on
    ''' every focus.
    ''' </summary>
    Private Sub Combobox_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Combobox.GotFocus

        Dim id As Short
        Try
            id = -1
            If sender Is cbo(0) Then
                id = 0
            ElseIf sender Is cbo(1) Then
                id = 1
            ElseIf sender Is cbo(2) Then
                id = 2
            ElseIf sender Is cbo(3) Then
                id = 3
            ElseIf sender Is cbo(4) Then
                id = 4
            ElseIf sender Is cbo(5) Then
                id = 5
            ElseIf sender Is cbo(6) Then
                id = 6
            ElseIf sender Is cbo(7) Then
                id = 7
            ElseIf sender Is cbo(8) Then
                id = 8
            ElseIf sender Is cbo(9) Then
                id = 9
            ElseIf sender Is cbo(10) Then
                id = 10
            ElseIf sender Is cbo(11) Then
                id = 11
            ElseIf sender Is cbo(12) Then
                id = 12
            ElseIf sender Is cbo(13) Then
                id = 13
            ElseIf sender Is cbo(14) Then
                id = 14
            ElseIf sender Is cbo(15) Then
                id = 15
            ElseIf sender Is cbo(16) Then
                id = 16
            ElseIf sender Is cbo(17) Then
                id = 17
            ElseIf sender Is cbo(18) Then
                id = 18
            ElseIf sender Is cbo(19) Then
                id = 19
            ElseIf sender Is cbo(20) Then
                id = 20
            ElseIf sender Is cbo(21) Then
                id = 21
            ElseIf sender Is cbo(22) Then
                id = 22
            ElseIf sender Is cbo(23) Then
                id = 23
            ElseIf sender Is cbo(24) Then
                id = 24
            End If

            If id <> -1 Then
                If isLoaded(id) = False Then
                    If (Split(Trim(lblType.Text), ","))(id) = "Category" Then
                        ' Filters by LTID from lblLTID, with single quotes doubled so the literal
                        ' stays valid. ColID comes from this slot's entry in the comma-separated
                        ' lblColID. For example, lblColID "3,7" and slot 1 give "ColID= 7". Val
                        ' turns a non-numeric entry into 0.
                        da = New AdoceDataAdapter("Select CategoryName From CategoryMaster where LTID='" & Replace(Trim(lblLTID.Text), "'", "''") & "' and ColID= " & Val((Split(Trim(lblColID.Text), ","))(id)) & " ", con)
                        ds = New DataSet
                        da.Fill(ds, "Category")
                        ' DataSource and DisplayMember are set through a ListControl reference to
                        ' the same combo.
                        Dim cbo_dro As ListControl = cbo(id)
                        cbo_dro.DataSource = ds.Tables("Category")
                        ' The sentinel row is added to the bound table after DataSource is set, so
                        ' it shows as the last item after the category names.
                        dr = ds.Tables("Category").NewRow
                        dr.Item(0) = "Edit Values...."
                        ds.Tables("Category").Rows.Add(dr)
                        cbo_dro.DisplayMember = "CategoryName"
                        cbo(id).Refresh()
                        txtBox(id).SendToBack()
                    Else
                        ' Non-category slots get the fixed items 1 to 10. j is a form-level field,
                        ' so this loop overwrites any value it held.
                        j = 1
                        While j <= 10
                            cbo(id).Items.Add(j)
                            j = j + 1
                        End While
                        txtBoxN(id).SendToBack()
                    End If
                    ' Set only after the list is filled without an exception. If the query fails,
                    ' the flag stays False, loading is tried again on the next focus, and
                    ' selections are ignored until then.
                    isLoaded(id) = True
                End If
                cbo(id).BringToFront()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Flips the slot's picture between ImageList1 images 0 and 1. ImageIndexes(id) holds the
    ''' current state: 0 goes to 1, and any other value goes back to 0.
    ''' </summary>
    Private Sub PicBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PicBox.Click
        Try

            Dim id As Short = -1

            If sender Is pictureBox(0) Then
                id = 0
            ElseIf sender Is pictureBox(1) Then
                id = 1
            ElseIf sender Is pictureBox(2) Then
                id = 2
            ElseIf sender Is pictureBox(3) Then
                id = 3
            ElseIf sender Is pictureBox(4) Then
                id = 4
            ElseIf sender Is pictureBox(5) Then
                id = 5
            ElseIf sender Is pictureBox(6) Then
                id = 6
            ElseIf sender Is pictureBox(7) Then
                id = 7
            ElseIf sender Is pictureBox(8) Then
                id = 8
            ElseIf sender Is pictureBox(9) Then
                id = 9
            ElseIf sender Is pictureBox(10) Then
                id = 10
            ElseIf sender Is pictureBox(11) Then
                id = 11
            ElseIf sender Is pictureBox(12) Then
                id = 12
            ElseIf sender Is pictureBox(13) Then
                id = 13
            ElseIf sender Is pictureBox(14) Then
                id = 14
            ElseIf sender Is pictureBox(15) Then
                id = 15
            ElseIf sender Is pictureBox(16) Then
                id = 16
            ElseIf sender Is pictureBox(17) Then
                id = 17
            ElseIf sender Is pictureBox(18) Then
                id = 18
            ElseIf sender Is pictureBox(19) Then
                id = 19
            ElseIf sender Is pictureBox(20) Then
                id = 20
            ElseIf sender Is pictureBox(21) Then
                id = 21
            ElseIf sender Is pictureBox(22) Then
                id = 22
            ElseIf sender Is pictureBox(23) Then
                id = 23
            ElseIf sender Is pictureBox(24) Then
                id = 24
            End If

            If id <> -1 Then
                If ImageIndexes(id) = 0 Then
                    ImageIndexes(id) = 1
                    pictureBox(id).Image = ImageList1.Images.Item(1)
                Else
                    ImageIndexes(id) = 0
                    pictureBox(id).Image = ImageList1.Images.Item(0)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Only records that the date was changed; the flag is read elsewhere.
    ''' </summary>
    Private Sub date_picker_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles date_picker.ValueChanged
        isReadDate = True
    End Sub

    ''' <summary>
    ''' Button1 returns to the grid view of objReadWrite. Button2 clears the fields for a new item.
    ''' Button3 cancels. Buttons 4 and 5 move one row back or forward in dtShowGrid. Button6 shows
    ''' help. checkCalledFrom runs before Button1, Button2, Button4 and Button5, while calledFrom
    ''' still holds the previous mode.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Try
            If e.Button Is ToolBarButton1 Then
                checkCalledFrom()
                objReadWrite.styleGrid()
                objReadWrite.CboViews.SelectedIndex = 0
                objReadWrite.enableMenu()
                objItemView.SendToBack()
                objReadWrite.BringToFront()
            ElseIf e.Button Is ToolBarButton2 Then
                checkCalledFrom()
                clearControls()
                objReadWrite.calledFrom = "New"
            ElseIf e.Button Is ToolBarButton3 Then
                If objReadWrite.calledFrom = "New" Then
                    ' In "New" mode the last row of dtCombo is removed. The row is removed only
                    ' when more than one row exists, so the table never becomes empty.
                    If objReadWrite.dtCombo.Rows.Count > 1 Then
                        objReadWrite.dtCombo.Rows.RemoveAt(objReadWrite.dtCombo.Rows.Count - 1)
                    End If
                    objReadWrite.cboNavigation.Refresh()
                End If
                objReadWrite.CboViews.SelectedIndex = 0
                ' Clearing calledFrom leaves no pending mode for the next checkCalledFrom call.
                objReadWrite.calledFrom = ""
                objItemView.SendToBack()
                objReadWrite.BringToFront()

            ElseIf e.Button Is ToolBarButton4 Then
                Dim readValues() As String

                ' Field values are read before checkCalledFrom runs. When a move happens,
                ' readValues is then replaced by the row being shown.
                readValues = readFromControls()
                checkCalledFrom()
                ' Stops at row 0. For example, index 3 becomes 2 and row 2 is shown, while at 0
                ' nothing moves but calledFrom is still set to "Previous".
                If objReadWrite.tableRowIndex > 0 Then
                    objReadWrite.tableRowIndex -= 1
                    readValues = objReadWrite.readValue(objReadWrite.dtShowGrid, objReadWrite.tableRowIndex)
                    showValues(readValues)
                End If
                objReadWrite.calledFrom = "Previous"
            ElseIf e.Button Is ToolBarButton5 Then
                Dim readValues() As String

                readValues = readFromControls()
                checkCalledFrom()
                ' Stops at the last row. With 5 rows, index 4 stays put, but calledFrom still
                ' becomes "Next".
                If objReadWrite.tableRowIndex < objReadWrite.dtShowGrid.Rows.Count - 1 Then
                    objReadWrite.tableRowIndex += 1
                    readValues = objReadWrite.readValue(objReadWrite.dtShowGrid, objReadWrite.tableRowIndex)
                    showValues(readValues)
                End If
                objReadWrite.calledFrom = "Next"
            ElseIf e.Button Is ToolBarButton6 Then
                hlp.Help()
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Layout follows the primary screen's bounds, not the form's size. Wider than tall picks
    ''' landscape, taller picks portrait, and equal sides pick square.
    ''' </summary>
    Private Sub frmItemView_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Screen.PrimaryScreen.Bounds.Width > Screen.PrimaryScreen.Bounds.Height Then
            landscape()
        Else
            If (Screen.PrimaryScreen.Bounds.Width < Screen.PrimaryScreen.Bounds.Height) Then
                portrait()
            Else
                square()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Focus on the category panel needs no action here.
    ''' </summary>
    Private Sub pnlCategory_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlCategory.GotFocus

    End Sub

    Private Sub cmdUp_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUp.Disposed

    End Sub
End Class
