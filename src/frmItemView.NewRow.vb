' Adds a new item to the tree of items held in the form's grid and stores it in the LTValue table.
' The new item's DataID is drawn until it is unused both in LTValue for the current LTID and in
' the in-memory dtGrid. Its parent is worked out by comparing the indent typed in txtIndent with
' the level of the selected or last-used node, and each of its column values is written as a
' separate LTValue record. The shared objReadWrite object holds the in-memory tables, the column
' metadata strings and the grid. After storing, the method updates either the navigation list
' (view 0) or the FlexGrid tree directly, then reselects a row.
Imports InTheHand.AdoceNet

Partial Public Class frmItemView
    Inherits System.Windows.Forms.Form

    #Region " Adding New Item method"
    ''' <summary>
    ''' str holds the new item's values in data-column order. An empty entry takes the default for
    ''' that column's type, taken from lblType.
    ''' </summary>
    Private Sub newRow(ByRef str() As String)
        Try
            Dim drOther As DataRow
            Dim shtLevel As Short
            Dim shtColCount As Short
            Dim ndNew As C1.Win.C1FlexGrid.Node

            ' dr is a form-level row, not a local, and the whole method fills it before it is
            ' added to dtGrid near the end.
            dr = objReadWrite.dtGrid.NewRow()

            Dim lngdataid As Long
dataid:
            ' Ids are drawn again until one is free. Control jumps back here when the id is
            ' already stored in LTValue for this LTID or is already a NodeID in dtGrid.
            lngdataid = GetDataID()

            ' Single quotes in the LTID are doubled so the text stays one SQL literal.
            rec.Open("Select DataID From LTValue Where LTID ='" + lblLTID.Text.Replace("'", "''") + "' and DataID=" & lngdataid & " ", con)
            If rec.Count = 0 Then
                rec.Close()

                ' Even when LTValue has no record, a matching NodeID in dtGrid sends control back
                ' for another id.
                For Each drOther In objReadWrite.dtGrid.Select("NodeID=" + lngdataid.ToString + " ")
                    GoTo dataid
                Next
            Else
                rec.Close()
                GoTo dataid
            End If

            ' Wherever the code reads by position, column 0 serves as the parent id, column 1 as
            ' the node id and column 2 as the level. The parent starts at 0, meaning a top-level
            ' item.
            dr.Item("NodeID") = lngdataid
            dr.Item("+/-") = ""
            dr.Item(0) = 0
            If Split(objReadWrite.strTree, ",").Length > 0 Then


                ' With an empty grid table, the first item has no possible parent and becomes
                ' top-level.
                If objReadWrite.dtGrid.Rows.Count = 0 Then
                    dr.Item("ParentID") = 0
                ElseIf objReadWrite.dtShowGrid.Rows.Count = 0 Then

                    ' With nothing shown in the list, the anchor is the form's parentID field, and
                    ' the Ident of its row gives the anchor's level.
                    For Each drOther In objReadWrite.dtGrid.Select("NodeID=" + parentID.ToString + " ")
                        shtLevel = drOther.Item("Ident")
                    Next
                    ' An indent deeper than the anchor makes the new item its child. An equal
                    ' indent makes it a sibling, so it takes the anchor's own parent.
                    If shtLevel < Val(Trim(txtIndent.Text)) Then
                        dr.Item("ParentID") = parentID
                    ElseIf shtLevel = Val(Trim(txtIndent.Text)) Then
                        For Each drOther In objReadWrite.dtGrid.Select("NodeID=" + parentID.ToString + " ")
                            dr.Item("ParentID") = drOther.Item(0)
                        Next
                    Else

                        ' A shallower indent climbs the ancestors. On the first step, parentID
                        ' becomes the anchor's parent and shtLevel stays at the anchor's level.
                        For Each drOther In objReadWrite.dtGrid.Select("NodeID=" + parentID.ToString + " ")
                            parentID = drOther.Item(0)
                            shtLevel = drOther.Item("Ident")
                        Next

                        ' The climb stops at the ancestor whose level equals the indent and copies
                        ' that ancestor's parent. For example, with the anchor at level 3 and an
                        ' indent of 1, levels 3, 2 and 1 are visited in turn, and the new item
                        ' takes the level-1 node's parent, so it sits beside that ancestor.
                        ' Reaching parent 0 ends the climb at the top level.
                        While 1 = 1

                            If parentID = 0 Then
                                dr.Item(0) = 0
                                Exit While
                            End If
                            If shtLevel = Val(Trim(txtIndent.Text)) Then
                                dr.Item(0) = Val(drOther.Item("ParentID"))
                                Exit While
                            Else
                                For Each drOther In objReadWrite.dtGrid.Select("NodeID=" + parentID.ToString + " ")
                                    parentID = drOther.Item(0)
                                    shtLevel = drOther.Item("Ident")
                                Next
                            End If
                        End While
                    End If
                Else

                    ' When rows are shown, the selected row at tableRowIndex is the anchor, and
                    ' its column 1 is taken as the anchor's node id.
                    shtLevel = objReadWrite.dtShowGrid.Rows(objReadWrite.tableRowIndex).Item("Ident")
                    parentID = objReadWrite.dtShowGrid.Rows(objReadWrite.tableRowIndex).Item(1)
                    If shtLevel < Val(Trim(txtIndent.Text)) Then
                        dr.Item("ParentID") = objReadWrite.dtShowGrid.Rows(objReadWrite.tableRowIndex).Item(1)
                        ' Inserting a child can adopt the anchor's existing children. In Select
                        ' order, each child deeper than the new indent is moved under the new
                        ' item, which then shows "+". The scan stops at the first child at or
                        ' above that indent.
                        For Each drOther In objReadWrite.dtGrid.Select("ParentID=" & dr.Item("ParentID") & " ")
                            If (drOther.Item("Ident") <= Val(Trim(txtIndent.Text))) Then
                                Exit For
                            ElseIf drOther.Item("Ident") > Val(Trim(txtIndent.Text)) Then
                                drOther.Item(0) = Me.dr.Item("NodeID")
                                Me.dr.Item("+/-") = "+"
                                drOther.AcceptChanges()
                                objReadWrite.dtGrid.AcceptChanges()
                                ' Its stored rows move under the new item too, as deleteRec moves
                                ' children in LTValue.
                                rec.Open("Select * From LTValue", con, LockType.Optimistic)
                                ' Every LTValue record is scanned, and each record with the moved
                                ' child's DataID under this LTID gets the new item as its
                                ' ParentId.
                                Do While Not rec.EOF
                                    If rec.Fields("LTID").Value = lblLTID.Text And Val(rec.Fields("DataID").Value) = Val(drOther.Item(1)) Then
                                        rec.Fields("ParentId").Value = Val(Me.dr.Item("NodeID"))
                                        rec.Update()
                                    End If
                                    rec.MoveNext()
                                Loop
                                rec.Close()
                            End If
                        Next
                    ElseIf shtLevel = Val(Trim(txtIndent.Text)) Then
                        ' An equal indent makes the new item a sibling of the selected row, so it
                        ' takes that row's parent.
                        For Each drOther In objReadWrite.dtGrid.Select("NodeID=" + parentID.ToString + " ")
                            dr.Item("ParentID") = drOther.Item(0)
                        Next
                    Else

                        ' A shallower indent climbs the ancestors the same way as in the branch
                        ' above.
                        For Each drOther In objReadWrite.dtGrid.Select("NodeID=" + parentID.ToString + " ")
                            parentID = drOther.Item(0)
                            shtLevel = drOther.Item("Ident")
                        Next
                        While 1 = 1

                            If parentID = 0 Then
                                dr.Item(0) = 0
                                Exit While
                            End If
                            If shtLevel = Val(Trim(txtIndent.Text)) Then
                                dr.Item(0) = Val(drOther.Item("ParentID"))
                                Exit While
                            Else
                                For Each drOther In objReadWrite.dtGrid.Select("NodeID=" + parentID.ToString + " ")
                                    parentID = drOther.Item(0)
                                    shtLevel = drOther.Item("Ident")
                                Next
                            End If
                        End While
                    End If
                End If
            Else
                dr.Item(0) = 0
            End If
            ' Whichever branch chose it, column 0 now holds the final parent. That parent's row is
            ' marked "+" so the tree shows it has children.
            parentID = Val(dr.Item(0))
            For Each drOther In objReadWrite.dtGrid.Select("NodeID=" + parentID.ToString + " ")
                drOther.Item("+/-") = "+"
                drOther.AcceptChanges()
                objReadWrite.dtGrid.AcceptChanges()
            Next
            dr.Item("Ident") = Val(Trim(txtIndent.Text))
            ' Data columns start at index 4. The loop fills columns 4 through Count-2 from str,
            ' and the column after them is then set empty. With 8 columns, str(0) to str(2) fill
            ' columns 4 to 6, intI ends at 3, and column 7 is cleared. str must therefore hold at
            ' least Count-5 entries.
            For intI = 0 To objReadWrite.dtGrid.Columns.Count - 6
                If str(intI) <> "" Then
                    dr.Item(intI + 4) = str(intI)
                Else
                    ' An empty value takes the default for the type listed at the same position in
                    ' lblType's comma list.
                    dr.Item(intI + 4) = DefaultValue((Split(lblType.Text, ","))(intI))
                End If
            Next
            dr.Item(intI + 4) = ""
            ' The next ItemCode is one past the largest stored one, read as the last record in
            ' ascending order. An empty table starts at 1.
            rec.Open("Select ItemCode From LTValue Order By ItemCode Asc", con)
            If rec.Count > 0 Then
                rec.MoveLast()
                j = rec.Fields(0).Value + 1

            Else
                j = 1
            End If
            rec.Close()

            rec.Open("Select * From LTValue", con, LockType.Optimistic)
            ' One LTValue record is added per stored column. Each gets its own consecutive
            ' ItemCode, but all share DataID, LTID, Ident and ParentId; for example, three columns
            ' with a largest ItemCode of 41 give codes 42, 43 and 44. ColID comes from strColID at
            ' the same position as the column name.
            For intI = 0 To Split(objReadWrite.strColName, ",").Length - 1

                rec.AddNew()
                rec.Fields("ItemCode").Value = j
                rec.Fields("DataID").Value = Val(dr.Item(1))
                rec.Fields("LTID").Value = (lblLTID.Text)
                rec.Fields("ColID").Value = Val((Split(objReadWrite.strColID, ","))(intI))
                rec.Fields("Value").Value = dr.Item(intI + 4)
                rec.Fields("Ident").Value = Val(dr.Item(2))
                rec.Fields("ParentId").Value = Val(dr.Item(0))
                j += 1

                rec.Update()
            Next
            rec.Close()

            'adding New Row to the grid table
            objReadWrite.dtGrid.Rows.Add(dr)
            objReadWrite.dtGrid.AcceptChanges()

            objReadWrite.dtGrid.AcceptChanges()

            objReadWrite.isTreeLoaded = False


            ' In view 0, the navigation list holds a chain of parent entries, and the new item's
            ' parent must end up as its last entry.
            If objReadWrite.intView = 0 Then
                objReadWrite.blnload = True

                ' A found parent sets intI to -1 as a flag. Otherwise the loop leaves intI at the
                ' entry count, which is never -1, even when the list is empty.
                For intI = 0 To objReadWrite.dtCombo.Rows.Count - 1
                    If parentID = Val(objReadWrite.dtCombo.Rows(intI).Item(1)) Then
                        intI = -1
                        Exit For
                    End If
                Next
                If intI <> -1 Then
                    ' A parent not yet in the list is appended as its last entry.
                    drOther = objReadWrite.dtCombo.NewRow()
                    drOther.Item("ID") = parentID
                    For Each drItem As DataRow In objReadWrite.dtGrid.Select("NodeID=" + parentID.ToString + " ")
                        ' The entry is numbered one past the current count. With 2 entries it
                        ' reads "3. " followed by the parent's tree-column text, as in the list screen.
                        drOther.Item("Name") = Val(objReadWrite.dtCombo.Rows.Count + 1) & ". " & CStr(drItem.Item(If(objReadWrite.ColTree <> -1, objReadWrite.ColTree, 4)))
                    Next
                    objReadWrite.dtCombo.Rows.Add(drOther)
                Else
                    ' A parent already listed becomes the last entry again. Entries after it are
                    ' removed from the end backwards, stopping at the first one that matches.
                    For intI = objReadWrite.dtCombo.Rows.Count - 1 To 0 Step -1
                        If parentID <> Val(objReadWrite.dtCombo.Rows(intI).Item(1)) Then
                            objReadWrite.dtCombo.Rows.RemoveAt(intI)
                        Else
                            Exit For
                        End If
                    Next
                End If

                objReadWrite.dtCombo.AcceptChanges()
                ' The selection is reset to -1 while blnload is true, and the last entry is chosen
                ' after blnload is cleared. This makes the final assignment a real change of index
                ' even if the last entry was already selected.
                objReadWrite.cboNavigation.SelectedIndex = -1
                objReadWrite.blnload = False
                objReadWrite.cboNavigation.SelectedIndex = objReadWrite.dtCombo.Rows.Count - 1
                objReadWrite.tableRowIndex = 0
                ' The new row is located in the shown table by column 1; if it is absent,
                ' tableRowIndex stays 0. The grid row passed to selectRow is one past the table
                ' index.
                For intI = 0 To objReadWrite.dtShowGrid.Rows.Count - 1
                    If objReadWrite.dtShowGrid.Rows(intI).Item(1) = dr.Item(1) Then
                        objReadWrite.tableRowIndex = intI
                        Exit For
                    End If
                Next
                objReadWrite.selectRow(objReadWrite.tableRowIndex + 1)
            Else


                ' In the tree view, a top-level item is appended as a new last grid row and made a
                ' level-0 node.
                If dr(0) = 0 Then
                    objReadWrite.flgGrid.Rows.Add()
                    ' Column 3 holds the "+/-" marker and is left blank for the new row. Columns
                    ' from 4 on follow strType at position column minus 4: "Image" and "State"
                    ' values are read as indexes into ImageListFlag and ImageListState and shown
                    ' as cell images, and other values are copied as they are.
                    For shtColCount = 0 To objReadWrite.dtGrid.Columns.Count - 1
                        If shtColCount = 3 Then
                            Continue For
                        ElseIf shtColCount > 3 Then

                            If Split(objReadWrite.strType, ",")(shtColCount - 4) = "Image" Or Split(objReadWrite.strType, ",")(shtColCount - 4) = "State" Then

                                If Split(objReadWrite.strType, ",")(shtColCount - 4) = "Image" Then
                                    objReadWrite.flgGrid.SetCellImage(objReadWrite.flgGrid.Rows.Count - 1, shtColCount, objReadWrite.ImageListFlag.Images(CInt(Val(dr(shtColCount)))))

                                ElseIf Split(objReadWrite.strType, ",")(shtColCount - 4) = "State" Then
                                    objReadWrite.flgGrid.SetCellImage(objReadWrite.flgGrid.Rows.Count - 1, shtColCount, objReadWrite.ImageListState.Images(CInt(Val(dr(shtColCount)))))
                                End If
                            Else
                                objReadWrite.flgGrid.Item(objReadWrite.flgGrid.Rows.Count - 1, shtColCount) = dr.Item(shtColCount)
                            End If

                        ElseIf shtColCount < 3 Then
                            objReadWrite.flgGrid.Item(objReadWrite.flgGrid.Rows.Count - 1, shtColCount) = dr.Item(shtColCount)
                        End If
                    Next shtColCount
                    objReadWrite.flgGrid.Rows(objReadWrite.flgGrid.Rows.Count - 1).IsNode = True
                    objReadWrite.flgGrid.Rows(objReadWrite.flgGrid.Rows.Count - 1).Node.Level = 0
                Else
                    Dim ndParent As C1.Win.C1FlexGrid.Node
                    ' A child is inserted under the parent node found by searchParent, labelled
                    ' with its tree-column text.
                    ndParent = objReadWrite.searchParent(dr.Item(0))
                    ' After AddNode, the parent's Children count includes the new node, so the new
                    ' row is taken as the parent's row plus that count. With the parent at row 5
                    ' and two children already, the new row is 8. Both outcomes of this test
                    ' insert and fill the row the same way.
                    If ndParent.Row.Index + ndParent.Children = objReadWrite.flgGrid.Rows.Count - 1 Then

                        If ndParent.Children = 0 Then

                            ' A first child is added with FirstChild and later ones with
                            ' LastChild, so the new node follows its siblings.
                            ndParent.AddNode(C1.Win.C1FlexGrid.NodeTypeEnum.FirstChild, dr.Item(objReadWrite.ColTree))
                        Else
                            ndParent.AddNode(C1.Win.C1FlexGrid.NodeTypeEnum.LastChild, dr.Item(objReadWrite.ColTree))

                        End If
                        For shtColCount = 0 To objReadWrite.dtGrid.Columns.Count - 1
                            If shtColCount = 3 Then
                                Continue For
                            ElseIf shtColCount > 3 Then

                                If Split(objReadWrite.strType, ",")(shtColCount - 4) = "Image" Or Split(objReadWrite.strType, ",")(shtColCount - 4) = "State" Then

                                    If Split(objReadWrite.strType, ",")(shtColCount - 4) = "Image" Then
                                        objReadWrite.flgGrid.SetCellImage(ndParent.Row.Index + ndParent.Children, shtColCount, objReadWrite.ImageListFlag.Images(CInt(Val(dr(shtColCount)))))

                                    ElseIf Split(objReadWrite.strType, ",")(shtColCount - 4) = "State" Then
                                        objReadWrite.flgGrid.SetCellImage(ndParent.Row.Index + ndParent.Children, shtColCount, objReadWrite.ImageListState.Images(CInt(Val(dr(shtColCount)))))
                                    End If
                                Else
                                    objReadWrite.flgGrid.Item(ndParent.Row.Index + ndParent.Children, shtColCount) = dr.Item(shtColCount)
                                End If

                            ElseIf shtColCount < 3 Then
                                objReadWrite.flgGrid.Item(ndParent.Row.Index + ndParent.Children, shtColCount) = dr.Item(shtColCount)
                            End If
                        Next shtColCount
                        objReadWrite.flgGrid.Rows(ndParent.Row.Index + ndParent.Children).IsNode = True
                        ndNew = objReadWrite.flgGrid.Rows(ndParent.Row.Index + ndParent.Children).Node
                        ' The new node sits one level below its parent.
                        ndNew.Level = ndParent.Level + 1
                    Else

                        If ndParent.Children = 0 Then

                            ndParent.AddNode(C1.Win.C1FlexGrid.NodeTypeEnum.FirstChild, dr.Item(objReadWrite.ColTree))
                        Else
                            ndParent.AddNode(C1.Win.C1FlexGrid.NodeTypeEnum.LastChild, dr.Item(objReadWrite.ColTree))

                        End If
                        For shtColCount = 0 To objReadWrite.dtGrid.Columns.Count - 1
                            If shtColCount = 3 Then
                                Continue For
                            ElseIf shtColCount > 3 Then

                                If Split(objReadWrite.strType, ",")(shtColCount - 4) = "Image" Or Split(objReadWrite.strType, ",")(shtColCount - 4) = "State" Then

                                    If Split(objReadWrite.strType, ",")(shtColCount - 4) = "Image" Then
                                        objReadWrite.flgGrid.SetCellImage(ndParent.Row.Index + ndParent.Children, shtColCount, objReadWrite.ImageListFlag.Images(CInt(Val(dr(shtColCount)))))

                                    ElseIf Split(objReadWrite.strType, ",")(shtColCount - 4) = "State" Then
                                        objReadWrite.flgGrid.SetCellImage(ndParent.Row.Index + ndParent.Children, shtColCount, objReadWrite.ImageListState.Images(CInt(Val(dr(shtColCount)))))
                                    End If
                                Else
                                    objReadWrite.flgGrid.Item(ndParent.Row.Index + ndParent.Children, shtColCount) = dr.Item(shtColCount)
                                End If

                            ElseIf shtColCount < 3 Then
                                objReadWrite.flgGrid.Item(ndParent.Row.Index + ndParent.Children, shtColCount) = dr.Item(shtColCount)
                            End If
                        Next shtColCount
                        objReadWrite.flgGrid.Rows(ndParent.Row.Index + ndParent.Children).IsNode = True
                        ndNew = objReadWrite.flgGrid.Rows(ndParent.Row.Index + ndParent.Children).Node
                        ndNew.Level = ndParent.Level + 1

                    End If

                    ' The parent's marker column shows "+" now that it has a child, and the new
                    ' node's row is selected.
                    objReadWrite.flgGrid.Item(ndParent.Row.Index, 3) = "+"
                    objReadWrite.selectRow(ndNew.Row.Index)
                End If
            End If
            ' After either view is updated, the grid is redrawn, the row after tableRowIndex is
            ' selected, and isFromCell is set last.
            objReadWrite.flgGrid.Refresh()
            objReadWrite.selectRow(objReadWrite.tableRowIndex + 1)
            objReadWrite.isFromCell = True
        Catch ex As Exception
            ' Any failure is reported in a message box and the method returns. LTValue records and
            ' table changes made before the failure remain.
            MsgBox(ex.Message)
        End Try
    End Sub
    #End Region
End Class
