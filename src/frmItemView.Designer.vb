Option Strict Off
Option Explicit On 
Partial Public Class frmItemView
	Inherits System.Windows.Forms.Form
	
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmItemView))
        Me.pnlCtl = New System.Windows.Forms.Panel
        Me.ImageList1 = New System.Windows.Forms.ImageList
        Me.lblType = New System.Windows.Forms.Label
        Me.lblColID = New System.Windows.Forms.Label
        Me.lblLTID = New System.Windows.Forms.Label
        Me.pnlCategory = New System.Windows.Forms.Panel
        Me.cmdDelete = New System.Windows.Forms.Button
        Me.cmdValuesNew = New System.Windows.Forms.Button
        Me.cmdValuesDone = New System.Windows.Forms.Button
        Me.lstValue = New System.Windows.Forms.ListBox
        Me.lblName = New System.Windows.Forms.Label
        Me.pnlNew = New System.Windows.Forms.Panel
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.txtNew = New System.Windows.Forms.TextBox
        Me.Labelctg = New System.Windows.Forms.Label
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.CboViews = New System.Windows.Forms.ComboBox
        Me.lblListName = New System.Windows.Forms.Label
        Me.ImageList2 = New System.Windows.Forms.ImageList
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.cmdDecreaseIndent = New System.Windows.Forms.Button
        Me.cmdIncreaseIndent = New System.Windows.Forms.Button
        Me.txtIndent = New System.Windows.Forms.TextBox
        Me.Labelidnt = New System.Windows.Forms.Label
        Me.ToolBar1 = New System.Windows.Forms.ToolBar
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton3 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton4 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton5 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton6 = New System.Windows.Forms.ToolBarButton
        Me.ImageListToolBar = New System.Windows.Forms.ImageList
        Me.pnlCtl.BackColor = System.Drawing.Color.White
        Me.pnlCtl.Location = New System.Drawing.Point(0, 26)
        Me.pnlCtl.Size = New System.Drawing.Size(222, 603)
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource1"), System.Drawing.Image))
        Me.ImageList1.ImageSize = New System.Drawing.Size(20, 20)
        Me.lblType.Location = New System.Drawing.Point(24, 16)
        Me.lblType.Size = New System.Drawing.Size(40, 20)
        Me.lblType.Text = "lblType"
        Me.lblColID.Location = New System.Drawing.Point(104, 16)
        Me.lblColID.Size = New System.Drawing.Size(40, 20)
        Me.lblColID.Text = "lblColID"
        Me.lblLTID.Location = New System.Drawing.Point(152, 16)
        Me.lblLTID.Size = New System.Drawing.Size(24, 20)
        Me.lblLTID.Text = "lblLTID"
        Me.pnlCategory.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.pnlCategory.Controls.Add(Me.cmdDelete)
        Me.pnlCategory.Controls.Add(Me.cmdValuesNew)
        Me.pnlCategory.Controls.Add(Me.cmdValuesDone)
        Me.pnlCategory.Controls.Add(Me.lstValue)
        Me.pnlCategory.Controls.Add(Me.lblName)
        Me.pnlCategory.Controls.Add(Me.pnlNew)
        Me.pnlCategory.Location = New System.Drawing.Point(0, 8)
        Me.pnlCategory.Size = New System.Drawing.Size(312, 168)
        Me.pnlCategory.Visible = False
        Me.cmdDelete.Location = New System.Drawing.Point(110, 160)
        Me.cmdDelete.Size = New System.Drawing.Size(49, 20)
        Me.cmdDelete.Text = "Delete"
        Me.cmdValuesNew.Location = New System.Drawing.Point(62, 160)
        Me.cmdValuesNew.Size = New System.Drawing.Size(43, 20)
        Me.cmdValuesNew.Text = "New"
        Me.cmdValuesDone.Location = New System.Drawing.Point(14, 160)
        Me.cmdValuesDone.Size = New System.Drawing.Size(43, 20)
        Me.cmdValuesDone.Text = "Done"
        Me.lstValue.Location = New System.Drawing.Point(8, 10)
        Me.lstValue.Size = New System.Drawing.Size(250, 128)
        Me.lblName.Location = New System.Drawing.Point(16, 16)
        Me.lblName.Text = "lblCategoryName"
        Me.pnlNew.Controls.Add(Me.cmdCancel)
        Me.pnlNew.Controls.Add(Me.cmdOK)
        Me.pnlNew.Controls.Add(Me.txtNew)
        Me.pnlNew.Controls.Add(Me.Labelctg)
        Me.pnlNew.Controls.Add(Me.TreeView1)
        Me.pnlNew.Location = New System.Drawing.Point(30, 32)
        Me.pnlNew.Size = New System.Drawing.Size(230, 110)
        Me.pnlNew.Visible = False
        Me.cmdCancel.Location = New System.Drawing.Point(106, 86)
        Me.cmdCancel.Text = "Cancel"
        Me.cmdOK.Location = New System.Drawing.Point(18, 86)
        Me.cmdOK.Text = "OK"
        Me.txtNew.Location = New System.Drawing.Point(6, 46)
        Me.txtNew.Size = New System.Drawing.Size(212, 22)
        Me.txtNew.Text = ""
        Me.Labelctg.Location = New System.Drawing.Point(10, 14)
        Me.Labelctg.Size = New System.Drawing.Size(208, 24)
        Me.Labelctg.Text = "Enter new category value"
        Me.TreeView1.ImageIndex = -1
        Me.TreeView1.SelectedImageIndex = -1
        Me.TreeView1.Size = New System.Drawing.Size(300, 80)
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(0, Byte), CType(48, Byte), CType(156, Byte))
        Me.Panel2.Controls.Add(Me.CboViews)
        Me.Panel2.Controls.Add(Me.lblListName)
        Me.Panel2.Location = New System.Drawing.Point(0, -1)
        Me.Panel2.Size = New System.Drawing.Size(310, 28)
        Me.CboViews.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CboViews.Items.Add("List View")
        Me.CboViews.Items.Add("Tree View")
        Me.CboViews.Items.Add("Item View")
        Me.CboViews.Items.Add("Note View")
        Me.CboViews.Items.Add("Columns")
        Me.CboViews.Items.Add("All Lists")
        Me.CboViews.Location = New System.Drawing.Point(120, 3)
        Me.CboViews.Size = New System.Drawing.Size(188, 23)
        Me.lblListName.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblListName.ForeColor = System.Drawing.Color.Snow
        Me.lblListName.Location = New System.Drawing.Point(1, 4)
        Me.lblListName.Size = New System.Drawing.Size(120, 20)
        Me.lblListName.Text = "ListName"
        Me.lblListName.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ImageList2.Images.Add(CType(resources.GetObject("resource2"), System.Drawing.Image))
        Me.ImageList2.Images.Add(CType(resources.GetObject("resource3"), System.Drawing.Image))
        Me.ImageList2.Images.Add(CType(resources.GetObject("resource4"), System.Drawing.Image))
        Me.ImageList2.Images.Add(CType(resources.GetObject("resource5"), System.Drawing.Image))
        Me.ImageList2.ImageSize = New System.Drawing.Size(16, 16)
        Me.Panel3.BackColor = System.Drawing.Color.Coral
        Me.Panel3.Controls.Add(Me.cmdDecreaseIndent)
        Me.Panel3.Controls.Add(Me.cmdIncreaseIndent)
        Me.Panel3.Controls.Add(Me.txtIndent)
        Me.Panel3.Controls.Add(Me.Labelidnt)
        Me.Panel3.Location = New System.Drawing.Point(0, 152)
        Me.Panel3.Size = New System.Drawing.Size(310, 28)
        Me.cmdDecreaseIndent.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdDecreaseIndent.Location = New System.Drawing.Point(2, 5)
        Me.cmdDecreaseIndent.Size = New System.Drawing.Size(28, 22)
        Me.cmdDecreaseIndent.Text = "<<"
        Me.cmdIncreaseIndent.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular)
        Me.cmdIncreaseIndent.Location = New System.Drawing.Point(46, 5)
        Me.cmdIncreaseIndent.Size = New System.Drawing.Size(28, 22)
        Me.cmdIncreaseIndent.Text = ">>"
        Me.txtIndent.Enabled = False
        Me.txtIndent.Location = New System.Drawing.Point(30, 5)
        Me.txtIndent.Size = New System.Drawing.Size(16, 22)
        Me.txtIndent.Text = "0"
        Me.Labelidnt.Location = New System.Drawing.Point(78, 8)
        Me.Labelidnt.Size = New System.Drawing.Size(40, 16)
        Me.Labelidnt.Text = "Indent"
        Me.ToolBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolBar1.Buttons.Add(Me.ToolBarButton1)
        Me.ToolBar1.Buttons.Add(Me.ToolBarButton2)
        Me.ToolBar1.Buttons.Add(Me.ToolBarButton3)
        Me.ToolBar1.Buttons.Add(Me.ToolBarButton4)
        Me.ToolBar1.Buttons.Add(Me.ToolBarButton5)
        Me.ToolBar1.Buttons.Add(Me.ToolBarButton6)
        Me.ToolBar1.ImageList = Me.ImageListToolBar
        Me.ToolBarButton1.ImageIndex = 0
        Me.ToolBarButton2.ImageIndex = 1
        Me.ToolBarButton3.ImageIndex = 2
        Me.ToolBarButton4.ImageIndex = 3
        Me.ToolBarButton5.ImageIndex = 4
        Me.ToolBarButton6.ImageIndex = 5
        Me.ImageListToolBar.Images.Add(CType(resources.GetObject("resource6"), System.Drawing.Image))
        Me.ImageListToolBar.Images.Add(CType(resources.GetObject("resource7"), System.Drawing.Image))
        Me.ImageListToolBar.Images.Add(CType(resources.GetObject("resource8"), System.Drawing.Image))
        Me.ImageListToolBar.Images.Add(CType(resources.GetObject("resource9"), System.Drawing.Image))
        Me.ImageListToolBar.Images.Add(CType(resources.GetObject("resource10"), System.Drawing.Image))
        Me.ImageListToolBar.Images.Add(CType(resources.GetObject("resource11"), System.Drawing.Image))
        Me.ImageListToolBar.ImageSize = New System.Drawing.Size(24, 18)
        Me.ClientSize = New System.Drawing.Size(318, 189)
        Me.ControlBox = False
        Me.Controls.Add(Me.ToolBar1)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.pnlCtl)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.lblLTID)
        Me.Controls.Add(Me.lblColID)
        Me.Controls.Add(Me.lblType)
        Me.Controls.Add(Me.pnlCategory)
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False

    End Sub
#End Region

    ''' <summary>
    ''' Every bound is set absolutely for a layout 240 wide, so the result does not depend on the
    ''' previous arrangement. It returns Nothing.
    ''' </summary>
    Protected Function portrait()
        ' At x 224 the 16-wide buttons sit just right of pnlCtl (0 to 222) and end at 240, the
        ' width of Panel2 and Panel3.
        cmdUp.Bounds = New System.Drawing.Rectangle(224, 26, 16, 16)
        cmdDown.Bounds = New System.Drawing.Rectangle(224, 192, 16, 16)
        Me.pnlCtl.Location = New System.Drawing.Point(0, 26)
        Me.pnlCtl.Size = New System.Drawing.Size(222, 603)
        Me.ImageList1.ImageSize = New System.Drawing.Size(20, 20)
        Me.lblType.Location = New System.Drawing.Point(24, 16)
        Me.lblType.Size = New System.Drawing.Size(40, 20)
        Me.lblColID.Location = New System.Drawing.Point(104, 16)
        Me.lblColID.Size = New System.Drawing.Size(40, 20)
        Me.lblLTID.Location = New System.Drawing.Point(152, 16)
        Me.lblLTID.Size = New System.Drawing.Size(24, 20)
        Me.pnlCategory.Location = New System.Drawing.Point(0, 8)
        ' pnlCategory spans y 8 to 278, so while visible it covers the band of Panel3 at y 240 to
        ' 268.
        Me.pnlCategory.Size = New System.Drawing.Size(244, 270)
        Me.cmdDelete.Location = New System.Drawing.Point(105, 234)
        Me.cmdDelete.Size = New System.Drawing.Size(49, 20)
        Me.cmdValuesNew.Location = New System.Drawing.Point(57, 234)
        Me.cmdValuesNew.Size = New System.Drawing.Size(43, 20)
        Me.cmdValuesDone.Location = New System.Drawing.Point(9, 234)
        Me.cmdValuesDone.Size = New System.Drawing.Size(43, 20)
        ' The list ends at y 226 (42 + 184), above the buttons at y 234.
        Me.lstValue.Location = New System.Drawing.Point(8, 42)
        Me.lstValue.Size = New System.Drawing.Size(227, 184)
        Me.lblName.Location = New System.Drawing.Point(16, 16)
        ' pnlNew spans x 0 to 239, inside the 244 width of pnlCategory. cmdOK and cmdCancel at y
        ' 86 stay within its height of 120.
        Me.pnlNew.Location = New System.Drawing.Point(0, 32)
        Me.pnlNew.Size = New System.Drawing.Size(239, 120)
        Me.cmdCancel.Location = New System.Drawing.Point(106, 86)
        Me.cmdOK.Location = New System.Drawing.Point(18, 86)
        Me.txtNew.Location = New System.Drawing.Point(6, 46)
        Me.txtNew.Size = New System.Drawing.Size(212, 22)
        Me.Labelctg.Location = New System.Drawing.Point(10, 14)
        Me.Labelctg.Size = New System.Drawing.Size(208, 24)
        Me.TreeView1.Size = New System.Drawing.Size(239, 120)
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Size = New System.Drawing.Size(240, 28)
        Me.CboViews.Location = New System.Drawing.Point(132, 3)
        Me.CboViews.Size = New System.Drawing.Size(107, 23)
        Me.lblListName.Location = New System.Drawing.Point(1, 4)
        Me.lblListName.Size = New System.Drawing.Size(133, 20)
        Me.ImageList2.ImageSize = New System.Drawing.Size(16, 16)
        Me.Panel3.Location = New System.Drawing.Point(0, 240)
        Me.Panel3.Size = New System.Drawing.Size(240, 28)
        Me.cmdDecreaseIndent.Location = New System.Drawing.Point(2, 5)
        Me.cmdDecreaseIndent.Size = New System.Drawing.Size(28, 22)
        Me.cmdIncreaseIndent.Location = New System.Drawing.Point(46, 5)
        Me.cmdIncreaseIndent.Size = New System.Drawing.Size(28, 22)
        Me.txtIndent.Location = New System.Drawing.Point(30, 5)
        Me.txtIndent.Size = New System.Drawing.Size(16, 22)
        Me.Labelidnt.Location = New System.Drawing.Point(78, 8)
        Me.Labelidnt.Size = New System.Drawing.Size(40, 16)
        Me.ImageListToolBar.ImageSize = New System.Drawing.Size(24, 18)
        Me.ClientSize = New System.Drawing.Size(240, 296)
    End Function

End Class
