Partial Class frmWizardTemplate
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents TreeList As System.Windows.Forms.TreeView
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmdCancelTemplate As System.Windows.Forms.Button
    Friend WithEvents cmdNewTemplate As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmWizardTemplate))
        Me.TreeList = New System.Windows.Forms.TreeView()
        Me.ImageList1 = New System.Windows.Forms.ImageList()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmdNewTemplate = New System.Windows.Forms.Button()
        Me.cmdCancelTemplate = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        '
        'TreeList
        '
        Me.TreeList.ImageList = Me.ImageList1
        Me.TreeList.Location = New System.Drawing.Point(0, 16)
        Me.TreeList.Size = New System.Drawing.Size(232, 40)
        '
        'ImageList1
        '
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource1"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource2"), System.Drawing.Image))
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(72, 64)
        Me.txtName.Size = New System.Drawing.Size(160, 22)
        Me.txtName.Text = "New Template"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Bold)
        Me.Label5.Location = New System.Drawing.Point(8, 64)
        Me.Label5.Size = New System.Drawing.Size(53, 19)
        Me.Label5.Text = "Name :"
        '
        'cmdNewTemplate
        '
        Me.cmdNewTemplate.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular)
        Me.cmdNewTemplate.Location = New System.Drawing.Point(72, 96)
        Me.cmdNewTemplate.Size = New System.Drawing.Size(60, 20)
        Me.cmdNewTemplate.Text = "OK"
        '
        'cmdCancelTemplate
        '
        Me.cmdCancelTemplate.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular)
        Me.cmdCancelTemplate.Location = New System.Drawing.Point(168, 96)
        Me.cmdCancelTemplate.Size = New System.Drawing.Size(60, 20)
        Me.cmdCancelTemplate.Text = "Cancel"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(4, 2)
        Me.Label4.Size = New System.Drawing.Size(236, 22)
        Me.Label4.Text = "Choose the list to copy :"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.Add(Me.MenuItem1)
        '
        'MenuItem1
        '
        Me.MenuItem1.Text = ""
        '
        'frmWizardTemplate
        '
        Me.Menu = Me.MainMenu1
        Me.ClientSize = New System.Drawing.Size(234, 166)
        Me.ControlBox = False
        Me.Controls.Add(Me.TreeList)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmdNewTemplate)
        Me.Controls.Add(Me.cmdCancelTemplate)
        Me.Controls.Add(Me.Label4)
        Me.Text = "MxList-Template Creation"

    End Sub

End Class
