Partial Class frmNotes
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Friend WithEvents cmdDone As System.Windows.Forms.Button
	Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents txtNote As System.Windows.Forms.TextBox

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.cmdDone = New System.Windows.Forms.Button()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.txtNote = New System.Windows.Forms.TextBox()
		'
		'cmdDone
		'
		Me.cmdDone.Location = New System.Drawing.Point(88, 168)
		Me.cmdDone.Size = New System.Drawing.Size(60, 20)
		Me.cmdDone.Text = "Done"
		'
		'Label8
		'
		Me.Label8.Location = New System.Drawing.Point(3, 5)
		Me.Label8.Size = New System.Drawing.Size(237, 16)
		Me.Label8.Text = "List note"
		'
		'txtNote
		'
		Me.txtNote.Location = New System.Drawing.Point(0, 24)
		Me.txtNote.Multiline = True
		Me.txtNote.Size = New System.Drawing.Size(232, 140)
		Me.txtNote.Text = ""
		'
		'frmNotes
		'
		Me.ClientSize = New System.Drawing.Size(234, 189)
		Me.ControlBox = False
		Me.Controls.Add(Me.cmdDone)
		Me.Controls.Add(Me.Label8)
		Me.Controls.Add(Me.txtNote)
		Me.Text = "MxList-Notes"

	End Sub

#End Region

End Class
