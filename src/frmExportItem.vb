' Lets the user copy the list open in objReadWrite into a new list that keeps only the columns
' they choose. populate fills a checked column list from objReadWrite's comma-separated column
' names. cmdOKCollums_Click requires at least one ticked column before it swaps to the name panel.
' cmdNewListOK_Click then writes the new list as a Master row, Details rows, copied CategoryMaster
' rows and LTVALUE cells, and adds a node to objHome's tree. Position i in lstNewListCols must
' match entry i of strColName, strColID and strType, because every handler indexes those strings
' by list position.
Option Strict Off
Option Explicit On
Imports InTheHand.AdoceNet
Public Class frmExportItem
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reused as the current item by populate and by each loop over lstNewListCols; it is
    ''' reassigned before every use, so it carries nothing between calls.
    ''' </summary>
    Dim lstItem As System.Windows.Forms.ListViewItem
    ''' <summary>
    ''' One recordset reused by cmdNewListOK_Click for Master, Details and LTVALUE in turn, and
    ''' closed before each new Open.
    ''' </summary>
    Dim rec As New Recordset
    ''' <summary>
    ''' Loop variable for the grid rows imported into the export table.
    ''' </summary>
    Dim dr As DataRow

    Public Sub New()
        MyBase.New()

        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Layout for a screen taller than wide: a 240 by 267 client area with the column list tall and
    ''' narrow. Like the other two layouts, it returns nothing and only moves and sizes controls.
    ''' </summary>
    Protected Function Portrait()
        Me.pnlNewList.Size = New Drawing.Size(240, 267)
        Me.cmdOKCollums.Location = New System.Drawing.Point(16, 233)
        Me.cmdOKCollums.Size = New System.Drawing.Size(60, 20)
        Me.cmdCancelCol.Location = New System.Drawing.Point(157, 233)
        Me.cmdCancelCol.Size = New System.Drawing.Size(60, 20)
        Me.lstNewListCols.Location = New System.Drawing.Point(16, 35)
        Me.lstNewListCols.Size = New System.Drawing.Size(201, 189)
        Me.label4.Location = New System.Drawing.Point(2, 8)
        Me.label4.Size = New System.Drawing.Size(235, 20)
        Me.pnlNewListName.Location = New System.Drawing.Point(3, 16)
        Me.pnlNewListName.Size = New System.Drawing.Size(235, 139)
        Me.cmdNewListOK.Location = New System.Drawing.Point(30, 95)
        Me.cmdNewListOK.Size = New System.Drawing.Size(60, 20)
        Me.cmdNewListCancel.Location = New System.Drawing.Point(152, 96)
        Me.cmdNewListCancel.Size = New System.Drawing.Size(60, 20)
        Me.txtListName.Location = New System.Drawing.Point(30, 55)
        Me.txtListName.Size = New System.Drawing.Size(184, 22)
        Me.Label11.Location = New System.Drawing.Point(30, 23)
        Me.Label11.Size = New System.Drawing.Size(176, 20)
        ' -1 tells the TreeView to draw its nodes with no image.
        Me.TreeView1.ImageIndex = -1
        Me.TreeView1.SelectedImageIndex = -1
        Me.TreeView1.Size = New System.Drawing.Size(235, 139)
        Me.ClientSize = New Drawing.Size(240, 267)

    End Function
    ''' <summary>
    ''' Layout for a screen wider than tall: a 316 by 163 client area, with the column list widened
    ''' to 296 and the third column header set to 120 pixels.
    ''' </summary>
    Protected Function landscape()
        Me.pnlNewList.Location = New System.Drawing.Point(0, 0)
        Me.pnlNewList.Size = New Drawing.Size(316, 160)
        Me.cmdOKCollums.Location = New System.Drawing.Point(32, 138)
        Me.cmdOKCollums.Size = New System.Drawing.Size(60, 20)
        Me.cmdCancelCol.Location = New System.Drawing.Point(208, 138)
        Me.cmdCancelCol.Size = New System.Drawing.Size(60, 20)
        Me.lstNewListCols.Location = New System.Drawing.Point(8, 24)
        Me.lstNewListCols.Size = New System.Drawing.Size(296, 109)
        Me.ColumnHeader3.Width = 120
        Me.label4.Location = New System.Drawing.Point(4, 4)
        Me.label4.Size = New System.Drawing.Size(246, 20)
        Me.pnlNewListName.Location = New System.Drawing.Point(20, 20)
        Me.pnlNewListName.Size = New System.Drawing.Size(225, 139)
        Me.cmdNewListOK.Location = New System.Drawing.Point(30, 95)
        Me.cmdNewListOK.Size = New System.Drawing.Size(60, 20)
        Me.cmdNewListCancel.Location = New System.Drawing.Point(152, 96)
        Me.cmdNewListCancel.Size = New System.Drawing.Size(60, 20)
        Me.txtListName.Location = New System.Drawing.Point(30, 55)
        Me.txtListName.Size = New System.Drawing.Size(184, 22)
        Me.Label11.Location = New System.Drawing.Point(30, 23)
        Me.Label11.Size = New System.Drawing.Size(176, 20)
        Me.TreeView1.Size = New System.Drawing.Size(225, 139)
        Me.ClientSize = New Drawing.Size(316, 163)

    End Function

    ''' <summary>
    ''' Layout for a screen of equal width and height, with a 240 by 189 client area and both column
    ''' buttons on the left half.
    ''' </summary>
    Protected Function Square()
        Me.pnlNewList.Size = New System.Drawing.Size(239, 184)
        Me.cmdOKCollums.Location = New System.Drawing.Point(32, 152)
        Me.cmdOKCollums.Size = New System.Drawing.Size(60, 20)
        Me.cmdCancelCol.Location = New System.Drawing.Point(112, 152)
        Me.cmdCancelCol.Size = New System.Drawing.Size(60, 20)
        Me.lstNewListCols.Location = New System.Drawing.Point(8, 37)
        Me.lstNewListCols.Size = New System.Drawing.Size(208, 107)
        Me.label4.Location = New System.Drawing.Point(2, 8)
        Me.label4.Size = New System.Drawing.Size(236, 20)
        Me.pnlNewListName.Location = New System.Drawing.Point(12, 8)
        Me.pnlNewListName.Size = New System.Drawing.Size(225, 139)
        Me.cmdNewListOK.Location = New System.Drawing.Point(30, 95)
        Me.cmdNewListOK.Size = New System.Drawing.Size(60, 20)
        Me.cmdNewListCancel.Location = New System.Drawing.Point(152, 96)
        Me.cmdNewListCancel.Size = New System.Drawing.Size(60, 20)
        Me.txtListName.Location = New System.Drawing.Point(30, 55)
        Me.txtListName.Size = New System.Drawing.Size(184, 22)
        Me.Label11.Location = New System.Drawing.Point(30, 23)
        Me.Label11.Size = New System.Drawing.Size(176, 20)
        Me.TreeView1.Size = New System.Drawing.Size(225, 139)
        Me.ClientSize = New System.Drawing.Size(240, 189)

    End Function


    Private Sub cmdOKCollums_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOKCollums.Click
        Try

            ' Counts the items before the first checked one. intI reaches Items.Count only when
            ' nothing is checked: for example, three unchecked items leave intI at 3 and show the
            ' message.
            intI = 0
            For Each lstItem In Me.lstNewListCols.Items
                If lstItem.Checked = True Then Exit For
                intI = intI + 1
            Next
            If intI = lstNewListCols.Items.Count Then
                MsgBox("Select AtLeast One Collum To Export")
            Else
                ' Hides the column panel and shows the name panel in its place, so the user names
                ' the list only after choosing columns.
                With Me.pnlNewList
                    .SendToBack()
                    .Visible = False
                    With Me.pnlNewListName
                        .Visible = True
                        .BringToFront()
                    End With
                End With
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Abandons the export by re-enabling and showing objReadWrite, then closing this form; any
    ''' exception is ignored.
    ''' </summary>
    Private Sub cmdCancelCol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelCol.Click
        Try

            objReadWrite.enable()
            objReadWrite.BringToFront()
            objReadWrite.Show()
            Me.Close()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs on every close, from either cancel button or a finished export, and clears the shared
    ''' objExportItem reference.
    ''' </summary>
    Private Sub frmExportItem_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        objExportItem = Nothing
    End Sub

    ''' <summary>
    ''' Same hand-back as cmdCancelCol_Click, reached from the name panel instead of the column
    ''' panel.
    ''' </summary>
    Private Sub cmdNewListCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewListCancel.Click
        Try

            objReadWrite.enable()
            objReadWrite.BringToFront()
            objReadWrite.Show()
            Me.Close()

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Builds one checked item per column. The count comes from strType, whose split has one spare
    ''' trailing element: for example, "Text,Number,Category," splits into 4 parts, so the loop runs
    ''' 0 to 2 and adds three items.
    ''' </summary>
    Sub populate()
        Me.lstNewListCols.Items.Clear()
        For intI = 0 To Split(objReadWrite.strType, ",").Length - 2
            lstItem = New System.Windows.Forms.ListViewItem
            ' The name comes from strColName at the same index, so strColName needs at least as
            ' many entries as strType.
            lstItem.Text = Split(objReadWrite.strColName, ",")(intI)
            ' Every column starts ticked, so pressing OK without changes exports all columns.
            lstItem.Checked = True
            lstNewListCols.Items.Add(lstItem)
            lstItem = Nothing
        Next

    End Sub

    Private Sub cmdNewListOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewListOK.Click
        ' Any exception below ends the handler with its message. Rows already written stay in place
        ' and the form stays open.
        Try
            ' A blank or all-space name skips the export and shows the message at the end; the
            ' form stays on the name panel.
            If Trim(Me.txtListName.Text) <> "" Then
                Dim dtNMaster As DataTable
                ' Clone copies only the schema, so unchecked columns are dropped before any rows
                ' are added.
                dtNMaster = objReadWrite.dtGrid.Clone
                ' remove columns not selected
                For intI = 0 To lstNewListCols.Items.Count - 1
                    lstItem = lstNewListCols.Items(intI)
                    ' The column is removed by the name in strColName at this list position, so
                    ' that name must match a dtGrid column name.
                    If lstItem.Checked = False Then dtNMaster.Columns.Remove(Split(objReadWrite.strColName, ",")(intI))
                Next

                ' Select with no filter returns every grid row. ImportRow copies values only into
                ' the columns still present in dtNMaster.
                For Each dr In objReadWrite.dtGrid.Select
                    dtNMaster.ImportRow(dr)
                Next
                ' data table has now data according selected columns
                ' copy master record
                Dim recMaster As New Recordset
                rec = New Recordset
                ' The source list's Master row supplies ParentCode and Notes for the copy. Single
                ' quotes are doubled so the LTID stays one SQL literal.
                recMaster.Open("Select * from Master Where LTID='" & Replace(Trim(objReadWrite.lblLTID.Text), "'", "''") & "' ", con)
                'open master table
                rec.Open("Select * from Master order by ItemCode asc", con, LockType.Optimistic)
                ' max itemcode 
                If rec.Count > 0 Then
                    ' The new ItemCode is the last code plus one: a last code of 7 gives 8, and an
                    ' empty table gives 1.
                    rec.MoveLast()
                    intI = Val(rec.Fields("ItemCode").Value) + 1
                Else
                    intI = 1
                End If
                rec.AddNew()
                rec.Fields("ItemCode").Value = intI
                ' This LTID ties together every Master, Details, CategoryMaster and LTVALUE row
                ' the export writes. It is built from the current date and time.
                Dim strNewLTID As String = Date.Today & ":" & Date.Now.Hour & ":" & Date.Now.Minute & ":" & Date.Now.Second
                rec.Fields("LTID").Value = strNewLTID
                rec.Fields("IsFolder").Value = False
                rec.Fields("FolderName").Value = Trim(Me.txtListName.Text)
                rec.Fields("ParentCode").Value = recMaster.Fields("ParentCode").Value
                rec.Fields("Password").Value = ""

                ' These strings are kept to build the tree node's Tag once the database rows
                ' exist.
                Dim strIC As String = intI.ToString
                Dim strPass As String = strNewLTID
                Dim strFld As String = "False"
                Dim strName As String = Trim(Me.txtListName.Text)
                Dim strPCode As String = recMaster.Fields("ParentCode").ToString
                Dim strPwd As String = ""
                ' Index 0 of CboLstTmp marks an ordinary list and any other index marks a
                ' template. The same test later chooses which tree receives the node.
                If objHome.CboLstTmp.SelectedIndex = 0 Then
                    rec.Fields("IsTemplate").Value = False
                Else
                    rec.Fields("IsTemplate").Value = True
                End If
                If IsDBNull(recMaster.Fields("Notes")) Then
                    rec.Fields("Notes").Value = ""
                Else
                    rec.Fields("Notes").Value = recMaster.Fields("Notes").ToString
                End If
                rec.Update()
                recMaster.Close()
                rec.Close()
                ' j numbers the OrderNo of the copied Details rows, starting at 0.
                j = 0
                rec.Open("Select * from Details", con, LockType.Optimistic)
                For intI = 0 To lstNewListCols.Items.Count - 1
                    lstItem = lstNewListCols.Items(intI)
                    If lstItem.Checked = True Then
                        ' Finds the source Details row for this column, using the ColID taken from
                        ' strColID at the same list position.
                        recMaster.Open("Select * from Details where LTID='" & Replace(Trim(objReadWrite.lblLTID.Text), "'", "''") & "' and ColID=" & Val(Split(objReadWrite.strColID, ",")(intI)) & " ", con)
                        rec.AddNew()
                        rec.Fields("LTID").Value = strNewLTID
                        rec.Fields("ColID").Value = recMaster.Fields("ColID").Value
                        rec.Fields("IsDefault").Value = recMaster.Fields("IsDefault").Value
                        ' Unchecked columns leave no gaps: keeping columns 0 and 2 of three gives
                        ' OrderNo 0 and 1.
                        rec.Fields("OrderNo").Value = j
                        rec.Update()
                        j = j + 1
                        recMaster.Close()
                        ' Category columns also carry their category names, which are copied under
                        ' the new LTID with the same ColID.
                        If Split(objReadWrite.strType, ",")(intI) = "Category" Then
                            recMaster.Open("Select * from CategoryMaster where LTID='" & Replace(Trim(objReadWrite.lblLTID.Text), "'", "''") & "' and ColID=" & Val(Split(objReadWrite.strColID, ",")(intI)) & " ", con)
                            If recMaster.Count > 0 Then
                                Dim recCat As New Recordset
                                recCat.Open("Select * From CategoryMaster", con, LockType.Optimistic)
                                recMaster.MoveFirst()
                                ' Walks the matching rows once from the first, adding one
                                ' CategoryMaster row per source row.
                                For k = 0 To recMaster.Count - 1
                                    recCat.AddNew()
                                    recCat.Fields("CategoryName").Value = recMaster.Fields("CategoryName").ToString
                                    recCat.Fields("LTID").Value = strNewLTID
                                    recCat.Fields("ColID").Value = Val(Split(objReadWrite.strColID, ",")(intI))
                                    recCat.Update()
                                    recMaster.MoveNext()
                                Next
                                recCat.Close()
                            End If
                            recMaster.Close()
                        End If
                    End If
                Next
                ' One further Details row with ColID 9 follows the kept columns and takes the next
                ' OrderNo: after two kept columns it gets OrderNo 2.
                rec.AddNew()
                rec.Fields("LTID").Value = strNewLTID
                rec.Fields("ColID").Value = 9
                rec.Fields("IsDefault").Value = False
                rec.Fields("OrderNo").Value = j
                rec.Update()
                rec.Close()

                'transfer column values of the new list 
                rec.Open("select ItemCode from LTVALUE order by ItemCode Asc", con)
                ' LTVALUE ItemCodes follow the same last-plus-one rule. k then rises by one per
                ' cell written, so each cell gets its own code.
                If rec.Count > 0 Then
                    rec.MoveLast()
                    k = rec.Fields(0).Value + 1
                Else
                    k = 1
                End If
                rec.Close()
                rec.Open("Select * from LTVALUE", con, LockType.Optimistic)
                ' Writes one LTVALUE row per data row per kept value column: 5 rows and 3 kept
                ' value columns give 15 rows, with ItemCodes k to k+14.
                For j = 0 To dtNMaster.Rows.Count - 1
                    ' Starting at 4 skips the first four grid columns, which are not copied as
                    ' values. A kept column is found by name in dtGrid, whose column n maps to
                    ' entry n - 4 of strColID and strType, so column 4 uses entry 0.
                    For intI = 4 To dtNMaster.Columns.Count - 1
                        rec.AddNew()
                        rec.Fields("ItemCode").Value = k
                        rec.Fields("DataID").Value = Val(dtNMaster.Rows(j)("NodeID"))
                        rec.Fields("LTID").Value = strNewLTID
                        ' The ordinal comes from dtGrid, not dtNMaster, because removed columns
                        ' shift positions in dtNMaster. If grid column 5 is unchecked, grid column
                        ' 6 sits at 5 in dtNMaster, but its dtGrid ordinal 6 still picks entry 2.
                        rec.Fields("ColID").Value = Val(Split(objReadWrite.strColID, ",")(objReadWrite.dtGrid.Columns(dtNMaster.Columns(intI).ColumnName).Ordinal - 4))
                        If IsDBNull(dtNMaster.Rows(j).Item(intI)) Then
                            ' An empty cell is stored as the default for its column type instead
                            ' of as a null.
                            rec.Fields("Value").Value = DefaultValue(Split(objReadWrite.strType, ",")(objReadWrite.dtGrid.Columns(dtNMaster.Columns(intI).ColumnName).Ordinal - 4))
                        Else
                            rec.Fields("Value").Value = CType(dtNMaster.Rows(j).Item(intI), String)
                        End If
                        rec.Fields("Ident").Value = Val(dtNMaster.Rows(j)("Ident"))
                        rec.Fields("ParentID").Value = Val(dtNMaster.Rows(j)("ParentID"))
                        rec.Update()
                        k = k + 1
                    Next
                Next
                rec.Close()
                Dim node As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode
                ' The Tag holds ItemCode, LTID, IsFolder, name, ParentCode and password,
                ' comma-separated in that order.
                node.Tag = strIC & "," & strPass & "," & strFld & "," & strName & "," & strPCode & "," & strPwd
                node.Text = strName
                If objHome.CboLstTmp.SelectedIndex = 0 Then
                    ' A ParentCode of 0 puts the node at the top level. Otherwise it becomes a
                    ' sibling of the selected node, which therefore needs a selected node that has
                    ' a parent.
                    If Val(strPCode) = 0 Then
                        objHome.TreeList.Nodes.Add(node)
                    Else
                        objHome.TreeList.SelectedNode.Parent.Nodes.Add(node)
                    End If
                Else
                    If Val(strPCode) = 0 Then
                        objHome.TreeTemplate.Nodes.Add(node)
                    Else
                        objHome.TreeTemplate.SelectedNode.Parent.Nodes.Add(node)
                    End If

                End If
            Else
                MsgBox("Enter a name for the list")
                Exit Sub
            End If

            ' Control returns to objReadWrite only after every write above has succeeded.
            objReadWrite.enable()
            objReadWrite.BringToFront()
            objReadWrite.Show()
            Me.Close()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    
    ''' <summary>
    ''' Chooses the layout from the primary screen's shape, not the form's size: a 320 by 240 screen
    ''' gets landscape, 240 by 320 gets Portrait, and equal sides get Square.
    ''' </summary>
    Private Sub frmExportItem_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width > System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height Then
            landscape()
        ElseIf System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width < System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height() Then
            Portrait()
        Else
            Square()
        End If

    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    Private Sub frmExportItem_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
