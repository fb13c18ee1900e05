Partial Class frmHome
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents PnlList As System.Windows.Forms.Panel
    Friend WithEvents TreeList As System.Windows.Forms.TreeView
    Friend WithEvents PnlTemplate As System.Windows.Forms.Panel
    Friend WithEvents TreeTemplate As System.Windows.Forms.TreeView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem17 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem18 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem19 As System.Windows.Forms.MenuItem
    Friend WithEvents pnlFolder As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LblType As System.Windows.Forms.Label
    Friend WithEvents CboLstTmp As System.Windows.Forms.ComboBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents CmdNew As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdOK As System.Windows.Forms.Button
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblText As System.Windows.Forms.Label
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmHome))
        Me.MainMenu1 = New System.Windows.Forms.MainMenu()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.MenuItem4 = New System.Windows.Forms.MenuItem()
        Me.MenuItem5 = New System.Windows.Forms.MenuItem()
        Me.MenuItem9 = New System.Windows.Forms.MenuItem()
        Me.MenuItem6 = New System.Windows.Forms.MenuItem()
        Me.MenuItem7 = New System.Windows.Forms.MenuItem()
        Me.MenuItem8 = New System.Windows.Forms.MenuItem()
        Me.MenuItem11 = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.MenuItem18 = New System.Windows.Forms.MenuItem()
        Me.MenuItem17 = New System.Windows.Forms.MenuItem()
        Me.MenuItem14 = New System.Windows.Forms.MenuItem()
        Me.MenuItem10 = New System.Windows.Forms.MenuItem()
        Me.MenuItem12 = New System.Windows.Forms.MenuItem()
        Me.MenuItem13 = New System.Windows.Forms.MenuItem()
        Me.MenuItem19 = New System.Windows.Forms.MenuItem()
        Me.PnlList = New System.Windows.Forms.Panel()
        Me.TreeList = New System.Windows.Forms.TreeView()
        Me.ImageList1 = New System.Windows.Forms.ImageList()
        Me.PnlTemplate = New System.Windows.Forms.Panel()
        Me.TreeTemplate = New System.Windows.Forms.TreeView()
        Me.pnlFolder = New System.Windows.Forms.Panel()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.CmdOK = New System.Windows.Forms.Button()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.lblText = New System.Windows.Forms.Label()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.CboLstTmp = New System.Windows.Forms.ComboBox()
        Me.LblType = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.CmdNew = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.MainMenu1.MenuItems.Add(Me.MenuItem1)
        Me.MainMenu1.MenuItems.Add(Me.MenuItem2)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem3)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem4)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem5)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem9)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem6)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem7)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem8)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem11)
        Me.MenuItem1.Text = "Folders"
        '
        'MenuItem3
        '
        Me.MenuItem3.Text = "New Folder"
        '
        'MenuItem4
        '
        Me.MenuItem4.Text = "Rename Folder"
        '
        'MenuItem5
        '
        Me.MenuItem5.Text = "Delete Folder"
        '
        'MenuItem9
        '
        Me.MenuItem9.Text = "-"
        '
        'MenuItem6
        '
        Me.MenuItem6.Text = "Duplicate List"
        '
        'MenuItem7
        '
        Me.MenuItem7.Text = "Rename List"
        '
        'MenuItem8
        '
        Me.MenuItem8.Text = "Delete List"
        '
        'MenuItem11
        '
        Me.MenuItem11.Text = "List Note"
        '
        'MenuItem2
        '
        Me.MenuItem2.MenuItems.Add(Me.MenuItem18)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem17)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem14)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem10)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem12)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem13)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem19)
        Me.MenuItem2.Text = "Options"
        '
        'MenuItem18
        '
        Me.MenuItem18.Text = "About MxList"
        '
        'MenuItem17
        '
        Me.MenuItem17.Text = "Help"
        '
        'MenuItem14
        '
        Me.MenuItem14.Text = "Register"
        '
        'MenuItem10
        '
        Me.MenuItem10.Text = "-"
        '
        'MenuItem12
        '
        Me.MenuItem12.Text = "Set Password"
        '
        'MenuItem13
        '
        Me.MenuItem13.Text = "-"
        '
        'MenuItem19
        '
        Me.MenuItem19.Text = "Create Template From List"
        '
        'PnlList
        '
        Me.PnlList.BackColor = System.Drawing.Color.White
        Me.PnlList.Controls.Add(Me.TreeList)
        Me.PnlList.Location = New System.Drawing.Point(0, 25)
        Me.PnlList.Size = New System.Drawing.Size(239, 130)
        '
        'TreeList
        '
        Me.TreeList.ImageList = Me.ImageList1
        Me.TreeList.ShowLines = False
        Me.TreeList.Size = New System.Drawing.Size(239, 130)
        '
        'ImageList1
        '
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource1"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource2"), System.Drawing.Image))
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        '
        'PnlTemplate
        '
        Me.PnlTemplate.BackColor = System.Drawing.Color.White
        Me.PnlTemplate.Controls.Add(Me.TreeTemplate)
        Me.PnlTemplate.Location = New System.Drawing.Point(0, 25)
        Me.PnlTemplate.Size = New System.Drawing.Size(318, 130)
        '
        'TreeTemplate
        '
        Me.TreeTemplate.ImageList = Me.ImageList1
        Me.TreeTemplate.ShowLines = False
        Me.TreeTemplate.Size = New System.Drawing.Size(239, 130)
        '
        'pnlFolder
        '
        Me.pnlFolder.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.pnlFolder.Controls.Add(Me.cmdCancel)
        Me.pnlFolder.Controls.Add(Me.CmdOK)
        Me.pnlFolder.Controls.Add(Me.txtName)
        Me.pnlFolder.Controls.Add(Me.lblText)
        Me.pnlFolder.Controls.Add(Me.TreeView1)
        Me.pnlFolder.Location = New System.Drawing.Point(20, 40)
        Me.pnlFolder.Size = New System.Drawing.Size(245, 99)
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(160, 63)
        Me.cmdCancel.Size = New System.Drawing.Size(60, 20)
        Me.cmdCancel.Text = "Cancel"
        '
        'CmdOK
        '
        Me.CmdOK.Location = New System.Drawing.Point(88, 63)
        Me.CmdOK.Size = New System.Drawing.Size(60, 20)
        Me.CmdOK.Text = "OK"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(20, 31)
        Me.txtName.Size = New System.Drawing.Size(200, 22)
        Me.txtName.Text = ""
        '
        'lblText
        '
        Me.lblText.Location = New System.Drawing.Point(20, 15)
        Me.lblText.Size = New System.Drawing.Size(200, 20)
        Me.lblText.Text = "Enter a new name for the list"
        '
        'TreeView1
        '
        Me.TreeView1.ImageIndex = -1
        Me.TreeView1.SelectedImageIndex = -1
        Me.TreeView1.Size = New System.Drawing.Size(245, 99)
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(48, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Panel1.Controls.Add(Me.CboLstTmp)
        Me.Panel1.Controls.Add(Me.LblType)
        Me.Panel1.Size = New System.Drawing.Size(239, 30)
        '
        'CboLstTmp
        '
        Me.CboLstTmp.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CboLstTmp.Items.Add("Lists")
        Me.CboLstTmp.Items.Add("Templates")
        Me.CboLstTmp.Location = New System.Drawing.Point(112, 3)
        Me.CboLstTmp.Size = New System.Drawing.Size(122, 23)
        '
        'LblType
        '
        Me.LblType.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LblType.ForeColor = System.Drawing.Color.Snow
        Me.LblType.Location = New System.Drawing.Point(-28, 3)
        Me.LblType.Size = New System.Drawing.Size(140, 23)
        Me.LblType.Text = "Templates"
        Me.LblType.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(48, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.Panel2.Controls.Add(Me.CmdNew)
        Me.Panel2.Location = New System.Drawing.Point(0, 152)
        Me.Panel2.Size = New System.Drawing.Size(239, 36)
        '
        'CmdNew
        '
        Me.CmdNew.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Bold)
        Me.CmdNew.Location = New System.Drawing.Point(3, 7)
        Me.CmdNew.Size = New System.Drawing.Size(230, 22)
        Me.CmdNew.Text = "New Template"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(0, 64)
        Me.Label6.Size = New System.Drawing.Size(32, 20)
        Me.Label6.Text = "Label6"
        '
        'frmHome
        '
        Me.ClientSize = New System.Drawing.Size(234, 166)
        Me.Controls.Add(Me.PnlList)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.PnlTemplate)
        Me.Controls.Add(Me.pnlFolder)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "MxList"

    End Sub

End Class
