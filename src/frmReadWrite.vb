' Loads one list, picked by the text of lblLTID, into the DataTable dtGrid. display reads that
' list's column definitions from ColMaster and Details, builds the dtGrid columns in OrderNo
' order, records which columns drive the tree and the check box, resets the navigation combo to
' one top entry, and then calls readValues. readValues adds one grid row per stored node of the
' first column and fills the other cells by matching LTValue rows on DataID. Both methods share
' the comma-separated lists strColID, strColName and strType, where entry i describes dtGrid
' column i + 4.
Imports InTheHand.AdoceNet
Imports C1.Win.C1FlexGrid
Partial Public Class frmReadWrite
   Inherits System.Windows.Forms.Form


    Sub display()
        Dim rec As Recordset
        Dim strdatatype As String

        intView = 0

        cmdHome.Visible = True
        cboNavigation.Visible = True

        cmdHome.Enabled = True
        cboNavigation.Enabled = True

        PictureBoxViews.Image = ImageListView.Images(0)

        ' -1 means there is no check-box or tree column; both are set below to dtGrid column
        ' indexes.
        ColCheck = -1
        ColTree = -1


        strLTID = Trim(lblLTID.Text)
        strTree = ""
        strTreeIsDefault = ""


        Try
            rec = New Recordset

            ' Quotes in the list ID are doubled so the SQL literal stays closed; ordering by
            ' OrderNo fixes the order of the grid columns and of the comma lists.
            rec.Open("Select ColMaster.ColID,ColMaster.CollumName,ColMaster.DataType,Details.OrderNo,Details.IsDefault from ColMaster inner join Details on ColMaster.ColID=Details.ColID where LTID='" & Replace(strLTID, "'", "''") & "' order by Details.OrderNo asc", con)

            If rec.Count > 0 Then
                'to add columns to the datatable
                rec.MoveFirst()

                ' Any type other than Image, Yes/No and State counts as a tree text column. The
                ' first record sets ColTree to 4, the index right after the four fixed columns,
                ' whatever its IsDefault flag says.
                If (CStr(rec.Fields(2).Value) <> "Image" And CStr(rec.Fields(2).Value) <> "Yes/No") And CStr(rec.Fields(2).Value) <> "State" Then
                    strTree = CStr(rec.Fields(1).Value)
                    strTreeIsDefault = CStr(rec.Fields(4).Value)
                    ColTree = 4  'to be determined later
                ElseIf CStr(rec.Fields(2).Value) = "Yes/No" Then
                    ColCheck = 4  'to be determined later
                End If

                ' These three lists are parallel: entry i of each, split on commas, belongs to
                ' dtGrid column i + 4, so names and types must contain no comma.
                strColID = IIf(IsDBNull(rec.Fields(0).Value), "", CStr(rec.Fields(0).Value))
                strColName = IIf(IsDBNull(rec.Fields(1).Value), "", CStr(rec.Fields(1).Value))
                strType = IIf(IsDBNull(rec.Fields(2).Value), "", CStr(rec.Fields(2).Value))

                ' The four fixed columns take indexes 0 to 3 and hold the tree structure, so the
                ' first data column lands at index 4.
                dtGrid.Columns.Add("ParentID", Type.GetType("System.Int64"))
                dtGrid.Columns.Add("NodeID", Type.GetType("System.Int64"))
                dtGrid.Columns.Add("IDent", Type.GetType("System.Int16"))
                dtGrid.Columns.Add("+/-", Type.GetType("System.String"))


                'Find the column type for datatable columns
                strdatatype = findDataType(strType)
                dtGrid.Columns.Add(strColName, Type.GetType(strdatatype))

                ' The loop stops one record before the last, so the last record never becomes a
                ' column; the fixed Notes entry closes the lists instead. With 5 records, record 0
                ' is column 4, records 1 to 3 become columns 5 to 7, record 4 is skipped, and
                ' Notes becomes column 8. With one record the loop does not run.
                For intI = 1 To rec.Count - 2
                    rec.MoveNext()
                    If (CStr(rec.Fields(2).Value) <> "Image" And CStr(rec.Fields(2).Value) <> "Yes/No") And CStr(rec.Fields(2).Value) <> "State" Then
                        If strTree.Length = 0 Then
                            strTree = CStr(rec.Fields(1).Value)
                            strTreeIsDefault = CStr(rec.Fields(4).Value)
                        Else
                            strTree = strTree & "," & CStr(rec.Fields(1).Value)
                            strTreeIsDefault = strTreeIsDefault & "," & CStr(rec.Fields(4).Value)
                        End If

                        ' A later tree column flagged IsDefault replaces the earlier choice.
                        ' ColTree therefore ends on the last flagged tree column. If none is
                        ' flagged, it stays at 4 when the first record is a tree column and at -1
                        ' otherwise.
                        If CStr(rec.Fields(4).Value) = "True" Then
                            ColTree = intI + 4
                        End If
                    ElseIf CStr(rec.Fields(2).Value) = "Yes/No" And ColCheck = -1 Then
                        'only needed to check that boolean column is not added, since ColCheck is only 1 column wide
                        ColCheck = intI + 4
                    End If

                    strColID = strColID & "," & IIf(IsDBNull(rec.Fields(0).Value), "", CStr(rec.Fields(0).Value))
                    strColName = strColName & "," & IIf(IsDBNull(rec.Fields(1).Value), "", CStr(rec.Fields(1).Value))
                    strType = strType & "," & IIf(IsDBNull(rec.Fields(2).Value), "", CStr(rec.Fields(2).Value))

                    ' Splitting the grown list picks entry intI, which is the one just appended.
                    strdatatype = findDataType(Split(strType, ",")(intI))
                    dtGrid.Columns.Add(Split(strColName, ",")(intI), Type.GetType(strdatatype))
                Next

                rec.MoveNext()

                ' Notes is appended with ColID 9 and type Text, so readValues loads it like any
                ' stored column.
                strColID = strColID & ",9"
                strColName = strColName & ",Notes"
                strType = strType & ",Text"

                dtGrid.Columns.Add("Notes", Type.GetType("System.String"))

                rec.Close()

                'delete all columns in the datatable related to the combo
                dtCombo.Clear()
                dtCombo.AcceptChanges()

                ' RemoveAt(0) repeated Count times empties the collection, because the remaining
                ' columns shift down after each removal and the loop bound is fixed at the start.
                For intI = 0 To dtCombo.Columns.Count - 1
                    dtCombo.Columns.RemoveAt(0)
                Next
                dtCombo.AcceptChanges()


                dtCombo.Columns.Add("Name", Type.GetType("System.String"))
                dtCombo.Columns.Add("ID", Type.GetType("System.Int32"))

                dr = dtCombo.NewRow()


                ' blnload is held True only while the combo is rebound and is reset right after.
                blnload = True


                ' The combo starts with a single entry, ID 0, as the top level of the navigation.
                dr("Name") = "1. Top"
                dr("ID") = 0

                dtCombo.Rows.Add(dr)
                dtCombo.AcceptChanges()

                ' Setting DataSource to Nothing first drops the old binding, so the combo binds
                ' afresh to the rebuilt table.
                cboNavigation.DataSource = Nothing
                cboNavigation.Refresh()
                cboNavigation.DataSource = dtCombo
                cboNavigation.DisplayMember = "Name"
                cboNavigation.ValueMember = "ID"
                cboNavigation.Refresh()


                blnload = False

                ' This runs only when the list has at least one column definition; with none,
                ' dtGrid gets neither columns nor rows.
                readValues()

            End If

            isfirstnote = True
            calledFrom = ""

            blnFromCol = False
            tableRowIndex = 0

            blnload = True

            blnload = False

        Catch ex As Exception
            ' Failures are reported in a message box, and any columns added before the failure
            ' stay in dtGrid.
            MsgBox(ex.Message)

        End Try


    End Sub

    ''' <summary>
    ''' Builds the rows of dtGrid in two passes: the tree structure first from the first column,
    ''' then the values one column at a time.
    ''' </summary>
    Private Sub readValues()
        Dim rowValue As DataRow
        Dim i As Integer
        Dim colID As Long

        Try
            Dim rec1 As Recordset


            rec1 = New Recordset

            rec.Open("select dataid from LTValue where LTID='" & Replace(strLTID, "'", "''") & "' and colid=" & Val(Split(strColID, ",")(0)) & " ", con)

            j = rec.Count

            rec.Close()

            colID = Val(Split(strColID, ",")(0))


            'fill in parentid, dataid and ident
            rec1.Open("Select DataId,ParentID,Ident from LTValue where LTID='" & Replace(strLTID, "'", "''") & "' and ColID=" & colID & " order by ParentID,DataID asc ", con)

            If rec1.Count > 0 Then
                rec1.MoveFirst()

                For intI = 0 To rec1.Count - 1
                    drTree = dtGrid.NewRow()

                    drTree.Item("ParentID") = rec1.Fields("ParentID").Value
                    drTree.Item("NodeID") = rec1.Fields("DataID").Value
                    ' This lookup reaches the IDent column because DataTable column lookups fall
                    ' back to a case-insensitive match when only one column fits.
                    drTree.Item("Ident") = rec1.Fields("Ident").Value
                    drTree.Item("+/-") = ""
                    dtGrid.Rows.Add(drTree)
                    rec1.MoveNext()
                Next

                rec1.Close()

                ' Walks every entry of strColID, the Notes entry included, and writes into column
                ' j + 4, the column built from the same entry.
                For j = 0 To Split(strColID, ",").Length - 1
                    rec.Open("select Value,DataID from LTValue where LTID='" & Replace(strLTID, "'", "''") & "' and ColID=" & Val(Split(strColID, ",")(j)) & " Order By ParentID,DataID Asc", con)

                    If rec.Count > 0 Then
                        rec.MoveFirst()

                        Select Case Split(strType, ",")(j)
                            Case "State"
                                For i = 0 To rec.Count - 1

                                    ' Values reach rows by NodeID, so a DataID with no node in the
                                    ' first column is dropped, and a node without a value keeps
                                    ' DBNull. A type not listed in this Select Case leaves its
                                    ' whole column empty.
                                    For Each rowValue In dtGrid.Select("NodeID =" & rec.Fields("DataID").Value & " ")
                                        ' Null State values become 0; other values go through Val,
                                        ' which reads the leading number, so "12abc" gives 12.
                                        rowValue.Item(j + 4) = IIf(IsDBNull(rec.Fields("Value").Value), 0, Val(rec.Fields("Value").Value))
                                    Next
                                    rec.MoveNext()
                                Next
                                dtGrid.AcceptChanges()

                            Case "Category"
                                For i = 0 To rec.Count - 1

                                    For Each rowValue In dtGrid.Select("NodeID =" & rec.Fields("DataID").Value & " ")
                                        rowValue.Item(j + 4) = IIf(IsDBNull(rec.Fields("Value").Value), "", rec.Fields("Value").Value)
                                    Next
                                    rec.MoveNext()
                                Next
                                dtGrid.AcceptChanges()

                            Case "String"
                                For i = 0 To rec.Count - 1

                                    For Each rowValue In dtGrid.Select("NodeID =" & rec.Fields("DataID").Value & " ")
                                        rowValue.Item(j + 4) = IIf(IsDBNull(rec.Fields("Value").Value), "", rec.Fields("Value").Value)
                                    Next
                                    rec.MoveNext()
                                Next
                                dtGrid.AcceptChanges()
                            Case "Text"
                                For i = 0 To rec.Count - 1

                                    For Each rowValue In dtGrid.Select("NodeID =" & rec.Fields("DataID").Value & " ")
                                        rowValue.Item(j + 4) = IIf(IsDBNull(rec.Fields("Value").Value), "", rec.Fields("Value").Value)
                                    Next
                                    rec.MoveNext()
                                Next
                                dtGrid.AcceptChanges()
                            Case "Yes/No"
                                For i = 0 To rec.Count - 1
                                    For Each rowValue In dtGrid.Select("NodeID =" & rec.Fields("DataID").Value & " ")
                                        ' Only the exact text True counts as checked; null, empty
                                        ' or any other text becomes False.
                                        Dim strValue As String = IIf(IsDBNull(rec.Fields("Value").Value), "", rec.Fields("Value").Value)
                                        If strValue = "True" Then
                                            rowValue.Item(j + 4) = "True"
                                        Else
                                            rowValue.Item(j + 4) = "False"
                                        End If
                                    Next
                                    rec.MoveNext()
                                Next
                                dtGrid.AcceptChanges()
                            Case "Currency"

                                For i = 0 To rec.Count - 1
                                    For Each rowValue In dtGrid.Select("NodeID =" & rec.Fields("DataID").Value & " ")
                                        If IsDBNull(rec.Fields("Value").Value) Then
                                            ' Null currency becomes 0.0, so the cell is never left
                                            ' DBNull.
                                            rowValue.Item(j + 4) = 0.0
                                        Else
                                            rowValue.Item(j + 4) = Val(rec.Fields("Value").Value)
                                        End If
                                    Next
                                    rec.MoveNext()
                                Next
                                dtGrid.AcceptChanges()
                            Case "Image"
                                For i = 0 To rec.Count - 1

                                    For Each rowValue In dtGrid.Select("NodeID =" & rec.Fields("DataID").Value & " ")
                                        rowValue.Item(j + 4) = IIf(IsDBNull(rec.Fields("Value").Value), 0, Val(rec.Fields("Value").Value))
                                    Next
                                    rec.MoveNext()
                                Next
                                dtGrid.AcceptChanges()
                            Case "Number"
                                For i = 0 To rec.Count - 1

                                    For Each rowValue In dtGrid.Select("NodeID =" & rec.Fields("DataID").Value & " ")
                                        rowValue.Item(j + 4) = IIf(IsDBNull(rec.Fields("Value").Value), 0, Val(rec.Fields("Value").Value))
                                    Next
                                    rec.MoveNext()
                                Next
                                dtGrid.AcceptChanges()
                            Case "Integer"
                                For i = 0 To rec.Count - 1

                                    For Each rowValue In dtGrid.Select("NodeID =" & rec.Fields("DataID").Value & " ")
                                        If IsDBNull(rec.Fields("Value").Value) Then
                                            ' Null integers are written as 0; other values pass
                                            ' through Val like the numeric cases above.
                                            rowValue.Item(j + 4) = "0"
                                        Else
                                            rowValue.Item(j + 4) = Val(rec.Fields("Value").Value)
                                        End If
                                    Next
                                    rec.MoveNext()
                                Next
                                dtGrid.AcceptChanges()
                            Case "Date"
                                For i = 0 To rec.Count - 1

                                    For Each rowValue In dtGrid.Select("NodeID =" & rec.Fields("DataID").Value & " ")
                                        ' Dates are copied as stored, and a null date becomes an
                                        ' empty string.
                                        rowValue.Item(j + 4) = IIf(IsDBNull(rec.Fields("Value").Value), "", rec.Fields("Value").Value)
                                    Next
                                    rec.MoveNext()
                                Next
                                dtGrid.AcceptChanges()

                        End Select
                    End If

                    ' Closed on each pass so rec can be reopened for the next ColID.
                    rec.Close()

                Next

            End If


            ' The final AcceptChanges marks every loaded row as unchanged, so only later edits
            ' show up as modified.
            dtGrid.AcceptChanges()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

End Class
