' Maintains a tree of list items held in dtGrid, where column 0 is used as a row's parent id and
' column 1 as its own id, and shows one level at a time through dtShowGrid in the flexgrid
' flgGrid. Columns from index 4 onward line up with the comma-separated fields strType, strColID
' and strColName, so index 4 maps to entry 0. newRow and editRow change dtGrid and LTValue
' together, then redraw through showGrid or populate and restore the selection. saveindb rewrites
' every LTValue record of the current LTID from dtGrid and returns to the home form. Many methods
' share the form fields intI, j, dr, rec and tableRowIndex, so a call can overwrite values its
' caller is still using.
Imports InTheHand.AdoceNet
Imports InTheHand.Data.Adoce
Imports InTheHand.Data
Imports C1.Win.C1FlexGrid
Partial Public Class frmReadWrite
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds dtShowGrid from the dtGrid rows whose column 0 equals nodeid, copies them into
    ''' flgGrid under a header row, and reselects the row at tableRowIndex. Any exception is
    ''' swallowed, which can leave the grid partly filled.
    ''' </summary>
    Public Sub showGrid(ByVal nodeid As Integer)
        Try

            Dim n As DataRow
            Dim checkrow As Integer
            Dim dc As Integer
            Dim dc0 As String
            Dim i As Integer
            Dim drRows() As DataRow

            Call clearGrid()
            dtShowGrid.Rows.Clear()
            ' Cloning copies only the columns, so dtShowGrid starts empty and keeps dtGrid's
            ' column order.
            dtShowGrid = dtGrid.Clone
            dtShowGrid.AcceptChanges()
            For Each dr In dtGrid.Rows
                If dr(0) = nodeid Then
                    intI = 0
                    ' The inner loop stops after its first match, so intI ends as 0 when the row
                    ' has no children and as 1 when it has any.
                    drRows = dtGrid.Select("ParentID=" & dr(1) & " ")
                    For i = 0 To drRows.Length - 1
                        n = drRows(i)
                        intI = intI + 1
                        Exit For
                    Next
                    ' The "+" is written into the dtGrid row itself, before the row is copied into
                    ' dtShowGrid.
                    If intI > 0 Then dr(3) = "+"
                    dtShowGrid.ImportRow(dr)
                End If
            Next

            dtShowGrid.AcceptChanges()
            flgGrid.Cols.Count = dtShowGrid.Columns.Count
            ' Grid row 0 is the fixed header, so data row k of dtShowGrid goes to grid row k + 1.
            flgGrid.Rows.Count = dtShowGrid.Rows.Count + 1
            flgGrid.Rows.Fixed = 1


            For dc = 0 To dtShowGrid.Columns.Count - 1
                dc0 = dtShowGrid.Columns(dc).ColumnName.ToString
                flgGrid(0, dc) = dtShowGrid.Columns(dc).ColumnName.ToString
            Next
            For dc = 0 To dtShowGrid.Columns.Count - 1
                ' Column 3 gets no cell values copied.
                If dc = 3 Then
                ElseIf dc > 3 Then
                    ' For a value column, entry dc - 4 of strType decides the copy; "Image" and
                    ' "State" columns get no cell values copied.
                    If Split(strType, ",")(dc - 4) = "Image" Or Split(strType, ",")(dc - 4) = "State" Then
                    Else
                        For checkrow = 0 To dtShowGrid.Rows.Count - 1
                            flgGrid(checkrow + 1, dc) = dtShowGrid.Rows(checkrow)(dc)
                        Next
                    End If
                Else
                    For checkrow = 0 To dtShowGrid.Rows.Count - 1
                        flgGrid(checkrow + 1, dc) = dtShowGrid.Rows(checkrow)(dc)
                    Next
                End If
            Next
            styleGrid()

            ' Hides columns 0 to 2 and the last column by setting their width to 0. Column 3 stays
            ' 25 wide.
            flgGrid.Cols(0).Width() = 0
            flgGrid.Cols(1).Width() = 0
            flgGrid.Cols(2).Width() = 0
            flgGrid.Cols(3).Width() = 25
            flgGrid.Cols(flgGrid.Cols.Count - 1).Width() = 0

            flgGrid.Refresh()

            ' With 3 shown rows, a tableRowIndex of 2 selects grid row 3, while a tableRowIndex of
            ' 5 resets to 0 and selects grid row 1.
            If dtShowGrid.Rows.Count > tableRowIndex Then
                Call selectRow(tableRowIndex + 1)
            ElseIf dtShowGrid.Rows.Count > 0 Then
                tableRowIndex = 0
                Call selectRow(tableRowIndex + 1)
            Else
                tableRowIndex = 0
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Clears the objReadWrite reference, then closes objItemView and objSort if they are open.
    ''' </summary>
    Private Sub frmReadWrite_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        objReadWrite = Nothing

        If Not objItemView Is Nothing Then
            objItemView.Close()
        End If

        If Not objSort Is Nothing Then
            objSort.Close()
        End If

    End Sub

    ''' <summary>
    ''' Maps a column type name to a .NET type name. A name with no Case returns Nothing.
    ''' </summary>
    Public Function findDataType(ByVal type As String) As String
        Select Case type
            Case "State"
                findDataType = "System.Int16"
            Case "Category"
                findDataType = "System.String"
            Case "Currency"
                findDataType = "System.Double"
            Case "Date"
                findDataType = "System.String"
            Case "Image"
                findDataType = "System.Int16"
            Case "Number"
                findDataType = "System.Double"
            Case "Integer"
                findDataType = "System.Int16"
            Case "String"
                findDataType = "System.String"
            Case "Text"
                findDataType = "System.String"
            Case "Yes/No"
                findDataType = "System.Boolean"
        End Select
    End Function

    ''' <summary>
    ''' Returns the values of row rownum from column 4 through the second-to-last column, with
    ''' DBNull turned into "". The array has 26 slots, and any slot not filled stays Nothing.
    ''' </summary>
    Public Function readValue(ByVal dt As DataTable, ByVal rownum As Integer) As String()
        Try
            Dim chk(25) As String
            j = 0
            ' The loop stops one column early, so the last column is left out. On any exception
            ' the function returns Nothing.
            For intI = 4 To dt.Columns.Count - 2
                chk(j) = IIf(IsDBNull(dt.Rows(rownum)(intI)), "", dt.Rows(rownum)(intI))
                j = j + 1
            Next
            Return chk
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Replaces the stored values of the current LTID with one LTValue record per dtGrid row and
    ''' per column from index 4 to the last, then writes the IsDefault flags to Details and returns
    ''' home.
    ''' </summary>
    Public Sub saveindb()
        Dim rec1 As New Recordset
        Dim intItemCode As Integer
        Try
            ' All existing records for this LTID are removed first, so the inserts below are the
            ' full new set.
            Dim s As New AdoceCommand("Delete from LTVALUE where LTID='" & SqlText(Trim(lblLTID.Text)) & "' ", con)
            s.ExecuteNonQuery()
            ' Sorting ascending and moving to the last record gives the highest ItemCode, so new
            ' codes start one above it. An empty table starts them at 1.
            rec1.Open("select ItemCode from LTVALUE order by ItemCode Asc", con)
            If rec1.Count > 0 Then
                rec1.MoveLast()
                intItemCode = rec1.Fields(0).Value + 1
            Else
                intItemCode = 1
            End If
            rec1.Close()
            rec1.Open("Select * from LTVALUE", con, LockType.Optimistic)
            ' With 3 rows and value columns 4 through 8, this inserts 15 records with ItemCodes N
            ' through N+14.
            For j = 0 To dtGrid.Rows.Count - 1
                For intI = 4 To dtGrid.Columns.Count - 1
                    rec1.AddNew()
                    rec1.Fields("ItemCode").Value = intItemCode
                    rec1.Fields("DataID").Value = Val(dtGrid.Rows(j)("NodeID"))
                    rec1.Fields("LTID").Value = Trim(lblLTID.Text)
                    rec1.Fields("ColID").Value = Val(Split(strColID, ",")(intI - 4))
                    If IsDBNull(dtGrid.Rows(j)(intI)) Then
                        ' A DBNull cell is stored as the default for that column's type.
                        rec1.Fields("Value").Value = DefaultValue(Split(strType, ",")(intI - 4))
                    Else
                        rec1.Fields("Value").Value = CStr(dtGrid.Rows(j)(intI))
                    End If
                    rec1.Fields("Ident").Value = Val(dtGrid.Rows(j)("Ident"))
                    rec1.Fields("ParentID").Value = Val(dtGrid.Rows(j)("ParentID"))
                    rec1.Update()
                    intItemCode = intItemCode + 1
                Next
            Next
            rec1.Close()
            Dim Strchk As String
            Dim Strchk2 As String
            ' For each strTree name, the first matching column in strColName gets its Details
            ' record's IsDefault set from the same-position entry of strTreeIsDefault. The last
            ' strColName entry is never matched.
            If Split(strTree, ",").Length > 0 Then
                For intI = 0 To Split(strTree, ",").Length - 1
                    If Split(strTreeIsDefault, ",")(intI) = "True" Then
                        For j = 0 To Split(strColName, ",").Length - 2
                            If Split(strTree, ",")(intI) = Split(strColName, ",")(j) Then
                                Strchk = "Select * from Details where LTID='" & SqlText(Trim(lblLTID.Text)) & "' and ColID=" & Val(Split(strColID, ",")(j)) & " "
                                rec1.Open("Select * From Details Where LTID='" & SqlText(Trim(lblLTID.Text)) & "' And colid =" & Val(Split(strColID, ",")(j)) & " ", con, LockType.Optimistic)
                                rec1.Fields("IsDefault").Value = True
                                rec1.Update()
                                rec1.Close()
                                Exit For
                            End If
                        Next
                    Else
                        For j = 0 To Split(strColName, ",").Length - 2
                            If Split(strTree, ",")(intI) = Split(strColName, ",")(j) Then
                                Strchk2 = "Select * from Details where LTID='" & SqlText(Trim(lblLTID.Text)) & "' and ColID=" & Val(Split(strColID, ",")(j)) & " "
                                rec1.Open("Select * From Details Where LTID='" & SqlText(Trim(lblLTID.Text)) & "' And colid =" & Val(Split(strColID, ",")(j)) & " ", con, LockType.Optimistic)
                                rec1.Fields("IsDefault").Value = False
                                rec1.Update()
                                rec1.Close()
                                Exit For
                            End If
                        Next
                    End If
                Next
            End If
            ' Both the normal path and the error path reset issorted and show "Lists" when the
            ' combo's first item is selected, or "Template" otherwise.
            issorted = False
            If objHome.CboLstTmp.SelectedIndex = 0 Then
                objHome.display("Lists")
            Else
                objHome.display("Template")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            issorted = False
            If objHome.CboLstTmp.SelectedIndex = 0 Then
                objHome.display("Lists")
            Else
                objHome.display("Template")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Adds one item under parentID, with the note text in the last column, to both dtGrid and
    ''' LTValue. It does nothing unless objNoteView is open.
    ''' </summary>
    Private Sub newRow()
        Try
            Dim n As DataRow
            Dim dr1 As DataRow

            If Not objNoteView Is Nothing Then
                dr = dtGrid.NewRow
                ' The first item of an empty list becomes a root, with parent 0 and Ident 0.
                If dtGrid.Rows.Count = 0 Then
                    dr("ParentID") = 0
                    dr("Ident") = 0
                Else
                    ' No items are shown at this level yet, so the new item is the first child of
                    ' parentID and takes its parent's Ident plus 1.
                    If dtShowGrid.Rows.Count = 0 Then
                        dr("ParentID") = parentID
                        For Each dr1 In dtGrid.Select("NodeID=" & parentID & " ")
                            dr("Ident") = Val(dr1("Ident")) + 1
                        Next
                    Else
                        ' Beside the items shown, the new item takes their Ident.
                        dr("ParentID") = parentID
                        dr("Ident") = dtShowGrid.Rows(0)("Ident")
                    End If
                End If

                Dim strTemp As Long
                ' Draws ids until one is found that is neither stored in LTValue for this LTID nor
                ' a NodeID in dtGrid. GoTo line skips the Exit Do, so a clash draws again.
                Do
                    strTemp = GetDataID()
                    ''''''''''checking whether exist or not
                    rec.Open("Select DataID From LTValue Where LTID ='" & SqlText(lblLTID.Text) & "' and DataID=" & strTemp & " ", con)
                    If rec.Count > 0 Then
                        rec.Close()

                    Else
                        rec.Close()
                        For Each n In dtGrid.Select("NodeID=" & strTemp & " ")
                            GoTo line
                        Next
                        Exit Do
line:
                    End If
                Loop
                dr("NodeID") = strTemp
                dr("+/-") = ""
                ' Fills every column from 4 to the last with its type default. The note text then
                ' overwrites the last column.
                For intI = 0 To dtGrid.Columns.Count - 5
                    dr(intI + 4) = DefaultValue(Split(strType, ",")(intI))
                Next
                dr(dtGrid.Columns.Count - 1) = Trim(objNoteView.txtNote.Text)
                dtGrid.Rows.Add(dr)
                ' ItemCodes for the inserts continue from the highest stored ItemCode, or from 1
                ' when none are stored.
                rec.Open("Select ItemCode From LTValue Order By ItemCode Asc", con)
                If rec.Count > 0 Then
                    rec.MoveLast()
                    j = rec.Fields(0).Value + 1
                Else
                    j = 1
                End If
                rec.Close()
                ' Column 1 of the row, already added to dtGrid, is replaced by one more than the
                ' highest DataID stored for this LTID. This value becomes the DataID of every
                ' inserted record.
                rec.Open("Select DataID From LTValue Where LTID='" & SqlText(lblLTID.Text) & "' order by DataID Asc", con)
                If rec.Count > 0 Then
                    rec.MoveLast()
                    dr(1) = rec.Fields(0).Value + 1
                Else
                    dr(1) = 1
                End If
                rec.Close()
                rec.Open("Select * From LTValue", con, LockType.Optimistic)
                ' Inserts one record per strColName entry, pairing entry k with column k + 4 of
                ' the row.
                For intI = 0 To Split(strColName, ",").Length - 1
                    rec.AddNew()
                    rec.Fields("ItemCode").Value = j
                    rec.Fields("DataID").Value = CInt(dr(1))
                    rec.Fields("LTID").Value = lblLTID.Text
                    rec.Fields("ColID").Value = Split(strColID, ",")(intI)
                    rec.Fields("Value").Value = dr(intI + 4)
                    rec.Fields("Ident").Value = dr(2)
                    rec.Fields("ParentId").Value = CInt(dr(0))
                    j = j + 1
                    rec.Update()
                Next
                rec.Close()

                ' j is reused to hold the parent id for the redraw.
                j = dr("ParentID")
                dtGrid.AcceptChanges()
                ' In the flat view (intView = 0), the parent's level is redrawn and the row whose
                ' column 1 equals the new NodeID is selected. In the other view, the tree is
                ' rebuilt and the new node's grid row is selected.
                If intView = 0 Then
                    Call showGrid(j)
                    tableRowIndex = 0
                    For intI = 0 To dtShowGrid.Rows.Count - 1
                        If dtShowGrid.Rows(intI)(1) = dr("NodeID") Then
                            tableRowIndex = intI
                            Exit For
                        End If
                    Next
                    Call selectRow(tableRowIndex + 1)
                Else
                    Call populate(ColTree)
                    If dtShowGrid.Rows.Count > tableRowIndex Then
                        Dim treeNode As Node = searchParent(dr(1))
                        Call selectRow(treeNode.Row.Index)
                        treeTableRowIndex = treeNode.Row.Index
                        treeTableRowIndexEdit = treeNode.Row.Index
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the note text to the current item, both in dtGrid's last column and in the LTValue
    ''' record with ColID 9 for that DataID. The current item comes from tableRowIndex in the flat
    ''' view or from treeTableRowIndex in the tree view.
    ''' </summary>
    Private Sub editRow()
        Try
            If intView = 0 Then
                If Not objNoteView Is Nothing Then
                    ' The item is found by the id in column 1 of the currently shown row.
                    For Each dr In dtGrid.Select("NodeID=" & dtShowGrid.Rows(tableRowIndex)(1) & " ")
                        dr(dtGrid.Columns.Count - 1) = Trim(objNoteView.txtNote.Text)
                        dr.AcceptChanges()
                        dtGrid.AcceptChanges()
                    Next

                    rec.Open("Select Value From LTValue Where LTID='" & SqlText(lblLTID.Text) & "' And DataID=" & dtShowGrid.Rows(tableRowIndex)(1) & " And ColID= " & 9 & " ", con, LockType.Optimistic)
                    If rec.Count > 0 Then
                        rec.Fields(0).Value = Trim(objNoteView.txtNote.Text)
                        rec.Update()
                    End If
                    rec.Close()
                End If
                ' The level is redrawn from the current row's parent id, even when no note view is
                ' open.
                Call showGrid(dtShowGrid.Rows(tableRowIndex)(0))
                Call selectRow(tableRowIndex + 1)
            Else
                Dim drRows() As DataRow
                If Not objNoteView Is Nothing Then
                    ' In the tree view, the item id is read from grid column 1 of the selected
                    ' tree row.
                    drRows = dtGrid.Select("NodeID=" & Val(flgGrid(treeTableRowIndex, 1)) & " ")
                    For Each dr In drRows
                        dr(dtGrid.Columns.Count - 1) = Trim(objNoteView.txtNote.Text)
                        dr.AcceptChanges()
                        dtGrid.AcceptChanges()
                    Next
                    ' Row 0 is the header, so the database record and the grid cell are updated
                    ' only for a data row.
                    If treeTableRowIndex > 0 Then
                        Dim str As String = "Select Value From LTValue Where LTID='" & SqlText(lblLTID.Text) & "' And DataID=" & Val(flgGrid(treeTableRowIndex, 1)) & " And ColID= " & 9 & " "
                        rec.Open("Select Value From LTValue Where LTID='" & SqlText(lblLTID.Text) & "' And DataID=" & Val(flgGrid(treeTableRowIndex, 1)) & " And ColID= " & 9 & " ", con, LockType.Optimistic)
                        If rec.Count > 0 Then
                            rec.Fields(0).Value = Trim(objNoteView.txtNote.Text)
                            rec.Update()
                        End If
                        rec.Close()

                        flgGrid(treeTableRowIndex, flgGrid.Cols.Count - 1) = Trim(objNoteView.txtNote.Text)
                    End If
                End If

            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal. For example,
    ''' it's becomes it''s.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

End Class
