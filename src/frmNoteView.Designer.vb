Partial Public Class frmNoteView
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)

    End Sub
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents ImageListToolBar As System.Windows.Forms.ImageList
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents CboViews As System.Windows.Forms.ComboBox
    Friend WithEvents lblListName As System.Windows.Forms.Label
    Friend WithEvents txtNote As System.Windows.Forms.TextBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmNoteView))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.CboViews = New System.Windows.Forms.ComboBox()
        Me.lblListName = New System.Windows.Forms.Label()
        Me.txtNote = New System.Windows.Forms.TextBox()
        Me.ToolBar1 = New System.Windows.Forms.ToolBar()
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton3 = New System.Windows.Forms.ToolBarButton()
        Me.ImageListToolBar = New System.Windows.Forms.ImageList()
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(0, Byte), CType(48, Byte), CType(156, Byte))
        Me.Panel1.Controls.Add(Me.CboViews)
        Me.Panel1.Controls.Add(Me.lblListName)
        Me.Panel1.Size = New System.Drawing.Size(239, 30)
        Me.CboViews.Items.Add("List View")
        Me.CboViews.Items.Add("Tree View")
        Me.CboViews.Items.Add("Item View")
        Me.CboViews.Items.Add("Note View")
        Me.CboViews.Items.Add("Columns")
        Me.CboViews.Items.Add("All Lists")
        Me.CboViews.Location = New System.Drawing.Point(128, 3)
        Me.CboViews.Size = New System.Drawing.Size(104, 22)
        Me.lblListName.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular)
        Me.lblListName.ForeColor = System.Drawing.Color.Snow
        Me.lblListName.Location = New System.Drawing.Point(0, 3)
        Me.lblListName.Size = New System.Drawing.Size(127, 22)
        Me.lblListName.Text = "ListName"
        Me.lblListName.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.txtNote.ForeColor = System.Drawing.Color.Black
        Me.txtNote.Location = New System.Drawing.Point(1, 32)
        Me.txtNote.Multiline = True
        Me.txtNote.Size = New System.Drawing.Size(233, 128)
        Me.txtNote.Text = ""
        Me.ToolBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolBar1.Buttons.Add(Me.ToolBarButton1)
        Me.ToolBar1.Buttons.Add(Me.ToolBarButton2)
        Me.ToolBar1.Buttons.Add(Me.ToolBarButton3)
        Me.ToolBar1.ImageList = Me.ImageListToolBar
        Me.ToolBarButton1.ImageIndex = 0
        Me.ToolBarButton2.ImageIndex = 1
        Me.ToolBarButton3.ImageIndex = 2
        Me.ImageListToolBar.Images.Add(CType(resources.GetObject("resource"), System.Drawing.Image))
        Me.ImageListToolBar.Images.Add(CType(resources.GetObject("resource1"), System.Drawing.Image))
        Me.ImageListToolBar.Images.Add(CType(resources.GetObject("resource2"), System.Drawing.Image))
        Me.ImageListToolBar.ImageSize = New System.Drawing.Size(24, 18)
        Me.ClientSize = New System.Drawing.Size(239, 188)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtNote)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ToolBar1)
        Me.Text = "MxList-Note View"
    End Sub
End Class
