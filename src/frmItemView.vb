' A data-entry form (partial class) that keeps its dataset, table, row, recordset and arrays of
' dynamically created controls in fields. Its constructor sets the bounds of two picture buttons
' and runs InitializeComponent, then parents and colours each button and gives it normal and
' pressed bitmaps. These are built by MakeBitmap from ImageList2 images 0 to 3.
Option Strict Off
Option Explicit On
Imports InTheHand.AdoceNet
Partial Public Class frmItemView
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Both picture buttons are created when the form's fields initialize, so they exist before the
    ''' constructor sets their bounds.
    ''' </summary>
    Friend WithEvents cmdUp As New PictureButton
    Friend WithEvents cmdDown As New PictureButton

    Dim isLoaded(24) As Boolean
    ''' <summary>
    ''' ImageIndexes and curControls each hold 26 slots, indexes 0 to 25. That is one more than
    ''' isLoaded.
    ''' </summary>
    Public ImageIndexes(25) As Short
    Dim dt As DataTable
    Dim dr As DataRow
    Dim curControls(25) As Control
    Dim ds As DataSet
    Dim bln_from_values As Boolean
    Private id As Integer
    Private cmb As ComboBox
    ''' <summary>
    ''' The recordset is created with the form, so rec is never Nothing, even before any query runs.
    ''' </summary>
    Dim rec As New Recordset

    Dim isReadDate As Boolean = False

    Public blnLoad As Boolean
    ''' <summary>
    ''' The control arrays up to lbl are declared without a size and stay Nothing until assigned, so
    ''' code must ReDim them before indexing.
    ''' </summary>
    Private txtBox() As TextBox
    Private txtBoxN() As TextBox
    Private chkBox() As CheckBox
    Private pictureBox() As PictureBox
    Private cbo() As ComboBox

    ''' <summary>
    ''' Its elements have the same picker type as the date_picker field declared at the end of the
    ''' class.
    ''' </summary>
    Private m_picker() As DateTimePickerControl.DateTimePicker

    Private lbl() As Label

    Public Sub New()
        MyBase.New()
        ' Set before InitializeComponent, whose layout then places the buttons; the second is at the
        ' same x as cmdUp, 166 pixels lower (192 minus 26).
        cmdUp.Bounds = New Rectangle(224, 26, 16, 16)
        cmdDown.Bounds = New Rectangle(224, 192, 16, 16)

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        cmdUp.Parent = Me
        ' Colours and images are set only after Parent, once InitializeComponent has run.
        cmdUp.ForeColor = Color.Black
        cmdUp.BackColor = Color.Red
        ' ImageList2 is filled by InitializeComponent, so these lines must follow it. cmdUp's
        ' Width and Height come from its 16 by 16 bounds, so each bitmap is built at 16 by 16. The
        ' Bitmap cast expects Images to return a Bitmap.
        cmdUp.BackgroundImage = MakeBitmap(Color.White, cmdUp.Width, cmdUp.Height, CType(ImageList2.Images(0), Bitmap))
        cmdUp.PressedImage = MakeBitmap(Color.White, cmdUp.Width, cmdUp.Height, CType(ImageList2.Images(1), Bitmap))

        cmdDown.Parent = Me
        cmdDown.ForeColor = Color.Black
        cmdDown.BackColor = Color.Red
        ' cmdDown uses images 2 and 3, so ImageList2 must hold at least four images or these
        ' indexes throw.
        cmdDown.BackgroundImage = MakeBitmap(Color.White, cmdDown.Width, cmdDown.Height, CType(ImageList2.Images(2), Bitmap))
        cmdDown.PressedImage = MakeBitmap(Color.White, cmdDown.Width, cmdDown.Height, CType(ImageList2.Images(3), Bitmap))
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The flag is passed straight to the base form, which disposes its child controls.
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' These designer fields are assigned inside InitializeComponent. WithEvents lets any Handles
    ''' clauses attach to whatever control is stored in them.
    ''' </summary>
    Friend WithEvents pnlCtl As System.Windows.Forms.Panel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents lblColID As System.Windows.Forms.Label
    Friend WithEvents lblLTID As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdValuesNew As System.Windows.Forms.Button
    Friend WithEvents cmdValuesDone As System.Windows.Forms.Button
    Friend WithEvents pnlNew As System.Windows.Forms.Panel
    Friend WithEvents pnlCategory As System.Windows.Forms.Panel
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents CboViews As System.Windows.Forms.ComboBox
    Friend WithEvents lblListName As System.Windows.Forms.Label
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents txtIndent As System.Windows.Forms.TextBox
    Friend WithEvents cmdIncreaseIndent As System.Windows.Forms.Button
    Friend WithEvents cmdDecreaseIndent As System.Windows.Forms.Button
    Friend WithEvents Labelidnt As System.Windows.Forms.Label
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents txtNew As System.Windows.Forms.TextBox
    Friend WithEvents Labelctg As System.Windows.Forms.Label
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents ImageListToolBar As System.Windows.Forms.ImageList
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton5 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton6 As System.Windows.Forms.ToolBarButton
    Friend WithEvents lstValue As System.Windows.Forms.ListBox
    Friend WithEvents TextboxN As System.Windows.Forms.TextBox
    Friend WithEvents Textbox As System.Windows.Forms.TextBox
    Friend WithEvents Combobox As System.Windows.Forms.ComboBox
    Friend WithEvents PicBox As System.Windows.Forms.PictureBox
    Friend WithEvents date_picker As DateTimePickerControl.DateTimePicker
#End Region
End Class
