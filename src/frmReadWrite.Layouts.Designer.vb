Partial Public Class frmReadWrite
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmReadWrite))
        Me.pnlGrid = New System.Windows.Forms.Panel
        Me.cboNavigation = New System.Windows.Forms.ComboBox
        Me.flgGrid = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.PictureBoxViews = New System.Windows.Forms.PictureBox
        Me.cmdHome = New System.Windows.Forms.Button
        Me.lblLTID = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.CboViews = New System.Windows.Forms.ComboBox
        Me.lblListName = New System.Windows.Forms.Label
        Me.ImageListChecks = New System.Windows.Forms.ImageList
        Me.ImageListFlag = New System.Windows.Forms.ImageList
        Me.ImageListState = New System.Windows.Forms.ImageList
        Me.ImageListView = New System.Windows.Forms.ImageList
        Me.ImageListTree = New System.Windows.Forms.ImageList
        Me.ContextMenuAll = New System.Windows.Forms.ContextMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.ToolBar1 = New System.Windows.Forms.ToolBar
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton3 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton4 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton5 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton6 = New System.Windows.Forms.ToolBarButton
        Me.ImageListToolBar = New System.Windows.Forms.ImageList
        Me.pnlGrid.Controls.Add(Me.cboNavigation)
        Me.pnlGrid.Controls.Add(Me.flgGrid)
        Me.pnlGrid.Controls.Add(Me.Panel2)
        Me.pnlGrid.Location = New System.Drawing.Point(0, 24)
        Me.pnlGrid.Size = New System.Drawing.Size(240, 164)
        Me.cboNavigation.Location = New System.Drawing.Point(96, 4)
        Me.cboNavigation.Size = New System.Drawing.Size(144, 22)
        Me.flgGrid.Cols.Count = 0
        Me.flgGrid.Cols.Fixed = 0
        Me.flgGrid.ForeColor = System.Drawing.SystemColors.ControlText
        Me.flgGrid.Location = New System.Drawing.Point(0, 32)
        Me.flgGrid.Rows.Count = 3
        Me.flgGrid.Size = New System.Drawing.Size(239, 130)
        Me.flgGrid.Styles.EmptyArea.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.flgGrid.Styles.EmptyArea.Border.Color = System.Drawing.SystemColors.ControlDarkDark
        Me.flgGrid.Styles.Fixed.BackColor = System.Drawing.SystemColors.Control
        Me.flgGrid.Styles.Fixed.Border.Color = System.Drawing.SystemColors.ControlDark
        Me.flgGrid.Styles.Fixed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.flgGrid.Styles.Frozen.BackColor = System.Drawing.Color.Beige
        Me.flgGrid.Styles.Highlight.BackColor = System.Drawing.SystemColors.Highlight
        Me.flgGrid.Styles.Highlight.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.flgGrid.Styles.Search.BackColor = System.Drawing.SystemColors.Highlight
        Me.flgGrid.Styles.Search.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.flgGrid.SupportInfo = "6QDIDo8DTAldAL0O2gKpCEcATQ5KAnEI1ACjDmcCxghmAKkO0gKwCIwAmQ5kAv8IbQB0DvEC"
        Me.flgGrid.Tree.Indent = 16
        Me.flgGrid.Tree.NodeImageCollapsed = CType(resources.GetObject("flgGrid.Tree.NodeImageCollapsed"), System.Drawing.Image)
        Me.flgGrid.Tree.NodeImageExpanded = CType(resources.GetObject("flgGrid.Tree.NodeImageExpanded"), System.Drawing.Image)
        Me.Panel2.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Panel2.Controls.Add(Me.PictureBoxViews)
        Me.Panel2.Controls.Add(Me.cmdHome)
        Me.Panel2.Size = New System.Drawing.Size(240, 32)
        Me.PictureBoxViews.Location = New System.Drawing.Point(6, 4)
        Me.PictureBoxViews.Size = New System.Drawing.Size(24, 22)
        Me.cmdHome.Location = New System.Drawing.Point(34, 6)
        Me.cmdHome.Size = New System.Drawing.Size(56, 20)
        Me.cmdHome.Text = "Home"
        Me.lblLTID.Location = New System.Drawing.Point(32, 8)
        Me.lblLTID.Size = New System.Drawing.Size(24, 20)
        Me.lblLTID.Text = "fdsfdsf"
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(48, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Panel1.Controls.Add(Me.CboViews)
        Me.Panel1.Controls.Add(Me.lblListName)
        Me.Panel1.Size = New System.Drawing.Size(240, 24)
        Me.CboViews.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CboViews.Items.Add("List View")
        Me.CboViews.Items.Add("Tree View")
        Me.CboViews.Items.Add("Item View")
        Me.CboViews.Items.Add("Note View")
        Me.CboViews.Items.Add("Columns")
        Me.CboViews.Items.Add("All Lists")
        Me.CboViews.Location = New System.Drawing.Point(136, 0)
        Me.CboViews.Size = New System.Drawing.Size(104, 23)
        Me.lblListName.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblListName.ForeColor = System.Drawing.Color.Snow
        Me.lblListName.Location = New System.Drawing.Point(1, 4)
        Me.lblListName.Size = New System.Drawing.Size(127, 20)
        Me.lblListName.Text = "ListName"
        Me.lblListName.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ImageListChecks.Images.Add(CType(resources.GetObject("resource"), System.Drawing.Image))
        Me.ImageListChecks.Images.Add(CType(resources.GetObject("resource1"), System.Drawing.Image))
        Me.ImageListChecks.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageListFlag.Images.Add(CType(resources.GetObject("resource2"), System.Drawing.Image))
        Me.ImageListFlag.Images.Add(CType(resources.GetObject("resource3"), System.Drawing.Image))
        Me.ImageListFlag.ImageSize = New System.Drawing.Size(20, 18)
        Me.ImageListState.Images.Add(CType(resources.GetObject("resource4"), System.Drawing.Image))
        Me.ImageListState.Images.Add(CType(resources.GetObject("resource5"), System.Drawing.Image))
        Me.ImageListState.Images.Add(CType(resources.GetObject("resource6"), System.Drawing.Image))
        Me.ImageListState.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageListView.Images.Add(CType(resources.GetObject("resource7"), System.Drawing.Image))
        Me.ImageListView.Images.Add(CType(resources.GetObject("resource8"), System.Drawing.Image))
        Me.ImageListView.ImageSize = New System.Drawing.Size(24, 22)
        Me.ImageListTree.Images.Add(CType(resources.GetObject("resource9"), System.Drawing.Image))
        Me.ImageListTree.Images.Add(CType(resources.GetObject("resource10"), System.Drawing.Image))
        Me.ImageListTree.ImageSize = New System.Drawing.Size(16, 16)
        Me.ContextMenuAll.MenuItems.Add(Me.MenuItem1)
        Me.ContextMenuAll.MenuItems.Add(Me.MenuItem2)
        Me.ContextMenuAll.MenuItems.Add(Me.MenuItem3)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem4)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem5)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem6)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem7)
        Me.MenuItem1.Text = "List"
        Me.MenuItem4.Text = "Duplicate Items"
        Me.MenuItem5.Text = "Delete Checked Items"
        Me.MenuItem6.Text = "Delete Selected Items"
        Me.MenuItem7.Text = "Clear Columns"
        Me.MenuItem2.MenuItems.Add(Me.MenuItem8)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem9)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem10)
        Me.MenuItem2.Text = "View"
        Me.MenuItem8.Text = "Sort by"
        Me.MenuItem9.Text = "Expand All"
        Me.MenuItem10.Text = "Collapse All"
        Me.MenuItem3.MenuItems.Add(Me.MenuItem11)
        Me.MenuItem3.MenuItems.Add(Me.MenuItem12)
        Me.MenuItem3.MenuItems.Add(Me.MenuItem13)
        Me.MenuItem3.MenuItems.Add(Me.MenuItem14)
        Me.MenuItem3.Text = "Options"
        Me.MenuItem11.Text = "Category Values"
        Me.MenuItem12.Text = "Export items to new list"
        Me.MenuItem13.Text = "Help"
        Me.MenuItem14.Text = "About MxList"
        Me.ToolBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolBar1.Buttons.Add(Me.ToolBarButton1)
        Me.ToolBar1.Buttons.Add(Me.ToolBarButton2)
        Me.ToolBar1.Buttons.Add(Me.ToolBarButton3)
        Me.ToolBar1.Buttons.Add(Me.ToolBarButton4)
        Me.ToolBar1.Buttons.Add(Me.ToolBarButton5)
        Me.ToolBar1.Buttons.Add(Me.ToolBarButton6)
        Me.ToolBar1.ContextMenu = Me.ContextMenuAll
        Me.ToolBar1.ImageList = Me.ImageListToolBar
        Me.ToolBarButton1.ImageIndex = 0
        Me.ToolBarButton2.ImageIndex = 1
        Me.ToolBarButton3.ImageIndex = 2
        Me.ToolBarButton4.ImageIndex = 3
        Me.ToolBarButton5.DropDownMenu = Me.ContextMenuAll
        Me.ToolBarButton5.ImageIndex = 4
        Me.ToolBarButton5.Style = System.Windows.Forms.ToolBarButtonStyle.DropDownButton
        Me.ToolBarButton6.ImageIndex = 5
        Me.ImageListToolBar.Images.Add(CType(resources.GetObject("resource11"), System.Drawing.Image))
        Me.ImageListToolBar.Images.Add(CType(resources.GetObject("resource12"), System.Drawing.Image))
        Me.ImageListToolBar.Images.Add(CType(resources.GetObject("resource13"), System.Drawing.Image))
        Me.ImageListToolBar.Images.Add(CType(resources.GetObject("resource14"), System.Drawing.Image))
        Me.ImageListToolBar.Images.Add(CType(resources.GetObject("resource15"), System.Drawing.Image))
        Me.ImageListToolBar.Images.Add(CType(resources.GetObject("resource16"), System.Drawing.Image))
        Me.ImageListToolBar.ImageSize = New System.Drawing.Size(24, 18)
        Me.ClientSize = New System.Drawing.Size(238, 189)
        Me.ControlBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Controls.Add(Me.pnlGrid)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblLTID)
        Me.Controls.Add(Me.ToolBar1)

    End Sub

    Protected Function Portrait()

        Me.pnlGrid.Location = New System.Drawing.Point(0, 26)
        Me.pnlGrid.Size = New System.Drawing.Size(240, 246)
        Me.flgGrid.Location = New System.Drawing.Point(0, 26)
        Me.flgGrid.Size = New System.Drawing.Size(240, 213)
        Me.Panel2.Size = New System.Drawing.Size(240, 50)
        Me.PictureBoxViews.Location = New System.Drawing.Point(6, 2)
        Me.PictureBoxViews.Size = New System.Drawing.Size(24, 22)
        Me.cboNavigation.Location = New System.Drawing.Point(97, 3)
        Me.cboNavigation.Size = New System.Drawing.Size(138, 22)
        Me.cmdHome.Location = New System.Drawing.Point(38, 3)
        Me.cmdHome.Size = New System.Drawing.Size(56, 20)
        Me.lblLTID.Location = New System.Drawing.Point(32, 8)
        Me.lblLTID.Size = New System.Drawing.Size(24, 20)
        Me.Panel1.Size = New System.Drawing.Size(240, 40)
        Me.CboViews.Location = New System.Drawing.Point(132, 3)
        Me.CboViews.Size = New System.Drawing.Size(107, 23)
        Me.lblListName.Location = New System.Drawing.Point(1, 4)
        Me.lblListName.Size = New System.Drawing.Size(133, 20)
        Me.ImageListChecks.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageListFlag.ImageSize = New System.Drawing.Size(20, 18)
        Me.ImageListState.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageListView.ImageSize = New System.Drawing.Size(24, 22)
        Me.ImageListTree.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageListToolBar.ImageSize = New System.Drawing.Size(24, 18)
        Me.ClientSize = New System.Drawing.Size(240, 300)

    End Function
    Protected Function landscape()
        Me.pnlGrid.Location = New System.Drawing.Point(0, 26)
        Me.pnlGrid.Size = New System.Drawing.Size(320, 158)
        Me.flgGrid.Location = New System.Drawing.Point(1, 26)
        Me.flgGrid.Size = New System.Drawing.Size(318, 130)
        Me.flgGrid.Tree.Indent = 16
        Me.Panel2.Size = New System.Drawing.Size(320, 40)
        Me.PictureBoxViews.Location = New System.Drawing.Point(6, 2)
        Me.PictureBoxViews.Size = New System.Drawing.Size(24, 22)
        Me.cboNavigation.Location = New System.Drawing.Point(97, 2)
        Me.cboNavigation.Size = New System.Drawing.Size(222, 20)
        Me.cmdHome.Location = New System.Drawing.Point(38, 3)
        Me.cmdHome.Size = New System.Drawing.Size(56, 20)
        Me.lblLTID.Location = New System.Drawing.Point(32, 8)
        Me.lblLTID.Size = New System.Drawing.Size(24, 20)
        Me.Panel1.Size = New System.Drawing.Size(320, 40)
        Me.CboViews.Location = New System.Drawing.Point(132, 3)
        Me.CboViews.Size = New System.Drawing.Size(187, 23)
        Me.lblListName.Location = New System.Drawing.Point(1, 4)
        Me.lblListName.Size = New System.Drawing.Size(133, 20)
        Me.ImageListChecks.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageListFlag.ImageSize = New System.Drawing.Size(20, 18)
        Me.ImageListState.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageListView.ImageSize = New System.Drawing.Size(24, 22)
        Me.ImageListTree.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageListToolBar.ImageSize = New System.Drawing.Size(24, 18)
        Me.ClientSize = New System.Drawing.Size(320, 212)
    End Function

    Protected Function square()
        Me.pnlGrid.Location = New System.Drawing.Point(0, 24)
        Me.pnlGrid.Size = New System.Drawing.Size(240, 164)
        Me.cboNavigation.Location = New System.Drawing.Point(96, 4)
        Me.cboNavigation.Size = New System.Drawing.Size(144, 22)
        Me.flgGrid.Location = New System.Drawing.Point(0, 34)
        Me.flgGrid.Size = New System.Drawing.Size(239, 130)
        Me.Panel2.Size = New System.Drawing.Size(240, 32)
        Me.PictureBoxViews.Location = New System.Drawing.Point(6, 4)
        Me.PictureBoxViews.Size = New System.Drawing.Size(24, 22)
        Me.cmdHome.Location = New System.Drawing.Point(34, 4)
        Me.cmdHome.Size = New System.Drawing.Size(56, 20)
        Me.lblLTID.Location = New System.Drawing.Point(32, 8)
        Me.lblLTID.Size = New System.Drawing.Size(24, 20)
        Me.Panel1.Size = New System.Drawing.Size(240, 24)
        Me.CboViews.Location = New System.Drawing.Point(128, 0)
        Me.CboViews.Size = New System.Drawing.Size(112, 23)
        Me.lblListName.Location = New System.Drawing.Point(1, 4)
        Me.lblListName.Size = New System.Drawing.Size(119, 20)
        Me.ImageListChecks.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageListFlag.ImageSize = New System.Drawing.Size(20, 18)
        Me.ImageListState.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageListView.ImageSize = New System.Drawing.Size(24, 22)
        Me.ImageListTree.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageListToolBar.ImageSize = New System.Drawing.Size(24, 18)
        Me.ClientSize = New System.Drawing.Size(240, 216)

    End Function

End Class
