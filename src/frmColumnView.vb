' Lets the user choose, order, add and rename the columns of the list shown on objReadWrite, then
' writes that choice to the database and rebuilds the main form's grid to match. populate fills
' dtCol and lstCollumn from objReadWrite's comma-separated strColID, strColName, strType and
' strTreeIsDefault, then adds the predefined ColMaster columns not yet used. The arrow buttons,
' the new-column panel and the rename path edit dtCol and lstCollumn together, so that row i of
' dtCol always describes item i of the list. saveCollums then rewrites the Details, ColMaster and
' CategoryMaster rows, rebuilds objReadWrite.dtGrid in the new order and redraws the main view. On
' every resize the controls are laid out to suit the screen's shape.
Imports System.ComponentModel
Imports InTheHand.Data.Adoce
Imports InTheHand.AdoceNet

Public Class frmColumnView
    Friend WithEvents cmdUp As New PictureButton
    Friend WithEvents cmdDown As New PictureButton
    ''' <summary>
    ''' Scratch objects reused by several methods to build list rows; each use assigns fresh
    ''' instances before filling them.
    ''' </summary>
    Dim lstItem As ListViewItem
    Dim subLstItem As ListViewItem.ListViewSubItem
    ''' <summary>
    ''' One row per item of lstCollumn, in the same order, holding ColID, ColName, DataType and
    ''' IsDefault. Every move, add or rename edits the matching row so that an index means the same
    ''' column in both. ColName keeps the loaded name after a rename, and saveCollums relies on
    ''' that.
    ''' </summary>
    Dim dtCol As New DataTable
    ''' <summary>
    ''' Holds the "Types" table that lists the data types offered for a new column in lstNewCollum.
    ''' </summary>
    Dim ds As New DataSet
    ''' <summary>
    ''' A single Recordset shared by populate, saveCollums and the OK handler; each use closes it
    ''' before the next Open.
    ''' </summary>
    Dim rec As New Recordset

    Dim dr As DataRow

    Public Sub New()
        MyBase.New()
        ' These bounds are the designer's; the layout run by InitializeComponent moves them.
        cmdUp.Bounds = New Rectangle(208, 70, 24, 24)
        cmdDown.Bounds = New Rectangle(208, 110, 24, 24)

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The arrow buttons go on the column panel, each with a normal and a pressed image built
        ' from ImageList1 entries 0 and 1 for up and 2 and 3 for down.
        pnlCollums.Controls.Add(cmdUp)
        cmdUp.ForeColor = Color.Black
        cmdUp.BackgroundImage = MakeBitmap(Color.White, cmdUp.Width, cmdUp.Height, ImageList1.Images(0))
        cmdUp.PressedImage = MakeBitmap(Color.White, cmdUp.Width, cmdUp.Height, ImageList1.Images(1))
        pnlCollums.Controls.Add(cmdDown)
        cmdDown.ForeColor = Color.Black
        cmdDown.BackgroundImage = MakeBitmap(Color.White, cmdDown.Width, cmdDown.Height, ImageList1.Images(2))
        cmdDown.PressedImage = MakeBitmap(Color.White, cmdDown.Width, cmdDown.Height, ImageList1.Images(3))
        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Lays out every control for a screen wider than it is tall and is called from the Resize
    ''' handler. Declared as a Function with no return type, it returns Nothing, and callers ignore
    ''' the result.
    ''' </summary>
    Protected Function landscape()
        cmdUp.Bounds = New Rectangle(280, 30, 24, 24)
        cmdDown.Bounds = New Rectangle(280, 80, 24, 24)
        pnlCollums.Location = New System.Drawing.Point(0, 32)
        pnlCollums.Size = New System.Drawing.Size(319, 128)
        lstCollumn.Location = New System.Drawing.Point(16, 5)
        lstCollumn.Size = New System.Drawing.Size(232, 120)
        lstCollumn.View = View.Details
        ColumnHeader1.Width = 110
        ColumnHeader2.Width = 100
        Panel1.Location = New System.Drawing.Point(0, 1)
        Panel1.Size = New System.Drawing.Size(319, 30)
        CboViews.Location = New System.Drawing.Point(132, 3)
        CboViews.Size = New System.Drawing.Size(187, 22)
        lblListName.Location = New System.Drawing.Point(1, 4)
        lblListName.Size = New System.Drawing.Size(127, 20)
        ImageList1.ImageSize = New System.Drawing.Size(24, 24)
        pnlNewCollums.Location = New System.Drawing.Point(0, 8)
        pnlNewCollums.Size = New System.Drawing.Size(319, 156)
        cmdNewCollumCancel.Location = New System.Drawing.Point(160, 130)
        cmdNewCollumCancel.Size = New System.Drawing.Size(60, 20)
        cmdNewCollumOK.Location = New System.Drawing.Point(56, 130)
        cmdNewCollumOK.Size = New System.Drawing.Size(60, 20)
        lstNewCollum.Location = New System.Drawing.Point(48, 56)
        lstNewCollum.Size = New System.Drawing.Size(184, 72)
        lblCollumn.Location = New System.Drawing.Point(8, 56)
        lblCollumn.Size = New System.Drawing.Size(40, 20)
        txtNewCollumName.Location = New System.Drawing.Point(56, 24)
        txtNewCollumName.Size = New System.Drawing.Size(184, 22)
        lblName.Location = New System.Drawing.Point(8, 24)
        lblName.Size = New System.Drawing.Size(40, 20)
        ImageListToolBar.ImageSize = New System.Drawing.Size(24, 18)
        Me.ClientSize = New System.Drawing.Size(319, 210)
    End Function

    ''' <summary>
    ''' Taller-than-wide layout. Unlike the other two layouts, it does not set the bounds of cmdUp
    ''' and cmdDown, so they keep whatever bounds were set last. It also sets ToolBarButton4's image
    ''' index to 3.
    ''' </summary>
    Protected Function portrait()
        pnlCollums.Location = New System.Drawing.Point(0, 28)
        pnlCollums.Size = New System.Drawing.Size(245, 236)
        lstCollumn.Location = New System.Drawing.Point(8, 5)
        lstCollumn.Size = New System.Drawing.Size(192, 227)
        ColumnHeader1.Width = 100
        ColumnHeader2.Width = 90
        Panel1.Location = New System.Drawing.Point(0, 1)
        Panel1.Size = New System.Drawing.Size(245, 40)
        CboViews.Location = New System.Drawing.Point(132, 3)
        CboViews.Size = New System.Drawing.Size(107, 22)
        lblListName.Location = New System.Drawing.Point(1, 4)
        lblListName.Size = New System.Drawing.Size(133, 20)
        ImageList1.ImageSize = New System.Drawing.Size(24, 24)
        pnlNewCollums.Location = New System.Drawing.Point(0, 8)
        pnlNewCollums.Size = New System.Drawing.Size(245, 242)
        cmdNewCollumCancel.Location = New System.Drawing.Point(171, 213)
        cmdNewCollumCancel.Size = New System.Drawing.Size(60, 20)
        cmdNewCollumOK.Location = New System.Drawing.Point(48, 213)
        cmdNewCollumOK.Size = New System.Drawing.Size(60, 20)
        lstNewCollum.Location = New System.Drawing.Point(48, 64)
        lstNewCollum.Size = New System.Drawing.Size(184, 142)
        lblCollumn.Location = New System.Drawing.Point(8, 46)
        lblCollumn.Size = New System.Drawing.Size(40, 20)
        txtNewCollumName.Location = New System.Drawing.Point(48, 16)
        txtNewCollumName.Size = New System.Drawing.Size(184, 22)
        lblName.Location = New System.Drawing.Point(8, 16)
        lblName.Size = New System.Drawing.Size(40, 20)
        ImageListToolBar.ImageSize = New System.Drawing.Size(24, 18)
        ToolBarButton4.ImageIndex = 3
        Me.ClientSize = New System.Drawing.Size(245, 296)
    End Function

    ''' <summary>
    ''' Layout for a screen whose width equals its height.
    ''' </summary>
    Protected Function square()
        pnlCollums.Location = New System.Drawing.Point(0, 32)
        pnlCollums.Size = New System.Drawing.Size(239, 128)
        cmdUp.Bounds = New Rectangle(211, 20, 24, 24)
        cmdDown.Bounds = New Rectangle(211, 60, 24, 24)
        lstCollumn.Location = New System.Drawing.Point(1, 0)
        lstCollumn.Size = New System.Drawing.Size(209, 124)
        ColumnHeader1.Width = 100
        ColumnHeader2.Width = 90
        Panel1.Location = New System.Drawing.Point(1, 1)
        Panel1.Size = New System.Drawing.Size(239, 30)
        CboViews.Location = New System.Drawing.Point(108, 3)
        CboViews.Size = New System.Drawing.Size(120, 22)
        lblListName.Location = New System.Drawing.Point(1, 4)
        lblListName.Size = New System.Drawing.Size(107, 20)
        ImageList1.ImageSize = New System.Drawing.Size(24, 24)
        pnlNewCollums.Location = New System.Drawing.Point(0, 8)
        pnlNewCollums.Size = New System.Drawing.Size(238, 160)
        cmdNewCollumCancel.Location = New System.Drawing.Point(160, 130)
        cmdNewCollumCancel.Size = New System.Drawing.Size(60, 20)
        cmdNewCollumOK.Location = New System.Drawing.Point(56, 130)
        cmdNewCollumOK.Size = New System.Drawing.Size(60, 20)
        lstNewCollum.Location = New System.Drawing.Point(48, 56)
        lstNewCollum.Size = New System.Drawing.Size(184, 72)
        lblCollumn.Location = New System.Drawing.Point(8, 56)
        lblCollumn.Size = New System.Drawing.Size(40, 20)
        txtNewCollumName.Location = New System.Drawing.Point(56, 24)
        txtNewCollumName.Size = New System.Drawing.Size(175, 22)
        lblName.Location = New System.Drawing.Point(8, 24)
        lblName.Size = New System.Drawing.Size(40, 20)
        ImageListToolBar.ImageSize = New System.Drawing.Size(24, 18)
        Me.ClientSize = New System.Drawing.Size(240, 214)

    End Function

    ''' <summary>
    ''' Moves the focused column one place up in both lstCollumn and dtCol. IndexOf returns -1 when
    ''' no item has focus, so the &gt; 0 test skips both that case and the top item. The list item
    ''' is rebuilt at intI-1 with its text, type and tick, and then rows intI and intI-1 swap field
    ''' by field. Example: with A,B,C and C focused (intI 2), removal gives A,B, inserting at 1
    ''' gives A,C,B, and dtCol rows 1 and 2 swap to match. Any exception is swallowed.
    ''' </summary>
    Private Sub cmdUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUp.Click
        Try
            intI = lstCollumn.Items.IndexOf(lstCollumn.FocusedItem)
            If intI > 0 Then
                Dim strCol As String = dtCol.Rows(intI)("ColID")
                Dim strCol1 As String = dtCol.Rows(intI)("ColName")
                Dim strCol2 As String = dtCol.Rows(intI)("DataType")
                Dim bl As Boolean = dtCol.Rows(intI)("IsDefault")
                Dim check As Boolean = lstCollumn.FocusedItem.Checked
                Dim strText As String = lstCollumn.FocusedItem.Text
                lstCollumn.Items.RemoveAt(intI)
                lstItem = New ListViewItem
                subLstItem = New ListViewItem.ListViewSubItem

                ' The item keeps its text, which a rename may have changed; dtCol has not been
                ' swapped yet, so row intI still holds the type of the column being moved.
                lstItem.Text = strText
                subLstItem.Text = dtCol.Rows(intI)("DataType")
                lstItem.SubItems.Add(subLstItem)
                lstItem.Checked = check
                lstCollumn.Items.Insert(intI - 1, lstItem)
                lstCollumn.Refresh()
                dtCol.Rows(intI)("ColID") = dtCol.Rows(intI - 1)("ColID")
                dtCol.Rows(intI)("ColName") = dtCol.Rows(intI - 1)("ColName")
                dtCol.Rows(intI)("DataType") = dtCol.Rows(intI - 1)("DataType")
                dtCol.Rows(intI)("IsDefault") = dtCol.Rows(intI - 1)("IsDefault")
                dtCol.Rows(intI - 1)("ColID") = strCol
                dtCol.Rows(intI - 1)("ColName") = strCol1
                dtCol.Rows(intI - 1)("DataType") = strCol2
                dtCol.Rows(intI - 1)("IsDefault") = bl
                dtCol.AcceptChanges()
                lstCollumn.Items.Item(intI - 1).Focused = True
                lstCollumn.Items.Item(intI - 1).Selected = True
                ' This replaces the selection set on the line above: the moved item ends up
                ' selected only when the form itself has focus.
                lstCollumn.Items.Item(intI - 1).Selected = Me.Focused
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of cmdUp_Click that moves the focused column down; the test excludes both the last
    ''' item and the no-focus case (-1). After item intI is removed the list is one shorter, so
    ''' inserting at intI+1 places it after the item that followed it. Example: with A,B,C and A
    ''' focused, removal gives B,C, insertion gives B,A,C, and rows 0 and 1 swap.
    ''' </summary>
    Private Sub cmdDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDown.Click
        Try
            intI = lstCollumn.Items.IndexOf(lstCollumn.FocusedItem)
            If intI < lstCollumn.Items.Count - 1 And intI <> -1 Then
                Dim strCol As String = dtCol.Rows(intI)("ColID")
                Dim strCol1 As String = dtCol.Rows(intI)("ColName")
                Dim strCol2 As String = dtCol.Rows(intI)("DataType")
                Dim bl As Boolean = dtCol.Rows(intI)("IsDefault")
                Dim check As Boolean = lstCollumn.FocusedItem.Checked
                Dim strText As String = lstCollumn.FocusedItem.Text
                lstCollumn.Items.RemoveAt(intI)
                lstItem = New ListViewItem
                subLstItem = New ListViewItem.ListViewSubItem
                lstItem.Text = strText
                subLstItem.Text = dtCol.Rows(intI)("DataType")
                lstItem.SubItems.Add(subLstItem)
                lstItem.Checked = check
                lstCollumn.Items.Insert(intI + 1, lstItem)
                dtCol.Rows(intI)("ColID") = dtCol.Rows(intI + 1)("ColID")
                dtCol.Rows(intI)("ColName") = dtCol.Rows(intI + 1)("ColName")
                dtCol.Rows(intI)("DataType") = dtCol.Rows(intI + 1)("DataType")
                dtCol.Rows(intI)("IsDefault") = dtCol.Rows(intI + 1)("IsDefault")
                dtCol.Rows(intI + 1)("ColID") = strCol
                dtCol.Rows(intI + 1)("ColName") = strCol1
                dtCol.Rows(intI + 1)("DataType") = strCol2
                dtCol.Rows(intI + 1)("IsDefault") = bl
                dtCol.AcceptChanges()
                lstCollumn.Items.Item(intI + 1).Focused = True
                lstCollumn.Items.Item(intI + 1).Selected = True
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Any change of tick sets objReadWrite.blnFromCol, the same flag the OK handler sets when a
    ''' column is added.
    ''' </summary>
    Private Sub lstCollumn_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lstCollumn.ItemCheck
        objReadWrite.blnFromCol = True
    End Sub

    ''' <summary>
    ''' Rebuilds dtCol and lstCollumn from objReadWrite's current column strings, then appends the
    ''' unused predefined ColMaster columns unticked. saveCollums reads dtCol by list index, so this
    ''' must run before the user edits the list.
    ''' </summary>
    Public Sub populate()
        Dim i As Int32 = 0
        Dim k As Int16
        ' Index 4 is the entry for which CboViews_SelectedIndexChanged does nothing, so selecting
        ' it here does not switch views.
        CboViews.SelectedIndex = 4
        lblListName.Text = objReadWrite.lblListName.Text
        dtCol.Rows.Clear()
        ' The upper bound is read only once, so removing column 0 Count times drops every column.
        For intI = 0 To dtCol.Columns.Count - 1
            dtCol.Columns.RemoveAt(0)
        Next
        dtCol.AcceptChanges()
        lstCollumn.Items.Clear()
        lstCollumn.Refresh()
        dtCol.Columns.Add("ColID", Type.GetType("System.Int64"))
        dtCol.Columns.Add("ColName", Type.GetType("System.String"))
        dtCol.Columns.Add("DataType", Type.GetType("System.String"))
        dtCol.Columns.Add("IsDefault", Type.GetType("System.Boolean"))
        ' The strings list columns in the same order. The Length-2 bound skips the last entry,
        ' which saveCollums always writes as Notes (ColID 9). Example: strColID "3,5,9" splits
        ' into three parts, and rows are made only for 3 and 5.
        For intI = 0 To Split(objReadWrite.strColID, ",").Length - 2
            dr = dtCol.NewRow
            dr(0) = Val(Split(objReadWrite.strColID, ",")(intI)) : dr(1) = Split(objReadWrite.strColName, ",")(intI) : dr(2) = Split(objReadWrite.strType, ",")(intI) : dr(3) = False
            ' strTreeIsDefault holds entries only for columns that are not Image, Yes/No or State,
            ' the same set saveCollums collects it from. It is therefore indexed by its own
            ' counter i. In this single-line If, both statements after Then run only when the test
            ' holds.
            If Split(objReadWrite.strType, ",")(intI) <> "Image" And Split(objReadWrite.strType, ",")(intI) <> "Yes/No" And Split(objReadWrite.strType, ",")(intI) <> "State" Then dr(3) = Split(objReadWrite.strTreeIsDefault, ",")(i) : i = i + 1
            dtCol.Rows.Add(dr)
        Next
        ' After the loop intI is one past the last index. This line leaves it at the index of the
        ' last row loaded from the strings, or at -1 when none were loaded.
        intI = intI - 1

        rec = New Recordset
        rec.Open("select COLID,CollumName,DataType  from ColMaster where isPreDefined=True order by ColId asc ", con)
        rec.MoveFirst()
        For j = 0 To rec.Count - 1
            ' Columns whose name starts with "New" are the type templates offered by the
            ' new-column panel, and they are never listed. intI+3 marks a column to skip; a search
            ' that finds no match leaves k at intI+1, so that column is added.
            If InStr(rec.Fields("CollumName").ToString(), "New") = 1 Then
                k = intI + 3
            Else
                For k = 0 To intI
                    If rec.Fields("ColID").Value = Val(dtCol.Rows(k)(0)) Then
                        k = intI + 3 : Exit For
                    End If
                Next
            End If
            If k <> intI + 3 Then
                dr = dtCol.NewRow : dr(0) = rec.Fields("ColID").Value : dr(1) = rec.Fields("CollumName").ToString() : dr(2) = rec.Fields("DataType").ToString() : dr(3) = False
                dtCol.Rows.Add(dr)
            End If

            rec.MoveNext()
        Next
        rec.Close()

        dtCol.AcceptChanges()
        For j = 0 To dtCol.Rows.Count - 1
            lstItem = New ListViewItem
            subLstItem = New ListViewItem.ListViewSubItem
            lstItem.Text = dtCol.Rows(j)(1)
            subLstItem.Text = dtCol.Rows(j)(2)
            lstItem.SubItems.Add(subLstItem)
            lstCollumn.Items.Add(lstItem)
            ' Only rows loaded from the strings (indices up to intI) start ticked; the predefined
            ' rows appended after them start unticked.
            If j <= intI Then
                lstItem.Checked = True
            End If
            lstItem = Nothing
            subLstItem = Nothing
        Next

    End Sub

    ''' <summary>
    ''' Rewrites the Details rows for this list from the ticked columns, rebuilds
    ''' objReadWrite.dtGrid in the new column order, then refreshes the main view. Any exception is
    ''' caught here and its message shown.
    ''' </summary>
    Public Sub saveCollums()
        Dim strDataType As String
        Dim lstItem As ListViewItem
        Try


            Dim dtColum As New DataTable
            Dim rec1 As New Recordset
            ' First brings the tree picker into line with the ticks: it drops cboTree entries that
            ' have no ticked list item with the same text, then adds ticked columns that are
            ' missing.
            If objTreeView IsNot Nothing Then
                For intI = 0 To objTreeView.cboTree.Items.Count - 1
                    ' The For bound was fixed at the start, so after removals intI can reach the
                    ' reduced count; this exit stops it from indexing past the end.
                    If intI >= objTreeView.cboTree.Items.Count Then
                        Exit For
                    End If
                    For j = 0 To lstCollumn.Items.Count - 1
                        ' Setting j to Count+3 inside the loop marks a match; a loop that runs to
                        ' the end leaves j at Count instead.
                        If objTreeView.cboTree.Items(intI).Text = lstCollumn.Items(j).Text And lstCollumn.Items(j).Checked = True Then j = lstCollumn.Items.Count + 3 : Exit For
                    Next
                    ' After a removal intI is decreased, so the item that slid into this index is
                    ' tested on the next pass.
                    If j <> lstCollumn.Items.Count + 3 Then objTreeView.cboTree.Items.RemoveAt(intI) : intI = intI - 1
                Next
                objTreeView.cboTree.Refresh()

                For intI = 0 To lstCollumn.Items.Count - 1
                    ' Image and Yes/No columns are not added to cboTree.
                    If lstCollumn.Items(intI).Checked = True And dtCol.Rows(intI)(2) <> "Image" And dtCol.Rows(intI)(2) <> "Yes/No" Then
                        For j = 0 To objTreeView.cboTree.Items.Count - 1
                            If objTreeView.cboTree.Items(j).Text = lstCollumn.Items(intI).Text Then j = objTreeView.cboTree.Items.Count + 3 : Exit For
                        Next
                        If j <> objTreeView.cboTree.Items.Count + 3 Then
                            lstItem = New ListViewItem
                            lstItem.Text = lstCollumn.Items(intI).Text
                            objTreeView.cboTree.Items.Add(lstItem)
                            lstItem = Nothing
                        End If
                    End If
                Next
                objTreeView.cboTree.Refresh()
            End If
            ' The list's LTValue and Details rows are deleted before Details is rewritten. The
            ' LTID has its single quotes doubled for the SQL literal.
            Dim cmd As New AdoceCommand("Delete From LTValue where LTID='" & Replace(Trim(objReadWrite.lblLTID.Text), "'", "''") & "' ", con)


            Dim con1 As AdoceDataReader = cmd.ExecuteReader

            con1.Close()

            cmd = New AdoceCommand("Delete From Details Where LTID='" & Replace(Trim(objReadWrite.lblLTID.Text), "'", "''") & "' ", con)
            con1 = cmd.ExecuteReader

            con1.Close()

            Dim strTree As String = ""
            Dim strTreeIsDefault As String = ""
            rec.Open("Select * from Details", con, LockType.Optimistic)
            j = 0
            ' Writes one Details row per ticked column, in list order. OrderNo counts only ticked
            ' items, so unticked items leave no gaps. strTree and strTreeIsDefault collect the
            ' name and IsDefault of columns other than Image, Yes/No and State, the set that
            ' populate reads back. Example: ticked A (Text), B (Image) and C (Number) get OrderNo
            ' 0, 1 and 2, Notes gets 3, and strTree becomes "A,C".
            For intI = 0 To lstCollumn.Items.Count - 1
                If lstCollumn.Items(intI).Checked = True Then
                    rec.AddNew()
                    rec.Fields("LTID").Value = Trim(objReadWrite.lblLTID.Text)
                    rec.Fields("ColID").Value = Val(dtCol.Rows(intI)(0))
                    rec.Fields("OrderNo").Value = j
                    rec.Fields("IsDefault").Value = CBool(dtCol.Rows(intI)(3))
                    j = j + 1

                    If dtCol.Rows(intI)(2) <> "Image" And dtCol.Rows(intI)(2) <> "Yes/No" And dtCol.Rows(intI)(2) <> "State" Then
                        If strTree.Length = 0 Then strTree = lstCollumn.Items(intI).Text : strTreeIsDefault = dtCol.Rows(intI)(3) Else strTree = strTree & "," & lstCollumn.Items(intI).Text : strTreeIsDefault = strTreeIsDefault & "," & dtCol.Rows(intI)(3)
                    End If
                    rec.Update()
                End If
            Next

            ' The Notes column, ColID 9, is always appended as the last Details row.
            rec.AddNew()
            rec.Fields("LTID").Value = Trim(objReadWrite.lblLTID.Text)
            rec.Fields("ColID").Value = 9
            rec.Fields("OrderNo").Value = j
            rec.Fields("IsDefault").Value = False
            rec.Update()
            rec.Close()

            Dim strColID As String = ""
            Dim strType As String = ""
            Dim strCollumName As String = ""
            ' The new grid table begins with four fixed columns, then one column per ticked item
            ' in list order, then Notes. The n-th ticked column therefore sits at grid index 4+n,
            ' and j starts at 4 to track that index.
            dtColum.Columns.Add("ParentID", Type.GetType("System.Int64"))
            dtColum.Columns.Add("NodeID", Type.GetType("System.Int64"))
            dtColum.Columns.Add("Ident", Type.GetType("System.Int16"))
            dtColum.Columns.Add("+/-", Type.GetType("System.String"))
            j = 4
            objReadWrite.ColCheck = -1
            For intI = 0 To lstCollumn.Items.Count - 1
                If lstCollumn.Items(intI).Checked = True Then
                    ' findDataType maps the stored type name to the type name passed to
                    ' Type.GetType for the grid column.
                    strDataType = objReadWrite.findDataType(dtCol.Rows(intI)("DataType"))
                    dtColum.Columns.Add(lstCollumn.Items(intI).Text, Type.GetType(strDataType))
                    strColID = strColID & dtCol.Rows(intI)(0) & ","
                    strCollumName = strCollumName & lstCollumn.Items(intI).Text & ","
                    strType += dtCol.Rows(intI)(2) + ","

                    'find whether that is collumn is deleted from the clssification table
                    rec.Open("Select * From ColMaster Where ColID=" & Val(dtCol.Rows(intI)(0)) & " ", con)
                    ' rec1 reads back the IsDefault value just written to Details for this column.
                    rec1.Open("Select IsDefault From Details where LTID='" & Replace(Trim(objReadWrite.lblLTID.Text), "'", "''") & "' and ColID =" & Val(dtCol.Rows(intI)("ColID")) & "", con)

                    ' A column with no ColMaster row was added on this form and is inserted into
                    ' ColMaster. Only columns that already exist there can set ColTree (the
                    ' default column) or, for the first Yes/No column that is not the default,
                    ' ColCheck; both are stored as grid column indices.
                    If rec.Count = 0 Then
                        rec.AddNew()
                        rec.Fields("ColID").Value = Val(dtCol.Rows(intI)("ColID"))
                        rec.Fields("CollumName").Value = lstCollumn.Items(intI).Text
                        rec.Fields("DataType").Value = dtCol.Rows(intI)("DataType")
                        rec.Update()
                    ElseIf rec1.Fields("IsDefault").Value = "True" Then
                        objReadWrite.ColTree = j
                    ElseIf rec.Fields("DataType").ToString = "Yes/No" And objReadWrite.ColCheck = -1 Then
                        objReadWrite.ColCheck = j
                    End If
                    rec.Close()
                    rec1.Close()
                    j = j + 1

                End If
            Next
            ' Notes is appended as the last entry of all three strings, and the Length-2 bounds
            ' elsewhere skip it.
            strColID = strColID & "9"
            strCollumName = strCollumName & "Notes"
            strType = strType & "Text"
            dtColum.Columns.Add("Notes", Type.GetType("System.String"))
            ' For each column of the old layout that is missing from the new one, its
            ' CategoryMaster rows for this list are deleted when its type is Category. The ids are
            ' wrapped in commas before InStr, so that 1 does not match inside ,12, for example.
            For intI = 0 To Split(objReadWrite.strColID, ",").Length - 2
                If InStr("," & strColID & ",", "," & Split(objReadWrite.strColID, ",")(intI) & ",") = 0 Then
                    rec.Open("Select DataType From ColMaster Where ColId=" & Val(Split(objReadWrite.strColID, ",")(intI)) & " ", con)
                    If rec.Fields(0).ToString = "Category" Then
                        cmd = New AdoceCommand("Delete From CategoryMaster where LTID='" & Replace(Trim(objReadWrite.lblLTID.Text), "'", "''") & "' and ColID= " & Val(Split(objReadWrite.strColID, ",")(intI)) & " ", con)
                        con1 = cmd.ExecuteReader
                        con1.Close()
                    End If
                    rec.Close()
                End If
            Next
            ' Every old grid row is carried over with its four fixed values and its last value,
            ' which is the Notes column in both tables.
            For intI = 0 To objReadWrite.dtGrid.Rows.Count - 1
                dr = dtColum.NewRow
                dr(0) = objReadWrite.dtGrid.Rows(intI)(0)
                dr(1) = objReadWrite.dtGrid.Rows(intI)(1)
                dr(2) = objReadWrite.dtGrid.Rows(intI)(2)
                dr(3) = objReadWrite.dtGrid.Rows(intI)(3)
                dr(dtColum.Columns.Count - 1) = objReadWrite.dtGrid.Rows(intI)(objReadWrite.dtGrid.Columns.Count - 1)
                dtColum.Rows.Add(dr)
            Next
            Dim strColNAme As String
            ' Fills each data column, from index 4 up to the one before Notes. A name still
            ' present in the old grid is looked up in the old strColName, which is not replaced
            ' until later, and its values are copied from old index j+4.
            For intI = 4 To dtColum.Columns.Count - 2
                If objReadWrite.dtGrid.Columns.Contains(dtColum.Columns(intI).ToString()) Then
                    For j = 0 To Split(objReadWrite.strColID, ",").Length - 2
                        If dtColum.Columns(intI).ToString() = Split(objReadWrite.strColName, ",")(j) Then
                            For k = 0 To objReadWrite.dtGrid.Rows.Count - 1
                                dtColum.Rows(k)(intI) = objReadWrite.dtGrid.Rows(k)(j + 4)
                            Next
                            Exit For
                        End If
                    Next
                Else
                    ' Otherwise, CheckedIndices(intI-4) gives the dtCol row for this grid column.
                    ' Its ColName is the name as loaded, so a renamed column still finds its old
                    ' data under that name.
                    If objReadWrite.dtGrid.Columns.Contains(dtCol.Rows(lstCollumn.CheckedIndices(intI - 4))(1)) Then


                        strColNAme = dtCol.Rows(lstCollumn.CheckedIndices(intI - 4))(1)
                        For k = 0 To objReadWrite.dtGrid.Rows.Count - 1
                            dtColum.Rows(k)(intI) = objReadWrite.dtGrid.Rows(k)(CStr(dtCol.Rows(lstCollumn.CheckedIndices(intI - 4))(1)))
                        Next
                    Else
                        ' A column that is new to the grid gets DefaultValue of its type in every
                        ' row.
                        strDataType = DefaultValue(Split(strType, ",")(intI - 4))
                        For k = 0 To objReadWrite.dtGrid.Rows.Count - 1
                            dtColum.Rows(k)(intI) = strDataType
                        Next
                    End If
                End If
            Next
            dtColum.AcceptChanges()
            ' The new table's schema and rows replace dtGrid, and dtShowGrid is emptied before the
            ' main view is redrawn.
            objReadWrite.dtGrid.Clear()
            objReadWrite.dtGrid.AcceptChanges()
            objReadWrite.dtGrid = dtColum.Clone
            Dim drArr As DataRow() = dtColum.Select
            Dim i As Integer
            For i = 0 To drArr.Length - 1
                dr = drArr(i)
                objReadWrite.dtGrid.ImportRow(dr)

            Next

            objReadWrite.dtGrid.AcceptChanges()
            objReadWrite.dtShowGrid.Columns.Clear()
            objReadWrite.dtShowGrid.Rows.Clear()
            objReadWrite.strType = strType
            objReadWrite.strColID = strColID
            objReadWrite.strColName = strCollumName
            objReadWrite.strTree = strTree
            objReadWrite.strTreeIsDefault = strTreeIsDefault

            ' intView 0 redraws the flat grid. dtShowGrid was emptied above, so the first test
            ' calls showGrid(0), and the second test then sees whatever showGrid left in it.
            If objReadWrite.intView = 0 Then
                If objReadWrite.dtShowGrid.Rows.Count > 0 Then objReadWrite.showGrid(objReadWrite.dtShowGrid.Rows(objReadWrite.tableRowIndex)(0)) Else : objReadWrite.showGrid(0)
                If objReadWrite.dtShowGrid.Rows.Count > 0 Then
                    objReadWrite.selectRow(objReadWrite.tableRowIndex + 1)
                End If
            Else
                ' Otherwise the tree is rebuilt on ColTree, and the node for the remembered record
                ' is selected; row 1 is selected when there are no records.
                objReadWrite.populate(objReadWrite.ColTree)
                If objReadWrite.dtShowGrid.Rows.Count > 0 Then
                    Dim nNode As C1.Win.C1FlexGrid.Node
                    nNode = objReadWrite.searchParent(objReadWrite.dtShowGrid.Rows(objReadWrite.tableRowIndex)(1))
                    objReadWrite.selectRow(nNode.Row.Index)
                    objReadWrite.treeTableRowIndex = nNode.Row.Index
                    objReadWrite.treeTableRowIndexEdit = nNode.Row.Index
                Else
                    objReadWrite.treeTableRowIndex = 1
                    objReadWrite.treeTableRowIndexEdit = 1
                    objReadWrite.selectRow(1)
                End If
            End If
            objReadWrite.isTreeLoaded = False
            objReadWrite.issorted = False
            If objSort IsNot Nothing Then objSort.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Confirms the panel opened from the toolbar. When lstNewCollum is visible, it adds a new
    ''' column of the chosen type; when it is hidden, it renames the focused column. The outer
    ''' Finally shows the toolbar buttons again on every exit, including Exit Sub and errors.
    ''' </summary>
    Private Sub cmdNewCollumOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewCollumOK.Click
        Try
            'Try-Catch block added to handle errors occured due to ToolBarButton Propertise
            Try
                ' A blank name shows a message and leaves the panel open.
                If Not Trim(txtNewCollumName.Text) = "" Then
                    If lstNewCollum.Visible = True Then
                        If lstNewCollum.SelectedIndex = -1 Then
                            MsgBox("Select the type of collum")
                            CboViews.Enabled = True
                            lstCollumn.Focus()
                            Exit Sub
                        End If
                        pnlCollums.BringToFront()
                        pnlNewCollums.Visible = False
                        lstCollumn.Focus()
                        lstItem = New ListViewItem
                        subLstItem = New ListViewItem.ListViewSubItem
                        lstItem.Text = Trim(txtNewCollumName.Text)
                        subLstItem.Text = lstNewCollum.Text
                        lstItem.SubItems.Add(subLstItem)
                        lstItem.Checked = True
                        ' The new item is appended and ticked, and its dtCol row is appended
                        ' below, so both sit at the same index.
                        lstCollumn.Items.Add(lstItem)
                        lstCollumn.Refresh()
                        Dim ColID As Long
' GetColID is called again until it returns an id that appears neither in ColMaster nor in dtCol;
' any matching dtCol row jumps back to draw another id.
Again:
                        ColID = GetColID()
                        rec.Open("Select * from ColMaster Where ColID=" & ColID & " ", con)
                        If rec.Count > 0 Then
                            rec.Close()
                            GoTo Again
                        Else
                            rec.Close()
                            For Each dr In dtCol.Select("ColID=" & ColID & " ")
                                GoTo Again
                            Next
                        End If
                        dr = dtCol.NewRow
                        dr(0) = ColID
                        dr(1) = Trim(txtNewCollumName.Text)
                        dr(2) = lstNewCollum.Text
                        dr(3) = False
                        dtCol.Rows.Add(dr)
                        dtCol.AcceptChanges()
                        lstCollumn.Items.Item(lstCollumn.Items.Count - 1).Focused = True
                        lstCollumn.Items.Item(lstCollumn.Items.Count - 1).Selected = True
                        objReadWrite.blnFromCol = True
                    Else
                        pnlCollums.BringToFront()
                        pnlNewCollums.Visible = False
                        ' Only the list text changes. dtCol's ColName keeps the loaded name, which
                        ' saveCollums uses to find this column's old grid data.
                        lstCollumn.FocusedItem.Text = Trim(txtNewCollumName.Text)
                        lstCollumn.FocusedItem.Selected = True
                        Dim temp As Long
' A fresh, unused ColID is drawn the same way as for a new column.
Again1:
                        temp = GetColID()
                        rec.Open("Select * from ColMaster Where ColID=" & temp & " ", con)
                        If rec.Count > 0 Then
                            rec.Close()
                            GoTo Again1
                        Else
                            rec.Close()
                            For Each dr In dtCol.Select("ColID=" & temp & " ")
                                GoTo Again1
                            Next
                        End If

                        ' The list's category values follow the column to its new ColID.
                        rec.Open("Select * From CategoryMaster", con, LockType.Optimistic)
                        Do While Not rec.EOF
                            If rec.Fields("LTID").Value = Trim(objReadWrite.lblLTID.Text) And rec.Fields("ColID").Value = dtCol.Rows(lstCollumn.FocusedItem.Index)("ColID") Then
                                rec.Fields("ColID").Value = temp
                                rec.Update()
                            End If
                            rec.MoveNext()
                        Loop
                        rec.Close()
                        ' The focused row gets the new id, keeping dtCol in step with the
                        ' CategoryMaster rows moved above.
                        dtCol.Rows(lstCollumn.FocusedItem.Index)("ColID") = temp
                        dtCol.AcceptChanges()
                    End If
                Else
                    MsgBox("First Enter the column name")
                    Exit Sub
                End If
                lstCollumn.Focus()
                CboViews.Enabled = True
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        Finally
            ToolBarButton1.Visible = True : ToolBarButton2.Visible = True : ToolBarButton3.Visible = True : ToolBarButton4.Visible = True
        End Try
    End Sub

    ''' <summary>
    ''' Closes the panel and restores the toolbar and the view picker without touching dtCol or the
    ''' list.
    ''' </summary>
    Private Sub cmdNewCollumCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewCollumCancel.Click
        ToolBarButton1.Visible = True : ToolBarButton2.Visible = True : ToolBarButton3.Visible = True : ToolBarButton4.Visible = True
        pnlCollums.BringToFront()
        lstCollumn.Focus()
        CboViews.Enabled = True
        pnlNewCollums.Visible = False

    End Sub

    ''' <summary>
    ''' Commas are refused in the name because column names are stored in comma-separated strings
    ''' that populate and saveCollums split.
    ''' </summary>
    Private Sub txt_keyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNewCollumName.KeyPress
        If CStr(e.KeyChar) = "," Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Index 4 is this form's own view. Any other choice is passed to the main form's CboViews and
    ''' this form closes; choice 0 also shows the main form.
    ''' </summary>
    Private Sub CboViews_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboViews.SelectedIndexChanged
        If CboViews.SelectedIndex = 4 Then
            Exit Sub
        ElseIf CboViews.SelectedIndex = 0 Then
            objReadWrite.CboViews.SelectedIndex = CboViews.SelectedIndex
            objReadWrite.Show()
            objReadWrite.BringToFront()
            Me.Close()
        Else
            objReadWrite.CboViews.SelectedIndex = CboViews.SelectedIndex
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Clears the shared reference to this form when it closes.
    ''' </summary>
    Private Sub frmColumnView_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        objColumnView = Nothing
    End Sub

    ''' <summary>
    ''' Button 1 calls doneList and returns to the main form, 2 opens the panel for a new column, 3
    ''' opens it to rename the focused column, and 4 calls hlp.Help. The buttons stay hidden while
    ''' the panel is open and are restored by the OK or Cancel handler.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        If e.Button Is ToolBarButton1 Then
            objReadWrite.doneList()
            objReadWrite.Show()
            objReadWrite.BringToFront()
            Me.Close()
        ElseIf e.Button Is ToolBarButton2 Then
            ToolBarButton1.Visible = False : ToolBarButton2.Visible = False : ToolBarButton3.Visible = False : ToolBarButton4.Visible = False
            pnlNewCollums.Left = 0 : pnlNewCollums.Top = 26
            lblCollumn.Visible = True
            lstNewCollum.Visible = True
            txtNewCollumName.Text = ""
            txtNewCollumName.Focus()
            pnlNewCollums.Visible = True
            ' The type list is filled once, from the ColMaster rows named "New…", the same
            ' template rows that populate leaves out.
            If lstNewCollum.Items.Count = 0 Then
                da = New AdoceDataAdapter("Select DataType From ColMaster where CollumName Like 'New%' ", con)
                ds.Clear()
                da.Fill(ds, "Types")
                With lstNewCollum
                    .DataSource = ds.Tables("Types")
                    .DisplayMember = "DataType"
                End With
            End If
            pnlNewCollums.BringToFront()
            CboViews.Enabled = False
        ElseIf e.Button Is ToolBarButton3 Then
            If lstCollumn.FocusedItem IsNot Nothing Then
                ToolBarButton1.Visible = False : ToolBarButton2.Visible = False : ToolBarButton3.Visible = False : ToolBarButton4.Visible = False
                pnlNewCollums.Left = 0 : pnlNewCollums.Top = 26
                ' Hiding the type list is what makes the OK handler rename the column instead of
                ' adding one.
                lblCollumn.Visible = False
                lstNewCollum.Visible = False
                txtNewCollumName.Text = lstCollumn.FocusedItem.Text
                lstCollumn.FocusedItem.Checked = True
                pnlNewCollums.BringToFront()
                pnlNewCollums.Visible = True
                txtNewCollumName.Focus()
            End If
        ElseIf e.Button Is ToolBarButton4 Then
            hlp.Help()
        End If
    End Sub

    ''' <summary>
    ''' The layout follows the primary screen's shape, not the form's size: wider picks landscape,
    ''' taller picks portrait, and equal picks square.
    ''' </summary>
    Private Sub frmColumnView_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width > System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height Then
            landscape()
        ElseIf System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width < System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height Then
            portrait()
        Else
            square()
        End If
    End Sub
    Private Sub lstCollumn_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstCollumn.SelectedIndexChanged
    End Sub

    Private Sub pnlCollums_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlCollums.GotFocus
    End Sub

End Class
