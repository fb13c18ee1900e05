Partial Class frmColumnView
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents pnlCollums As System.Windows.Forms.Panel
    Friend WithEvents lstCollumn As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents CboViews As System.Windows.Forms.ComboBox
    Friend WithEvents lblListName As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents pnlNewCollums As System.Windows.Forms.Panel
    Friend WithEvents cmdNewCollumCancel As System.Windows.Forms.Button
    Friend WithEvents cmdNewCollumOK As System.Windows.Forms.Button
    Friend WithEvents lstNewCollum As System.Windows.Forms.ListBox
    Friend WithEvents lblCollumn As System.Windows.Forms.Label
    Friend WithEvents txtNewCollumName As System.Windows.Forms.TextBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents ImageListToolBar As System.Windows.Forms.ImageList
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmColumnView))
        Me.pnlCollums = New System.Windows.Forms.Panel
        Me.lstCollumn = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.CboViews = New System.Windows.Forms.ComboBox
        Me.lblListName = New System.Windows.Forms.Label
        Me.ImageList1 = New System.Windows.Forms.ImageList
        Me.pnlNewCollums = New System.Windows.Forms.Panel
        Me.cmdNewCollumCancel = New System.Windows.Forms.Button
        Me.cmdNewCollumOK = New System.Windows.Forms.Button
        Me.lstNewCollum = New System.Windows.Forms.ListBox
        Me.lblCollumn = New System.Windows.Forms.Label
        Me.txtNewCollumName = New System.Windows.Forms.TextBox
        Me.lblName = New System.Windows.Forms.Label
        Me.ToolBar1 = New System.Windows.Forms.ToolBar
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton3 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton4 = New System.Windows.Forms.ToolBarButton
        Me.ImageListToolBar = New System.Windows.Forms.ImageList
        Me.pnlCollums.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.pnlCollums.Controls.Add(Me.lstCollumn)
        Me.pnlCollums.Location = New System.Drawing.Point(0, 32)
        Me.pnlCollums.Size = New System.Drawing.Size(319, 128)
        '
        'lstCollumn
        '
        Me.lstCollumn.CheckBoxes = True
        Me.lstCollumn.Columns.Add(Me.ColumnHeader1)
        Me.lstCollumn.Columns.Add(Me.ColumnHeader2)
        Me.lstCollumn.FullRowSelect = True
        Me.lstCollumn.Location = New System.Drawing.Point(16, 0)
        Me.lstCollumn.Size = New System.Drawing.Size(232, 123)
        Me.lstCollumn.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Name"
        Me.ColumnHeader1.Width = 130
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Type"
        Me.ColumnHeader2.Width = 100
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(0, Byte), CType(48, Byte), CType(156, Byte))
        Me.Panel1.Controls.Add(Me.CboViews)
        Me.Panel1.Controls.Add(Me.lblListName)
        Me.Panel1.Location = New System.Drawing.Point(2, 1)
        Me.Panel1.Size = New System.Drawing.Size(319, 30)
        '
        'CboViews
        '
        Me.CboViews.Items.Add("List View")
        Me.CboViews.Items.Add("Tree View")
        Me.CboViews.Items.Add("Item View")
        Me.CboViews.Items.Add("Note View")
        Me.CboViews.Items.Add("Columns")
        Me.CboViews.Items.Add("All Lists")
        Me.CboViews.Location = New System.Drawing.Point(132, 3)
        Me.CboViews.Size = New System.Drawing.Size(180, 22)
        '
        'lblListName
        '
        Me.lblListName.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblListName.ForeColor = System.Drawing.Color.Snow
        Me.lblListName.Location = New System.Drawing.Point(1, 4)
        Me.lblListName.Size = New System.Drawing.Size(127, 20)
        Me.lblListName.Text = "ListName"
        Me.lblListName.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ImageList1
        '
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource1"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource2"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource3"), System.Drawing.Image))
        Me.ImageList1.ImageSize = New System.Drawing.Size(24, 24)
        '
        'pnlNewCollums
        '
        Me.pnlNewCollums.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.pnlNewCollums.Controls.Add(Me.cmdNewCollumCancel)
        Me.pnlNewCollums.Controls.Add(Me.cmdNewCollumOK)
        Me.pnlNewCollums.Controls.Add(Me.lstNewCollum)
        Me.pnlNewCollums.Controls.Add(Me.lblCollumn)
        Me.pnlNewCollums.Controls.Add(Me.txtNewCollumName)
        Me.pnlNewCollums.Controls.Add(Me.lblName)
        Me.pnlNewCollums.Location = New System.Drawing.Point(0, 8)
        Me.pnlNewCollums.Size = New System.Drawing.Size(319, 156)
        '
        'cmdNewCollumCancel
        '
        Me.cmdNewCollumCancel.Location = New System.Drawing.Point(160, 130)
        Me.cmdNewCollumCancel.Size = New System.Drawing.Size(60, 20)
        Me.cmdNewCollumCancel.Text = "Cancel"
        '
        'cmdNewCollumOK
        '
        Me.cmdNewCollumOK.Location = New System.Drawing.Point(56, 130)
        Me.cmdNewCollumOK.Size = New System.Drawing.Size(60, 20)
        Me.cmdNewCollumOK.Text = "OK"
        '
        'lstNewCollum
        '
        Me.lstNewCollum.Location = New System.Drawing.Point(48, 56)
        Me.lstNewCollum.Size = New System.Drawing.Size(184, 72)
        '
        'lblCollumn
        '
        Me.lblCollumn.Location = New System.Drawing.Point(8, 56)
        Me.lblCollumn.Size = New System.Drawing.Size(40, 20)
        Me.lblCollumn.Text = "Type"
        '
        'txtNewCollumName
        '
        Me.txtNewCollumName.Location = New System.Drawing.Point(56, 24)
        Me.txtNewCollumName.Size = New System.Drawing.Size(184, 22)
        Me.txtNewCollumName.Text = ""
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(8, 24)
        Me.lblName.Size = New System.Drawing.Size(40, 20)
        Me.lblName.Text = "Name"
        '
        'ToolBar1
        '
        Me.ToolBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolBar1.Buttons.Add(Me.ToolBarButton1)
        Me.ToolBar1.Buttons.Add(Me.ToolBarButton2)
        Me.ToolBar1.Buttons.Add(Me.ToolBarButton3)
        Me.ToolBar1.Buttons.Add(Me.ToolBarButton4)
        Me.ToolBar1.ImageList = Me.ImageListToolBar
        Me.ToolBarButton1.ImageIndex = 0
        Me.ToolBarButton2.ImageIndex = 1
        Me.ToolBarButton3.ImageIndex = 2
        Me.ToolBarButton4.ImageIndex = 3
        '
        'ImageListToolBar
        '
        Me.ImageListToolBar.Images.Add(CType(resources.GetObject("resource4"), System.Drawing.Image))
        Me.ImageListToolBar.Images.Add(CType(resources.GetObject("resource5"), System.Drawing.Image))
        Me.ImageListToolBar.Images.Add(CType(resources.GetObject("resource6"), System.Drawing.Image))
        Me.ImageListToolBar.Images.Add(CType(resources.GetObject("resource7"), System.Drawing.Image))
        Me.ImageListToolBar.ImageSize = New System.Drawing.Size(24, 18)
        '
        'frmColumnView
        '
        Me.ClientSize = New System.Drawing.Size(314, 166)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlCollums)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlNewCollums)
        Me.Controls.Add(Me.ToolBar1)
        Me.Text = "MxList-ColumnView"

    End Sub

End Class
