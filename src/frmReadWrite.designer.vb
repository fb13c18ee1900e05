Partial Class frmReadWrite
#Region " Windows Form Designer generated code "
    Inherits System.Windows.Forms.Form
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents flgGrid As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents lblLTID As System.Windows.Forms.Label
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents lblListName As System.Windows.Forms.Label
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pnlGrid As System.Windows.Forms.Panel
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents ContextMenuAll As System.Windows.Forms.ContextMenu
    Friend WithEvents PictureBoxViews As System.Windows.Forms.PictureBox
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents ImageListTree As System.Windows.Forms.ImageList
    Friend WithEvents ImageListView As System.Windows.Forms.ImageList
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents CboViews As System.Windows.Forms.ComboBox
    Friend WithEvents ImageListState As System.Windows.Forms.ImageList
    Friend WithEvents ImageListFlag As System.Windows.Forms.ImageList
    Friend WithEvents ImageListToolBar As System.Windows.Forms.ImageList
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents ToolBarButton6 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ImageListChecks As System.Windows.Forms.ImageList
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents cboNavigation As System.Windows.Forms.ComboBox
    Friend WithEvents ToolBarButton5 As System.Windows.Forms.ToolBarButton
    Friend WithEvents cmdHome As System.Windows.Forms.Button
    Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
#End Region

    Public strLTID As String
    Public strColID As String
    Public strColName As String
    Public strType As String
    Public strTree As String
    Public strTreeIsDefault As String
    Private rec As New InTheHand.AdoceNet.Recordset
    Private da As InTheHand.Data.Adoce.AdoceDataAdapter
    Private ds As New System.Data.DataSet
    Private dsTree As New System.Data.DataSet
    Public dtGrid As New System.Data.DataTable
    Public dtShowGrid As New System.Data.DataTable
    Private dtcbo As New System.Data.DataTable
    Private drTree As System.Data.DataRow
    Private dr As System.Data.DataRow
    Public isFromCell As Boolean = False
    Public isTreeLoaded As Boolean = False
    Public ColTree As Short = -1
    Public ColCheck As Short = -1
    Public blnFromCol As Boolean = False
    Public tableRowIndex As Integer = 0
    Public treeTableRowIndex As Integer = 1
    Public treeTableRowIndexEdit As Integer = 1
    Private tableRowIndexEdit As Integer = 0
    Public calledFrom As String
    Private isfirstnote As Boolean = True
    Private isfrsttime As Boolean
    Public dtCombo As New System.Data.DataTable
    Public blnload As Boolean
    Public intView As Short
    Public issorted As Boolean = False

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
End Class
