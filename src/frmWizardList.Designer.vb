Partial Class frmWizardList
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)

    End Sub
    Friend WithEvents pnlWizardTree As System.Windows.Forms.Panel
    Friend WithEvents cmdNextWizard As System.Windows.Forms.Button
    Friend WithEvents cmdCancelWizard As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents pnlWizardColumns As System.Windows.Forms.Panel
    Friend WithEvents cboTree As System.Windows.Forms.ListView
    Friend WithEvents cmdColumnDetails As System.Windows.Forms.Button
    Friend WithEvents cmdDesSrcAll As System.Windows.Forms.Button
    Friend WithEvents cmdSrcDesAll As System.Windows.Forms.Button
    Friend WithEvents cmdDesSrc As System.Windows.Forms.Button
    Friend WithEvents cmdSrcDes As System.Windows.Forms.Button
    Friend WithEvents lstSrcCol As System.Windows.Forms.ListBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmdNextWizardCol As System.Windows.Forms.Button
    Friend WithEvents cmdCancelWizardCol As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CollumName As System.Windows.Forms.ColumnHeader
    Friend WithEvents pnlFolder As System.Windows.Forms.Panel
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdOK As System.Windows.Forms.Button
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblText As System.Windows.Forms.Label
    Friend WithEvents TreeView2 As System.Windows.Forms.TreeView
    Friend WithEvents treeTemplate As System.Windows.Forms.TreeView
    Friend WithEvents ImageList3 As System.Windows.Forms.ImageList
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu

    '	Required by the Windows form Designer
    '	It can be modified using the form designer.  
    '	Do not modify using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmWizardList))
        Me.pnlWizardTree = New System.Windows.Forms.Panel
        Me.treeTemplate = New System.Windows.Forms.TreeView
        Me.ImageList1 = New System.Windows.Forms.ImageList
        Me.cmdNextWizard = New System.Windows.Forms.Button
        Me.cmdCancelWizard = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.pnlWizardColumns = New System.Windows.Forms.Panel
        Me.cboTree = New System.Windows.Forms.ListView
        Me.CollumName = New System.Windows.Forms.ColumnHeader
        Me.cmdColumnDetails = New System.Windows.Forms.Button
        Me.cmdDesSrcAll = New System.Windows.Forms.Button
        Me.cmdSrcDesAll = New System.Windows.Forms.Button
        Me.cmdDesSrc = New System.Windows.Forms.Button
        Me.cmdSrcDes = New System.Windows.Forms.Button
        Me.lstSrcCol = New System.Windows.Forms.ListBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmdNextWizardCol = New System.Windows.Forms.Button
        Me.cmdCancelWizardCol = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.pnlFolder = New System.Windows.Forms.Panel
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.CmdOK = New System.Windows.Forms.Button
        Me.txtName = New System.Windows.Forms.TextBox
        Me.lblText = New System.Windows.Forms.Label
        Me.TreeView2 = New System.Windows.Forms.TreeView
        Me.ImageList3 = New System.Windows.Forms.ImageList
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        '
        'pnlWizardTree
        '
        Me.pnlWizardTree.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.pnlWizardTree.Controls.Add(Me.treeTemplate)
        Me.pnlWizardTree.Controls.Add(Me.cmdNextWizard)
        Me.pnlWizardTree.Controls.Add(Me.cmdCancelWizard)
        Me.pnlWizardTree.Controls.Add(Me.Label1)
        Me.pnlWizardTree.Size = New System.Drawing.Size(232, 188)
        '
        'treeTemplate
        '
        Me.treeTemplate.ImageList = Me.ImageList1
        Me.treeTemplate.Location = New System.Drawing.Point(24, 32)
        Me.treeTemplate.Size = New System.Drawing.Size(192, 127)
        '
        'ImageList1
        '
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource1"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource2"), System.Drawing.Image))
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        '
        'cmdNextWizard
        '
        Me.cmdNextWizard.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular)
        Me.cmdNextWizard.Location = New System.Drawing.Point(136, 162)
        Me.cmdNextWizard.Size = New System.Drawing.Size(60, 20)
        Me.cmdNextWizard.Text = "Next"
        '
        'cmdCancelWizard
        '
        Me.cmdCancelWizard.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular)
        Me.cmdCancelWizard.Location = New System.Drawing.Point(40, 162)
        Me.cmdCancelWizard.Size = New System.Drawing.Size(60, 20)
        Me.cmdCancelWizard.Text = "Cancel"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(24, 8)
        Me.Label1.Size = New System.Drawing.Size(200, 22)
        Me.Label1.Text = "Choose the type of list to create"
        '
        'pnlWizardColumns
        '
        Me.pnlWizardColumns.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.pnlWizardColumns.Controls.Add(Me.cboTree)
        Me.pnlWizardColumns.Controls.Add(Me.cmdColumnDetails)
        Me.pnlWizardColumns.Controls.Add(Me.cmdDesSrcAll)
        Me.pnlWizardColumns.Controls.Add(Me.cmdSrcDesAll)
        Me.pnlWizardColumns.Controls.Add(Me.cmdDesSrc)
        Me.pnlWizardColumns.Controls.Add(Me.cmdSrcDes)
        Me.pnlWizardColumns.Controls.Add(Me.lstSrcCol)
        Me.pnlWizardColumns.Controls.Add(Me.Label3)
        Me.pnlWizardColumns.Controls.Add(Me.cmdNextWizardCol)
        Me.pnlWizardColumns.Controls.Add(Me.cmdCancelWizardCol)
        Me.pnlWizardColumns.Controls.Add(Me.Label2)
        Me.pnlWizardColumns.Location = New System.Drawing.Point(0, 8)
        Me.pnlWizardColumns.Size = New System.Drawing.Size(234, 182)
        '
        'cboTree
        '
        Me.cboTree.CheckBoxes = True
        Me.cboTree.Columns.Add(Me.CollumName)
        Me.cboTree.FullRowSelect = True
        Me.cboTree.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.cboTree.Location = New System.Drawing.Point(96, 32)
        Me.cboTree.Size = New System.Drawing.Size(92, 96)
        Me.cboTree.View = System.Windows.Forms.View.Details
        '
        'CollumName
        '
        Me.CollumName.Text = "Column Name"
        Me.CollumName.Width = 92
        '
        'cmdColumnDetails
        '
        Me.cmdColumnDetails.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular)
        Me.cmdColumnDetails.Location = New System.Drawing.Point(104, 134)
        Me.cmdColumnDetails.Size = New System.Drawing.Size(95, 20)
        Me.cmdColumnDetails.Text = "Col. Details"
        '
        'cmdDesSrcAll
        '
        Me.cmdDesSrcAll.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmdDesSrcAll.Location = New System.Drawing.Point(72, 96)
        Me.cmdDesSrcAll.Size = New System.Drawing.Size(32, 20)
        Me.cmdDesSrcAll.Text = "<<"
        '
        'cmdSrcDesAll
        '
        Me.cmdSrcDesAll.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmdSrcDesAll.Location = New System.Drawing.Point(72, 80)
        Me.cmdSrcDesAll.Size = New System.Drawing.Size(32, 20)
        Me.cmdSrcDesAll.Text = ">>"
        '
        'cmdDesSrc
        '
        Me.cmdDesSrc.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Bold)
        Me.cmdDesSrc.Location = New System.Drawing.Point(72, 64)
        Me.cmdDesSrc.Size = New System.Drawing.Size(32, 20)
        Me.cmdDesSrc.Text = "<"
        '
        'cmdSrcDes
        '
        Me.cmdSrcDes.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Bold)
        Me.cmdSrcDes.Location = New System.Drawing.Point(72, 48)
        Me.cmdSrcDes.Size = New System.Drawing.Size(32, 20)
        Me.cmdSrcDes.Text = ">"
        '
        'lstSrcCol
        '
        Me.lstSrcCol.Location = New System.Drawing.Point(2, 32)
        Me.lstSrcCol.Size = New System.Drawing.Size(71, 100)
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(120, 2)
        Me.Label3.Size = New System.Drawing.Size(87, 32)
        Me.Label3.Text = "Columns for the new list :"
        '
        'cmdNextWizardCol
        '
        Me.cmdNextWizardCol.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular)
        Me.cmdNextWizardCol.Location = New System.Drawing.Point(112, 158)
        Me.cmdNextWizardCol.Size = New System.Drawing.Size(64, 20)
        Me.cmdNextWizardCol.Text = "Next"
        '
        'cmdCancelWizardCol
        '
        Me.cmdCancelWizardCol.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular)
        Me.cmdCancelWizardCol.Location = New System.Drawing.Point(24, 158)
        Me.cmdCancelWizardCol.Size = New System.Drawing.Size(64, 20)
        Me.cmdCancelWizardCol.Text = "Cancel"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(24, 2)
        Me.Label2.Size = New System.Drawing.Size(64, 32)
        Me.Label2.Text = "Available columns :"
        '
        'pnlFolder
        '
        Me.pnlFolder.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.pnlFolder.Controls.Add(Me.cmdCancel)
        Me.pnlFolder.Controls.Add(Me.CmdOK)
        Me.pnlFolder.Controls.Add(Me.txtName)
        Me.pnlFolder.Controls.Add(Me.lblText)
        Me.pnlFolder.Controls.Add(Me.TreeView2)
        Me.pnlFolder.Location = New System.Drawing.Point(5, 40)
        Me.pnlFolder.Size = New System.Drawing.Size(225, 99)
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
        'TreeView2
        '
        Me.TreeView2.ImageIndex = -1
        Me.TreeView2.SelectedImageIndex = -1
        Me.TreeView2.Size = New System.Drawing.Size(225, 99)
        '
        'ImageList3
        '
        Me.ImageList3.Images.Add(CType(resources.GetObject("resource3"), System.Drawing.Image))
        Me.ImageList3.Images.Add(CType(resources.GetObject("resource4"), System.Drawing.Image))
        Me.ImageList3.Images.Add(CType(resources.GetObject("resource5"), System.Drawing.Image))
        Me.ImageList3.Images.Add(CType(resources.GetObject("resource6"), System.Drawing.Image))
        Me.ImageList3.ImageSize = New System.Drawing.Size(24, 24)
        '
        'frmWizardList
        '
        Me.Menu = Me.MainMenu1
        Me.ClientSize = New System.Drawing.Size(250, 199)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlWizardTree)
        Me.Controls.Add(Me.pnlWizardColumns)
        Me.Controls.Add(Me.pnlFolder)
        Me.Text = "MxList-List Creation"

    End Sub

End Class
