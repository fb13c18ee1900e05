Option Strict Off
Option Explicit On
Partial Class frmExportItem
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents pnlNewList As System.Windows.Forms.Panel
    Friend WithEvents cmdOKCollums As System.Windows.Forms.Button
    Friend WithEvents cmdCancelCol As System.Windows.Forms.Button
    Friend WithEvents lstNewListCols As System.Windows.Forms.ListView
    Friend WithEvents label4 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents pnlNewListName As System.Windows.Forms.Panel
    Friend WithEvents cmdNewListOK As System.Windows.Forms.Button
    Friend WithEvents cmdNewListCancel As System.Windows.Forms.Button
    Friend WithEvents txtListName As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.pnlNewList = New System.Windows.Forms.Panel
        Me.cmdOKCollums = New System.Windows.Forms.Button
        Me.cmdCancelCol = New System.Windows.Forms.Button
        Me.lstNewListCols = New System.Windows.Forms.ListView
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.label4 = New System.Windows.Forms.Label
        Me.pnlNewListName = New System.Windows.Forms.Panel
        Me.cmdNewListOK = New System.Windows.Forms.Button
        Me.cmdNewListCancel = New System.Windows.Forms.Button
        Me.txtListName = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.pnlNewList.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.pnlNewList.Controls.Add(Me.cmdOKCollums)
        Me.pnlNewList.Controls.Add(Me.cmdCancelCol)
        Me.pnlNewList.Controls.Add(Me.lstNewListCols)
        Me.pnlNewList.Controls.Add(Me.label4)
        Me.pnlNewList.Size = New System.Drawing.Size(236, 214)
        Me.cmdOKCollums.Location = New System.Drawing.Point(32, 142)
        Me.cmdOKCollums.Size = New System.Drawing.Size(60, 20)
        Me.cmdOKCollums.Text = "OK"
        Me.cmdCancelCol.Location = New System.Drawing.Point(150, 140)
        Me.cmdCancelCol.Size = New System.Drawing.Size(60, 20)
        Me.cmdCancelCol.Text = "Cancel"
        Me.lstNewListCols.CheckBoxes = True
        Me.lstNewListCols.Columns.Add(Me.ColumnHeader3)
        Me.lstNewListCols.FullRowSelect = True
        Me.lstNewListCols.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstNewListCols.Location = New System.Drawing.Point(16, 28)
        Me.lstNewListCols.Size = New System.Drawing.Size(216, 109)
        Me.lstNewListCols.View = System.Windows.Forms.View.Details
        Me.ColumnHeader3.Text = "Column Name"
        Me.ColumnHeader3.Width = 120
        Me.label4.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Bold)
        Me.label4.Location = New System.Drawing.Point(6, 4)
        Me.label4.Size = New System.Drawing.Size(226, 20)
        Me.label4.Text = "Choose the columns to export :"
        Me.pnlNewListName.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.pnlNewListName.Controls.Add(Me.cmdNewListOK)
        Me.pnlNewListName.Controls.Add(Me.cmdNewListCancel)
        Me.pnlNewListName.Controls.Add(Me.txtListName)
        Me.pnlNewListName.Controls.Add(Me.Label11)
        Me.pnlNewListName.Controls.Add(Me.TreeView1)
        Me.pnlNewListName.Location = New System.Drawing.Point(6, 8)
        Me.pnlNewListName.Size = New System.Drawing.Size(225, 139)
        Me.pnlNewListName.Visible = False
        Me.cmdNewListOK.Location = New System.Drawing.Point(24, 95)
        Me.cmdNewListOK.Size = New System.Drawing.Size(60, 20)
        Me.cmdNewListOK.Text = "OK"
        Me.cmdNewListCancel.Location = New System.Drawing.Point(120, 96)
        Me.cmdNewListCancel.Size = New System.Drawing.Size(60, 20)
        Me.cmdNewListCancel.Text = "Cancel"
        Me.txtListName.Location = New System.Drawing.Point(16, 55)
        Me.txtListName.Size = New System.Drawing.Size(184, 22)
        Me.txtListName.Text = ""
        Me.Label11.Location = New System.Drawing.Point(16, 23)
        Me.Label11.Size = New System.Drawing.Size(176, 20)
        Me.Label11.Text = "Enter new list name :"
        Me.TreeView1.ImageIndex = -1
        Me.TreeView1.SelectedImageIndex = -1
        Me.TreeView1.Size = New System.Drawing.Size(225, 139)
        Me.Menu = Me.MainMenu1
        Me.ClientSize = New System.Drawing.Size(234, 189)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlNewList)
        Me.Controls.Add(Me.pnlNewListName)
        Me.Text = "MxList-Export Items"

    End Sub

End Class
