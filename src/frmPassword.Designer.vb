Option Strict Off
Option Explicit On

Partial Class frmPassword
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtPassAgain As System.Windows.Forms.TextBox
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cmdPassOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancelPass As System.Windows.Forms.Button
    Friend WithEvents txtPass As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmdClearPass As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.cmdClearPass = New System.Windows.Forms.Button
        Me.cmdCancelPass = New System.Windows.Forms.Button
        Me.cmdPassOK = New System.Windows.Forms.Button
        Me.txtPassAgain = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtPass = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        '
        'cmdClearPass
        '
        Me.cmdClearPass.Location = New System.Drawing.Point(16, 120)
        Me.cmdClearPass.Size = New System.Drawing.Size(60, 20)
        Me.cmdClearPass.Text = "Clear"
        Me.cmdClearPass.Visible = False
        '
        'cmdCancelPass
        '
        Me.cmdCancelPass.Location = New System.Drawing.Point(160, 120)
        Me.cmdCancelPass.Size = New System.Drawing.Size(60, 20)
        Me.cmdCancelPass.Text = "Cancel"
        '
        'cmdPassOK
        '
        Me.cmdPassOK.Location = New System.Drawing.Point(88, 120)
        Me.cmdPassOK.Size = New System.Drawing.Size(60, 20)
        Me.cmdPassOK.Text = "Ok"
        '
        'txtPassAgain
        '
        Me.txtPassAgain.Location = New System.Drawing.Point(16, 88)
        Me.txtPassAgain.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassAgain.Size = New System.Drawing.Size(216, 22)
        Me.txtPassAgain.Text = ""
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular)
        Me.Label10.Location = New System.Drawing.Point(0, 74)
        Me.Label10.Size = New System.Drawing.Size(192, 16)
        Me.Label10.Text = "Renter the password to confirm :"
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular)
        Me.Label9.Location = New System.Drawing.Point(0, 32)
        Me.Label9.Size = New System.Drawing.Size(168, 16)
        Me.Label9.Text = "Enter the new password :"
        '
        'txtPass
        '
        Me.txtPass.Location = New System.Drawing.Point(16, 48)
        Me.txtPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPass.Size = New System.Drawing.Size(216, 22)
        Me.txtPass.Text = ""
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label7.Location = New System.Drawing.Point(0, 8)
        Me.Label7.Size = New System.Drawing.Size(240, 18)
        Me.Label7.Text = "Enter password"
        '
        'frmPassword
        '
        Me.Menu = Me.MainMenu1
        Me.ClientSize = New System.Drawing.Size(234, 161)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdClearPass)
        Me.Controls.Add(Me.cmdCancelPass)
        Me.Controls.Add(Me.cmdPassOK)
        Me.Controls.Add(Me.txtPassAgain)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtPass)
        Me.Controls.Add(Me.Label7)
        Me.Text = "MxList-Password"

    End Sub

End Class
