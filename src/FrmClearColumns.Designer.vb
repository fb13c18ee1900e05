Partial Public Class frmClearColumns
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        MyBase.Dispose(Disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    Friend WithEvents cmdClear As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lstClearColumn As System.Windows.Forms.ListBox
    Friend WithEvents label1 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.cmdClear = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.lstClearColumn = New System.Windows.Forms.ListBox
        Me.label1 = New System.Windows.Forms.Label
        '
        'cmdClear
        '
        Me.cmdClear.Location = New System.Drawing.Point(16, 160)
        Me.cmdClear.Size = New System.Drawing.Size(60, 20)
        Me.cmdClear.Text = "Clear"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(104, 160)
        Me.cmdCancel.Size = New System.Drawing.Size(60, 20)
        Me.cmdCancel.Text = "Cancel"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular)
        Me.Label2.Location = New System.Drawing.Point(0, 112)
        Me.Label2.Size = New System.Drawing.Size(232, 40)
        Me.Label2.Text = "The column you chose will be cleared in all items in the list"
        '
        'lstClearColumn
        '
        Me.lstClearColumn.Location = New System.Drawing.Point(2, 32)
        Me.lstClearColumn.Size = New System.Drawing.Size(200, 72)
        '
        'label1
        '
        Me.label1.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Bold)
        Me.label1.Location = New System.Drawing.Point(0, 8)
        Me.label1.Size = New System.Drawing.Size(200, 19)
        Me.label1.Text = "Choose the column to clear :"
        '
        'frmClearColumns
        '
        Me.ClientSize = New System.Drawing.Size(234, 189)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdClear)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lstClearColumn)
        Me.Controls.Add(Me.label1)
        Me.Text = "MxList-Clear Columns"

    End Sub
End Class
