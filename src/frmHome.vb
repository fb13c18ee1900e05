' Maintains the home screen, which shows saved lists and templates as two folder trees read from
' the Master table and runs add, rename, duplicate and delete on them. Each tree node carries its
' Master row in its Tag as six comma-joined fields: ItemCode, LTID, IsFolder, FolderName,
' ParentCode and Password. Every handler reads these back with Split. display loads only top-level
' rows, and a folder's children are fetched the first time it is selected with none loaded. Menu
' handlers set strEvent and show the name panel, CmdOK_Click carries out that action, and display
' reloads a tree only while an edited flag is set.
Imports InTheHand.Data.Adoce
Imports InTheHand.AdoceNet


Partial Public Class frmHome
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' ds and da are reused by display and both AfterSelect handlers. Each call replaces them with
    ''' a new adapter and dataset, so nothing in them is kept from one call to the next.
    ''' </summary>
    Dim ds As DataSet
    Dim da As AdoceDataAdapter
    Dim dtSrc As DataTable = New DataTable
    ''' <summary>
    ''' Rows of dtDes must carry COLID, IsDefault, CollumName and DataType for the "Add List" branch
    ''' of CmdOK_Click. That branch removes the rows whose values it copies from the template.
    ''' </summary>
    Dim dtDes As DataTable = New DataTable
    ''' <summary>
    ''' One shared recordset is used in turn by addnode, renameNode, the notes handler and
    ''' CmdOK_Click. Each user opens and closes it. CmdOK_Click closes it again when its State is
    ''' not 0, so a later Open does not meet an open recordset.
    ''' </summary>
    Dim rec As Recordset = New Recordset
    Dim strSQL As String
    ''' <summary>
    ''' Holds the LTID last loaded into objReadWrite, with an empty string meaning none yet. Tapping
    ''' a list with the same LTID only brings that form forward instead of reloading it.
    ''' </summary>
    Public previousList As String = ""
    Dim dr As DataRow
    ''' <summary>
    ''' Names the action the name panel's OK button performs. Handlers compare it against the exact
    ''' spellings "Add Folder", "Rename Folder", "ADD Template", "Duplicate List" and "Add List".
    ''' The template and "Add List" branches of CmdOK_Click overwrite it with the new LTID.
    ''' </summary>
    Public strEvent As String
    ''' <summary>
    ''' The Edited flags make display requery, and display does nothing while both are False. The
    ''' Loaded flags mark a tree as filled, so switching views does not reload it. The FrstTime
    ''' flags are set by BeforeExpand, so the tap that expanded a folder does not open a list.
    ''' </summary>
    Public isListEdited, isListLoaded, isTemplateEdited, isTemplateLoaded, isFrstTimeList, isFrstTimeTemplate As Boolean
    Dim lstItem As ListViewItem
    ''' <summary>
    ''' Stays False until frmHome_Load ends, so Resize events raised during construction and loading
    ''' skip the layout.
    ''' </summary>
    Dim bool_initialize As Boolean

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Lays out the controls for a screen taller than wide and ends with a 240 by 272 client area.
    ''' landscape and Square set the same controls for the other two screen shapes, so a control
    ''' moved here needs matching lines in all three.
    ''' </summary>
    Protected Function portrait() As Object
        PnlList.Location = New System.Drawing.Point(0, 24)
        PnlList.Size = New System.Drawing.Size(240, 212)
        TreeList.Size = New System.Drawing.Size(240, 212)
        ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        PnlTemplate.Location = New System.Drawing.Point(0, 25)
        PnlTemplate.Size = New System.Drawing.Size(240, 212)
        TreeTemplate.Size = New System.Drawing.Size(240, 208)
        pnlFolder.Location = New System.Drawing.Point(5, 40)
        pnlFolder.Size = New System.Drawing.Size(225, 99)
        cmdCancel.Location = New System.Drawing.Point(150, 63)
        cmdCancel.Size = New System.Drawing.Size(60, 20)
        CmdOK.Location = New System.Drawing.Point(80, 63)
        CmdOK.Size = New System.Drawing.Size(60, 20)
        txtName.Location = New System.Drawing.Point(20, 31)
        txtName.Size = New System.Drawing.Size(200, 22)
        lblText.Location = New System.Drawing.Point(20, 15)
        lblText.Size = New System.Drawing.Size(200, 20)
        ' Index -1 shows no image on this tree's nodes. Only this layout sets it.
        TreeView1.ImageIndex = -1
        TreeView1.SelectedImageIndex = -1
        TreeView1.Size = New System.Drawing.Size(225, 99)
        Panel1.Location = New System.Drawing.Point(0, 0)
        Panel1.Size = New System.Drawing.Size(240, 40)
        CboLstTmp.Location = New System.Drawing.Point(132, 3)
        CboLstTmp.Size = New System.Drawing.Size(107, 23)
        LblType.Location = New System.Drawing.Point(0, 4)
        LblType.Size = New System.Drawing.Size(77, 20)
        Panel2.Location = New System.Drawing.Point(0, 232)
        Panel2.Size = New System.Drawing.Size(240, 40)
        CmdNew.Location = New System.Drawing.Point(3, 7)
        CmdNew.Size = New System.Drawing.Size(235, 27)
        Label6.Location = New System.Drawing.Point(0, 64)
        Label6.Size = New System.Drawing.Size(32, 20)
        ClientSize = New System.Drawing.Size(240, 272)
    End Function
    ''' <summary>
    ''' Layout for a screen wider than tall, with a 320 by 188 client area. The trees shrink to 130
    ''' high and the button strip moves up to 152.
    ''' </summary>
    Protected Function landscape() As Object
        PnlList.Location = New System.Drawing.Point(0, 25)
        PnlList.Size = New System.Drawing.Size(320, 130)
        TreeList.Size = New System.Drawing.Size(320, 130)
        ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        PnlTemplate.Location = New System.Drawing.Point(0, 25)
        PnlTemplate.Size = New System.Drawing.Size(320, 130)
        TreeTemplate.Size = New System.Drawing.Size(320, 130)
        pnlFolder.Location = New System.Drawing.Point(40, 30)
        pnlFolder.Size = New System.Drawing.Size(245, 99)
        cmdCancel.Location = New System.Drawing.Point(160, 63)
        cmdCancel.Size = New System.Drawing.Size(60, 20)
        CmdOK.Location = New System.Drawing.Point(88, 63)
        CmdOK.Size = New System.Drawing.Size(60, 20)
        txtName.Location = New System.Drawing.Point(20, 31)
        txtName.Size = New System.Drawing.Size(200, 22)
        lblText.Location = New System.Drawing.Point(20, 15)
        lblText.Size = New System.Drawing.Size(200, 20)
        TreeView1.Size = New System.Drawing.Size(245, 99)
        Panel1.Location = New System.Drawing.Point(0, 1)
        Panel1.Size = New System.Drawing.Size(320, 30)
        CboLstTmp.Location = New System.Drawing.Point(182, 3)
        CboLstTmp.Size = New System.Drawing.Size(137, 23)
        LblType.Location = New System.Drawing.Point(0, 4)
        LblType.Size = New System.Drawing.Size(142, 20)
        Panel2.Location = New System.Drawing.Point(0, 152)
        Panel2.Size = New System.Drawing.Size(320, 36)
        CmdNew.Location = New System.Drawing.Point(4, 6)
        CmdNew.Size = New System.Drawing.Size(310, 22)
        Label6.Location = New System.Drawing.Point(0, 64)
        Label6.Size = New System.Drawing.Size(32, 20)
        ClientSize = New System.Drawing.Size(320, 188)
    End Function
    ''' <summary>
    ''' Layout for a screen with equal sides, with a 239 by 188 client area. It uses the landscape
    ''' heights with widths close to portrait.
    ''' </summary>
    Protected Function Square() As Object
        PnlList.Location = New System.Drawing.Point(0, 25)
        PnlList.Size = New System.Drawing.Size(239, 130)
        TreeList.Size = New System.Drawing.Size(239, 130)
        ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        PnlTemplate.Location = New System.Drawing.Point(0, 25)
        PnlTemplate.Size = New System.Drawing.Size(239, 130)
        TreeTemplate.Size = New System.Drawing.Size(239, 130)
        pnlFolder.Location = New System.Drawing.Point(5, 40)
        pnlFolder.Size = New System.Drawing.Size(225, 99)
        cmdCancel.Location = New System.Drawing.Point(160, 63)
        cmdCancel.Size = New System.Drawing.Size(60, 20)
        CmdOK.Location = New System.Drawing.Point(88, 63)
        CmdOK.Size = New System.Drawing.Size(60, 20)
        txtName.Location = New System.Drawing.Point(20, 31)
        txtName.Size = New System.Drawing.Size(200, 22)
        lblText.Location = New System.Drawing.Point(20, 15)
        lblText.Size = New System.Drawing.Size(200, 20)
        TreeView1.Size = New System.Drawing.Size(225, 99)
        Panel1.Location = New System.Drawing.Point(0, 0)
        Panel1.Size = New System.Drawing.Size(239, 30)
        CboLstTmp.Location = New System.Drawing.Point(112, 3)
        CboLstTmp.Size = New System.Drawing.Size(124, 23)
        LblType.Location = New System.Drawing.Point(0, 4)
        LblType.Size = New System.Drawing.Size(84, 20)
        Panel2.Location = New System.Drawing.Point(0, 152)
        Panel2.Size = New System.Drawing.Size(239, 36)
        CmdNew.Location = New System.Drawing.Point(3, 7)
        CmdNew.Size = New System.Drawing.Size(230, 22)
        Label6.Location = New System.Drawing.Point(0, 64)
        Label6.Size = New System.Drawing.Size(32, 20)
        ClientSize = New System.Drawing.Size(239, 188)
    End Function
    ''' <summary>
    ''' Reloads the top-level rows (ParentCode 0) of one tree, but only when an edited flag is set.
    ''' "Lists" picks the list tree and any other value picks templates. str is ByRef and is
    ''' overwritten with the SQL text. Either flag triggers a reload of the requested tree, but only
    ''' that tree's flag is cleared: with isTemplateEdited True, display("Lists") reloads lists and
    ''' leaves isTemplateEdited True. A failing query is swallowed and leaves the tree and both
    ''' flags unchanged.
    ''' </summary>
    Sub display(ByRef str As String)
        Try
            If isListEdited Or isTemplateEdited Then
                If str = "Lists" Then
                    ' Ordering by ItemCode keeps nodes in creation order, because addnode hands
                    ' out rising ItemCodes.
                    str = "SELECT ItemCode,LTID,IsFolder,FolderName, ParentCode,Password FROM Master  where istemplate = False and ParentCode= 0  order by itemCode"
                    da = New AdoceDataAdapter(str, con)
                    ds = New DataSet
                    da.Fill(ds, "Master")
                    Call show_tree(ds, TreeList, "Master")
                    isListEdited = False
                    isListLoaded = True
                Else
                    str = "SELECT ItemCode,LTID,IsFolder,FolderName, ParentCode,Password FROM Master  where istemplate = True and ParentCode = 0  order by ItemCode"
                    da = New AdoceDataAdapter(str, con)
                    ds = New DataSet
                    da.Fill(ds, "Master")
                    Call show_tree(ds, TreeTemplate, "Master")
                    isTemplateEdited = False
                    isTemplateLoaded = True
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Clears Trv and adds one node per row of table str, expecting columns in display's SELECT
    ''' order. For example, the row 7, L1, True, Work, 0, empty gives Text "Work", Tag
    ''' "7,L1,True,Work,0," and image 1. Null columns become empty fields, so the Tag keeps six
    ''' fields. An error is shown in a message box, and the rows added before it stay in the tree.
    ''' </summary>
    Private Sub show_tree(ByVal ds As DataSet, ByRef Trv As TreeView, ByRef str As String)
        Dim objroot As TreeNode
        Try
            Trv.Nodes.Clear()
            For intI = 0 To ds.Tables(str).Rows.Count - 1
                objroot = New TreeNode
                Dim objRoot2 As TreeNode
                objroot.Text = IIf(IsDBNull(ds.Tables(str).Rows(intI).Item(3)), "", ds.Tables(str).Rows(intI).Item(3))
                objroot.Tag = ""
                objroot.Tag = IIf(IsDBNull(ds.Tables(str).Rows(intI).Item(0)), "", ds.Tables(str).Rows(intI).Item(0)) & ","
                ' objRoot2 refers to the same node as objroot, so each += appends to that one Tag.
                objRoot2 = objroot
                objRoot2.Tag += IIf(IsDBNull(ds.Tables(str).Rows(intI).Item(1)), "", ds.Tables(str).Rows(intI).Item(1)) & ","
                objRoot2 = objroot
                objRoot2.Tag += IIf(IsDBNull(ds.Tables(str).Rows(intI).Item(2)), "", ds.Tables(str).Rows(intI).Item(2)) & ","
                objRoot2 = objroot
                objRoot2.Tag += IIf(IsDBNull(ds.Tables(str).Rows(intI).Item(3)), "", ds.Tables(str).Rows(intI).Item(3)) & ","
                objRoot2 = objroot
                objRoot2.Tag += IIf(IsDBNull(ds.Tables(str).Rows(intI).Item(4)), "", ds.Tables(str).Rows(intI).Item(4)) & ","
                objRoot2 = objroot
                ' The last field gets no trailing comma, so Split yields exactly six parts as long
                ' as no field contains a comma.
                objRoot2.Tag += CStr(IIf(IsDBNull(ds.Tables(str).Rows(intI).Item(5)), "", ds.Tables(str).Rows(intI).Item(5)))

                ' IsFolder is compared as the text "True". A null IsFolder reaches CStr, which
                ' throws and ends the loop in the catch.
                If CStr(ds.Tables(str).Rows(intI).Item(2)) = "True" Then
                    objroot.ImageIndex = 1
                Else
                    objroot.ImageIndex = 0
                End If
                GC.Collect()
                Trv.Nodes.Add(objroot)
                objroot = Nothing
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds nodes with the same Tag and image rules as show_tree, but reads table "Child" and
    ''' appends under tree without clearing it. A second call for one folder would therefore add its
    ''' children twice. The AfterSelect handlers only call it while the folder has no child nodes.
    ''' Errors are swallowed, and children added before the error stay.
    ''' </summary>
    Private Function AddChildren(ByRef tree As TreeNode, ByRef ds As DataSet) As TreeNode
        Try
            Dim objRoot As TreeNode
            For j = 0 To ds.Tables("Child").Rows.Count - 1
                objRoot = New TreeNode
                Dim objRoot2 As TreeNode
                objRoot.Text = IIf(IsDBNull(ds.Tables("Child").Rows(j).Item(3)), "", ds.Tables("Child").Rows(j).Item(3))
                objRoot.Tag = ""
                objRoot.Tag = IIf(IsDBNull(ds.Tables("Child").Rows(j).Item(0)), "", ds.Tables("Child").Rows(j).Item(0)) & ","
                objRoot2 = objRoot
                objRoot2.Tag += IIf(IsDBNull(ds.Tables("Child").Rows(j).Item(1)), "", ds.Tables("Child").Rows(j).Item(1)) & ","
                objRoot2 = objRoot
                objRoot2.Tag += IIf(IsDBNull(ds.Tables("Child").Rows(j).Item(2)), "", ds.Tables("Child").Rows(j).Item(2)) & ","
                objRoot2 = objRoot
                objRoot2.Tag += IIf(IsDBNull(ds.Tables("Child").Rows(j).Item(3)), "", ds.Tables("Child").Rows(j).Item(3)) & ","
                objRoot2 = objRoot
                objRoot2.Tag += IIf(IsDBNull(ds.Tables("Child").Rows(j).Item(4)), "", ds.Tables("Child").Rows(j).Item(4)) & ","
                objRoot2 = objRoot
                objRoot2.Tag += CStr(IIf(IsDBNull(ds.Tables("Child").Rows(j).Item(5)), "", ds.Tables("Child").Rows(j).Item(5)))
                If CStr(ds.Tables("Child").Rows(j).Item(2)) = "True" Then
                    objRoot.ImageIndex = 1
                Else
                    objRoot.ImageIndex = 0
                End If
                tree.Nodes.Add(objRoot)
                objRoot = Nothing
                GC.Collect()

            Next
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Marks the next tap as the one that expanded a folder. TreeTemplate_GotFocus then clears the
    ''' flag instead of opening anything.
    ''' </summary>
    Private Sub TreeTemplate_BeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeTemplate.BeforeExpand
        If Not isFrstTimeTemplate Then
            isFrstTimeTemplate = True
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds MenuItem2 from scratch: 0 gives five items, and any other value also adds
    ''' MenuItem13 and MenuItem19, where MenuItem19 opens the template wizard. Clearing first stops
    ''' repeated view switches from stacking duplicate items.
    ''' </summary>
    Private Sub fillOptionsMenu(ByRef intI As Byte)
        If intI = 0 Then
            Me.MenuItem2.MenuItems.Clear()
            Me.MenuItem2.MenuItems.Add(MenuItem18)
            Me.MenuItem2.MenuItems.Add(MenuItem17)
            Me.MenuItem2.MenuItems.Add(MenuItem14)
            Me.MenuItem2.MenuItems.Add(MenuItem10)
            Me.MenuItem2.MenuItems.Add(MenuItem12)
        Else
            Me.MenuItem2.MenuItems.Clear()
            Me.MenuItem2.MenuItems.Add(MenuItem18)
            Me.MenuItem2.MenuItems.Add(MenuItem17)
            Me.MenuItem2.MenuItems.Add(MenuItem14)
            Me.MenuItem2.MenuItems.Add(MenuItem10)
            Me.MenuItem2.MenuItems.Add(MenuItem12)
            Me.MenuItem2.MenuItems.Add(MenuItem13)
            Me.MenuItem2.MenuItems.Add(MenuItem19)
        End If
    End Sub

    ''' <summary>
    ''' Starts "Add Folder" with an empty name. addnode later picks the new folder's parent from the
    ''' current selection. disable locks the rest of the form until OK or Cancel calls enable.
    ''' </summary>
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        lblText.Text = "Enter a new folder name"
        txtName.Text = ""
        strEvent = "Add Folder"
        pnlFolder.Visible = True
        pnlFolder.BringToFront()
        disable()
    End Sub

    ''' <summary>
    ''' Renames only folders (Tag field 2 is "True"), and MenuItem7 does the same for lists. Both
    ''' set "Rename Folder", because renameNode changes FolderName for either kind.
    ''' </summary>
    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        Try
            Dim tv As TreeView
            If CboLstTmp.SelectedIndex = 0 Then
                tv = TreeList
            Else
                tv = TreeTemplate
            End If
            If tv.SelectedNode Is Nothing Then Exit Sub
            If tv.SelectedNode.Index = -1 Then
                Exit Sub
            Else
                ' Tag field 2 is the IsFolder text written by show_tree or AddChildren.
                If Split(tv.SelectedNode.Tag, ",")(2) = "True" Then
                    lblText.Text = "Enter a new folder name"
                    txtName.Text = tv.SelectedNode.Text
                    pnlFolder.Visible = True
                    pnlFolder.BringToFront()
                    strEvent = "Rename Folder"
                    disable()
                End If

            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Deletes a folder after a Yes answer. deleteNode removes its row, the data of its LTID and,
    ''' recursively, every row beneath it. The current tree is then reloaded with its edited flag
    ''' set so display requeries. A No changes nothing.
    ''' </summary>
    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        Try
            Dim tv As TreeView
            If CboLstTmp.SelectedIndex = 0 Then
                tv = TreeList
            Else
                tv = TreeTemplate
            End If
            If tv.SelectedNode Is Nothing Then Exit Sub
            If tv.SelectedNode.Index = -1 Then
                Exit Sub
            Else
                If Split(tv.SelectedNode.Tag, ",")(2) = "True" Then
                    If MsgBox("Do you want to delete the folder " & tv.SelectedNode.Text & "  and all items will be deleted in it ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        Call deleteNode(CInt(Split(tv.SelectedNode.Tag, ",")(0)), Split(tv.SelectedNode.Tag, ",")(1))
                        If CboLstTmp.SelectedIndex = 0 Then
                            isListEdited = True
                            Call display("Lists")
                        Else
                            isTemplateEdited = True
                            Call display("Template")
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same role as TreeTemplate_BeforeExpand, for the list tree.
    ''' </summary>
    Private Sub TreeList_BeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeList.BeforeExpand
        If Not isFrstTimeList Then
            isFrstTimeList = True
        End If
    End Sub

    ''' <summary>
    ''' Loads children lazily. A selected folder with no child nodes has its rows queried by
    ''' ParentCode equal to its ItemCode among templates, so Tag "7,…" queries ParentCode= 7. A
    ''' folder that already shows children is skipped so nothing is added twice, and an empty folder
    ''' is queried again on each selection. Selecting a list does nothing more. Any error, such as a
    ''' non-numeric ItemCode field, is swallowed.
    ''' </summary>
    Private Sub TreeTemplate_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeTemplate.AfterSelect
        Try
            ' When a collapsed folder with children is selected in its panel, the expand flag is
            ' cleared. The tap that follows is then not treated as the one that expanded it.
            If TreeTemplate.Parent Is PnlTemplate Then
                If Not TreeTemplate.SelectedNode.IsExpanded And TreeTemplate.SelectedNode.Nodes.Count > 0 Then
                    isFrstTimeTemplate = False
                End If
            End If
            If Split(TreeTemplate.SelectedNode.Tag, ",")(2) = "False" Then
                If isTemplateEdited Then Exit Sub
            Else
                If TreeTemplate.SelectedNode.Nodes.Count > 0 Then Exit Sub
                da = New AdoceDataAdapter("SELECT ItemCode,LTID,IsFolder,FolderName,ParentCode,Password FROM Master  where istemplate = True and ParentCode= " & CStr(Convert.ToInt64(Split(TreeTemplate.SelectedNode.Tag, ",")(0))) & "  order by itemCode", con)
                ds = New DataSet
                da.Fill(ds, "Child")
                Call AddChildren(TreeTemplate.SelectedNode, ds)
                ' Keeps the folder image shown while the folder is selected.
                TreeTemplate.SelectedNode.SelectedImageIndex = 1
                TreeTemplate.Refresh()
            End If
            GC.Collect()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors TreeTemplate_AfterSelect for lists: the same lazy child loading, with the query
    ''' limited to istemplate = False.
    ''' </summary>
    Private Sub TreeList_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeList.AfterSelect
        Try
            If TreeList.Parent Is PnlList Then
                If Not TreeList.SelectedNode.IsExpanded And TreeList.SelectedNode.Nodes.Count > 0 Then
                    isFrstTimeList = False
                End If
            End If
            If Split(TreeList.SelectedNode.Tag, ",")(2) = "False" Then
                If isListEdited Then Exit Sub
            Else
                If TreeList.SelectedNode.Nodes.Count > 0 Then Exit Sub
                da = New AdoceDataAdapter("SELECT ItemCode,LTID,IsFolder,FolderName,ParentCode,Password FROM Master  where istemplate = False and ParentCode= " & CStr(Convert.ToInt64(Split(TreeList.SelectedNode.Tag, ",")(0))) & "  order by itemCode", con)
                ds = New DataSet
                da.Fill(ds, "Child")
                Call AddChildren(TreeList.SelectedNode, ds)
                TreeList.SelectedNode.SelectedImageIndex = 1
                TreeList.Refresh()
            End If
            GC.Collect()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Renames only lists (Tag field 2 is "False"), using the same panel and event name as folder
    ''' renaming.
    ''' </summary>
    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        Try
            Dim tv As TreeView
            If CboLstTmp.SelectedIndex = 0 Then
                tv = TreeList
            Else
                tv = TreeTemplate
            End If
            If tv.SelectedNode Is Nothing Then Exit Sub
            If tv.SelectedNode.Index = -1 Then
                Exit Sub
            Else
                If Split(tv.SelectedNode.Tag, ",")(2) = "False" Then
                    lblText.Text = "Enter a new list name"
                    txtName.Text = tv.SelectedNode.Text
                    pnlFolder.Visible = True
                    pnlFolder.BringToFront()
                    strEvent = "Rename Folder"
                    disable()
                End If

            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Inserts one Master row for the current tree and sets that tree's edited flag so the next
    ''' display call reloads it. ItemCode is the highest existing code plus one, read from the last
    ''' row of an ascending query: codes 1, 2, 5 give 6, and an empty table gives 1. isFolder is
    ''' True only for "Add Folder". Every other event, including "Duplicate List", leaves it False.
    ''' Errors are shown in a message box.
    ''' </summary>
    Public Sub addnode(ByVal txtname As TextBox)
        Dim isFolder, status As Boolean
        Dim tree As TreeView
        Try
            If strEvent = "Add Folder" Then
                isFolder = True
            ElseIf strEvent = "Add List" Or strEvent = "ADD Template" Then
                isFolder = False
            End If
            rec.Open("select ItemCode from Master order by ItemCode asc ", con)
            If rec.Count > 0 Then
                rec.MoveLast()
                j = Convert.ToInt64(rec.Fields("ItemCode").Value) + 1
            Else
                j = 1
            End If
            rec.Close()
            ' The second open uses an optimistic lock so AddNew and Update can write. The earlier
            ' read had to be closed first because rec is shared.
            rec.Open("Select IsFolder,FolderName,ParentCode,ItemCode,IsTemplate,LTID,Notes,Password From Master ", con, LockType.Optimistic)
            If CboLstTmp.SelectedIndex = 0 Then
                tree = TreeList
                status = False
                isListEdited = True
            Else
                tree = TreeTemplate
                status = True
                isTemplateEdited = True
            End If
            With rec
                .AddNew()
                ' LTID is the date, then hour, minute and second without padding, joined by
                ' colons, so 9:05:03 ends in ":9:5:3". Two items added within the same second get
                ' the same LTID, and the other tables key their rows by it.
                .Fields("LTID").Value = Date.Today & ":" & Date.Now.Hour & ":" & Date.Now.Minute & ":" & Date.Now.Second
                .Fields("IsTemplate").Value = status
                .Fields("IsFolder").Value = isFolder
                .Fields("ItemCode").Value = j
                .Fields("Notes").Value = ""
                .Fields("FolderName").Value = Trim(txtname.Text)
                .Fields("Password").Value = ""
                .Fields("ParentCode").Value = 0
                ' The parent depends on the selection. No selection puts the item at the top. A
                ' list gives a sibling, using the list's ParentCode. An expanded folder with
                ' children, or an empty folder, takes the item inside. A collapsed folder with
                ' children gives a sibling of that folder. Convert.ToInt16 throws above 32767, and
                ' the catch below reports it.
                If tree.SelectedNode Is Nothing Then
                    .Fields("ParentCode").Value = 0
                ElseIf Split(tree.SelectedNode.Tag, ",")(2) = "False" Then
                    .Fields("ParentCode").Value = Convert.ToInt16(Split(tree.SelectedNode.Tag, ",")(4))
                ElseIf tree.SelectedNode.Nodes.Count > 0 Then
                    If tree.SelectedNode.IsExpanded Then
                        .Fields("ParentCode").Value = Convert.ToInt16(Split(tree.SelectedNode.Tag, ",")(0))
                    Else
                        .Fields("ParentCode").Value = Convert.ToInt16(Split(tree.SelectedNode.Tag, ",")(4))
                    End If
                Else
                    .Fields("ParentCode").Value = Convert.ToInt16(Split(tree.SelectedNode.Tag, ",")(0))
                End If
                .Update()
            End With
            rec.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        GC.Collect()
    End Sub
    ''' <summary>
    ''' Deletes the Master row by ItemCode, then the Details, Value, LTValue and CategoryMaster rows
    ''' keyed by LTID. It then recurses for every Master row whose ParentCode is this ItemCode, so a
    ''' folder's whole subtree goes depth-first. Children are still found after their parent's row
    ''' is gone, because the query matches on ParentCode alone. Each level reports its own error in
    ''' a message box.
    ''' </summary>
    Private Sub deleteNode(ByVal ItemCode As Integer, ByVal LTID As String)
        Dim com As AdoceCommand
        Dim dataReader As AdoceDataReader
        Dim rs1 As Recordset = New Recordset
        Try
            com = New AdoceCommand("Delete from Master where ItemCode=" & ItemCode & " ", con)
            dataReader = com.ExecuteReader()
            dataReader.Close()
            com = New AdoceCommand("Delete from Details where LTId='" & LTID & "';Delete from Value where LTId='" & LTID & "' ", con)
            dataReader = com.ExecuteReader()
            dataReader.Close()
            com = New AdoceCommand("Delete from LTValue where LTId='" & LTID & "' ", con)
            dataReader = com.ExecuteReader()
            dataReader.Close()
            com = New AdoceCommand("Delete from CategoryMaster where LTId='" & LTID & "' ", con)
            dataReader = com.ExecuteReader()
            dataReader.Close()

            ' ReadOnly is enough because these rows are only walked to drive the recursion.
            rs1.Open("Select ItemCode,LTID,Foldername From Master where ParentCode=" & ItemCode & " ", con, LockType.[ReadOnly])
            If rs1.Count > 0 Then
                rs1.MoveFirst()
                For childIndex As Integer = 0 To rs1.Count - 1
                    deleteNode(CInt(rs1.Fields("ItemCode").Value), rs1.Fields("LTID").ToString)
                    rs1.MoveNext()
                Next
            End If
            rs1.Close()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        GC.Collect()
    End Sub
    ''' <summary>
    ''' Updates FolderName on the Master row matching both the selected node's ItemCode and LTID,
    ''' and sets that tree's edited flag. The tree text changes only when CmdOK_Click then calls
    ''' display. With no selected node, the error is swallowed and nothing is written.
    ''' </summary>
    Private Sub renameNode(ByVal txtName As TextBox)
        Dim tree As TreeView
        Try
            If CboLstTmp.SelectedIndex = 0 Then
                tree = TreeList
                isListEdited = True
            Else
                tree = TreeTemplate
                isTemplateEdited = True
            End If
            rec.Open("Select FolderName from Master where ItemCode = " & Convert.ToInt16(Split(tree.SelectedNode.Tag, ",")(0)) & " and LTID='" & Split(tree.SelectedNode.Tag, ",")(1) & "' ", con, LockType.Optimistic)
            With rec
                .Fields("FolderName").Value = Trim(txtName.Text)
                .Update()
            End With
            rec.Close()
            GC.Collect()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Starts "Duplicate List" with the current name filled in, for lists only. CmdOK_Click then
    ''' adds a new list beside the source through addnode and copies its Details, LTValue and
    ''' CategoryMaster rows.
    ''' </summary>
    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        Try
            Dim tv As TreeView
            If CboLstTmp.SelectedIndex = 0 Then
                tv = TreeList
            Else
                tv = TreeTemplate
            End If
            If tv.SelectedNode Is Nothing Then Exit Sub
            If tv.SelectedNode.Index = -1 Then
                Exit Sub
            Else
                If Split(tv.SelectedNode.Tag, ",")(2) = "False" Then
                    lblText.Text = "Enter a new list name"
                    txtName.Text = tv.SelectedNode.Text
                    pnlFolder.Visible = True
                    pnlFolder.BringToFront()
                    strEvent = "Duplicate List"
                    disable()
                End If

            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Copies each Details row of SrcLTid to DestLTid, keeping ColID, IsDefault and OrderNo, so the
    ''' copy shows the same columns in the same order. It returns at once when the source has no
    ''' rows. Errors are swallowed, and rows copied before them stay.
    ''' </summary>
    Public Sub copy_details(ByVal SrcLTid As String, ByVal DestLTid As String)
        Dim rs As New Recordset
        Dim rs1 As New Recordset
        Try
            rs.Open("select * from Details where LTID='" & Trim(SrcLTid) & "' ", con)
            rs1.Open("select * from Details ", con, LockType.Optimistic)
            If rs.Count = 0 Then Exit Sub
            rs.MoveFirst()
            With rs1
                For intI = 0 To rs.Count - 1
                    .AddNew()
                    .Fields("LTID").Value = DestLTid
                    .Fields("ColID").Value = rs.Fields("ColId").Value
                    .Fields("IsDefault").Value = rs.Fields("IsDefault").Value
                    .Fields("OrderNo").Value = rs.Fields("OrderNo").Value
                    .Update()
                    rs.MoveNext()
                Next
            End With
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Copies the source's LTValue rows and then its CategoryMaster rows to DestLTid. Copied
    ''' LTValue rows get fresh ItemCodes that continue from the table's highest: a highest of 40 and
    ''' three source rows give 41, 42 and 43. DataId, ColID, Value, Ident and ParentID are kept as
    ''' they are. Category rows keep ColID and CategoryName. Errors are swallowed.
    ''' </summary>
    Public Sub copy_values(ByVal SrcLTid As String, ByVal DestLTid As String)
        Dim rs As New Recordset
        Dim rs1 As New Recordset
        Try

            rs.Open("select ItemCode from LTValue Order by ItemCode asc ", con)
            If rs.Count > 0 Then
                rs.MoveLast()
                j = CInt(rs.Fields(0).Value) + 1
            Else
                j = 1
            End If
            rs.Close()
            ' Ordering by ItemCode then DataID hands out the new codes in the source's original
            ' order.
            rs.Open("select * from LTValue where LTID='" & SrcLTid & "' order by ItemCode,DataID asc", con)
            rs1.Open("select * from LTValue ", con, LockType.Optimistic)
            With rs1
                If rs.Count > 0 Then
                    rs.MoveFirst()
                    For intI = 0 To rs.Count - 1
                        .AddNew()
                        .Fields("ItemCode").Value = j
                        .Fields("DataId").Value = rs.Fields("DataId").Value
                        .Fields("LTID").Value = DestLTid
                        .Fields("ColID").Value = rs.Fields("ColId").Value
                        .Fields("Value").Value = rs.Fields("Value").Value
                        .Fields("Ident").Value = rs.Fields("Ident").Value
                        .Fields("ParentID").Value = rs.Fields("ParentID").Value
                        .Update()
                        rs.MoveNext()
                        j = j + 1
                    Next
                End If
            End With
            rs.Close()
            rs1.Close()
            rs.Open("select * from CategoryMaster where LTID='" & SrcLTid & "' ", con)
            rs1.Open("select * from CategoryMaster ", con, LockType.Optimistic)
            With rs1
                If rs.Count > 0 Then
                    rs.MoveFirst()
                    For intI = 0 To rs.Count - 1
                        .AddNew()
                        .Fields("LTID").Value = DestLTid
                        .Fields("ColID").Value = rs.Fields("ColId").Value
                        .Fields("CategoryName").Value = rs.Fields("CategoryName").Value
                        .Update()
                        rs.MoveNext()
                    Next
                End If
            End With
            rs.Close()
            rs1.Close()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Deletes a list after a Yes answer, using the same deleteNode and reload steps as
    ''' MenuItem5_Click.
    ''' </summary>
    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        Try
            Dim tv As TreeView
            If CboLstTmp.SelectedIndex = 0 Then
                tv = TreeList
            Else
                tv = TreeTemplate
            End If
            If tv.SelectedNode Is Nothing Then Exit Sub
            If tv.SelectedNode.Index = -1 Then
                Exit Sub
            Else
                If Split(tv.SelectedNode.Tag, ",")(2) = "False" Then
                    If MsgBox("Do you want to delete " & tv.SelectedNode.Text & " ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        Call deleteNode(CInt(Split(tv.SelectedNode.Tag, ",")(0)), Split(tv.SelectedNode.Tag, ",")(1))
                        If CboLstTmp.SelectedIndex = 0 Then
                            isListEdited = True
                            Call display("Lists")
                        Else
                            isTemplateEdited = True
                            Call display("Template")
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Undoes disable by re-enabling both panels, both menus, the view combo, the New button and
    ''' objHome's control box. A path that calls disable leaves Home locked until something calls
    ''' this.
    ''' </summary>
    Sub enable()
        Me.PnlList.Enabled = True
        Me.PnlTemplate.Enabled = True
        Me.MenuItem1.Enabled = True
        Me.MenuItem2.Enabled = True
        Me.CboLstTmp.Enabled = True
        Me.CmdNew.Enabled = True
        objHome.ControlBox = True
    End Sub
    Private Sub disable()
        Me.PnlList.Enabled = False
        Me.PnlTemplate.Enabled = False
        Me.MenuItem1.Enabled = False
        Me.MenuItem2.Enabled = False
        Me.CboLstTmp.Enabled = False
        Me.CmdNew.Enabled = False
        objHome.ControlBox = False
    End Sub
    ''' <summary>
    ''' Creates the template wizard once and reuses it afterwards, repopulating it on each click
    ''' before showing it.
    ''' </summary>
    Private Sub MenuItem19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem19.Click
        If objWizardTemplate Is Nothing Then objWizardTemplate = New frmWizardTemplate
        objWizardTemplate.populate()
        objWizardTemplate.Show()
        Me.SendToBack()
        objWizardTemplate.BringToFront()
        disable()
    End Sub
    ''' <summary>
    ''' Blocks commas because the typed name becomes Tag field 3, and Tag is split on commas. With
    ''' the name "A,B" the Tag "7,L1,True,A,B,0," would make field 4, the ParentCode, read "B".
    ''' </summary>
    Private Sub txt_keyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtName.KeyPress
        If e.KeyChar = "," Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Closing this form ends the whole application, closing objReadWrite first: Home is the
    ''' form Application.Run runs, so its message loop ends with it.
    ''' </summary>
    Private Sub frmHome_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        objHome = Nothing
        If Not objReadWrite Is Nothing Then
            objReadWrite.Close()
        End If
    End Sub

    ''' <summary>
    ''' Index 0 shows lists and any other index shows templates. The first visit forces the edited
    ''' flag so display actually queries, and later visits reuse the filled tree. The handler also
    ''' swaps the panels, button text, label, options menu and objHome's caption.
    ''' </summary>
    Private Sub CboLstTmp_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboLstTmp.SelectedIndexChanged
        Try
            If CboLstTmp.SelectedIndex = 0 Then
                If Not isListLoaded Then
                    isListEdited = True
                    Call display("Lists")
                End If
                Me.PnlList.Visible = True
                Me.PnlTemplate.Visible = False
                Me.CmdNew.Text = "New List"
                Me.LblType.Text = "Lists"
                Call fillOptionsMenu(0)
                objHome.Text = "MxList-Lists"
            Else
                If Not isTemplateLoaded Then
                    isTemplateEdited = True
                    Call display("Template")
                End If
                Me.PnlList.Visible = False
                Me.PnlTemplate.Visible = True
                Me.LblType.Text = "Templates"
                Me.CmdNew.Text = "New Template"
                Call fillOptionsMenu(1)
                objHome.Text = "MxList-Template"
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' For lists, opens the list wizard with its first template node preselected. For templates,
    ''' opens the name panel with the "ADD Template" event. Both paths call disable, so Home stays
    ''' locked until the wizard or the panel hands control back.
    ''' </summary>
    Private Sub CmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdNew.Click
        If CboLstTmp.SelectedIndex = 0 Then
            If objWizardList Is Nothing Then objWizardList = New frmWizardList
            objWizardList.populate()
            objWizardList.treeTemplate.SelectedNode = objWizardList.treeTemplate.Nodes(0)
            Me.SendToBack()
            objWizardList.Show()
            objWizardList.BringToFront()
        Else
            lblText.Text = "Enter new template name"
            txtName.Text = "New List"
            pnlFolder.Visible = True
            pnlFolder.BringToFront()
            strEvent = "ADD Template"
        End If
        disable()
    End Sub

    Private Sub TreeList_GotFocus(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeList.NodeMouseClick
        Try
            If TreeList.Parent IsNot PnlList Then Exit Sub
            ' Each tap on a node comes here, before the tree selects that node itself. While the
            ' flag is set (the tap expanded a folder), nothing is opened.
            TreeList.SelectedNode = e.Node
            If TreeList.SelectedNode Is Nothing Then Exit Sub
            ' While the flag is set, a tap opens nothing. It only clears the flag, and only when
            ' the tapped node is expanded or has children.
            If isFrstTimeList Then
                If TreeList.SelectedNode.IsExpanded Or TreeList.SelectedNode.Nodes.Count > 0 Then
                    isFrstTimeList = False
                End If
            Else
                ' Opens only lists (field 2 "False") that are expanded or have no children. Home
                ' is disabled before any other form is shown.
                If (TreeList.SelectedNode.IsExpanded Or TreeList.SelectedNode.Nodes.Count = 0) And Split(TreeList.SelectedNode.Tag, ",")(2) = "False" Then
                    Call disable()
                    ' The three previousList tests together cover every value, so only a non-empty
                    ' Password (field 5) decides this branch. Such a list always goes through
                    ' frmPassword, even when it was the last one opened.
                    If Split(TreeList.SelectedNode.Tag, ",")(5) <> "" And (previousList = "" Or previousList <> Split(TreeList.SelectedNode.Tag, ",")(1) Or previousList = Split(TreeList.SelectedNode.Tag, ",")(1)) Then
                        If objPassword Is Nothing Then objPassword = New frmPassword
                        objPassword.Label7.Text = "Enter password"
                        objPassword.cmdClearPass.Visible = True
                        objPassword.Label9.Visible = False
                        objPassword.Label10.Visible = False
                        objPassword.txtPass.Visible = False
                        objPassword.txtPass.Text = ""
                        objPassword.txtPassAgain.Text = ""
                        Me.SendToBack()
                        objPassword.Show()
                        objPassword.BringToFront()
                        Exit Sub
                    Else
                        ' The reader form is created once. It is cleared and reloaded only for a
                        ' different LTID: opening A, then A again, just brings it forward, while
                        ' opening B next reloads it and sets previousList to B.
                        If objReadWrite Is Nothing Then objReadWrite = New frmReadWrite
                        If previousList = "" Or previousList <> Split(TreeList.SelectedNode.Tag, ",")(1) Then
                            objReadWrite.clearData()
                            objReadWrite.lblLTID.Text = Split(TreeList.SelectedNode.Tag, ",")(1)
                            objReadWrite.display()
                            Me.SendToBack()
                            objReadWrite.Show()
                            objReadWrite.BringToFront()
                            objReadWrite.showGrid(0)
                            previousList = Split(TreeList.SelectedNode.Tag, ",")(1)
                        Else
                            Me.SendToBack()
                            objReadWrite.Show()
                            objReadWrite.BringToFront()
                        End If
                        ' Both paths reset the reader to its first view and show the tapped list's
                        ' name.
                        objReadWrite.CboViews.SelectedIndex = 0
                        objReadWrite.lblListName.Text = TreeList.SelectedNode.Text

                    End If
                End If
                GC.Collect()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same flow as TreeList_GotFocus for the template tree. Templates open in the same
    ''' frmReadWrite and share previousList with lists, so a template after a list with another LTID
    ''' reloads that form.
    ''' </summary>
    Private Sub TreeTemplate_GotFocus(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeTemplate.NodeMouseClick
        Try
            If TreeTemplate.Parent IsNot PnlTemplate Then Exit Sub
            ' Each tap on a node comes here, before the tree selects that node itself. While the
            ' flag is set (the tap expanded a folder), nothing is opened.
            TreeTemplate.SelectedNode = e.Node
            If TreeTemplate.SelectedNode Is Nothing Then Exit Sub
            If isFrstTimeTemplate Then
                If TreeTemplate.SelectedNode.IsExpanded Or TreeTemplate.SelectedNode.Nodes.Count > 0 Then
                    isFrstTimeTemplate = False
                End If
            Else
                If (TreeTemplate.SelectedNode.IsExpanded Or TreeTemplate.SelectedNode.Nodes.Count = 0) And Split(TreeTemplate.SelectedNode.Tag, ",")(2) = "False" Then
                    Call disable()
                    If Split(TreeTemplate.SelectedNode.Tag, ",")(5) <> "" And (previousList = "" Or previousList <> Split(TreeTemplate.SelectedNode.Tag, ",")(1) Or previousList = Split(TreeTemplate.SelectedNode.Tag, ",")(1)) Then
                        If objPassword Is Nothing Then objPassword = New frmPassword
                        objPassword.Label7.Text = "Enter password"
                        objPassword.cmdClearPass.Visible = True
                        objPassword.Label9.Visible = False
                        objPassword.Label10.Visible = False
                        objPassword.txtPass.Visible = False
                        objPassword.txtPass.Text = ""
                        objPassword.txtPassAgain.Text = ""
                        Me.SendToBack()
                        objPassword.Show()
                        objPassword.BringToFront()
                        Exit Sub
                    Else
                        If objReadWrite Is Nothing Then objReadWrite = New frmReadWrite
                        If previousList = "" Or previousList <> Split(TreeTemplate.SelectedNode.Tag, ",")(1) Then
                            objReadWrite.clearData()
                            objReadWrite.lblLTID.Text = Split(TreeTemplate.SelectedNode.Tag, ",")(1)
                            objReadWrite.display()
                            Me.SendToBack()
                            objReadWrite.Show()
                            objReadWrite.BringToFront()
                            objReadWrite.showGrid(0)
                            previousList = Split(TreeTemplate.SelectedNode.Tag, ",")(1)
                        Else
                            Me.SendToBack()
                            objReadWrite.Show()
                            objReadWrite.BringToFront()
                        End If
                        objReadWrite.CboViews.SelectedIndex = 0
                        objReadWrite.lblListName.Text = TreeTemplate.SelectedNode.Text
                    End If
                End If
                GC.Collect()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Shows the Notes of the selected node when it has no child nodes (a list or an empty folder),
    ''' looked up by its LTID. A node with children does nothing. Errors are swallowed.
    ''' </summary>
    Private Sub MenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem11.Click
        Try
            If CboLstTmp.SelectedIndex = 0 Then
                If TreeList.SelectedNode Is Nothing Then Exit Sub
                If TreeList.SelectedNode.Nodes.Count = 0 Then
                    If objNotes Is Nothing Then objNotes = New frmNotes
                    objNotes.Label8.Text = "List note of " & TreeList.SelectedNode.Text & ""
                    rec.Open("Select Notes from Master Where LTID='" & Split(TreeList.SelectedNode.Tag, ",")(1) & "' ", con)
                    objNotes.txtNote.Text = rec.Fields(0).ToString
                    rec.Close()
                    objNotes.Show()
                    objHome.SendToBack()
                    objNotes.BringToFront()
                    disable()
                End If
            Else
                If TreeTemplate.SelectedNode Is Nothing Then Exit Sub
                If TreeTemplate.SelectedNode.Nodes.Count = 0 Then
                    If objNotes Is Nothing Then objNotes = New frmNotes
                    objNotes.Label8.Text = "List note of " & TreeTemplate.SelectedNode.Text & ""
                    rec.Open("Select Notes from Master Where LTID='" & Split(TreeTemplate.SelectedNode.Tag, ",")(1) & "' ", con)
                    objNotes.txtNote.Text = rec.Fields(0).ToString
                    rec.Close()
                    objNotes.Show()
                    objHome.SendToBack()
                    objNotes.BringToFront()
                    disable()
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Disables Home at once and re-enables it when nothing will be shown, either because there is
    ''' no selection or because a folder is selected. A list without a password gets the
    ''' new-password fields shown and cleared. For a list that has one, those fields keep whatever
    ''' state the password form was last left in. The clear button is hidden.
    ''' </summary>
    Private Sub MenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem12.Click
        Try
            disable()
            Dim tv As TreeView
            If CboLstTmp.SelectedIndex = 0 Then
                tv = TreeList
            Else
                tv = TreeTemplate
            End If
            If tv.SelectedNode Is Nothing Then
                enable()
                Exit Sub
            Else
                If Split(tv.SelectedNode.Tag, ",")(2) = "False" Then
                    If objPassword Is Nothing Then objPassword = New frmPassword
                    objPassword.cmdClearPass.Visible = False
                    objPassword.Label7.Text = "Set password for " & tv.SelectedNode.Text
                    If Split(tv.SelectedNode.Tag, ",")(5) = "" Then
                        objPassword.Label9.Visible = True
                        objPassword.Label10.Visible = True
                        objPassword.txtPass.Visible = True
                        objPassword.txtPass.Text = ""
                        objPassword.txtPassAgain.Text = ""
                    End If
                    Me.SendToBack()
                    objPassword.Show()
                    objPassword.BringToFront()
                Else
                    enable()
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The About form is created once and reused.
    ''' </summary>
    Private Sub MenuItem18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem18.Click
        If objAbout Is Nothing Then objAbout = New frmAbout
        Me.SendToBack()
        objAbout.Show()
        objAbout.BringToFront()
    End Sub

    ''' <summary>
    ''' Errors from the help call are ignored.
    ''' </summary>
    Private Sub MenuItem17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem17.Click
        Try
            hlp.Help()
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Runs the action named by strEvent, then reloads the current tree through display and
    ''' re-enables Home. The template, duplicate and "Add List" branches find their new row as the
    ''' last Master row by ItemCode, which relies on addnode giving it the highest code.
    ''' </summary>
    Private Sub CmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOK.Click
        pnlFolder.Visible = False
        ' An empty or blank name closes the panel without changes and leaves Home usable, as
        ' Cancel does. Only "Add List" reopens it with a message.
        If Trim(txtName.Text) = "" Then
            If strEvent = "Add List" Then
                pnlFolder.Visible = True
                MsgBox("Please Enter Name For The New List")
            Else
                enable()
            End If
            Exit Sub
        End If
        Try
            If strEvent = "Add Folder" Then
                Call addnode(txtName)
            ElseIf strEvent = "Rename Folder" Then
                Call renameNode(txtName)
            ElseIf strEvent = "ADD Template" Then
                Call addnode(txtName)
                ' The last row by ascending ItemCode is the one addnode just wrote. Its LTID
                ' replaces the event name in strEvent.
                rec.Open("select LTID from master order by ItemCode asc", con)
                rec.MoveLast()
                strEvent = rec.Fields("LTID").ToString
                rec.Close()
                rec.Open("Select * from Details", con, LockType.Optimistic)
                ' A new template starts with three Details rows: ColID 1 at OrderNo 0, ColID 6
                ' at OrderNo 1 marked as default, and the Notes column 9 last.
                With rec
                    .AddNew()
                    .Fields("LTID").Value = strEvent
                    .Fields("ColID").Value = 1
                    .Fields("IsDefault").Value = False
                    .Fields("OrderNo").Value = 0
                    .AddNew()
                    .Fields("LTID").Value = strEvent
                    .Fields("ColID").Value = 6
                    .Fields("IsDefault").Value = True
                    .Fields("OrderNo").Value = 1
                    .AddNew()
                    .Fields("LTID").Value = strEvent
                    .Fields("ColID").Value = 9
                    .Fields("IsDefault").Value = False
                    .Fields("OrderNo").Value = 2
                    .Update()
                End With
                rec.Close()
            ElseIf strEvent = "Duplicate List" Then
                Call addnode(txtName)
                rec.Open("select LTID from master order by ItemCode asc", con)
                rec.MoveLast()
                If CboLstTmp.SelectedIndex = 0 Then
                    isListEdited = True
                    copy_details(Split(TreeList.SelectedNode.Tag, ",")(1), rec.Fields("LTID").ToString)
                    copy_values(Split(TreeList.SelectedNode.Tag, ",")(1), rec.Fields("LTID").ToString)
                Else
                    isTemplateEdited = True
                    copy_details(Split(TreeTemplate.SelectedNode.Tag, ",")(1), rec.Fields("LTID").ToString)
                    copy_values(Split(TreeTemplate.SelectedNode.Tag, ",")(1), rec.Fields("LTID").ToString)
                End If
                rec.Close()

            ElseIf strEvent = "Add List" Then
                ' Writes one Details row per dtDes row with OrderNo equal to the row index, giving
                ' 0, 1, 2 and so on. Each column is also added to COlMaster when no row for its
                ' ColID exists yet, marked not predefined.
                Dim rs1 As New Recordset
                Call addnode(txtName)
                rec.Open("select LTID from master order by ItemCode asc", con)
                rec.MoveLast()
                strEvent = rec.Fields("LTID").ToString
                rec.Close()
                rec.Open("Select * from Details", con, LockType.Optimistic)
                With rec
                    For intI = 0 To dtDes.Rows.Count - 1
                        .AddNew()
                        .Fields("LTID").Value = strEvent
                        .Fields("COLID").Value = Val(dtDes.Rows(intI).Item("COLID"))
                        .Fields("OrderNO").Value = intI
                        .Fields("IsDefault").Value = dtDes.Rows(intI).Item("IsDefault")
                        .Update()
                        rs1.Open("select * from COlMaster where COlID= " & CInt(dtDes.Rows(intI).Item("ColId")) & " ", con, LockType.Optimistic)
                        If rs1.Count <= 0 Then
                            rs1.AddNew()
                            rs1.Fields("ColId").Value = Val(dtDes.Rows(intI).Item("COLID"))
                            rs1.Fields("CollumName").Value = dtDes.Rows(intI).Item("CollumName")
                            rs1.Fields("DataType").Value = dtDes.Rows(intI).Item("DataType")
                            rs1.Fields("IsPreDefined").Value = False
                            rs1.Update()
                        End If
                        rs1.Close()
                    Next
                End With
                rec.Close()

                ' For each column whose DataType is "Category", copies the category names that the
                ' template selected in TreeTemplate holds for that ColID.
                For intI = 0 To dtDes.Rows.Count - 1
                    If dtDes.Rows(intI).Item("DataType") = "Category" Then
                        rec.Open("Select * From CategoryMaster Where LTID='" & Split(TreeTemplate.SelectedNode.Tag, ",")(1) & "' and ColID= " & dtDes.Rows(intI).Item("ColID") & " ", con)
                        If rec.Count > 0 Then
                            rec.MoveFirst()
                            rs1.Open("select * from CategoryMaster", con, LockType.Optimistic)
                            While Not rec.EOF
                                rs1.AddNew()
                                rs1.Fields("LTID").Value = strEvent
                                rs1.Fields("CategoryName").Value = rec.Fields("CategoryName").Value
                                rs1.Fields("ColID").Value = rec.Fields("ColID").Value
                                rs1.Update()
                                rec.MoveNext()
                            End While
                            rs1.Close()
                        End If
                        rec.Close()
                    End If
                Next
                ' j continues from the highest LTValue ItemCode. When LTValue is empty, or the
                ' template has no values, the new list gets no value rows.
                rec.Open("Select ItemCode from LTValue order by ItemCode asc", con)
                If rec.Count > 0 Then
                    rec.MoveLast()
                    j = rec.Fields(0).Value + 1
                    rec.Close()
                    rec.Open("Select * from LTValue where LTID='" & Split(TreeTemplate.SelectedNode.Tag, ",")(1) & "' order by DataID,ItemCode asc", con, LockType.[ReadOnly])
                    If rec.Count > 0 Then
                        rec.Close()
                        Dim col As Integer = -1
                        intI = 0

                        ' A column that has template values is copied and removed from dtDes, and
                        ' intI is stepped back so the next row is not skipped. With columns A
                        ' (values), B (none) and C (values): A is copied and removed, B is now at
                        ' 0 and skipped, C at 1 is copied and removed, and the loop ends with only
                        ' B left. col keeps the last copied ColID.
                        While intI <> dtDes.Rows.Count
                            rs1.Open("select * from LTValue where LTID='" & Split(TreeTemplate.SelectedNode.Tag, ",")(1) & "' and ColID=" & dtDes.Rows(intI).Item("ColID") & " order by DataId asc", con, LockType.[ReadOnly])
                            If rs1.Count > 0 Then
                                col = Val(dtDes.Rows(intI).Item("ColID"))
                                rec.Open("select * from LTValue", con, LockType.Optimistic)
                                rs1.MoveFirst()
                                While Not rs1.EOF
                                    rec.AddNew()
                                    rec.Fields("ItemCode").Value = j
                                    rec.Fields("DataId").Value = rs1.Fields("DataId").Value
                                    rec.Fields("LTID").Value = strEvent
                                    rec.Fields("ColId").Value = col
                                    rec.Fields("Value").Value = rs1.Fields("Value").Value
                                    rec.Fields("Ident").Value = rs1.Fields("Ident").Value
                                    rec.Fields("ParentID").Value = rs1.Fields("ParentID").Value
                                    j = j + 1
                                    rs1.MoveNext()
                                    rec.Update()
                                End While
                                rec.Close()
                                dtDes.Rows.RemoveAt(intI)
                                intI = intI - 1
                                dtDes.AcceptChanges()
                            End If
                            rs1.Close()
                            intI = intI + 1
                        End While

                        ' Each column still in dtDes gets DefaultValue of its DataType for every
                        ' row of column col, so every row has a value in each column. With 4 rows
                        ' in col and 2 columns left, 8 rows are written.
                        If col <> -1 Then
                            rs1.Open("select * from LTValue where LTID='" & Split(TreeTemplate.SelectedNode.Tag, ",")(1) & "' and ColID='" & col & "' order by DataId asc", con, LockType.Optimistic)
                            rec.Open("Select * from LTValue", con, LockType.Optimistic)
                            For intI = 0 To dtDes.Rows.Count - 1
                                rs1.MoveFirst()
                                While Not rs1.EOF
                                    rec.AddNew()
                                    rec.Fields("ItemCode").Value = j
                                    rec.Fields("Value").Value = DefaultValue(dtDes.Rows(intI).Item("DataType"))
                                    rec.Fields("DataId").Value = rs1.Fields("DataId").Value
                                    rec.Fields("LTID").Value = strEvent
                                    rec.Fields("ColId").Value = Val(dtDes.Rows(intI).Item("ColID"))
                                    rec.Fields("Ident").Value = rs1.Fields("Ident").Value
                                    rec.Fields("ParentID").Value = rs1.Fields("ParentID").Value
                                    j = j + 1
                                    rs1.MoveNext()
                                    rec.Update()
                                End While
                            Next
                            rs1.Close()
                            rec.Close()
                        End If
                    End If
                End If
                MenuItem1.Enabled = True
                MenuItem2.Enabled = True

            End If
            ' display only requeries when an edited flag is set, and addnode and renameNode set
            ' the current tree's flag.
            If CboLstTmp.SelectedIndex = 0 Then
                Call display("Lists")
            Else
                Call display("Template")
            End If

            GC.Collect()
            enable()
            ' Closes the shared recordset if an action left it open, so its next Open succeeds.
            If rec.State <> 0 Then rec.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
            If rec.State <> 0 Then rec.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Hides the name panel without writing anything and unlocks Home.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        pnlFolder.Visible = False
        enable()
        MenuItem1.Enabled = True
        MenuItem2.Enabled = True
    End Sub

    ''' <summary>
    ''' Connects if needed, then sets the combo to 0, which raises SelectedIndexChanged and loads
    ''' the list tree. The Resize call returns at once because bool_initialize is still False, so
    ''' the layout is picked directly below.
    ''' </summary>
    Private Sub frmHome_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not Initialize_App.Connected Then Initialize_App.Connect()
        CboLstTmp.SelectedIndex = 0
        frmHome_Resize(sender, e)
        If Screen.PrimaryScreen.Bounds.Width > Screen.PrimaryScreen.Bounds.Height Then
            Call landscape()
        ElseIf Screen.PrimaryScreen.Bounds.Height > Screen.PrimaryScreen.Bounds.Width Then
            Call portrait()
        Else
            Call Square()
        End If
        If App_State = 0 Then
            ' Remaining uses are 15 minus one less than the count: a count of 4 shows 12.
            MsgBox("Evaluation Version will Expire After " & 15 - CInt(Initialize_App.Get_Set_Count - 1) & " Uses. Please Register")
        End If
        bool_initialize = True
    End Sub

    ''' <summary>
    ''' Picks the layout from the screen's bounds rather than the form's size, with equal sides
    ''' taking Square. It only runs after Load has finished.
    ''' </summary>
    Private Sub frmHome_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If Not bool_initialize Then Exit Sub
        If Screen.PrimaryScreen.Bounds.Width > Screen.PrimaryScreen.Bounds.Height Then
            Call landscape()
        ElseIf Screen.PrimaryScreen.Bounds.Height > Screen.PrimaryScreen.Bounds.Width Then
            Call portrait()
        Else
            Call Square()
        End If
    End Sub

    ''' <summary>
    ''' Creates a new license form on every click.
    ''' </summary>
    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem14.Click
        objLic = New frmLicense
        objLic.Show()
    End Sub
End Class
