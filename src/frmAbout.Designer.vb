Partial Class frmAbout
	Inherits System.Windows.Forms.Form
	Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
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
	'Required by the Windows Form Designer
	Friend WithEvents Panel5 As System.Windows.Forms.Panel
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents txtserialz As System.Windows.Forms.TextBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmAbout))
           Me.PictureBox1 = New System.Windows.Forms.PictureBox
           Me.Label2 = New System.Windows.Forms.Label
           Me.Label3 = New System.Windows.Forms.Label
           Me.Label4 = New System.Windows.Forms.Label
           Me.Panel5 = New System.Windows.Forms.Panel
           Me.Label1 = New System.Windows.Forms.Label
           Me.txtserialz = New System.Windows.Forms.TextBox
           Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
           Me.PictureBox1.Location = New System.Drawing.Point(10, 8)
           Me.PictureBox1.Size = New System.Drawing.Size(60, 42)
           Me.Label2.Location = New System.Drawing.Point(10, 60)
           Me.Label2.Size = New System.Drawing.Size(54, 20)
           Me.Label2.Text = "Serials"
           Me.Label3.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
           Me.Label3.Location = New System.Drawing.Point(0, 138)
           Me.Label3.Size = New System.Drawing.Size(232, 14)
           Me.Label3.Text = "This Computer Program is protected by copyright law."
           Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
           Me.Label4.ForeColor = System.Drawing.Color.Firebrick
           Me.Label4.Location = New System.Drawing.Point(32, 162)
           Me.Label4.Size = New System.Drawing.Size(168, 14)
           Me.Label4.Text = "Developed by CYVELOR Technologies."
           Me.Panel5.BackColor = System.Drawing.Color.Olive
           Me.Panel5.Controls.Add(Me.Label1)
           Me.Panel5.Location = New System.Drawing.Point(88, 20)
           Me.Panel5.Size = New System.Drawing.Size(140, 18)
           Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
           Me.Label1.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
           Me.Label1.Size = New System.Drawing.Size(140, 18)
           Me.Label1.Text = "MxList v 1.2"
           Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
           Me.txtserialz.Location = New System.Drawing.Point(2, 88)
           Me.txtserialz.Multiline = True
           Me.txtserialz.Size = New System.Drawing.Size(224, 42)
           Me.txtserialz.Text = ""
           Me.txtserialz.WordWrap = False
           Me.ClientSize = New System.Drawing.Size(234, 189)
           Me.Controls.Add(Me.txtserialz)
           Me.Controls.Add(Me.Panel5)
           Me.Controls.Add(Me.Label4)
           Me.Controls.Add(Me.Label3)
           Me.Controls.Add(Me.Label2)
           Me.Controls.Add(Me.PictureBox1)
           Me.Text = "About - MxList"

       End Sub
#End Region
   End Class
