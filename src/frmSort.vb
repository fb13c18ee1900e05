' Lets the user choose up to four columns, each with a direction, and reorders the rows of
' objReadWrite.dtGrid to match. It then redraws objReadWrite's flat grid or tree view and brings
' that form back to the front. populate fills the four column lists from objReadWrite.strColName.
' OK maps list indexes onto table columns and calls sort once per chosen level; Clear re-sorts by
' column 1, and Cancel only hands control back. The table, the view mode and the row positions all
' live on objReadWrite and are shared with it. On each resize, one of three fixed layouts is
' picked from the primary screen's shape.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlDbType
Public Class frmSort

    ''' <summary>
    ''' InitializeComponent creates the controls that the three layout methods later move and
    ''' resize.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Used when the screen is taller than wide: buttons run along the bottom at y 245, and each
    ''' direction list sits right of its column list, in a 240 by 270 client area.
    ''' </summary>
    Protected Function portrait()
        ' Combo widths are not set here, so they keep the width from the last layout applied.
        cmdSortOK.Location = New System.Drawing.Point(9, 245)
        cmdSortOK.Size = New System.Drawing.Size(60, 20)
        lstSort4.Location = New System.Drawing.Point(157, 205)
        lstSort4.Size = New System.Drawing.Size(80, 30)
        lstSort3.Location = New System.Drawing.Point(157, 153)
        lstSort3.Size = New System.Drawing.Size(80, 30)
        lstSort1.Location = New System.Drawing.Point(157, 47)
        lstSort1.Size = New System.Drawing.Size(80, 30)
        cboSort2.Location = New System.Drawing.Point(55, 78)
        cboSort4.Location = New System.Drawing.Point(55, 185)
        cboSort3.Location = New System.Drawing.Point(55, 130)
        cboSort1.Location = New System.Drawing.Point(55, 27)
        Label10.Location = New System.Drawing.Point(4, 130)
        Label10.Size = New System.Drawing.Size(53, 20)
        Label9.Location = New System.Drawing.Point(4, 193)
        Label9.Size = New System.Drawing.Size(56, 20)
        Label8.Location = New System.Drawing.Point(4, 78)
        Label8.Size = New System.Drawing.Size(53, 20)
        Label6.Location = New System.Drawing.Point(4, 29)
        Label6.Size = New System.Drawing.Size(45, 20)
        cmdSortClear.Location = New System.Drawing.Point(161, 245)
        cmdSortClear.Size = New System.Drawing.Size(60, 20)
        cmdSortCancel.Location = New System.Drawing.Point(85, 245)
        cmdSortCancel.Size = New System.Drawing.Size(60, 20)
        Label5.Location = New System.Drawing.Point(82, 6)
        Label5.Size = New System.Drawing.Size(59, 21)
        lstSort2.Location = New System.Drawing.Point(157, 100)
        lstSort2.Size = New System.Drawing.Size(80, 30)
        Me.ClientSize = New System.Drawing.Size(240, 270)
    End Function
    ''' <summary>
    ''' Used when the screen is wider than tall: column lists get a fixed width of 150 at x 60, and
    ''' direction lists stack at x 232, in a 334 by 189 client area.
    ''' </summary>
    Protected Function landscape()
        cmdSortOK.Location = New System.Drawing.Point(22, 166)
        cmdSortOK.Size = New System.Drawing.Size(60, 20)
        lstSort4.Location = New System.Drawing.Point(232, 120)
        lstSort4.Size = New System.Drawing.Size(70, 32)
        lstSort3.Location = New System.Drawing.Point(232, 82)
        lstSort3.Size = New System.Drawing.Size(70, 32)
        lstSort2.Location = New System.Drawing.Point(232, 44)
        lstSort2.Size = New System.Drawing.Size(70, 32)
        lstSort1.Location = New System.Drawing.Point(232, 6)
        lstSort1.Size = New System.Drawing.Size(70, 32)
        cboSort2.Location = New System.Drawing.Point(60, 62)
        cboSort2.Size = New System.Drawing.Size(150, 22)
        cboSort4.Location = New System.Drawing.Point(60, 134)
        cboSort4.Size = New System.Drawing.Size(150, 22)
        cboSort3.Location = New System.Drawing.Point(60, 98)
        cboSort3.Size = New System.Drawing.Size(150, 22)
        cboSort1.Location = New System.Drawing.Point(60, 26)
        cboSort1.Size = New System.Drawing.Size(150, 22)
        Label10.Location = New System.Drawing.Point(8, 84)
        Label10.Size = New System.Drawing.Size(30, 28)
        Label9.Location = New System.Drawing.Point(8, 116)
        Label9.Size = New System.Drawing.Size(30, 28)
        Label8.Location = New System.Drawing.Point(8, 44)
        Label8.Size = New System.Drawing.Size(30, 30)
        Label6.Location = New System.Drawing.Point(8, 8)
        Label6.Size = New System.Drawing.Size(30, 28)
        cmdSortClear.Location = New System.Drawing.Point(190, 166)
        cmdSortClear.Size = New System.Drawing.Size(60, 20)
        cmdSortCancel.Location = New System.Drawing.Point(106, 166)
        cmdSortCancel.Size = New System.Drawing.Size(60, 20)
        Label5.Location = New System.Drawing.Point(120, 0)
        Label5.Size = New System.Drawing.Size(59, 21)
        Me.ClientSize = New System.Drawing.Size(334, 189)
    End Function
    ''' <summary>
    ''' Used when the screen's width equals its height: rows sit at the same heights as in
    ''' landscape, but column lists shrink to 104 wide at x 38, in a 234 by 189 client area.
    ''' </summary>
    Protected Function square()
        cmdSortOK.Location = New System.Drawing.Point(2, 166)
        cmdSortOK.Size = New System.Drawing.Size(60, 20)
        lstSort4.Location = New System.Drawing.Point(148, 120)
        lstSort4.Size = New System.Drawing.Size(70, 32)
        lstSort3.Location = New System.Drawing.Point(148, 82)
        lstSort3.Size = New System.Drawing.Size(70, 32)
        lstSort2.Location = New System.Drawing.Point(148, 44)
        lstSort2.Size = New System.Drawing.Size(70, 32)
        lstSort1.Location = New System.Drawing.Point(148, 6)
        lstSort1.Size = New System.Drawing.Size(70, 32)
        cboSort2.Location = New System.Drawing.Point(38, 62)
        cboSort2.Size = New System.Drawing.Size(104, 22)
        cboSort4.Location = New System.Drawing.Point(38, 134)
        cboSort4.Size = New System.Drawing.Size(104, 22)
        cboSort3.Location = New System.Drawing.Point(38, 98)
        cboSort3.Size = New System.Drawing.Size(104, 22)
        cboSort1.Location = New System.Drawing.Point(38, 26)
        cboSort1.Size = New System.Drawing.Size(104, 22)
        Label10.Location = New System.Drawing.Point(4, 80)
        Label10.Size = New System.Drawing.Size(30, 28)
        Label9.Location = New System.Drawing.Point(4, 112)
        Label9.Size = New System.Drawing.Size(30, 28)
        Label8.Location = New System.Drawing.Point(4, 40)
        Label8.Size = New System.Drawing.Size(30, 30)
        Label6.Location = New System.Drawing.Point(4, 4)
        Label6.Size = New System.Drawing.Size(30, 28)
        cmdSortClear.Location = New System.Drawing.Point(158, 166)
        cmdSortClear.Size = New System.Drawing.Size(60, 20)
        cmdSortCancel.Location = New System.Drawing.Point(80, 166)
        cmdSortCancel.Size = New System.Drawing.Size(60, 20)
        Label5.Location = New System.Drawing.Point(46, 0)
        Label5.Size = New System.Drawing.Size(59, 21)
        Me.ClientSize = New System.Drawing.Size(234, 189)
    End Function
    ''' <summary>
    ''' Sets the objSort reference to Nothing as this form closes.
    ''' </summary>
    Private Sub frmSort_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        objSort = Nothing
    End Sub
    ''' <summary>
    ''' Applies the chosen levels to dtGrid, then redraws objReadWrite in its current view mode and
    ''' reselects the current row there. Any exception from sorting or redrawing is shown in a
    ''' message box and ends the handler.
    ''' </summary>
    Private Sub cmdSortOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSortOK.Click
        Try
            If cboSort1.SelectedIndex <> 0 Then
                ' A lower level is read only when every level above it is set. If "Sort By" is
                ' Nothing, the "Then By" choices are ignored. Each pass keeps equal keys in the
                ' order the pass before left, so the lowest level goes first and "Sort By" last.
                If cboSort2.SelectedIndex <> 0 Then
                    If cboSort3.SelectedIndex <> 0 Then
                        If cboSort4.SelectedIndex <> 0 Then
                            ' Direction index 0 means ascending; any other index means descending.
                            If lstSort4.SelectedIndex = 0 Then
                                ' Column list item 0 is "Nothing", and item k names piece k-1 of
                                ' strColName, which lives at table column k+3. For example,
                                ' picking the first listed name (index 1) sorts column 4.
                                Call sort(cboSort4.SelectedIndex + 3, True)
                            Else
                                Call sort(cboSort4.SelectedIndex + 3, False)
                            End If
                        End If
                        ' Commits the table between passes so each pass copies a table with no
                        ' pending row changes.
                        objReadWrite.dtGrid.AcceptChanges()
                        If lstSort3.SelectedIndex = 0 Then
                            Call sort(cboSort3.SelectedIndex + 3, True)
                        Else
                            Call sort(cboSort3.SelectedIndex + 3, False)
                        End If
                    End If
                    objReadWrite.dtGrid.AcceptChanges()
                    If lstSort2.SelectedIndex = 0 Then
                        Call sort(cboSort2.SelectedIndex + 3, True)
                    Else
                        Call sort(cboSort2.SelectedIndex + 3, False)
                    End If
                End If
                objReadWrite.dtGrid.AcceptChanges()
                If lstSort1.SelectedIndex = 0 Then
                    Call sort(cboSort1.SelectedIndex + 3, True)
                Else
                    Call sort(cboSort1.SelectedIndex + 3, False)
                End If
            End If
            objReadWrite.dtGrid.AcceptChanges()
            ' intView 0 redraws the flat grid; any other value rebuilds the tree.
            If objReadWrite.intView = 0 Then
                objReadWrite.showGrid(parentID)
                ' Skips the reselect when showGrid leaves dtShowGrid with no rows.
                If objReadWrite.dtShowGrid.Rows.Count > 0 Then
                    objReadWrite.selectRow(objReadWrite.tableRowIndex + 1)
                End If
            Else
                objReadWrite.populate(objReadWrite.ColTree)
                ' Reads only when tableRowIndex still falls inside dtShowGrid, because column 1 of
                ' that row is needed to find its tree node.
                If objReadWrite.dtShowGrid.Rows.Count > objReadWrite.tableRowIndex Then
                    Dim InParentNode As C1.Win.C1FlexGrid.Node
                    ' The node found for that row's column-1 value becomes the selected row and is
                    ' stored in both tree position fields, so later tree operations start from it.
                    InParentNode = objReadWrite.searchParent(objReadWrite.dtShowGrid.Rows(objReadWrite.tableRowIndex).Item(1))
                    objReadWrite.selectRow(InParentNode.Row.Index)
                    objReadWrite.treeTableRowIndex = InParentNode.Row.Index
                    objReadWrite.treeTableRowIndexEdit = InParentNode.Row.Index
                End If
            End If
            objReadWrite.enable()
            ' This form stays open behind objReadWrite, which is re-enabled and shown on top.
            Me.SendToBack()

            objReadWrite.Show()
            objReadWrite.BringToFront()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds dtGrid in order of one column. It copies every row into a clone, empties dtGrid,
    ''' then inserts the copies back one at a time. Each new row goes before the first existing row
    ''' it strictly precedes, so rows with equal keys keep their prior relative order, which the
    ''' multi-level passes in OK rely on. Work grows with the square of the row count.
    ''' </summary>
    Private Sub sort(ByVal colIndex As Integer, ByVal isAsc As Boolean)
        Dim inI, inX, c As Integer
        Dim dr As System.Data.DataRow
        Dim strX As String
        Dim dtSort As New DataTable
        ' Clone copies only the schema, so dtSort starts empty and each row is imported into it.
        dtSort = objReadWrite.dtGrid.Clone
        For Each dr In objReadWrite.dtGrid.Select()
            dtSort.ImportRow(dr)
        Next
        dtSort.AcceptChanges()
        ' Once emptied, dtGrid's row count also serves as the index of the next source row to
        ' place.
        objReadWrite.dtGrid.Rows.Clear()
        objReadWrite.dtGrid.AcceptChanges()
        If isAsc = True Then
            For inI = 0 To dtSort.Rows.Count - 1
                ' Each iteration adds exactly one row, so dtGrid.Rows.Count equals inI here and
                ' the source rows are read in their existing order. Keys are compared as text, not
                ' as numbers or dates.
                strX = IIf(IsDBNull(dtSort.Rows(objReadWrite.dtGrid.Rows.Count)(colIndex)), "", CStr(dtSort.Rows(objReadWrite.dtGrid.Rows.Count)(colIndex)))
                For inX = 0 To objReadWrite.dtGrid.Rows.Count - 1
                    ' Stops at the first existing row whose key sorts after the new key; equal
                    ' keys do not stop the loop. Tracing keys b, a, b: [b]; then a stops at 0,
                    ' giving [a, b]; then the second b passes both rows, leaves inX at 2, and is
                    ' appended after the first b.
                    If strX < (IIf(IsDBNull(objReadWrite.dtGrid.Rows(inX)(colIndex)), "", CStr(objReadWrite.dtGrid.Rows(inX)(colIndex)))) Then
                        Exit For
                    End If
                Next
                ' For the first row the inner loop never runs, so it is simply added;
                ' dtSort.Rows(0) is the same row the count would index.
                If objReadWrite.dtGrid.Rows.Count = 0 Then
                    dr = objReadWrite.dtGrid.NewRow
                    For c = 0 To dtSort.Columns.Count - 1
                        dr(c) = dtSort.Rows(0)(c)
                    Next
                    objReadWrite.dtGrid.Rows.Add(dr)
                Else
                    ' inX reaches Count only when no existing key sorts after the new one, so the
                    ' row belongs at the end.
                    If inX = objReadWrite.dtGrid.Rows.Count Then
                        dr = objReadWrite.dtGrid.NewRow
                        For c = 0 To dtSort.Columns.Count - 1
                            dr(c) = dtSort.Rows(objReadWrite.dtGrid.Rows.Count)(c)

                        Next
                        objReadWrite.dtGrid.Rows.Add(dr)
                    Else
                        dr = objReadWrite.dtGrid.NewRow
                        For c = 0 To dtSort.Columns.Count - 1
                            dr(c) = dtSort.Rows(objReadWrite.dtGrid.Rows.Count)(c)

                        Next
                        ' InsertAt places the row at inX and shifts the later rows down by one.
                        objReadWrite.dtGrid.Rows.InsertAt(dr, inX)
                    End If
                End If
                ' Commits each added row so dtGrid ends with no pending Added rows.
                objReadWrite.dtGrid.AcceptChanges()
            Next
        Else
            ' Mirror of the ascending branch using greater-than. A new row goes before the first
            ' existing row with a smaller key. For keys a then b, the result is [a], then b stops
            ' at 0, giving [b, a]; equal keys still stay in arrival order.
            For inI = 0 To dtSort.Rows.Count - 1
                strX = IIf(IsDBNull(dtSort.Rows(objReadWrite.dtGrid.Rows.Count)(colIndex)), "", CStr(dtSort.Rows(objReadWrite.dtGrid.Rows.Count)(colIndex)))
                For inX = 0 To objReadWrite.dtGrid.Rows.Count - 1
                    If strX > (IIf(IsDBNull(objReadWrite.dtGrid.Rows(inX)(colIndex)), "", CStr(objReadWrite.dtGrid.Rows(inX)(colIndex)))) Then
                        Exit For
                    End If
                Next
                If objReadWrite.dtGrid.Rows.Count = 0 Then
                    dr = objReadWrite.dtGrid.NewRow
                    For c = 0 To dtSort.Columns.Count - 1
                        dr(c) = dtSort.Rows(0)(c)
                    Next
                    objReadWrite.dtGrid.Rows.Add(dr)
                Else
                    If inX = objReadWrite.dtGrid.Rows.Count Then
                        dr = objReadWrite.dtGrid.NewRow
                        For c = 0 To dtSort.Columns.Count - 1
                            dr(c) = dtSort.Rows(objReadWrite.dtGrid.Rows.Count)(c)

                        Next
                        objReadWrite.dtGrid.Rows.Add(dr)
                    Else
                        dr = objReadWrite.dtGrid.NewRow
                        For c = 0 To dtSort.Columns.Count - 1
                            dr(c) = dtSort.Rows(objReadWrite.dtGrid.Rows.Count)(c)

                        Next
                        objReadWrite.dtGrid.Rows.InsertAt(dr, inX)
                    End If
                End If
                objReadWrite.dtGrid.AcceptChanges()
            Next
        End If

    End Sub
    ''' <summary>
    ''' Reset re-sorts the table once, ascending by column 1, and then redraws as OK does. It does
    ''' not restore any saved order, and the choices in the lists are left unchanged.
    ''' </summary>
    Private Sub cmdSortClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSortClear.Click
        Try
            Call sort(1, True)
            If objReadWrite.intView = 0 Then
                objReadWrite.showGrid(parentID)
                If objReadWrite.dtShowGrid.Rows.Count > 0 Then
                    objReadWrite.selectRow(objReadWrite.tableRowIndex + 1)

                End If
            Else
                objReadWrite.populate(objReadWrite.ColTree)
                If objReadWrite.dtShowGrid.Rows.Count > objReadWrite.tableRowIndex Then
                    Dim InParentNode As C1.Win.C1FlexGrid.Node
                    InParentNode = objReadWrite.searchParent(objReadWrite.dtShowGrid.Rows(objReadWrite.tableRowIndex).Item(1))
                    objReadWrite.selectRow(InParentNode.Row.Index)
                    objReadWrite.treeTableRowIndex = InParentNode.Row.Index
                    objReadWrite.treeTableRowIndexEdit = InParentNode.Row.Index
                End If
            End If
            Me.SendToBack()
            objReadWrite.enable()
            objReadWrite.Show()
            objReadWrite.BringToFront()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Leaves dtGrid and the current view untouched and only returns control to objReadWrite.
    ''' </summary>
    Private Sub cmdSortCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSortCancel.Click
        Me.SendToBack()
        objReadWrite.enable()
        objReadWrite.Show()
        objReadWrite.BringToFront()
    End Sub
    ''' <summary>
    ''' Rebuilds all four column lists from objReadWrite.strColName, with "Nothing" at index 0 so
    ''' that OK can treat index 0 as "level not used".
    ''' </summary>
    Sub populate()
        cboSort1.Items.Clear()
        cboSort2.Items.Clear()
        cboSort3.Items.Clear()
        cboSort4.Items.Clear()
        cboSort1.Items.Add("Nothing")
        cboSort2.Items.Add("Nothing")
        cboSort3.Items.Add("Nothing")
        cboSort4.Items.Add("Nothing")
        ' The loop stops at Length - 2, so the last comma-separated piece is dropped. For example,
        ' "Name,Size," splits into three pieces and adds only Name and Size.
        For intI = 0 To Split(objReadWrite.strColName, ",").Length - 2
            cboSort1.Items.Add(Split(objReadWrite.strColName, ",")(intI))
            cboSort2.Items.Add(Split(objReadWrite.strColName, ",")(intI))
            cboSort3.Items.Add(Split(objReadWrite.strColName, ",")(intI))
            cboSort4.Items.Add(Split(objReadWrite.strColName, ",")(intI))
        Next
        cboSort1.Refresh()
        cboSort2.Refresh()
        cboSort3.Refresh()
        cboSort4.Refresh()
        ' Every level starts at "Nothing" and every direction at index 0, so OK sorts nothing
        ' until a column is chosen.
        cboSort1.SelectedIndex = 0
        cboSort2.SelectedIndex = 0
        cboSort3.SelectedIndex = 0
        cboSort4.SelectedIndex = 0
        lstSort1.SelectedIndex = 0
        lstSort2.SelectedIndex = 0
        lstSort3.SelectedIndex = 0
        lstSort4.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' The layout follows the primary screen's bounds, not this form's size. Each layout sets
    ''' ClientSize, which can raise Resize again; the repeat applies the same layout at the same
    ''' size.
    ''' </summary>
    Private Sub frmSort_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If Screen.PrimaryScreen.Bounds.Width > Screen.PrimaryScreen.Bounds.Height Then
            landscape()
        Else
            If Screen.PrimaryScreen.Bounds.Width < Screen.PrimaryScreen.Bounds.Height Then
                portrait()
            Else
                square()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Directions are read only when OK runs, so changing a selection here triggers no action.
    ''' </summary>
    Private Sub lstSort2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSort2.SelectedIndexChanged

    End Sub

    Private Sub lstSort1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSort1.SelectedIndexChanged

    End Sub

    Private Sub lstSort4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSort4.SelectedIndexChanged

    End Sub

    Private Sub lstSort3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSort3.SelectedIndexChanged

    End Sub

End Class
