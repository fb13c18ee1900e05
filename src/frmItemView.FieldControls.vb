' Builds one labelled editor per field on pnlCtl from comma-separated type and column-name lists,
' fills those editors from a string array, and edits a column's category list. findControls must
' run before showValues, because showValues reads back the type list stored in lblType. It also
' indexes the same per-field arrays (chkBox, txtBox, txtBoxN, cbo, m_picker, pictureBox) by field
' position. The category handlers move values between lstValue and a combo's DataTable and rewrite
' that column's CategoryMaster rows. bln_from_values is set True during programmatic control
' changes and reset to False afterwards.
Option Explicit On 

Imports System.Data
Imports System.Windows.Forms
Imports InTheHand.Data.Adoce
Imports InTheHand.AdoceNet

Partial Public Class frmItemView
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' All three list parameters are comma-separated and are expected to end with a trailing comma,
    ''' since the loop stops at Length - 2; e.g. "String,Date," splits into three parts and builds
    ''' two fields. The type, column ID and LTID lists are kept in labels: showValues reads lblType,
    ''' and cmdValuesDone reads lblColID and lblLTID.
    ''' </summary>
    Public Sub findControls(ByVal strType As String, ByVal strCollumname As String, ByVal strColId As String, ByVal strltid As String)
        Try
            lblType.Text = strType
            lblColID.Text = strColId
            lblLTID.Text = strltid
            bln_from_values = True
            ' Index intI is the field position in every per-field array. ReDim Preserve grows only
            ' the arrays the field's type uses, so slots of the other arrays at that index stay
            ' Nothing.
            For intI = 0 To Split(strType, ",").Length - 2
                ReDim Preserve lbl(intI)
                lbl(intI) = New Label() 'For each control, place a label to the left with information collumname
                With lbl(intI)
                    .Size = New System.Drawing.Size(72, 22)
                End With
                Me.pnlCtl.Controls.Add(lbl(intI))
                If intI = 0 Then
                    With lbl(intI)
                        .Location = New System.Drawing.Point(0, 2)
                    End With
                Else
                    ' Rows stack 24 pixels apart, which is a 22-pixel label plus a 2-pixel gap:
                    ' the first row is at y=2, the second at 26 and the third at 50.
                    lbl(intI).Top = lbl(intI - 1).Top + 24
                    lbl(intI).Left = 0
                End If
                lbl(intI).TextAlign = System.Drawing.ContentAlignment.TopRight

                ' Names pair with types by position. If there are fewer names than types, the
                ' index error is caught below and shown in a message box, and the remaining fields
                ' are not built.
                lbl(intI).Text = Split(strCollumname, ",")(intI)
                lbl(intI).Show()
                ' A type string not listed here falls to Case Else, which leaves a label with no
                ' editor beside it.
                Select Case Split(strType, ",")(intI)
                    Case "State"
                        'Make a check box
                        ReDim Preserve chkBox(intI)
                        chkBox(intI) = New CheckBox
                        ' Three states let showValues map "0" to Unchecked, "1" to Indeterminate
                        ' and any other non-empty value to Checked.
                        chkBox(intI).ThreeState = True
                        curControls(intI) = chkBox(intI)
                        pnlCtl.Controls.Add(curControls(intI))
                        curControls(intI).Width = 140
                        curControls(intI).Top = lbl(intI).Top
                        curControls(intI).Left = lbl(intI).Left + 75
                        chkBox(intI).Show()
                    Case "Category"
                        'shud make a combo box
                        ReDim Preserve txtBox(intI)
                        ReDim Preserve cbo(intI)
                        cbo(intI) = New ComboBox
                        txtBox(intI) = New TextBox
                        ' curControls holds the combo, but the value is shown in the textbox laid
                        ' over it.
                        curControls(intI) = cbo(intI)
                        pnlCtl.Controls.Add(cbo(intI))
                        pnlCtl.Controls.Add(txtBox(intI))
                        With txtBox(intI)
                            .Width = 123
                            .Top = lbl(intI).Top
                            .Left = lbl(intI).Left + 75
                            With cbo(intI)
                                .DropDownStyle = ComboBoxStyle.DropDownList
                                .Left = txtBox(intI).Left
                                .Top = txtBox(intI).Top
                                ' The combo is 17 pixels wider than the 123-pixel textbox, 140 in
                                ' total, so its drop arrow stays visible to the right after the
                                ' textbox is brought to the front.
                                .Width = txtBox(intI).Width + 17
                            End With
                            .BringToFront()
                        End With
                        AddHandler txtBox(intI).GotFocus, AddressOf Textbox_GotFocus
                        AddHandler txtBox(intI).KeyPress, AddressOf Textbox_KeyPress
                        AddHandler txtBox(intI).LostFocus, AddressOf Textbox_LostFocus

                        AddHandler cbo(intI).LostFocus, AddressOf Combobox_LostFocus
                        AddHandler cbo(intI).GotFocus, AddressOf Combobox_GotFocus
                        AddHandler cbo(intI).SelectedIndexChanged, AddressOf Combobox_SelectedIndexChanged
                        cbo(intI).Show()
                        txtBox(intI).Show()
                    ' This is the same textbox-over-combo layout as Category, but the textbox gets
                    ' the numeric TextboxN handlers.
                    Case "Integer"
                        'shud make a combobox
                        ReDim Preserve txtBoxN(intI)
                        ReDim Preserve cbo(intI)
                        cbo(intI) = New ComboBox
                        txtBoxN(intI) = New TextBox
                        curControls(intI) = cbo(intI)
                        pnlCtl.Controls.Add(cbo(intI))
                        pnlCtl.Controls.Add(txtBoxN(intI))
                        With txtBoxN(intI)
                            .Width = 123
                            .Top = lbl(intI).Top
                            .Left = lbl(intI).Left + 75
                            With cbo(intI)
                                .DropDownStyle = ComboBoxStyle.DropDownList
                                .Left = txtBoxN(intI).Left
                                .Top = txtBoxN(intI).Top
                                .Width = txtBoxN(intI).Width + 17
                            End With
                            .BringToFront()
                        End With
                        AddHandler txtBoxN(intI).GotFocus, AddressOf TextboxN_GotFocus
                        AddHandler txtBoxN(intI).KeyPress, AddressOf TextboxN_KeyPress
                        AddHandler txtBoxN(intI).LostFocus, AddressOf TextboxN_LostFocus

                        AddHandler cbo(intI).LostFocus, AddressOf Combobox_LostFocus
                        AddHandler cbo(intI).GotFocus, AddressOf Combobox_GotFocus
                        AddHandler cbo(intI).SelectedIndexChanged, AddressOf Combobox_SelectedIndexChanged
                        cbo(intI).Show()
                        txtBoxN(intI).Show()

                    Case "Date"
                        ReDim Preserve m_picker(intI)
                        ' Every value change on the picker is routed to date_picker_ValueChanged.
                        m_picker(intI) = New DateTimePickerControl.DateTimePicker()
                        curControls(intI) = m_picker(intI)
                        pnlCtl.Controls.Add(curControls(intI))
                        curControls(intI).Width = 140
                        curControls(intI).Height = 22
                        curControls(intI).Top = lbl(intI).Top
                        curControls(intI).Left = lbl(intI).Left + 75
                        AddHandler m_picker(intI).ValueChanged, AddressOf date_picker_ValueChanged
                        m_picker(intI).Show()

                    Case "Image"
                        ReDim Preserve pictureBox(intI)
                        pictureBox(intI) = New PictureBox()
                        curControls(intI) = pictureBox(intI)
                        pnlCtl.Controls.Add(curControls(intI))
                        curControls(intI).Width = 140
                        ' The picture box takes the label's 22-pixel height, so it fits within one
                        ' 24-pixel row.
                        curControls(intI).Height = lbl(intI).Height
                        curControls(intI).Top = lbl(intI).Top
                        curControls(intI).Left = lbl(intI).Left + 75
                        AddHandler pictureBox(intI).Click, AddressOf PicBox_Click
                        pictureBox(intI).Show()

                    ' Number and Currency build identical plain textboxes; they differ only in how
                    ' showValues fills them.
                    Case "Number"
                        'shud make a text box
                        ReDim Preserve txtBoxN(intI)
                        txtBoxN(intI) = New TextBox
                        curControls(intI) = txtBoxN(intI)
                        pnlCtl.Controls.Add(curControls(intI))
                        curControls(intI).Width = 140
                        curControls(intI).Top = lbl(intI).Top
                        curControls(intI).Left = lbl(intI).Left + 75

                        AddHandler txtBoxN(intI).GotFocus, AddressOf TextboxN_GotFocus
                        AddHandler txtBoxN(intI).KeyPress, AddressOf TextboxN_KeyPress
                        AddHandler txtBoxN(intI).LostFocus, AddressOf TextboxN_LostFocus
                        txtBoxN(intI).Show()
                    Case "Currency"
                        'shud make a text box
                        ReDim Preserve txtBoxN(intI)
                        txtBoxN(intI) = New TextBox
                        curControls(intI) = txtBoxN(intI)
                        pnlCtl.Controls.Add(curControls(intI))
                        curControls(intI).Width = 140
                        curControls(intI).Top = lbl(intI).Top
                        curControls(intI).Left = lbl(intI).Left + 75

                        AddHandler txtBoxN(intI).GotFocus, AddressOf TextboxN_GotFocus
                        AddHandler txtBoxN(intI).KeyPress, AddressOf TextboxN_KeyPress
                        AddHandler txtBoxN(intI).LostFocus, AddressOf TextboxN_LostFocus
                        txtBoxN(intI).Show()

                    Case "String"
                        'shud make a text box
                        ReDim Preserve txtBox(intI)
                        txtBox(intI) = New TextBox
                        curControls(intI) = txtBox(intI)
                        pnlCtl.Controls.Add(curControls(intI))
                        curControls(intI).Width = 140
                        txtBox(intI).Top = lbl(intI).Top
                        txtBox(intI).Left = lbl(intI).Left + 75

                        AddHandler txtBox(intI).GotFocus, AddressOf Textbox_GotFocus
                        AddHandler txtBox(intI).KeyPress, AddressOf Textbox_KeyPress
                        AddHandler txtBox(intI).LostFocus, AddressOf Textbox_LostFocus
                        txtBox(intI).Show()

                    Case "Yes/No"
                        'show a check box
                        ReDim Preserve chkBox(intI)
                        chkBox(intI) = New CheckBox
                        chkBox(intI).ThreeState = False
                        curControls(intI) = chkBox(intI)
                        pnlCtl.Controls.Add(curControls(intI))
                        curControls(intI).Width = 140
                        curControls(intI).Top = lbl(intI).Top
                        curControls(intI).Left = lbl(intI).Left + 75
                        chkBox(intI).Show()
                    Case Else
                End Select
            Next intI
            bln_from_values = False
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' strValue is indexed by field position, so it needs at least as many entries as the type
    ''' list. Any exception, such as a short array, stops filling without a message.
    ''' </summary>
    Public Sub showValues(ByVal strValue() As String)
        Try
            ' Ident comes from the current row of dtShowGrid at tableRowIndex, and only when the
            ' grid has rows.
            If objReadWrite.dtShowGrid.Rows.Count > 0 Then _
            txtIndent.Text = objReadWrite.dtShowGrid.Rows(objReadWrite.tableRowIndex)("Ident")
            ' This re-splits the stored type list with the same trailing-comma count rule as
            ' findControls.
            For intI = 0 To Split(Trim(lblType.Text), ",").Length - 2
                Select Case Split(Trim(lblType.Text), ",")(intI)
                    Case "State"
                        If strValue(intI) <> "" Then
                            If strValue(intI) = "0" Then
                                chkBox(intI).CheckState = CheckState.Unchecked
                            ElseIf strValue(intI) = "1" Then
                                chkBox(intI).CheckState = CheckState.Indeterminate
                            Else
                                chkBox(intI).CheckState = CheckState.Checked
                            End If
                        Else
                            chkBox(intI).CheckState = CheckState.Unchecked
                        End If


                    Case "Category"
                        'shud make a combo box
                        txtBox(intI).Text = IIf(strValue(intI) = "", "", strValue(intI))
                        txtBox(intI).BringToFront()
                    Case "Date"
                        If strValue(intI) <> "" Then
                            ' CDate parses the stored text. An empty value shows today's date
                            ' instead of leaving the picker unchanged.
                            m_picker(intI).Value = CDate(strValue(intI))
                        Else
                            m_picker(intI).Value = Today
                        End If

                    Case "Image"
                        If strValue(intI) <> "" Then
                            ' The value is an index into ImageList1, e.g. "3" selects image 3.
                            ' ImageIndexes keeps the index for that field, and an empty value
                            ' falls back to image 0.
                            ImageIndexes(intI) = Val(strValue(intI))
                            pictureBox(intI).Image = ImageList1.Images(CInt(Val(strValue(intI))))

                        Else
                            ImageIndexes(intI) = 0
                            pictureBox(intI).Image = ImageList1.Images(0)

                        End If

                    Case "Number"
                        If strValue(intI) <> "" Then

                            ' Val reads only the leading number, so "12.5kg" shows 12.5 and "abc"
                            ' shows 0.
                            txtBoxN(intI).Text = Val(strValue(intI))
                        Else
                            txtBoxN(intI).Text = ""
                        End If

                    Case "Integer"
                        'shud make a text box
                        txtBoxN(intI).Text = IIf(strValue(intI) = "", "", strValue(intI))
                        ' Bringing the textbox forward again keeps it covering the combo it was
                        ' laid over.
                        txtBoxN(intI).BringToFront()

                    Case "Currency"
                        'show a text box
                        txtBoxN(intI).Text = IIf(strValue(intI) = "", "", strValue(intI))
                        txtBoxN(intI).BringToFront()

                    Case "String"
                        'shud make a text box
                        If strValue(intI) <> "" Then
                            txtBox(intI).Text = strValue(intI)

                        Else
                            txtBox(intI).Text = ""
                        End If
                    Case "Yes/No"
                        If strValue(intI) <> "" Then
                            ' The box is checked only for the exact text "True"; any other text,
                            ' such as "1", leaves it unchecked.
                            If strValue(intI) = "True" Then
                                chkBox(intI).Checked = True
                            Else
                                chkBox(intI).Checked = False
                            End If
                        Else
                            chkBox(intI).Checked = False
                        End If

                    Case Else
                End Select
            Next intI
        Catch er As Exception
        End Try
    End Sub


    'value events

    Private Sub cmdValuesNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdValuesNew.Click
        ' The value list is disabled while the new-value panel is on top.
        pnlNew.BringToFront()
        pnlNew.Visible = True
        lstValue.Enabled = False
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        'Delete Selectedindex
        Try
            ' SelectedIndex -1 means no item is selected.
            If lstValue.SelectedIndex = -1 Then
                MsgBox("First Select The Value To Delete")
                Exit Sub
            End If
            lstValue.Items.RemoveAt(lstValue.SelectedIndex)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the combo's DataTable from lstValue and appends an "Edit Values...." row last. It
    ''' then deletes this column's CategoryMaster rows and inserts one row per list item.
    ''' </summary>
    Private Sub cmdValuesDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdValuesDone.Click
        '///Get the value in te listbox and transer them to category Master
        Try
            bln_from_values = True
            dt = cmb.DataSource
            dt.Rows.Clear()
            ' Committing the cleared table leaves it empty before the new rows are added.
            dt.AcceptChanges()
            For intI = 0 To lstValue.Items.Count - 1
                dr = dt.NewRow()
                dr(0) = lstValue.Items(intI)
                dt.Rows.Add(dr)
            Next
            dr = dt.NewRow()
            dr(0) = "Edit Values...."
            dt.Rows.Add(dr)
            dt.AcceptChanges()
            ' Items are written to column 0 while the combo displays CategoryName, so CategoryName
            ' must be the table's first column.
            cmb.DataSource = dt
            cmb.DisplayMember = "CategoryName"
            cmb.Refresh()
            Dim c As AdoceCommand, re As AdoceDataReader
            ' id is first used as a position into the lblColID list and then replaced by the
            ' number at that position, e.g. "4,7,9," with id 1 gives id 7.
            id = Val(Split(Trim(lblColID.Text), ",")(id))
            ' Single quotes in LTID are doubled to keep the SQL string literal intact. ColID is
            ' numeric, so it is not quoted.
            c = New AdoceCommand("delete from CategoryMaster where LTID='" & Replace(Trim(lblLTID.Text), "'", "''") & "' and ColID=" & id & " ", con)
            ' The delete runs through ExecuteReader, and the reader is closed at once before the
            ' recordset opens on the same connection.
            re = c.ExecuteReader
            re.Close()
            rec.Open("Select * From CategoryMaster ", con, LockType.Optimistic)
            For intI = 0 To lstValue.Items.Count - 1
                rec.AddNew()
                ' Selecting each index lets lstValue.Text supply that item's text. After the loop
                ' the last item is left selected.
                lstValue.SelectedIndex = intI
                rec.Fields("CategoryName").Value = lstValue.Text
                rec.Fields("LTID").Value = Trim(lblLTID.Text)
                rec.Fields("ColID").Value = Val(id)
                rec.Update()
            Next intI
            rec.Close()
            pnlCategory.Visible = False
            bln_from_values = False
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            ' Runs even when the save fails. The error is shown, and the category panel is hidden
            ' and all toolbar buttons come back.
            pnlCategory.Visible = False
            ToolBarButton1.Visible = True
            ToolBarButton2.Visible = True
            ToolBarButton3.Visible = True
            ToolBarButton4.Visible = True
            ToolBarButton5.Visible = True
            ToolBarButton6.Visible = True
        End Try
    End Sub

    ''' <summary>
    ''' Stops at Count - 2 so the final combo item, the "Edit Values...." row appended by
    ''' cmdValuesDone, is not copied into the list.
    ''' </summary>
    Private Sub inListBox(ByVal cmb As ComboBox)
        'this function wil just get those value that are in tthe lisbox add them to the combo boxx
        Try
            lstValue.Items.Clear()
            bln_from_values = True
            For intI = 0 To cmb.Items.Count - 2
                ' Each assignment changes the combo's selection and so raises its
                ' SelectedIndexChanged event while bln_from_values is True. The combo ends on the
                ' second-to-last item, and errors are ignored.
                cmb.SelectedIndex = intI
                lstValue.Items.Add(cmb.Text)
            Next intI
            bln_from_values = False
        Catch ex As Exception
        End Try

    End Sub


    Private Sub frmItemView_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Clearing the shared reference stops other code from reaching this form after it closes.
        objItemView = Nothing
    End Sub
End Class
