Option Strict Off
Option Explicit On
Partial Public Class frmTreeView
	Inherits System.Windows.Forms.Form
    Friend WithEvents pnlTree As System.Windows.Forms.Panel
    Friend WithEvents cmdRefreshTree As System.Windows.Forms.Button
    Friend WithEvents cboTree As System.Windows.Forms.ListView
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TreeItems As System.Windows.Forms.TreeView
    Friend WithEvents CollumName As System.Windows.Forms.ColumnHeader
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents CboViews As System.Windows.Forms.ComboBox
    Friend WithEvents lblListName As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim ListViewItem31 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmTreeView))
        Me.pnlTree = New System.Windows.Forms.Panel
        Me.cmdRefreshTree = New System.Windows.Forms.Button
        Me.cboTree = New System.Windows.Forms.ListView
        Me.CollumName = New System.Windows.Forms.ColumnHeader
        Me.Label7 = New System.Windows.Forms.Label
        Me.TreeItems = New System.Windows.Forms.TreeView
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.CboViews = New System.Windows.Forms.ComboBox
        Me.lblListName = New System.Windows.Forms.Label
        Me.ImageListToolBar = New System.Windows.Forms.ImageList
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
        '
        'pnlTree
        '
        Me.pnlTree.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.pnlTree.Controls.Add(Me.cmdRefreshTree)
        Me.pnlTree.Controls.Add(Me.cboTree)
        Me.pnlTree.Controls.Add(Me.Label7)
        Me.pnlTree.Controls.Add(Me.TreeItems)
        Me.pnlTree.Location = New System.Drawing.Point(0, 32)
        Me.pnlTree.Size = New System.Drawing.Size(236, 140)
        '
        'cmdRefreshTree
        '
        Me.cmdRefreshTree.Location = New System.Drawing.Point(16, 24)
        Me.cmdRefreshTree.Size = New System.Drawing.Size(72, 21)
        Me.cmdRefreshTree.Text = "Refresh"
        '
        'cboTree
        '
        Me.cboTree.CheckBoxes = True
        Me.cboTree.Columns.Add(Me.CollumName)
        Me.cboTree.FullRowSelect = True
        Me.cboTree.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        ListViewItem31.Text = "I1"
        Me.cboTree.Items.Add(ListViewItem31)
        Me.cboTree.Location = New System.Drawing.Point(112, 8)
        Me.cboTree.Size = New System.Drawing.Size(120, 32)
        Me.cboTree.View = System.Windows.Forms.View.Details
        '
        'CollumName
        '
        Me.CollumName.Text = "Column Name"
        Me.CollumName.Width = 97
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label7.Location = New System.Drawing.Point(5, 9)
        Me.Label7.Size = New System.Drawing.Size(102, 15)
        Me.Label7.Text = "Column For Tree"
        '
        'TreeItems
        '
        Me.TreeItems.ImageIndex = -1
        Me.TreeItems.Location = New System.Drawing.Point(0, 46)
        Me.TreeItems.SelectedImageIndex = -1
        Me.TreeItems.Size = New System.Drawing.Size(232, 92)
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(0, 48, 156)
        Me.Panel1.Controls.Add(Me.CboViews)
        Me.Panel1.Controls.Add(Me.lblListName)
        Me.Panel1.Location = New System.Drawing.Point(-2, 1)
        Me.Panel1.Size = New System.Drawing.Size(239, 30)
        '
        'CboViews
        '
        Me.CboViews.Items.Add("List View")
        Me.CboViews.Items.Add("Tree View")
        Me.CboViews.Items.Add("Item View")
        Me.CboViews.Items.Add("Note View")
        Me.CboViews.Items.Add("Columns")
        Me.CboViews.Items.Add("All Lists")
        Me.CboViews.Location = New System.Drawing.Point(88, 3)
        Me.CboViews.Size = New System.Drawing.Size(144, 22)
        '
        'lblListName
        '
        Me.lblListName.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblListName.ForeColor = System.Drawing.Color.Snow
        Me.lblListName.Location = New System.Drawing.Point(1, 4)
        Me.lblListName.Size = New System.Drawing.Size(79, 20)
        Me.lblListName.Text = "ListName"
        Me.lblListName.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ImageListToolBar
        '
        Me.ImageListToolBar.Images.Add(CType(resources.GetObject("resource"), System.Drawing.Image))
        Me.ImageListToolBar.Images.Add(CType(resources.GetObject("resource1"), System.Drawing.Image))
        Me.ImageListToolBar.Images.Add(CType(resources.GetObject("resource2"), System.Drawing.Image))
        Me.ImageListToolBar.Images.Add(CType(resources.GetObject("resource3"), System.Drawing.Image))
        Me.ImageListToolBar.Images.Add(CType(resources.GetObject("resource4"), System.Drawing.Image))
        Me.ImageListToolBar.ImageSize = New System.Drawing.Size(24, 18)
        '
        'ContextMenuAll
        '
        Me.ContextMenuAll.MenuItems.Add(Me.MenuItem1)
        Me.ContextMenuAll.MenuItems.Add(Me.MenuItem2)
        Me.ContextMenuAll.MenuItems.Add(Me.MenuItem3)
        '
        'MenuItem1
        '
        Me.MenuItem1.MenuItems.Add(Me.MenuItem4)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem5)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem6)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem7)
        Me.MenuItem1.Text = "List"
        '
        'MenuItem4
        '
        Me.MenuItem4.Text = "Duplicate Items"
        '
        'MenuItem5
        '
        Me.MenuItem5.Text = "Delete Checked Items"
        '
        'MenuItem6
        '
        Me.MenuItem6.Text = "Delete Selected Items"
        '
        'MenuItem7
        '
        Me.MenuItem7.Text = "Clear Columns"
        '
        'MenuItem2
        '
        Me.MenuItem2.MenuItems.Add(Me.MenuItem8)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem9)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem10)
        Me.MenuItem2.Text = "View"
        '
        'MenuItem8
        '
        Me.MenuItem8.Text = "Sort by"
        '
        'MenuItem9
        '
        Me.MenuItem9.Text = "Expand All"
        '
        'MenuItem10
        '
        Me.MenuItem10.Text = "Collapse All"
        '
        'MenuItem3
        '
        Me.MenuItem3.MenuItems.Add(Me.MenuItem11)
        Me.MenuItem3.MenuItems.Add(Me.MenuItem12)
        Me.MenuItem3.MenuItems.Add(Me.MenuItem13)
        Me.MenuItem3.MenuItems.Add(Me.MenuItem14)
        Me.MenuItem3.Text = "Options"
        '
        'MenuItem11
        '
        Me.MenuItem11.Text = "Category Values"
        '
        'MenuItem12
        '
        Me.MenuItem12.Text = "Export items to new list"
        '
        'MenuItem13
        '
        Me.MenuItem13.Text = "Help"
        '
        'MenuItem14
        '
        Me.MenuItem14.Text = "About MxList"
        '
        'ToolBar1
        '
        Me.ToolBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolBar1.Buttons.Add(Me.ToolBarButton1)
        Me.ToolBar1.Buttons.Add(Me.ToolBarButton2)
        Me.ToolBar1.Buttons.Add(Me.ToolBarButton3)
        Me.ToolBar1.Buttons.Add(Me.ToolBarButton4)
        Me.ToolBar1.Buttons.Add(Me.ToolBarButton5)
        Me.ToolBar1.ContextMenu = Me.ContextMenuAll
        Me.ToolBar1.ImageList = Me.ImageListToolBar
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.ImageIndex = 0
        '
        'ToolBarButton2
        '
        Me.ToolBarButton2.ImageIndex = 1
        '
        'ToolBarButton3
        '
        Me.ToolBarButton3.ImageIndex = 2
        '
        'ToolBarButton4
        '
        Me.ToolBarButton4.DropDownMenu = Me.ContextMenuAll
        Me.ToolBarButton4.ImageIndex = 3
        Me.ToolBarButton4.Style = System.Windows.Forms.ToolBarButtonStyle.DropDownButton
        '
        'ToolBarButton5
        '
        Me.ToolBarButton5.ImageIndex = 4
        '
        'frmTreeView
        '
        Me.ClientSize = New System.Drawing.Size(318, 166)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlTree)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ToolBar1)
        Me.Text = "MxList-TreeView"

    End Sub
#Region " Windows Form Designer generated code "
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		MyBase.Dispose(Disposing)
	End Sub

  
#End Region
    Friend WithEvents ImageListToolBar As System.Windows.Forms.ImageList
    Friend WithEvents ContextMenuAll As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton5 As System.Windows.Forms.ToolBarButton

    
End Class
