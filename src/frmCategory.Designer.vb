Partial Class frmCategory
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Friend WithEvents pnlCat As System.Windows.Forms.Panel
    Friend WithEvents pnlValue As System.Windows.Forms.Panel
    Friend WithEvents cmdCatDelete As System.Windows.Forms.Button
    Friend WithEvents cmdCatNew As System.Windows.Forms.Button
    Friend WithEvents cmdCatOk As System.Windows.Forms.Button
    Friend WithEvents cboCategory As System.Windows.Forms.ComboBox
    Friend WithEvents lstCategory As System.Windows.Forms.ListBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancelValue As System.Windows.Forms.Button
    Friend WithEvents txtCatVal As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.pnlCat = New System.Windows.Forms.Panel()
        Me.cmdCatDelete = New System.Windows.Forms.Button()
        Me.cmdCatNew = New System.Windows.Forms.Button()
        Me.cmdCatOk = New System.Windows.Forms.Button()
        Me.cboCategory = New System.Windows.Forms.ComboBox()
        Me.lstCategory = New System.Windows.Forms.ListBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.pnlValue = New System.Windows.Forms.Panel()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancelValue = New System.Windows.Forms.Button()
        Me.txtCatVal = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu()
        Me.pnlCat.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.pnlCat.Controls.Add(Me.cmdCatDelete)
        Me.pnlCat.Controls.Add(Me.cmdCatNew)
        Me.pnlCat.Controls.Add(Me.cmdCatOk)
        Me.pnlCat.Controls.Add(Me.cboCategory)
        Me.pnlCat.Controls.Add(Me.lstCategory)
        Me.pnlCat.Controls.Add(Me.Label13)
        Me.pnlCat.Controls.Add(Me.Label12)
        Me.pnlCat.Location = New System.Drawing.Point(0, 8)
        Me.pnlCat.Size = New System.Drawing.Size(239, 176)
        Me.cmdCatDelete.Location = New System.Drawing.Point(160, 144)
        Me.cmdCatDelete.Size = New System.Drawing.Size(60, 20)
        Me.cmdCatDelete.Text = "Delete"
        Me.cmdCatNew.Location = New System.Drawing.Point(80, 144)
        Me.cmdCatNew.Size = New System.Drawing.Size(60, 20)
        Me.cmdCatNew.Text = "New"
        Me.cmdCatOk.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdCatOk.Location = New System.Drawing.Point(8, 144)
        Me.cmdCatOk.Size = New System.Drawing.Size(60, 20)
        Me.cmdCatOk.Text = "Ok"
        Me.cboCategory.Location = New System.Drawing.Point(81, 32)
        Me.cboCategory.Size = New System.Drawing.Size(143, 22)
        Me.lstCategory.Location = New System.Drawing.Point(10, 64)
        Me.lstCategory.Size = New System.Drawing.Size(214, 72)
        Me.Label13.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular)
        Me.Label13.Location = New System.Drawing.Point(8, 32)
        Me.Label13.Size = New System.Drawing.Size(72, 20)
        Me.Label13.Text = "Category :"
        Me.Label12.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label12.Location = New System.Drawing.Point(61, 3)
        Me.Label12.Size = New System.Drawing.Size(120, 20)
        Me.Label12.Text = "Category Values"
        Me.pnlValue.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.pnlValue.Controls.Add(Me.cmdOK)
        Me.pnlValue.Controls.Add(Me.cmdCancelValue)
        Me.pnlValue.Controls.Add(Me.txtCatVal)
        Me.pnlValue.Controls.Add(Me.Label14)
        Me.pnlValue.Controls.Add(Me.TreeView1)
        Me.pnlValue.Location = New System.Drawing.Point(12, 30)
        Me.pnlValue.Size = New System.Drawing.Size(210, 104)
        Me.pnlValue.Visible = False
        Me.cmdOK.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular)
        Me.cmdOK.Location = New System.Drawing.Point(32, 64)
        Me.cmdOK.Size = New System.Drawing.Size(60, 20)
        Me.cmdOK.Text = "Ok"
        Me.cmdCancelValue.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular)
        Me.cmdCancelValue.Location = New System.Drawing.Point(120, 64)
        Me.cmdCancelValue.Size = New System.Drawing.Size(60, 20)
        Me.cmdCancelValue.Text = "Cancel"
        Me.txtCatVal.Location = New System.Drawing.Point(8, 32)
        Me.txtCatVal.Size = New System.Drawing.Size(184, 22)
        Me.txtCatVal.Text = ""
        Me.Label14.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular)
        Me.Label14.Location = New System.Drawing.Point(4, 8)
        Me.Label14.Size = New System.Drawing.Size(205, 20)
        Me.Label14.Text = "Enter new category value :"
        Me.TreeView1.ImageIndex = -1
        Me.TreeView1.SelectedImageIndex = -1
        Me.TreeView1.Size = New System.Drawing.Size(210, 104)
        Me.Menu = Me.MainMenu1
        Me.ClientSize = New System.Drawing.Size(226, 189)
        Me.Controls.Add(Me.pnlValue)
        Me.Controls.Add(Me.pnlCat)
        Me.Text = "frmCategory"

    End Sub
#End Region
End Class
