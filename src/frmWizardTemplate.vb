' Lets the user pick a non-template entry from a tree built on the Master table and copy it under
' a new name as a template. populate loads the top-level rows, and selecting a folder node loads
' its direct children once; each node stores its row's fields as a comma-joined Tag. On confirm,
' the source LTID comes from the selected Tag, objHome.addnode runs, the LTID of the
' highest-ItemCode row becomes the target, and objHome copies details and values before this form
' closes. Resize picks one of three fixed layouts from the screen's shape, and closing clears
' objWizardTemplate.
Imports InTheHand.AdoceNet

Public Class frmWizardTemplate

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region "Screen Portrait"
    ''' <summary>
    ''' Fixed layout for a screen taller than wide: the tree gets 110 pixels of height and the
    ''' client area is 240x270, the tallest of the three layouts.
    ''' </summary>
    Protected Function portrait()
        TreeList.Location = New System.Drawing.Point(1, 26)
        TreeList.Size = New System.Drawing.Size(237, 110)
        txtName.Location = New System.Drawing.Point(51, 140)
        txtName.Size = New System.Drawing.Size(187, 22)
        Label5.Location = New System.Drawing.Point(0, 140)
        Label5.Size = New System.Drawing.Size(53, 19)
        cmdNewTemplate.Location = New System.Drawing.Point(102, 165)
        cmdNewTemplate.Size = New System.Drawing.Size(60, 20)
        cmdCancelTemplate.Location = New System.Drawing.Point(177, 165)
        cmdCancelTemplate.Size = New System.Drawing.Size(60, 20)
        Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Label4.Location = New System.Drawing.Point(4, 2)
        Label4.Size = New System.Drawing.Size(236, 22)
        ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ClientSize = New System.Drawing.Size(240, 270)
    End Function
#End Region

#Region "Screen SQUARE(HVGA)"
    ''' <summary>
    ''' Layout for a screen whose width equals its height: the tree shrinks to 40 pixels high so the
    ''' name box and buttons fit in a 240x166 client area.
    ''' </summary>
    Protected Function square()
        TreeList.Location = New System.Drawing.Point(2, 20)
        TreeList.Size = New System.Drawing.Size(232, 40)
        ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        txtName.Location = New System.Drawing.Point(72, 66)
        txtName.Size = New System.Drawing.Size(162, 22)
        Label5.Location = New System.Drawing.Point(8, 64)
        Label5.Size = New System.Drawing.Size(53, 19)
        cmdNewTemplate.Location = New System.Drawing.Point(72, 96)
        cmdNewTemplate.Size = New System.Drawing.Size(60, 20)
        cmdCancelTemplate.Location = New System.Drawing.Point(168, 96)
        cmdCancelTemplate.Size = New System.Drawing.Size(60, 20)
        Label4.Location = New System.Drawing.Point(4, 2)
        Label4.Size = New System.Drawing.Size(236, 22)
        Me.ClientSize = New System.Drawing.Size(240, 166)
    End Function
#End Region

#Region "Screen LANDSCAPE(QVGA)"
    ''' <summary>
    ''' Layout for a screen wider than tall: the client area widens to 312x166, and the tree and
    ''' name box stretch across it.
    ''' </summary>
    Protected Function landscape()
        TreeList.Location = New System.Drawing.Point(1, 26)
        TreeList.Size = New System.Drawing.Size(311, 50)
        ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        txtName.Location = New System.Drawing.Point(72, 84)
        txtName.Size = New System.Drawing.Size(240, 22)
        Label5.Location = New System.Drawing.Point(8, 84)
        Label5.Size = New System.Drawing.Size(53, 19)
        cmdNewTemplate.Location = New System.Drawing.Point(104, 144)
        cmdNewTemplate.Size = New System.Drawing.Size(60, 20)
        cmdCancelTemplate.Location = New System.Drawing.Point(232, 144)
        cmdCancelTemplate.Size = New System.Drawing.Size(60, 20)
        Label4.Location = New System.Drawing.Point(4, 2)
        Label4.Size = New System.Drawing.Size(236, 22)
        Me.ClientSize = New System.Drawing.Size(312, 166)
    End Function
#End Region

    ''' <summary>
    ''' Shared by every click on cmdNewTemplate; each click opens it and closes it again.
    ''' </summary>
    Dim rec As New Recordset
    ''' <summary>
    ''' da and ds are replaced on each call to populate and TreeList_AfterSelect, so they hold only
    ''' the most recent query.
    ''' </summary>
    Dim da As InTheHand.Data.Adoce.AdoceDataAdapter
    Dim ds As DataSet

    Private Sub cmdNewTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewTemplate.Click
        Try
            If Trim(txtName.Text).Length = 0 Then
                MsgBox("Please Enter Name For New Template")
                Exit Sub
            End If
            ' Tag fields are ItemCode,LTID,IsFolder,FolderName,ParentCode,Password, so index 1 is
            ' the source LTID. It is read before anything is written: if no list is selected, this
            ' throws and the catch shows why, with no template made.
            Dim sourceLTID As String = Split(TreeList.SelectedNode.Tag, ",")(1)
            ' This must run before the query below, because the target LTID is read from whatever
            ' row sorts last afterwards.
            objHome.addnode(txtName)
            Dim templateLTID As String

            ' Sorting by ItemCode ascending and moving to the last record gives the LTID of the
            ' row with the highest ItemCode. That row is used as the copy target.
            rec.Open("Select LTID from Master order by ItemCode asc", con, LockType.[ReadOnly])
            rec.MoveLast()
            templateLTID = rec.Fields(0).Value

            rec.Close()

            ' The source LTID is passed first and the target second, both to copy_details and to
            ' copy_values.
            objHome.copy_details(sourceLTID, templateLTID)
            objHome.copy_values(sourceLTID, templateLTID)
            ' Control goes back to objHome, which is re-enabled and shown, before this form
            ' closes.
            objHome.display("Template")
            objHome.enable()
            objHome.BringToFront()
            objHome.Show()
            Me.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Returns to objHome without adding or copying anything.
    ''' </summary>
    Private Sub cmdCancelTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelTemplate.Click
        objHome.enable()
        objHome.BringToFront()
        objHome.Show()
        Me.Close()
    End Sub
    Private Sub frmWizardTemplate_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Runs on every close, whether Create or Cancel triggered it, so the shared reference
        ' never outlives the form.
        objWizardTemplate = Nothing
    End Sub
    ''' <summary>
    ''' Fills TreeList with only the top level: rows that are not templates and have ParentCode 0.
    ''' Deeper rows are loaded on demand in TreeList_AfterSelect.
    ''' </summary>
    Public Sub populate()
        Try
            Dim strSQL As String
            Dim tblName As String
            Dim nodemark As TreeNode

            strSQL = "SELECT ItemCode,LTID,IsFolder,FolderName, ParentCode,Password FROM Master " & _
                    " where istemplate = False and ParentCode= 0 " & _
                    " order by itemCode"


            da = New InTheHand.Data.Adoce.AdoceDataAdapter(strSQL, con)
            ds = New DataSet()
            tblName = "Master"
            da.Fill(ds, "Master")

            ' Clearing first means that calling populate again rebuilds the tree instead of
            ' appending a duplicate set of roots.
            Me.TreeList.Nodes.Clear()
            For intI = 0 To ds.Tables(tblName).Rows.Count - 1
                nodemark = New TreeNode
                ' The node shows FolderName (column 3); a null value becomes an empty caption.
                nodemark.Text = IIf(IsDBNull(ds.Tables(tblName).Rows(intI).Item(3)), "", ds.Tables(tblName).Rows(intI).Item(3))
                nodemark.Tag = ""
                ' Tag is built in query column order, with nulls turned into empty strings. For
                ' example, ItemCode 12, LTID 7, a folder named Work, ParentCode 0 and no password
                ' give "12,7,True,Work,0,".
                nodemark.Tag = IIf(IsDBNull(ds.Tables(tblName).Rows(intI).Item(0)), "", ds.Tables(tblName).Rows(intI).Item(0)) & ","
                nodemark.Tag += IIf(IsDBNull(ds.Tables(tblName).Rows(intI).Item(1)), "", ds.Tables(tblName).Rows(intI).Item(1)) & ","
                nodemark.Tag += IIf(IsDBNull(ds.Tables(tblName).Rows(intI).Item(2)), "", ds.Tables(tblName).Rows(intI).Item(2)) & ","
                nodemark.Tag += IIf(IsDBNull(ds.Tables(tblName).Rows(intI).Item(3)), "", ds.Tables(tblName).Rows(intI).Item(3)) & ","
                nodemark.Tag += IIf(IsDBNull(ds.Tables(tblName).Rows(intI).Item(4)), "", ds.Tables(tblName).Rows(intI).Item(4)) & ","
                nodemark.Tag += IIf(IsDBNull(ds.Tables(tblName).Rows(intI).Item(5)), "", ds.Tables(tblName).Rows(intI).Item(5))
                ' IsFolder converts to the string "True" for folder rows. These get image 1 and
                ' all other rows get image 0.
                If CStr(ds.Tables(tblName).Rows(intI).Item(2)) = "True" Then
                    nodemark.ImageIndex = 1
                Else
                    nodemark.ImageIndex = 0
                End If
                GC.Collect()
                Me.TreeList.Nodes.Add(nodemark)
                nodemark = Nothing
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub TreeList_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeList.AfterSelect
        Try
            ' Stops when Tag field 2 (IsFolder) reads "False", so only folder nodes query for
            ' children.
            If Split(TreeList.SelectedNode.Tag, ",")(2) = "False" Then Exit Sub
            ' A node that already has children was expanded before, so stopping here prevents
            ' adding the same children a second time.
            If TreeList.SelectedNode.Nodes.Count > 0 Then Exit Sub
            ' The parent filter takes Tag field 0 (ItemCode) as a whole number. For example, a Tag
            ' starting "12," loads the rows with ParentCode 12.
            da = New InTheHand.Data.Adoce.AdoceDataAdapter("SELECT ItemCode,LTID,IsFolder,FolderName,ParentCode,Password " & _
            "FROM Master  where istemplate = False and ParentCode= " & Convert.ToInt64(Split(TreeList.SelectedNode.Tag, ",")(0)) & "  order by itemCode", con)
            ds = New DataSet()
            da.Fill(ds, "Child")
            Me.AddChildren(TreeList.SelectedNode, ds)
            ' Folders show image 1 while they are selected.
            TreeList.SelectedNode.SelectedImageIndex = 1
            TreeList.Refresh()
            GC.Collect()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Appends one child node to tree for each row in the "Child" table of ds. Each node gets the
    ''' same Tag layout and image rule as populate, so the nodes behave the same when selected.
    ''' </summary>
    Private Function AddChildren(ByRef tree As TreeNode, ByRef ds As DataSet) As TreeNode
        Try
            For j = 0 To ds.Tables("Child").Rows.Count - 1
                Dim node As New TreeNode

                node.Text = IIf(IsDBNull(ds.Tables("Child").Rows(j).Item(3)), "", ds.Tables("Child").Rows(j).Item(3))
                node.Tag = ""
                node.Tag = IIf(IsDBNull(ds.Tables("Child").Rows(j).Item(0)), "", ds.Tables("Child").Rows(j).Item(0)) & ","
                node.Tag += IIf(IsDBNull(ds.Tables("Child").Rows(j).Item(1)), "", ds.Tables("Child").Rows(j).Item(1)) & ","
                node.Tag += IIf(IsDBNull(ds.Tables("Child").Rows(j).Item(2)), "", ds.Tables("Child").Rows(j).Item(2)) & ","
                node.Tag += IIf(IsDBNull(ds.Tables("Child").Rows(j).Item(3)), "", ds.Tables("Child").Rows(j).Item(3)) & ","
                node.Tag += IIf(IsDBNull(ds.Tables("Child").Rows(j).Item(4)), "", ds.Tables("Child").Rows(j).Item(4)) & ","
                node.Tag += IIf(IsDBNull(ds.Tables("Child").Rows(j).Item(5)), "", ds.Tables("Child").Rows(j).Item(5))
                If CStr(ds.Tables("Child").Rows(j).Item(2)) = "True" Then
                    node.ImageIndex = 1
                Else
                    node.ImageIndex = 0
                End If
                tree.Nodes.Add(node)
                node = Nothing
                GC.Collect()
            Next
        Catch ex As Exception
        End Try

    End Function

    Private Sub frmWizardTemplate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

    End Sub

    ''' <summary>
    ''' The layout follows the primary screen's bounds, not the form's own size. For example,
    ''' 320x240 gives landscape, 240x320 gives portrait, and 240x240 gives square.
    ''' </summary>
    Private Sub frmWizardTemplate_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If Screen.PrimaryScreen.Bounds.Width > Screen.PrimaryScreen.Bounds.Height Then
            landscape()
        ElseIf Screen.PrimaryScreen.Bounds.Width < Screen.PrimaryScreen.Bounds.Height Then
            portrait()
        Else
            square()
        End If
    End Sub

    Private Sub txtName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtName.TextChanged

    End Sub
End Class
