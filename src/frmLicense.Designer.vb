Partial Class frmLicense
	Inherits System.Windows.Forms.Form
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents txtserialz As System.Windows.Forms.TextBox
	Friend WithEvents cmdClose As System.Windows.Forms.Button
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		MyBase.Dispose(Disposing)
	End Sub
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
           Me.Label1 = New System.Windows.Forms.Label
           Me.txtserialz = New System.Windows.Forms.TextBox
           Me.cmdClose = New System.Windows.Forms.Button
           Me.Label1.Location = New System.Drawing.Point(4, 8)
           Me.Label1.Size = New System.Drawing.Size(226, 56)
           Me.Label1.Text = "To continue using 'MxListPro v1.1' you will need to purchase the product. Quote this serial:"
           Me.txtserialz.Location = New System.Drawing.Point(2, 70)
           Me.txtserialz.Multiline = True
           Me.txtserialz.ReadOnly = True
           Me.txtserialz.Size = New System.Drawing.Size(224, 42)
           Me.txtserialz.WordWrap = False
           Me.cmdClose.Location = New System.Drawing.Point(84, 150)
           Me.cmdClose.Size = New System.Drawing.Size(60, 24)
           Me.cmdClose.Text = "Close"
           Me.ClientSize = New System.Drawing.Size(234, 189)
           Me.Controls.Add(Me.cmdClose)
           Me.Controls.Add(Me.txtserialz)
           Me.Controls.Add(Me.Label1)
           Me.Text = "Register - MxList"

       End Sub
#End Region
   End Class
