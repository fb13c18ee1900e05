' Runs a wizard that builds a new list from a template. populate fills treeTemplate with top-level
' templates, and treeTemplate_AfterSelect loads a folder's children when the folder is selected.
' cmdNextWizard_Click loads the chosen template's columns into dtDes, which cboTree shows, and the
' remaining predefined columns into dtSrc, which is bound to lstSrcCol. The arrow and move buttons
' edit both tables and keep each dtDes row at the same index as its cboTree item. pnlFolder serves
' both the column rename step and the list naming step, told apart by strEvent, and CmdOK_Click
' writes the result to the database before handing back to objHome.
Imports System.ComponentModel

Public Class frmWizardList

    ''' <summary>
    ''' Builds the form, then adds the two picture buttons to the column panel. Each button gets a
    ''' normal and a pressed image taken from ImageList3 slots 0 to 3.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' Set before InitializeComponent, whose layout then places the buttons.
        cmdUp.Bounds = New Rectangle(215, 95, 24, 24)
        cmdDown.Bounds = New Rectangle(215, 130, 24, 24)

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' cmdUp and cmdDown are created when the fields initialise, so their bounds can be set
        ' early. They join pnlWizardColumns only after InitializeComponent has set up that panel
        ' and ImageList3.
        pnlWizardColumns.Controls.Add(cmdUp)
        With cmdUp
            .ForeColor = Color.Black
            ' The bitmaps are built at the button's current Width and Height, which are 24 from
            ' the bounds set above, so changing those bounds also changes the image size.
            .BackgroundImage = MakeBitmap(Color.White, .Width, .Height, ImageList3.Images(0))
            .PressedImage = MakeBitmap(Color.White, .Width, .Height, ImageList3.Images(1))
        End With
        pnlWizardColumns.Controls.Add(cmdDown)
        With cmdDown
            .ForeColor = Color.Black
            .BackgroundImage = MakeBitmap(Color.White, .Width, .Height, ImageList3.Images(2))
            .PressedImage = MakeBitmap(Color.White, .Width, .Height, ImageList3.Images(3))
        End With
        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' Fixed layout for a primary screen wider than tall, called from frmWizardList_Resize. Every
    ''' control gets absolute coordinates. Unlike portrait, it keeps pnlWizardTree's current
    ''' location and sets the CollumName column width to 92.
    ''' </summary>
    Protected Function landscape()
        ' The arrows sit to the right of cboTree, 70 pixels apart vertically in this layout.
        Me.cmdUp.Bounds = New System.Drawing.Rectangle(270, 50, 24, 24)
        Me.cmdDown.Bounds = New System.Drawing.Rectangle(270, 120, 24, 24)

        Me.pnlWizardTree.Size = New System.Drawing.Size(318, 188)

        Me.treeTemplate.Location = New System.Drawing.Point(24, 32)
        Me.treeTemplate.Size = New System.Drawing.Size(264, 127)

        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)

        ' The template-step buttons sit side by side under the tree, Cancel at x 104 and Next at x
        ' 184, each 60 wide.
        Me.cmdNextWizard.Location = New System.Drawing.Point(184, 162)
        Me.cmdNextWizard.Size = New System.Drawing.Size(60, 20)

        Me.cmdCancelWizard.Location = New System.Drawing.Point(104, 162)
        Me.cmdCancelWizard.Size = New System.Drawing.Size(60, 20)

        Me.Label1.Location = New System.Drawing.Point(24, 8)
        Me.Label1.Size = New System.Drawing.Size(236, 22)

        Me.pnlWizardColumns.Location = New System.Drawing.Point(0, 2)
        Me.pnlWizardColumns.Size = New System.Drawing.Size(318, 182)

        Me.cboTree.Location = New System.Drawing.Point(144, 32)
        Me.cboTree.Size = New System.Drawing.Size(112, 104)

        Me.CollumName.Width = 92

        Me.cmdColumnDetails.Location = New System.Drawing.Point(136, 152)
        Me.cmdColumnDetails.Size = New System.Drawing.Size(95, 20)

        ' The column step lines up edge to edge: lstSrcCol spans x 9 to 104, the 40-wide move
        ' buttons 104 to 144, and cboTree starts at 144.
        Me.cmdDesSrcAll.Location = New System.Drawing.Point(104, 96)
        Me.cmdDesSrcAll.Size = New System.Drawing.Size(40, 20)

        Me.cmdSrcDesAll.Location = New System.Drawing.Point(104, 80)
        Me.cmdSrcDesAll.Size = New System.Drawing.Size(40, 20)

        Me.cmdDesSrc.Location = New System.Drawing.Point(104, 64)
        Me.cmdDesSrc.Size = New System.Drawing.Size(40, 20)

        Me.cmdSrcDes.Location = New System.Drawing.Point(104, 48)
        Me.cmdSrcDes.Size = New System.Drawing.Size(40, 20)

        Me.lstSrcCol.Location = New System.Drawing.Point(9, 32)
        Me.lstSrcCol.Size = New System.Drawing.Size(95, 100)

        Me.Label3.Location = New System.Drawing.Point(160, 2)
        Me.Label3.Size = New System.Drawing.Size(87, 32)

        Me.cmdNextWizardCol.Location = New System.Drawing.Point(240, 152)
        Me.cmdNextWizardCol.Size = New System.Drawing.Size(64, 20)

        Me.cmdCancelWizardCol.Location = New System.Drawing.Point(24, 152)
        Me.cmdCancelWizardCol.Size = New System.Drawing.Size(64, 20)

        Me.Label2.Location = New System.Drawing.Point(24, 2)
        Me.Label2.Size = New System.Drawing.Size(64, 32)

        ' pnlFolder is the shared name prompt holding lblText, txtName, CmdOK and cmdCancel. Those
        ' inner controls have the same positions in all three layouts; only the panel itself moves
        ' and resizes.
        Me.pnlFolder.Location = New System.Drawing.Point(40, 28)
        Me.pnlFolder.Size = New System.Drawing.Size(245, 99)

        Me.cmdCancel.Location = New System.Drawing.Point(160, 63)
        Me.cmdCancel.Size = New System.Drawing.Size(60, 20)

        Me.CmdOK.Location = New System.Drawing.Point(88, 63)
        Me.CmdOK.Size = New System.Drawing.Size(60, 20)

        Me.txtName.Location = New System.Drawing.Point(20, 31)
        Me.txtName.Size = New System.Drawing.Size(200, 22)

        Me.lblText.Location = New System.Drawing.Point(20, 15)
        Me.lblText.Size = New System.Drawing.Size(200, 20)

        Me.TreeView2.Size = New System.Drawing.Size(245, 99)

        Me.ImageList3.ImageSize = New System.Drawing.Size(24, 24)

        ' The client size equals pnlWizardTree's 318 by 188, so the tree panel fills the form in
        ' this layout.
        Me.ClientSize = New System.Drawing.Size(318, 188)
    End Function
    ''' <summary>
    ''' Layout for a primary screen taller than wide, with a client area of 250 by 270. The panels
    ''' grow tall, the column lists run almost the full height, and the move buttons stack 24 pixels
    ''' apart.
    ''' </summary>
    Protected Function portrait()
        Me.cmdUp.Bounds = New System.Drawing.Rectangle(215, 90, 24, 24)
        Me.cmdDown.Bounds = New System.Drawing.Rectangle(215, 130, 24, 24)

        ' Only this layout sets pnlWizardTree.Location; landscape and square keep whatever
        ' location it currently has.
        Me.pnlWizardTree.Location = New System.Drawing.Point(0, 1)
        Me.pnlWizardTree.Size = New System.Drawing.Size(245, 268)

        Me.treeTemplate.Location = New System.Drawing.Point(5, 25)
        Me.treeTemplate.Size = New System.Drawing.Size(234, 213)

        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)

        Me.cmdNextWizard.Location = New System.Drawing.Point(168, 243)
        Me.cmdNextWizard.Size = New System.Drawing.Size(60, 20)

        Me.cmdCancelWizard.Location = New System.Drawing.Point(96, 243)
        Me.cmdCancelWizard.Size = New System.Drawing.Size(60, 20)

        Me.Label1.Location = New System.Drawing.Point(6, 2)
        Me.Label1.Size = New System.Drawing.Size(236, 22)

        Me.pnlWizardColumns.Location = New System.Drawing.Point(3, 2)
        Me.pnlWizardColumns.Size = New System.Drawing.Size(245, 268)

        Me.cboTree.Location = New System.Drawing.Point(119, 32)
        Me.cboTree.Size = New System.Drawing.Size(95, 184)

        Me.cmdColumnDetails.Location = New System.Drawing.Point(119, 218)
        Me.cmdColumnDetails.Size = New System.Drawing.Size(95, 20)

        ' From top to bottom the move buttons are cmdSrcDes, cmdDesSrc, cmdSrcDesAll and
        ' cmdDesSrcAll, the same order as in the other layouts. Here they sit in 30-wide slots
        ' between lstSrcCol, which ends at x 89, and cboTree, which starts at x 119.
        Me.cmdDesSrcAll.Location = New System.Drawing.Point(89, 133)
        Me.cmdDesSrcAll.Size = New System.Drawing.Size(30, 20)

        Me.cmdSrcDesAll.Location = New System.Drawing.Point(89, 109)
        Me.cmdSrcDesAll.Size = New System.Drawing.Size(30, 20)

        Me.cmdDesSrc.Location = New System.Drawing.Point(89, 85)
        Me.cmdDesSrc.Size = New System.Drawing.Size(30, 20)

        Me.cmdSrcDes.Location = New System.Drawing.Point(89, 61)
        Me.cmdSrcDes.Size = New System.Drawing.Size(30, 20)

        Me.lstSrcCol.Location = New System.Drawing.Point(2, 32)
        Me.lstSrcCol.Size = New System.Drawing.Size(87, 212)

        Me.Label3.Location = New System.Drawing.Point(125, 2)
        Me.Label3.Size = New System.Drawing.Size(87, 32)

        Me.cmdNextWizardCol.Location = New System.Drawing.Point(167, 241)
        Me.cmdNextWizardCol.Size = New System.Drawing.Size(64, 20)

        Me.cmdCancelWizardCol.Location = New System.Drawing.Point(94, 241)
        Me.cmdCancelWizardCol.Size = New System.Drawing.Size(64, 20)

        Me.Label2.Location = New System.Drawing.Point(8, 2)
        Me.Label2.Size = New System.Drawing.Size(64, 32)

        Me.pnlFolder.Location = New System.Drawing.Point(10, 40)
        Me.pnlFolder.Size = New System.Drawing.Size(240, 99)

        Me.cmdCancel.Location = New System.Drawing.Point(160, 63)
        Me.cmdCancel.Size = New System.Drawing.Size(60, 20)

        Me.CmdOK.Location = New System.Drawing.Point(88, 63)
        Me.CmdOK.Size = New System.Drawing.Size(60, 20)

        Me.txtName.Location = New System.Drawing.Point(20, 31)
        Me.txtName.Size = New System.Drawing.Size(200, 22)

        Me.lblText.Location = New System.Drawing.Point(20, 15)
        Me.lblText.Size = New System.Drawing.Size(200, 20)

        ' Only this layout clears TreeView2's image indexes; landscape and square leave them
        ' untouched.
        Me.TreeView2.ImageIndex = -1
        Me.TreeView2.SelectedImageIndex = -1
        Me.TreeView2.Size = New System.Drawing.Size(240, 99)

        Me.ImageList3.ImageSize = New System.Drawing.Size(24, 24)
        Me.ClientSize = New System.Drawing.Size(250, 270)

    End Function
    ''' <summary>
    ''' Layout for a square primary screen, with a client area of 234 by 189: a narrower variant of
    ''' landscape in which the lists and buttons shrink to fit.
    ''' </summary>
    Protected Function square()
        Me.cmdUp.Bounds = New System.Drawing.Rectangle(205, 50, 24, 24)
        Me.cmdDown.Bounds = New System.Drawing.Rectangle(205, 90, 24, 24)

        Me.pnlWizardTree.Size = New System.Drawing.Size(232, 188)

        Me.treeTemplate.Location = New System.Drawing.Point(24, 32)
        Me.treeTemplate.Size = New System.Drawing.Size(192, 127)

        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)

        ' As in landscape, Next sits to the right of Cancel, here at x 136 and x 40.
        Me.cmdNextWizard.Location = New System.Drawing.Point(136, 162)
        Me.cmdNextWizard.Size = New System.Drawing.Size(60, 20)

        Me.cmdCancelWizard.Location = New System.Drawing.Point(40, 162)
        Me.cmdCancelWizard.Size = New System.Drawing.Size(60, 20)

        Me.Label1.Location = New System.Drawing.Point(24, 8)
        Me.Label1.Size = New System.Drawing.Size(200, 22)

        Me.pnlWizardColumns.Location = New System.Drawing.Point(0, 2)
        Me.pnlWizardColumns.Size = New System.Drawing.Size(234, 182)

        Me.cboTree.Location = New System.Drawing.Point(96, 32)
        Me.cboTree.Size = New System.Drawing.Size(94, 96)

        Me.CollumName.Width = 92

        Me.cmdColumnDetails.Location = New System.Drawing.Point(104, 134)
        Me.cmdColumnDetails.Size = New System.Drawing.Size(95, 20)

        Me.cmdDesSrcAll.Location = New System.Drawing.Point(72, 96)
        Me.cmdDesSrcAll.Size = New System.Drawing.Size(32, 20)

        Me.cmdSrcDesAll.Location = New System.Drawing.Point(72, 80)
        Me.cmdSrcDesAll.Size = New System.Drawing.Size(32, 20)

        Me.cmdDesSrc.Location = New System.Drawing.Point(72, 64)
        Me.cmdDesSrc.Size = New System.Drawing.Size(32, 20)

        Me.cmdSrcDes.Location = New System.Drawing.Point(72, 48)
        Me.cmdSrcDes.Size = New System.Drawing.Size(32, 20)

        Me.lstSrcCol.Location = New System.Drawing.Point(2, 32)
        Me.lstSrcCol.Size = New System.Drawing.Size(71, 100)

        Me.Label3.Location = New System.Drawing.Point(120, 2)
        Me.Label3.Size = New System.Drawing.Size(87, 32)

        Me.cmdNextWizardCol.Location = New System.Drawing.Point(112, 158)
        Me.cmdNextWizardCol.Size = New System.Drawing.Size(64, 20)

        Me.cmdCancelWizardCol.Location = New System.Drawing.Point(24, 158)
        Me.cmdCancelWizardCol.Size = New System.Drawing.Size(64, 20)

        Me.Label2.Location = New System.Drawing.Point(24, 2)
        Me.Label2.Size = New System.Drawing.Size(64, 32)

        Me.pnlFolder.Location = New System.Drawing.Point(5, 40)
        Me.pnlFolder.Size = New System.Drawing.Size(225, 99)

        Me.cmdCancel.Location = New System.Drawing.Point(160, 63)
        Me.cmdCancel.Size = New System.Drawing.Size(60, 20)

        Me.CmdOK.Location = New System.Drawing.Point(88, 63)
        Me.CmdOK.Size = New System.Drawing.Size(60, 20)

        Me.txtName.Location = New System.Drawing.Point(20, 31)
        Me.txtName.Size = New System.Drawing.Size(200, 22)

        Me.lblText.Location = New System.Drawing.Point(20, 15)
        Me.lblText.Size = New System.Drawing.Size(200, 20)

        Me.TreeView2.Size = New System.Drawing.Size(225, 99)

        Me.ImageList3.ImageSize = New System.Drawing.Size(24, 24)

        Me.ClientSize = New System.Drawing.Size(234, 189)
    End Function

    ''' <summary>
    ''' Columns offered for adding, bound to lstSrcCol. Rows whose name begins with "New" stay in
    ''' place and generate new columns; add_collums and cmdSrcDesAll_Click treat them differently
    ''' from predefined rows, which move.
    ''' </summary>
    Dim dtSrc As New DataTable
    ''' <summary>
    ''' Columns chosen for the new list, in display order. The column-step handlers change it
    ''' together with cboTree, so row i matches cboTree item i, which cboTree_ItemCheck and the move
    ''' handlers rely on. The exception is the Notes row that cmdNextWizardCol_Click appends to
    ''' dtDes alone.
    ''' </summary>
    Dim dtDes As New DataTable
    ''' <summary>
    ''' Shared by several handlers as the For Each variable that searches cboTree; after Exit For it
    ''' holds the selected item.
    ''' </summary>
    Dim lstItem As ListViewItem
    ''' <summary>
    ''' Reused by every query in the form; each load either clears it or replaces it with a new
    ''' DataSet.
    ''' </summary>
    Dim ds As DataSet
    Dim dr As DataRow
    Dim da As InTheHand.Data.Adoce.AdoceDataAdapter
    ''' <summary>
    ''' A single recordset shared by add_collums and CmdOK_Click. Each Open must be matched by a
    ''' Close before the next Open on the same object.
    ''' </summary>
    Dim rec As New InTheHand.AdoceNet.Recordset
    ''' <summary>
    ''' Mode of pnlFolder: "ADD Collum" when renaming a column and "Add List" when naming the list.
    ''' CmdOK_Click later overwrites it with the new list's LTID.
    ''' </summary>
    Dim strEvent As String
    ''' <summary>
    ''' Gate for cmdUp and cmdDown: cboTree_GotFocus clears it and cboTree_ItemCheck sets it again,
    ''' and the arrows act only while it is True.
    ''' </summary>
    Dim isupdown As Boolean = True
    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below attach the Click handlers, and created as
    ''' fields so the constructor can size them before InitializeComponent.
    ''' </summary>
    Friend WithEvents cmdUp As New PictureButton
    Friend WithEvents cmdDown As New PictureButton

    ''' <summary>
    ''' Moves the selected column one place down. In cboTree the item is removed and reinserted one
    ''' place lower; in dtDes all four fields of the two rows are exchanged; then the item is
    ''' reselected. Example: with A, B, C and B selected at index 1, B is reinserted at index 2 and
    ''' rows 1 and 2 swap, giving A, C, B.
    ''' </summary>
    Private Sub cmdDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDown.Click
        Try
            Dim strid As String
            Dim strName As String
            Dim strtype As String
            Dim blnChk As Boolean

            If isupdown = False Then
                Exit Sub
            End If
            For Each lstItem In Me.cboTree.Items
                If lstItem.Selected = True Then
                    Exit For
                End If
            Next

            intI = lstItem.Index

            ' On the last item there is nothing below, so the handler stops without changes.
            If intI = cboTree.Items.Count - 1 Then Exit Sub

            '----removing items in listview
            strid = dtDes.Rows(intI).Item("ColID")
            ' The moving row's values are saved first because the row below overwrites them. The
            ' checked state is taken from the list item, not from IsDefault.
            strName = dtDes.Rows(intI).Item("CollumName")
            strtype = dtDes.Rows(intI).Item("DataType")
            blnChk = lstItem.Checked
            ' After RemoveAt, the former lower neighbour sits at intI, so inserting at intI + 1
            ' places the moved item after it.
            cboTree.Items.RemoveAt(intI)


            '-----Inserting next item.
            lstItem = New ListViewItem
            ' dtDes has not been swapped yet, so row intI still carries the moving column's name.
            lstItem.Text = dtDes.Rows(intI).Item("CollumName")
            lstItem.Checked = blnChk
            cboTree.Items.Insert(intI + 1, lstItem)

            '----Adding in DataTable
            dtDes.Rows.Item(intI).Item("ColID") = dtDes.Rows.Item(intI + 1).Item("ColID")
            dtDes.Rows.Item(intI).Item("CollumName") = dtDes.Rows.Item(intI + 1).Item("CollumName")
            dtDes.Rows.Item(intI).Item("DataType") = dtDes.Rows.Item(intI + 1).Item("DataType")
            dtDes.Rows.Item(intI).Item("IsDefault") = dtDes.Rows.Item(intI + 1).Item("IsDefault")
            dtDes.Rows.Item(intI + 1).Item("ColID") = strid
            dtDes.Rows.Item(intI + 1).Item("CollumName") = strName
            dtDes.Rows.Item(intI + 1).Item("DataType") = strtype
            dtDes.Rows.Item(intI + 1).Item("IsDefault") = blnChk
            ' AcceptChanges commits the swap so both rows carry no pending edits.
            dtDes.AcceptChanges()

            ' Reselecting the moved item lets repeated clicks keep moving the same column.
            cboTree.Items.Item(intI + 1).Selected = True


        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Moves the selected column one place up, the mirror of cmdDown_Click. Example: with A, B, C
    ''' and C selected at index 2, the result is A, C, B with C selected at index 1. On the first
    ''' item intI is 0 and nothing changes.
    ''' </summary>
    Private Sub cmdUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUp.Click

        Try
            Dim strid As String
            Dim strName As String
            Dim strtype As String
            Dim blnChk As Boolean

            If isupdown = False Then
                Exit Sub
            End If
            For Each lstItem In Me.cboTree.Items
                If lstItem.Selected = True Then
                    Exit For
                End If
            Next

            intI = lstItem.Index

            If intI > 0 Then

                '----removing items in listview
                strid = dtDes.Rows(intI).Item("ColID")
                strName = dtDes.Rows(intI).Item("CollumName")
                strtype = dtDes.Rows(intI).Item("DataType")
                blnChk = lstItem.Checked
                ' Removing at intI and inserting at intI - 1 places the item before its upper
                ' neighbour, which the insert pushes down to intI.
                cboTree.Items.RemoveAt(intI)

                ' --- Inserting Item
                lstItem = New ListViewItem
                lstItem.Text = dtDes.Rows(intI).Item("CollumName")
                lstItem.Checked = blnChk
                Me.cboTree.Items.Insert(intI - 1, lstItem)
                cboTree.Refresh()

                '-----Adding in DataTable
                dtDes.Rows.Item(intI).Item("ColID") = dtDes.Rows.Item(intI - 1).Item("ColID")
                dtDes.Rows.Item(intI).Item("CollumName") = dtDes.Rows.Item(intI - 1).Item("CollumName")
                dtDes.Rows.Item(intI).Item("DataType") = dtDes.Rows.Item(intI - 1).Item("DataType")
                dtDes.Rows.Item(intI).Item("IsDefault") = dtDes.Rows.Item(intI - 1).Item("IsDefault")
                dtDes.Rows.Item(intI - 1).Item("ColID") = strid
                dtDes.Rows.Item(intI - 1).Item("CollumName") = strName
                dtDes.Rows.Item(intI - 1).Item("DataType") = strtype
                dtDes.Rows.Item(intI - 1).Item("IsDefault") = blnChk
                dtDes.AcceptChanges()


                cboTree.Items.Item(intI - 1).Selected = True

            End If

        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Clears objWizardList when the form closes, so that reference no longer points at this form.
    ''' </summary>
    Private Sub frmWizardList_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MyBase.Closing

        objWizardList = Nothing

    End Sub

    ''' <summary>
    ''' Fills treeTemplate with the top-level templates (ParentCode 0) in ItemCode order. Each
    ''' node's Tag joins six fields with commas: ItemCode, LTID, IsFolder, FolderName, ParentCode
    ''' and Password. Other handlers read them back by position with Split: slot 0 for ItemCode, 1
    ''' for LTID and 2 for IsFolder. Those three come before FolderName, so they read correctly
    ''' whatever the folder name contains.
    ''' </summary>
    Public Sub populate()
        Dim tree As TreeNode

        Dim strSQL = "SELECT ItemCode,LTID,IsFolder,FolderName, ParentCode,Password FROM Master " & _
                     " where istemplate = True and ParentCode = 0 " & _
                     " order by ItemCode"

        ' The query and Fill run before the Try, so a failing query is not reported by the MsgBox
        ' handler below.
        da = New InTheHand.Data.Adoce.AdoceDataAdapter(strSQL, con)

        ds = New DataSet

        ' From here on strSQL holds the table name "Master", not the query.
        strSQL = "Master"
        da.Fill(ds, "Master")

        Try


            treeTemplate.Nodes.Clear()

            For intI = 0 To ds.Tables(strSQL).Rows.Count - 1

                tree = New TreeNode

                ' DBNull fields become empty strings in both the node text and each Tag slot, so
                ' every slot is present and the comma positions hold.
                tree.Text = IIf(IsDBNull(ds.Tables(strSQL).Rows(intI).Item(3)), "", ds.Tables(strSQL).Rows(intI).Item(3))
                tree.Tag = "" ' Master Code,
                tree.Tag = IIf(IsDBNull(ds.Tables(strSQL).Rows(intI).Item(0)), "", ds.Tables(strSQL).Rows(intI).Item(0)) & ","
                tree.Tag += IIf(IsDBNull(ds.Tables(strSQL).Rows(intI).Item(1)), "", ds.Tables(strSQL).Rows(intI).Item(1)) & ","
                tree.Tag += IIf(IsDBNull(ds.Tables(strSQL).Rows(intI).Item(2)), "", ds.Tables(strSQL).Rows(intI).Item(2)) & ","
                tree.Tag += IIf(IsDBNull(ds.Tables(strSQL).Rows(intI).Item(3)), "", ds.Tables(strSQL).Rows(intI).Item(3)) & ","
                tree.Tag += IIf(IsDBNull(ds.Tables(strSQL).Rows(intI).Item(4)), "", ds.Tables(strSQL).Rows(intI).Item(4)) & ","
                tree.Tag += IIf(IsDBNull(ds.Tables(strSQL).Rows(intI).Item(5)), "", ds.Tables(strSQL).Rows(intI).Item(5))

                ' Folders get image 1 and templates image 0. The other handlers tell them apart by
                ' Tag slot 2, not by the image.
                If CStr(ds.Tables(strSQL).Rows(intI).Item(2)) = "True" Then
                    tree.ImageIndex = 1
                Else
                    tree.ImageIndex = 0
                End If
                treeTemplate.Nodes.Add(tree)
                tree = Nothing
                GC.Collect()

            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Moves from the template step to the column step; only a template, not a folder, can proceed.
    ''' It rebuilds dtDes from the template's Details rows in OrderNo order, rebuilds dtSrc from the
    ''' predefined columns not already chosen, and shows pnlWizardColumns with the first column
    ''' selected.
    ''' </summary>
    Private Sub cmdNextWizard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNextWizard.Click
        Try
            ' A missing selection and a selected folder (Tag slot 2 equal to "True") get the same
            ' message.
            If treeTemplate.SelectedNode Is Nothing Then
                MsgBox("You must select the type of list")
                Exit Sub

            ElseIf Split(treeTemplate.SelectedNode.Tag, ",")(2) = "True" Then
                MsgBox("You must select the type of list")
                Exit Sub
            End If
            ' Rows and columns of both tables are removed so the schema below can be added again
            ' on a repeat visit; ds.Clear drops rows left from earlier queries.
            dtDes.Rows.Clear()
            dtSrc.Rows.Clear()
            dtDes.Columns.Clear()
            dtSrc.Columns.Clear()
            ds.Clear()

            ' Column 9 is left out here and by the check below; cmdNextWizardCol_Click appends it
            ' as the Notes column at the end. The LTID comes from Tag slot 1.
            da = New InTheHand.Data.Adoce.AdoceDataAdapter("Select ColMaster.ColID,ColMaster.CollumName,Details.OrderNo,ColMaster.DataType,Details.IsDefault from ColMaster inner join Details on ColMaster.ColID=Details.ColID where LTID='" & Split(treeTemplate.SelectedNode.Tag, ",")(1) & "' and ColMaster.ColID <> 9  order by Details.OrderNo asc", con)
            da.Fill(ds, "DestinationTable")

            dtDes.Columns.Add("ColID", System.Type.GetType("System.Int64"))
            dtDes.Columns.Add("CollumName", System.Type.GetType("System.String"))
            dtDes.Columns.Add("DataType", System.Type.GetType("System.String"))
            dtDes.Columns.Add("IsDefault", System.Type.GetType("System.Boolean"))

            ' The query returns ColID, CollumName, OrderNo, DataType and IsDefault. Result indexes
            ' 0, 1, 3 and 4 map to dtDes columns 0 to 3, and OrderNo is used only for the
            ' ordering.
            For intI = 0 To ds.Tables("DestinationTable").Rows.Count - 1
                If ds.Tables("DestinationTable").Rows(intI).Item(0) <> 9 Then
                    dr = dtDes.NewRow
                    dr(0) = ds.Tables("DestinationTable").Rows(intI).Item(0)
                    dr(1) = ds.Tables("DestinationTable").Rows(intI).Item(1)
                    dr(2) = ds.Tables("DestinationTable").Rows(intI).Item(3)
                    dr(3) = ds.Tables("DestinationTable").Rows(intI).Item(4)
                    dtDes.Rows.Add(dr)
                End If
            Next

            'Add all the Columns to Combo.
            cboTree.Items.Clear()
            ' cboTree gets one item per dtDes row in the same order, which aligns the row and item
            ' indexes. Items whose IsDefault reads as True start checked.
            For Each dr In dtDes.Rows
                lstItem = New ListViewItem
                lstItem.Text = dr(1)


                If dr(3) = "True" Then
                    lstItem.Checked = True
                End If
                cboTree.Items.Add(lstItem)
                lstItem = Nothing
            Next

            pnlWizardColumns.Visible = True
            pnlWizardColumns.BringToFront()

            ' ds is replaced rather than cleared, so afterwards "SourceTable" is its only table.
            da = New InTheHand.Data.Adoce.AdoceDataAdapter("Select COLID,CollumName,DataType from ColMaster where isPreDefined=True order by ColMaster.ColId asc ", con)
            ds = New DataSet
            da.Fill(ds, "SourceTable")

            dtSrc.Columns.Add("ColID", System.Type.GetType("System.Int64"))
            dtSrc.Columns.Add("CollumName", System.Type.GetType("System.String"))
            dtSrc.Columns.Add("DataType", System.Type.GetType("System.String"))
            dtSrc.Columns.Add("IsDefault", System.Type.GetType("System.Boolean"))

            Dim drSrc As DataRow

            ' A match sets intI to Count + 1, and Exit For keeps that value; a search with no
            ' match ends with intI at Count. Example: with 3 chosen columns, a match leaves 4 and
            ' the row is skipped, while no match leaves 3 and the row is added.
            For Each dr In ds.Tables("SourceTable").Rows
                For intI = 0 To dtDes.Rows.Count - 1
                    If Val(dr(0)) = Val(dtDes.Rows(intI).Item(0)) Then
                        intI = dtDes.Rows.Count + 1
                        Exit For
                    End If
                Next
                If intI <> dtDes.Rows.Count + 1 Then
                    drSrc = dtSrc.NewRow
                    drSrc(0) = dr(0)
                    drSrc(1) = dr(1)
                    drSrc(2) = dr(2)
                    drSrc(3) = False
                    dtSrc.Rows.Add(drSrc)
                End If
            Next

            '-----Adding the details to the list...
            lstSrcCol.DataSource = dtSrc
            lstSrcCol.DisplayMember = "CollumName"
            lstSrcCol.ValueMember = "ColID"

            ' With no chosen columns nothing is selected, and the arrow and move handlers then
            ' find no selection.
            If dtDes.Rows.Count > 0 Then
                cboTree.Items.Item(0).Selected = True
            End If

            cboTree.Refresh()

        Catch ex As Exception

            ' On failure the column schemas are removed, so the next attempt can add the same
            ' columns without a duplicate column name error.
            MsgBox(ex.Message)
            dtDes.Columns.Clear()
            dtSrc.Columns.Clear()
            dtDes.AcceptChanges()
            dtSrc.AcceptChanges()
        Finally
            GC.Collect()
        End Try


    End Sub

    ''' <summary>
    ''' Loads the children of a selected folder when it is selected. Templates (Tag slot 2 "False")
    ''' are ignored, and a folder that already has child nodes is not queried again. A folder with
    ''' no children in the database is queried on every selection.
    ''' </summary>
    Private Sub treeTemplate_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles treeTemplate.AfterSelect

        Try


            If Split(treeTemplate.SelectedNode.Tag, ",")(2) = "False" Then Exit Sub

            If treeTemplate.SelectedNode.Nodes.Count > 0 Then Exit Sub

            ' ItemCode from Tag slot 0 is converted to Int64 before it goes into the SQL, so a
            ' non-numeric slot throws and the empty Catch leaves the node unexpanded.
            da = New InTheHand.Data.Adoce.AdoceDataAdapter("SELECT ItemCode,LTID,IsFolder,FolderName,ParentCode,Password FROM Master " & _
                                                           " where istemplate = True and ParentCode= " & Convert.ToInt64(Split(treeTemplate.SelectedNode.Tag, ",")(0)) & "  order by itemCode", con)

            ds = New DataSet
            da.Fill(ds, "Child")

            ' The rows must sit in a table named "Child", the name AddChildren reads.
            AddChildren(treeTemplate.SelectedNode, ds)
            ' SelectedImageIndex 1 keeps the folder image while the node is selected.
            treeTemplate.SelectedNode.SelectedImageIndex = 1

            treeTemplate.Refresh()
            GC.Collect()
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Appends one child node to tree for each row of ds's "Child" table, building the text, Tag
    ''' and image as populate does, so children answer to the same Split positions. An error ends
    ''' the loop silently and keeps the nodes added so far.
    ''' </summary>
    Private Function AddChildren(ByRef tree As TreeNode, ByRef ds As DataSet) As TreeNode
        Dim recc As TreeNode
        Try
            For j = 0 To ds.Tables("Child").Rows.Count - 1
                recc = New TreeNode
                recc.Text = IIf(IsDBNull(ds.Tables("Child").Rows(j).Item(3)), "", ds.Tables("Child").Rows(j).Item(3))
                recc.Tag = "" ' Master Code,
                recc.Tag = IIf(IsDBNull(ds.Tables("Child").Rows(j).Item(0)), "", ds.Tables("Child").Rows(j).Item(0)) & ","
                recc.Tag += IIf(IsDBNull(ds.Tables("Child").Rows(j).Item(1)), "", ds.Tables("Child").Rows(j).Item(1)) & ","
                recc.Tag += IIf(IsDBNull(ds.Tables("Child").Rows(j).Item(2)), "", ds.Tables("Child").Rows(j).Item(2)) & ","
                recc.Tag += IIf(IsDBNull(ds.Tables("Child").Rows(j).Item(3)), "", ds.Tables("Child").Rows(j).Item(3)) & ","
                recc.Tag += IIf(IsDBNull(ds.Tables("Child").Rows(j).Item(4)), "", ds.Tables("Child").Rows(j).Item(4)) & ","
                recc.Tag += IIf(IsDBNull(ds.Tables("Child").Rows(j).Item(5)), "", ds.Tables("Child").Rows(j).Item(5))


                ' Child folders get image 1 and can in turn be expanded through
                ' treeTemplate_AfterSelect.
                If CStr(ds.Tables("Child").Rows(j).Item(2)) = "True" Then recc.ImageIndex = 1 Else recc.ImageIndex = 0

                tree.Nodes.Add(recc)
                recc = Nothing
                GC.Collect()

            Next
        Catch ex As Exception
        End Try
    End Function


    ''' <summary>
    ''' Adds the selected lstSrcCol entry to the chosen columns through add_collums; with an empty
    ''' list or no selection it does nothing.
    ''' </summary>
    Private Sub cmdSrcDes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSrcDes.Click
        Try
            If lstSrcCol.Items.Count = 0 Then
                Exit Sub
            End If

            If lstSrcCol.SelectedIndex <> -1 Then
                add_collums()
            End If

        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Inserts a column into dtDes and cboTree just after the selected cboTree item, or at the end
    ''' when the last item is selected. A predefined source row is moved: copied, then removed from
    ''' dtSrc. A source row whose name starts with "New" stays in dtSrc and instead produces a new
    ''' column with a generated name and ColID.
    ''' </summary>
    Private Sub add_collums()
        Try
            Dim strName As String
            Dim lngColID As Long
            Dim dr1 As DataRow
            Dim itm As ListViewItem


            itm = New ListViewItem
            lstItem = New ListViewItem
            dr = dtDes.NewRow

            ' InStr returning 1 means the name begins with "New". Mid from position 5 keeps the
            ' text after the first four characters, so a source name "New Text" gives "Text".
            If InStr(dtSrc.Rows(lstSrcCol.SelectedIndex).Item("CollumName"), "New") = 1 Then
                '-- check whether the column name already exists.
                strName = Mid(dtSrc.Rows(lstSrcCol.SelectedIndex).Item("CollumName"), 5)
                ' Name de-duplication: on a match the inner loop sets j to Count + 3, and the For
                ' increment then leaves it at Count + 4; with no match it ends at Count. Each
                ' clash appends the next intI to the base name, so "Text" becomes "Text1", then
                ' "Text2", until the name is free.
                intI = 1
                Do
                    For j = 0 To dtDes.Rows.Count - 1
                        If dtDes.Rows(j).Item("CollumName") = strName Then
                            j = dtDes.Rows.Count + 3
                        End If
                    Next

                    If j = dtDes.Rows.Count + 4 Then
                        strName = Mid(dtSrc.Rows(lstSrcCol.SelectedIndex).Item("CollumName"), 5) & intI
                        intI += 1
                    Else
                        Exit Do
                    End If
                Loop

                dr.Item("CollumName") = strName
                ' The new column's DataType is the same text after "New", so "New Text" yields
                ' type "Text".
                dr.Item("DataType") = Mid(dtSrc.Rows(lstSrcCol.SelectedIndex).Item("CollumName"), 5)
                lstItem.Text = strName
                ' Draws IDs from GetColID until one appears in none of dtSrc, dtDes or the
                ' ColMaster table; GoTo generateKey jumps to Loop to draw again. Rejected
                ' ColMaster hits are closed inside the loop, while Exit Do leaves rec open on the
                ' empty result for the Close after the loop.
                Do
                    lngColID = GetColID()
                    '-- verifiying the column name or ID
                    'If strName is the new column.
                    For Each dr1 In dtSrc.Select("ColID=" & lngColID & " ")
                        GoTo generateKey
                    Next
                    For Each dr1 In dtDes.Select("ColID=" & lngColID & " ")
                        GoTo generateKey
                    Next


                    '--If ColId is not the new column...
                    rec.Open("Select Colid from ColMaster Where ColID=" & lngColID & " ", con)
                    If rec.Count <= 0 Then
                        Exit Do
                    End If
                    rec.Close()
generateKey:
                Loop
                rec.Close()

                dr.Item("ColID") = lngColID

            Else

                ' A predefined column moves: its values go into dr and its row leaves dtSrc, and
                ' the bound lstSrcCol drops the entry too.
                dr.Item("CollumName") = dtSrc.Rows.Item(lstSrcCol.SelectedIndex).Item("CollumName")
                dr.Item("ColID") = dtSrc.Rows.Item(lstSrcCol.SelectedIndex).Item("ColID")
                dr.Item("DataType") = dtSrc.Rows.Item(lstSrcCol.SelectedIndex).Item("DataType")
                lstItem.Text = dtSrc.Rows.Item(lstSrcCol.SelectedIndex).Item("CollumName")
                dtSrc.Rows.RemoveAt(lstSrcCol.SelectedIndex)
            End If

            dr.Item("IsDefault") = False

            '-- Position of the New Column Diaplay
            For Each itm In Me.cboTree.Items
                If itm.Selected = True Then
                    Exit For
                End If
            Next

            ' Example: with five columns and item 2 selected, the new row and item go to index 3;
            ' with item 4 selected they are appended and intI becomes 5. Either way, intI ends as
            ' the new item's index for the selection below.
            If itm.Index = dtDes.Rows.Count - 1 Then
                dtDes.Rows.Add(dr)
                cboTree.Items.Add(lstItem)
                intI = dtDes.Rows.Count - 1


            Else
                dtDes.Rows.InsertAt(dr, itm.Index + 1)
                cboTree.Items.Insert(itm.Index + 1, lstItem)
                intI = itm.Index + 1

            End If
            cboTree.Refresh()
            ' AcceptChanges on both tables commits the insert and, for a moved column, its removal
            ' from dtSrc.
            dtDes.AcceptChanges()
            dtSrc.AcceptChanges()
            cboTree.Items(intI).Selected = True

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Moves the selected cboTree column back into dtSrc, removes it from dtDes and cboTree, then
    ''' reselects neighbours in both lists. The counter becomes -1 only when a selected item is
    ''' found; otherwise the handler stops.
    ''' </summary>
    Private Sub cmdDesSrc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDesSrc.Click
        Try
            Dim iItem As ListViewItem
            j = 0

            For Each iItem In Me.cboTree.Items
                If iItem.Selected = True Then
                    j = -1
                    Exit For
                End If
                j += 1
            Next

            If j <> -1 Then
                Exit Sub
            End If

            dr = dtSrc.NewRow
            ' The returned row gets IsDefault False, so the check mark is not carried back to the
            ' source list.
            dr.Item("ColID") = dtDes.Rows(iItem.Index).Item("ColID")
            dr.Item("CollumName") = dtDes.Rows(iItem.Index).Item("CollumName")
            dr.Item("DataType") = dtDes.Rows(iItem.Index).Item("DataType")
            dr.Item("IsDefault") = False

            ' Placement depends on the selected source entry. If it is a "New" generator, the row
            ' goes six places from the end; otherwise it goes just after the selection. Example:
            ' with 10 source rows the row is inserted at index 4, and with the count now 11, intI
            ' = 11 - 7 = 4 points at it.
            If InStr(dtSrc.Rows(lstSrcCol.SelectedIndex).Item("CollumName"), "New") = 1 Then
                dtSrc.Rows.InsertAt(dr, dtSrc.Rows.Count - 6)
                intI = dtSrc.Rows.Count - 7
            Else
                dtSrc.Rows.InsertAt(dr, lstSrcCol.SelectedIndex + 1)
                intI = lstSrcCol.SelectedIndex + 1
            End If


            ' j is the cboTree item to select after the removal. When the last item is removed it
            ' is the new last item (4 columns, removing index 3 selects 2); otherwise it is the
            ' item that slides into the removed index. With a single column j is -1 and nothing is
            ' selected.
            If iItem.Index = dtDes.Rows.Count - 1 Then
                j = dtDes.Rows.Count - 2
            Else
                j = iItem.Index
            End If

            dtDes.Rows.RemoveAt(iItem.Index)
            cboTree.Items.RemoveAt(iItem.Index)
            dtDes.AcceptChanges()
            dtSrc.AcceptChanges()
            cboTree.Refresh()

            ' Selecting intI in lstSrcCol highlights the column just returned.
            lstSrcCol.SelectedIndex = intI
            If j >= 0 Then
                cboTree.Items.Item(j).Selected = True
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Moves source rows into dtDes one at a time, always taking dtSrc row 0, and stops at the
    ''' first row whose name starts with "New", so generator rows are never moved. With no chosen
    ''' columns the rows are appended; otherwise they go after the selected cboTree item and keep
    ''' their source order. The first cboTree item is selected at the end.
    ''' </summary>
    Private Sub cmdSrcDesAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSrcDesAll.Click
        Try
            Dim iItem As ListViewItem

            lstItem = New ListViewItem


            If dtDes.Rows.Count = 0 Then


                For intI = 0 To lstSrcCol.Items.Count - 1

                    If InStr(dtSrc.Rows(0).Item("CollumName"), "New") = 1 Then
                        Exit For
                    End If
                    lstItem = New ListViewItem
                    dr = dtDes.NewRow
                    dr("ColID") = dtSrc.Rows(0).Item("ColID")
                    dr("CollumName") = dtSrc.Rows(0).Item("CollumName")
                    dr("DataType") = dtSrc.Rows(0).Item("DataType")
                    dr("IsDefault") = dtSrc.Rows(0).Item("IsDefault")
                    lstItem.Text = dtSrc.Rows(0).Item("CollumName")
                    cboTree.Items.Add(lstItem)
                    dtDes.Rows.Add(dr)
                    dtSrc.Rows.RemoveAt(0)

                    dtDes.AcceptChanges()
                    dtSrc.AcceptChanges()

                    ' Resetting intI to 0 means the For bound never ends the loop; it stops only
                    ' at Exit For or when an exception ends the whole handler.
                    intI = 0
                    lstItem = Nothing
                Next

            Else

                ' j becomes the index of the selected cboTree item, the point after which the
                ' block is inserted.
                j = 0
                For Each iItem In Me.cboTree.Items
                    If iItem.Selected = True Then
                        Exit For
                    End If
                    j += 1
                Next

                For intI = 0 To lstSrcCol.Items.Count - 1
                    If InStr(dtSrc.Rows(0).Item("CollumName"), "New") = 1 Then
                        Exit For
                    End If

                    lstItem = New ListViewItem
                    dr = dtDes.NewRow
                    dr("ColID") = dtSrc.Rows(0).Item("ColID")
                    dr("CollumName") = dtSrc.Rows(0).Item("CollumName")
                    dr("DataType") = dtSrc.Rows(0).Item("DataType")
                    dr("IsDefault") = dtSrc.Rows(0).Item("IsDefault")
                    lstItem.Text = dtSrc.Rows(0).Item("CollumName")
                    ' j advances once per row so each row lands after the previous one. Example:
                    ' with item 1 selected, rows go to indexes 2, 3 and 4 in turn.
                    If iItem.Index = dtDes.Rows.Count - 1 Then
                        dtDes.Rows.Add(dr)
                        cboTree.Items.Add(lstItem)
                        j += 1
                    Else
                        dtDes.Rows.InsertAt(dr, j + 1)
                        cboTree.Items.Insert(j + 1, lstItem)
                        j += 1
                    End If

                    dtSrc.Rows.RemoveAt(0)

                    dtDes.AcceptChanges()
                    dtSrc.AcceptChanges()
                    intI = 0
                    lstItem = Nothing
                Next

            End If
            cboTree.Refresh()

            cboTree.Items.Item(0).Selected = True
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Returns every chosen column to dtSrc, always taking dtDes row 0, until dtDes is empty, then
    ''' empties cboTree in one step. If the last source entry is selected the rows are appended;
    ''' otherwise they go to the top of dtSrc in their original order as j counts 0, 1, 2. IsDefault
    ''' is reset to False on each row.
    ''' </summary>
    Private Sub cmdDesSrcAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDesSrcAll.Click
        Try
            j = 0

            For intI = 0 To cboTree.Items.Count - 1
                If dtDes.Rows.Count = 0 Then
                    Exit For
                End If
                dr = dtSrc.NewRow
                dr("ColID") = dtDes.Rows(0).Item("ColID")
                dr("CollumName") = dtDes.Rows(0).Item("CollumName")
                dr("DataType") = dtDes.Rows.Item(0).Item("DataType")
                dr("IsDefault") = False

                If lstSrcCol.SelectedIndex = lstSrcCol.Items.Count - 1 Then
                    dtSrc.Rows.Add(dr)

                Else
                    dtSrc.Rows.InsertAt(dr, j)
                    j += 1
                End If
                dtDes.Rows.RemoveAt(0)
                dtDes.AcceptChanges()
                dtSrc.AcceptChanges()
                ' intI = 0 keeps the loop running past its fixed bound; the Count check at the top
                ' is what ends it.
                intI = 0

            Next
            ' dtDes is empty here, so clearing cboTree keeps the two in step.
            lstSrcCol.SelectedIndex = 0
            cboTree.Items.Clear()
            cboTree.Refresh()

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Opens pnlFolder in rename mode, prefilled with the selected column's name, and locks both
    ''' wizard panels until CmdOK_Click or cmdCancel_Click. With nothing selected j stays 0 and the
    ''' handler stops.
    ''' </summary>
    Private Sub cmdColumnDetails_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdColumnDetails.Click
        Try
            j = 0

            For Each lstItem In Me.cboTree.Items
                If lstItem.Selected = True Then
                    j = -1
                    Exit For
                End If

            Next

            If j = 0 Then
                Exit Sub
            Else
                Me.lblText.Text = "Enter a new column name"
                Me.txtName.Text = lstItem.Text
                strEvent = "ADD Collum"
                Me.pnlFolder.Visible = True
                Me.pnlFolder.BringToFront()

                disable()
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Moves from the column step to the naming step. When columns exist at least one must be
    ''' checked; a found check sets intI to Count + 3, which Exit For keeps, while a search with no
    ''' match ends at Count. More than 25 chosen columns are refused, so 25 passes and becomes 26
    ''' rows once Notes (ColID 9, type Text) is appended to dtDes alone.
    ''' </summary>
    Private Sub cmdNextWizardCol_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNextWizardCol.Click
        Try
            If cboTree.Items.Count > 0 Then
                For intI = 0 To cboTree.Items.Count - 1
                    If cboTree.Items(intI).Checked = True Then
                        intI = cboTree.Items.Count + 3
                        Exit For
                    End If
                Next
                If intI <> cboTree.Items.Count + 3 Then
                    MsgBox("Please Select the column for Tree View")
                    Exit Sub
                End If
            End If
            If dtDes.Rows.Count > 25 Then
                MsgBox("Can't Enter More Than TwentyFive Collums")
                Exit Sub
            End If

            Me.pnlWizardColumns.Visible = False

            Me.lblText.Text = "Enter a new name for the list"
            Me.txtName.Text = treeTemplate.SelectedNode.Text
            strEvent = "Add List"
            objHome.strEvent = "Add List"
            Me.pnlFolder.Visible = True
            Me.pnlFolder.BringToFront()

            dr = dtDes.NewRow
            dr.Item(0) = 9
            dr.Item(1) = "Notes"
            dr.Item(2) = "Text"
            dtDes.Rows.Add(dr)
            dtDes.AcceptChanges()
            disable()

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the IsDefault of the matching dtDes row in step with the check box, using e.Index as
    ''' the row index. Columns of type "Image" or "Yes/No" cannot be checked: the new state is
    ''' forced to Unchecked and IsDefault stays as it is. Any check change turns isupdown back on.
    ''' </summary>
    Private Sub cboTree_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles cboTree.ItemCheck
        Try
            If dtDes.Rows(e.Index).Item(2) = "Image" Or dtDes.Rows(e.Index).Item(2) = "Yes/No" Then
                e.NewValue = CheckState.Unchecked
            Else
                If e.NewValue = CheckState.Checked Then
                    dtDes.Rows(e.Index).Item("IsDefault") = True
                ElseIf e.NewValue = CheckState.Unchecked Then
                    dtDes.Rows(e.Index).Item("IsDefault") = False
                End If
            End If

            dtDes.AcceptChanges()
            isupdown = True

        Catch ex As Exception
        End Try


    End Sub

    ''' <summary>
    ''' Focus entering cboTree turns isupdown off, so cmdUp and cmdDown stay inactive until a check
    ''' box changes.
    ''' </summary>
    Private Sub cboTree_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTree.GotFocus
        isupdown = False

    End Sub

    ''' <summary>
    ''' Handles OK on pnlFolder for both modes set by strEvent. An empty name reopens the panel only
    ''' when adding a list; when renaming, the panel closes and the other panels unlock, as on
    ''' Cancel.
    ''' </summary>
    Private Sub CmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdOK.Click
        Try
            Dim lngColID As Long

            ' The panel is hidden first and shown again only on the paths that ask for a corrected
            ' name.
            Me.pnlFolder.Visible = False

            If Trim(Me.txtName.Text) = "" Then
                '-- Only in Add List ----------------------
                If strEvent = "Add List" Then
                    Me.pnlFolder.Visible = True
                    MsgBox("Please Enter Name For The New List")
                Else
                    enable()
                End If
                Exit Sub
            End If

            ' Rename: the new name must differ from the current one and from every name in dtDes
            ' and dtSrc. Typing the unchanged name closes the prompt with a message, while a clash
            ' with another name keeps the prompt open and the panels locked.
            If strEvent = "ADD Collum" Then
                For Each lstItem In Me.cboTree.Items
                    If lstItem.Selected = True Then
                        Exit For
                    End If
                Next

                If Trim(Me.txtName.Text) = lstItem.Text Then
                    MsgBox("This Column already exists in the list")
                    enable()
                    Exit Sub
                End If

                ' A match with a name already in dtDes reopens the prompt for another try; the
                ' panels stay disabled meanwhile.
                For intI = 0 To dtDes.Rows.Count - 1
                    If dtDes.Rows(intI).Item("CollumName") = Trim(Me.txtName.Text) Then
                        MsgBox("Please Change The Column Name")
                        Me.pnlFolder.Visible = True
                        Exit Sub
                    End If
                Next

                ' Quotes in the name are doubled so the Select filter reads them as literal text;
                ' any returned row means the name is taken.
                For Each dr In dtSrc.Select("CollumName='" & Replace(Trim(Me.txtName.Text), "'", "''") & "' ")
                    MsgBox("Please Change The Column Name")
                    Me.pnlFolder.Visible = True
                    Exit Sub
                Next

                ' The renamed column also gets a fresh ColID below, drawn as in add_collums. When
                ' the list is saved it is therefore stored as a new ColMaster row rather than
                ' under the old column's ID.
                lstItem.Text = Trim(Me.txtName.Text)
                '-- getting the ColID

                dtDes.Rows.Item(lstItem.Index).Item("CollumName") = Trim(Me.txtName.Text)


                Do
                    lngColID = GetColID()
                    '-- verifiying the column name or ID
                    'If name is in Source..
                    For Each dr In dtSrc.Select("ColID=" & lngColID & " ")
                        GoTo generateKey
                    Next
                    'If name is in Destination...
                    For Each dr In dtDes.Select("ColID=" & lngColID & " ")
                        GoTo generateKey
                    Next
                    '--If ColId is not the new column...
                    rec.Open("Select Colid from ColMaster Where ColID=" & lngColID & " ", con)
                    If rec.Count <= 0 Then
                        Exit Do
                    End If
                    rec.Close()
generateKey:
                Loop
                ' Closes the recordset that Exit Do left open on the empty result.
                rec.Close()

                dtDes.Rows.Item(lstItem.Index).Item("ColID") = lngColID
                dtDes.AcceptChanges()

                enable()


                Exit Sub
            End If

            ' Add List saves the new list. After objHome.addnode, the LTID of the last Master row
            ' by ItemCode is taken as the new list's LTID and kept in strEvent in place of the
            ' mode string.
            If strEvent = "Add List" Then
                Dim recColMaster As New InTheHand.AdoceNet.Recordset
                objHome.addnode(txtName)


                '-- Getting The LTID from Master,
                rec.Open("select LTID from master order by ItemCode asc", con)
                rec.MoveLast()
                strEvent = rec.Fields("LTID").ToString
                rec.Close()

                ' Writes one Details row per dtDes row, Notes included, with OrderNo equal to the
                ' row's position 0, 1, 2 and so on. Any ColID not yet in ColMaster, such as one
                ' from GetColID, gets a ColMaster row marked IsPreDefined False.
                rec.Open("Select * from Details", con, InTheHand.AdoceNet.LockType.Optimistic)
                With rec
                    For intI = 0 To dtDes.Rows.Count - 1
                        .AddNew()
                        .Fields("LTID").Value = strEvent
                        .Fields("COLID").Value = Val(dtDes.Rows(intI).Item("COLID"))
                        .Fields("OrderNO").Value = intI
                        .Fields("IsDefault").Value = dtDes.Rows(intI).Item("IsDefault")
                        .Update()
                        recColMaster.Open("select * from COlMaster where COlID= " & CInt(dtDes.Rows(intI).Item("ColId")) & " ", con, InTheHand.AdoceNet.LockType.Optimistic)
                        If recColMaster.Count <= 0 Then
                            recColMaster.AddNew()
                            recColMaster.Fields("ColId").Value = Val(dtDes.Rows(intI).Item("COLID"))
                            recColMaster.Fields("CollumName").Value = dtDes.Rows(intI).Item("CollumName")
                            recColMaster.Fields("DataType").Value = dtDes.Rows(intI).Item("DataType")
                            recColMaster.Fields("IsPreDefined").Value = False
                            recColMaster.Update()
                        End If
                        recColMaster.Close()
                    Next
                End With
                rec.Close()

                '-- Adding the Category to the list

                For intI = 0 To dtDes.Rows.Count - 1
                    ' For every Category column, the template's categories (template LTID from Tag
                    ' slot 1) are copied under the new LTID with the same ColID and CategoryName.
                    If dtDes.Rows(intI).Item("DataType") = "Category" Then
                        rec.Open("Select * From CategoryMaster Where LTID='" & Split(treeTemplate.SelectedNode.Tag, ",")(1) & "' and ColID= " & dtDes.Rows(intI).Item("ColID") & " ", con)
                        If rec.Count > 0 Then
                            rec.MoveFirst()

                            recColMaster.Open("select * from CategoryMaster", con, InTheHand.AdoceNet.LockType.Optimistic)
                            Do While Not rec.EOF
                                recColMaster.AddNew()
                                recColMaster.Fields("LTID").Value = strEvent
                                recColMaster.Fields("CategoryName").Value = rec.Fields("CategoryName").Value
                                recColMaster.Fields("ColID").Value = rec.Fields("ColID").Value

                                recColMaster.Update()
                                rec.MoveNext()
                            Loop
                            recColMaster.Close()

                        End If
                        rec.Close()
                    End If
                Next


                '-- Adding up the new column value

                rec.Open("Select ItemCode from LTValue order by ItemCode asc", con)

                ' The next free LTValue ItemCode is one above the highest; j carries it through
                ' both copy loops and rises by one per added row. Nothing is copied when LTValue
                ' is empty or the template has no values.
                If rec.Count > 0 Then
                    rec.MoveLast()
                    j = rec.Fields(0).Value + 1
                    rec.Close()

                    ' This query only tests whether the template has any values; it is closed at
                    ' once, and the per-column queries below do the copying.
                    rec.Open("Select * from LTValue where LTID='" & Split(treeTemplate.SelectedNode.Tag, ",")(1) & "' order by DataID,ItemCode asc", con, InTheHand.AdoceNet.LockType.[ReadOnly])
                    If rec.Count > 0 Then
                        rec.Close()


                        Dim storeDefaultCol As Integer = -1

                        ' The bound is fixed at entry, so the exit comes from the check against
                        ' the live Count, which falls as rows are removed; intI - 1 then revisits
                        ' the index the next row slid into. Example: with columns A, B, C and
                        ' values for B only, B's rows are copied and B is removed, leaving A and C
                        ' for the default pass.
                        For intI = 0 To dtDes.Rows.Count
                            If intI = dtDes.Rows.Count Then Exit For

                            recColMaster.Open("select * from LTValue where LTID='" & Split(treeTemplate.SelectedNode.Tag, ",")(1) & "' and ColID=" & _
                               dtDes.Rows(intI).Item("ColID") & " order by DataId asc", con, InTheHand.AdoceNet.LockType.[ReadOnly])

                            If recColMaster.Count > 0 Then

                                ' storeDefaultCol ends as the last column that had template
                                ' values. Its rows' DataId, Ident and ParentID become the skeleton
                                ' for the default pass.
                                storeDefaultCol = Val(dtDes.Rows(intI).Item("ColID"))

                                rec.Open("select * from LTValue", con, InTheHand.AdoceNet.LockType.Optimistic)
                                recColMaster.MoveFirst()
                                Do While Not recColMaster.EOF

                                    rec.AddNew()
                                    rec.Fields("ItemCode").Value = j
                                    rec.Fields("DataId").Value = recColMaster.Fields("DataId").Value
                                    rec.Fields("LTID").Value = strEvent
                                    rec.Fields("ColId").Value = storeDefaultCol
                                    rec.Fields("Value").Value = recColMaster.Fields("Value").Value
                                    rec.Fields("Ident").Value = recColMaster.Fields("Ident").Value
                                    rec.Fields("ParentID").Value = recColMaster.Fields("ParentID").Value
                                    j += 1
                                    recColMaster.MoveNext()
                                    rec.Update()
                                Loop
                                rec.Close()

                                dtDes.Rows.RemoveAt(intI)
                                intI = intI - 1 'Reset the counter for removing row     
                                dtDes.AcceptChanges()
                            End If
                            recColMaster.Close()
                        Next

                        ' Each remaining column, meaning those without template values, gets one
                        ' row per skeleton row, with its Value from DefaultValue for that column's
                        ' DataType.
                        If storeDefaultCol <> -1 Then

                            recColMaster.Open("select * from LTValue where LTID='" & Split(treeTemplate.SelectedNode.Tag, ",")(1) & "' and ColID='" & _
                                                                          storeDefaultCol & "' order by DataId asc", con, InTheHand.AdoceNet.LockType.Optimistic)


                            rec.Open("Select * from LTValue", con, InTheHand.AdoceNet.LockType.Optimistic)
                            ' recColMaster is rewound for each column, so every remaining column
                            ' walks the same skeleton rows.
                            For intI = 0 To dtDes.Rows.Count - 1
                                recColMaster.MoveFirst()
                                Do While Not recColMaster.EOF
                                    rec.AddNew()
                                    rec.Fields("ItemCode").Value = j

                                    ' DefaultValue receives the column's DataType text, for
                                    ' example "Text" for the Notes column.
                                    rec.Fields("Value").Value = (DefaultValue(dtDes.Rows(intI).Item("DataType")))
                                    rec.Fields("DataId").Value = recColMaster.Fields("DataId").Value
                                    rec.Fields("LTID").Value = strEvent
                                    rec.Fields("ColId").Value = Val(dtDes.Rows(intI).Item("ColID"))
                                    rec.Fields("Ident").Value = recColMaster.Fields("Ident").Value
                                    rec.Fields("ParentID").Value = recColMaster.Fields("ParentID").Value
                                    j += 1
                                    recColMaster.MoveNext()
                                    rec.Update()
                                Loop
                            Next
                            recColMaster.Close()
                            rec.Close()
                        End If

                    End If
                End If
            End If

            ' Afterwards objHome shows "Lists" or "Template" according to its CboLstTmp selection,
            ' is re-enabled and brought forward, and this form closes.
            If objHome.CboLstTmp.SelectedIndex = 0 Then
                objHome.display("Lists")
            Else
                objHome.display("Template")
            End If

            GC.Collect()

            objHome.enable()
            ' rec is closed only when its State is not 0, that is, still open.
            If rec.State <> 0 Then
                rec.Close()
            End If
            objHome.enable()
            objHome.BringToFront()
            objHome.Show()
            Me.Close()

        Catch ex As Exception
            MsgBox(ex.Message)
            ' The catch also closes rec if it is open, so a failed save does not leave it open for
            ' the next Open.
            If rec.State <> 0 Then
                rec.Close()
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Locks both wizard panels while pnlFolder is shown; enable unlocks them again.
    ''' </summary>
    Private Sub disable()
        Me.pnlWizardColumns.Enabled = False
        Me.pnlWizardTree.Enabled = False

    End Sub
    Private Sub enable()
        Me.pnlWizardColumns.Enabled = True
        Me.pnlWizardTree.Enabled = True

    End Sub


    ''' <summary>
    ''' Returns to the column step and discards the typed name, and on the name step the Notes
    ''' column that cmdNextWizardCol_Click appended, which the next Next appends again.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            If strEvent = "Add List" Then dtDes.Rows.RemoveAt(dtDes.Rows.Count - 1)
            Me.pnlFolder.Visible = False
            enable()
            Me.pnlWizardColumns.Visible = True
        Catch ex As Exception
        End Try


    End Sub

    ''' <summary>
    ''' Abandons the wizard: re-enables and shows objHome, then closes this form, which raises
    ''' frmWizardList_Closing.
    ''' </summary>
    Private Sub cmdCancelWizard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancelWizard.Click
        Try

            objHome.enable()
            objHome.BringToFront()
            objHome.Show()
            Me.Close()
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Hides the column panel without touching dtDes or dtSrc; the next cmdNextWizard_Click
    ''' rebuilds both.
    ''' </summary>
    Private Sub cmdCancelWizardCol_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancelWizardCol.Click
        Try
            Me.pnlWizardColumns.Visible = False
        Catch ex As Exception

        End Try

    End Sub

    Private Sub pnlWizardTree_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlWizardTree.GotFocus

    End Sub

    ''' <summary>
    ''' Chooses a layout from the primary screen's shape, not the form's size: wider than tall gives
    ''' landscape, taller gives portrait, and equal gives square. Example: a 320 by 240 screen gives
    ''' landscape, and 240 by 320 gives portrait.
    ''' </summary>
    Private Sub frmWizardList_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width > System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height Then
            landscape()
        ElseIf System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width < System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height Then
            portrait()
        Else
            square()
        End If
    End Sub

    Private Sub frmWizardList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

End Class
