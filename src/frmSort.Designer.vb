Partial Class frmSort
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents cmdSortOK As System.Windows.Forms.Button
    Friend WithEvents lstSort4 As System.Windows.Forms.ListBox
    Friend WithEvents lstSort3 As System.Windows.Forms.ListBox
    Friend WithEvents lstSort2 As System.Windows.Forms.ListBox
    Friend WithEvents lstSort1 As System.Windows.Forms.ListBox
    Friend WithEvents cboSort2 As System.Windows.Forms.ComboBox
    Friend WithEvents cboSort4 As System.Windows.Forms.ComboBox
    Friend WithEvents cboSort3 As System.Windows.Forms.ComboBox
    Friend WithEvents cboSort1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmdSortClear As System.Windows.Forms.Button
    Friend WithEvents cmdSortCancel As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.cmdSortOK = New System.Windows.Forms.Button
        Me.lstSort4 = New System.Windows.Forms.ListBox
        Me.lstSort3 = New System.Windows.Forms.ListBox
        Me.lstSort2 = New System.Windows.Forms.ListBox
        Me.lstSort1 = New System.Windows.Forms.ListBox
        Me.cboSort2 = New System.Windows.Forms.ComboBox
        Me.cboSort4 = New System.Windows.Forms.ComboBox
        Me.cboSort3 = New System.Windows.Forms.ComboBox
        Me.cboSort1 = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmdSortClear = New System.Windows.Forms.Button
        Me.cmdSortCancel = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        '
        'cmdSortOK
        '
        Me.cmdSortOK.Location = New System.Drawing.Point(22, 166)
        Me.cmdSortOK.Size = New System.Drawing.Size(60, 20)
        Me.cmdSortOK.Text = "OK"
        '
        'lstSort4
        '
        Me.lstSort4.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular)
        Me.lstSort4.Items.Add(" Ascending")
        Me.lstSort4.Items.Add("Descending")
        Me.lstSort4.Location = New System.Drawing.Point(232, 120)
        Me.lstSort4.Size = New System.Drawing.Size(70, 32)
        '
        'lstSort3
        '
        Me.lstSort3.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular)
        Me.lstSort3.Items.Add("Ascending ")
        Me.lstSort3.Items.Add("Descending")
        Me.lstSort3.Location = New System.Drawing.Point(232, 82)
        Me.lstSort3.Size = New System.Drawing.Size(70, 32)
        '
        'lstSort2
        '
        Me.lstSort2.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular)
        Me.lstSort2.Items.Add("Ascending ")
        Me.lstSort2.Items.Add("Descending")
        Me.lstSort2.Location = New System.Drawing.Point(232, 44)
        Me.lstSort2.Size = New System.Drawing.Size(70, 32)
        '
        'lstSort1
        '
        Me.lstSort1.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular)
        Me.lstSort1.Items.Add("Ascending")
        Me.lstSort1.Items.Add("Descending")
        Me.lstSort1.Location = New System.Drawing.Point(232, 6)
        Me.lstSort1.Size = New System.Drawing.Size(70, 32)
        '
        'cboSort2
        '
        Me.cboSort2.Items.Add("Nothing")
        Me.cboSort2.Location = New System.Drawing.Point(60, 62)
        Me.cboSort2.Size = New System.Drawing.Size(150, 22)
        '
        'cboSort4
        '
        Me.cboSort4.Items.Add("Nothing")
        Me.cboSort4.Location = New System.Drawing.Point(60, 134)
        Me.cboSort4.Size = New System.Drawing.Size(150, 22)
        '
        'cboSort3
        '
        Me.cboSort3.Items.Add("Nothing")
        Me.cboSort3.Location = New System.Drawing.Point(60, 98)
        Me.cboSort3.Size = New System.Drawing.Size(150, 22)
        '
        'cboSort1
        '
        Me.cboSort1.Items.Add("Nothing")
        Me.cboSort1.Location = New System.Drawing.Point(60, 26)
        Me.cboSort1.Size = New System.Drawing.Size(150, 22)
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular)
        Me.Label10.Location = New System.Drawing.Point(8, 84)
        Me.Label10.Size = New System.Drawing.Size(30, 28)
        Me.Label10.Text = "Then By"
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular)
        Me.Label9.Location = New System.Drawing.Point(8, 116)
        Me.Label9.Size = New System.Drawing.Size(30, 28)
        Me.Label9.Text = "Then By"
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular)
        Me.Label8.Location = New System.Drawing.Point(8, 44)
        Me.Label8.Size = New System.Drawing.Size(30, 30)
        Me.Label8.Text = "Then By"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular)
        Me.Label6.Location = New System.Drawing.Point(8, 8)
        Me.Label6.Size = New System.Drawing.Size(30, 28)
        Me.Label6.Text = "Sort By"
        '
        'cmdSortClear
        '
        Me.cmdSortClear.Location = New System.Drawing.Point(190, 166)
        Me.cmdSortClear.Size = New System.Drawing.Size(60, 20)
        Me.cmdSortClear.Text = "Clear"
        '
        'cmdSortCancel
        '
        Me.cmdSortCancel.Location = New System.Drawing.Point(106, 166)
        Me.cmdSortCancel.Size = New System.Drawing.Size(60, 20)
        Me.cmdSortCancel.Text = "Cancel"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label5.ForeColor = System.Drawing.Color.Red
        Me.Label5.Location = New System.Drawing.Point(120, -2)
        Me.Label5.Size = New System.Drawing.Size(59, 21)
        Me.Label5.Text = "Sorting"
        '
        'frmSort
        '
        Me.ClientSize = New System.Drawing.Size(334, 189)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdSortOK)
        Me.Controls.Add(Me.lstSort4)
        Me.Controls.Add(Me.lstSort3)
        Me.Controls.Add(Me.lstSort2)
        Me.Controls.Add(Me.lstSort1)
        Me.Controls.Add(Me.cboSort2)
        Me.Controls.Add(Me.cboSort4)
        Me.Controls.Add(Me.cboSort3)
        Me.Controls.Add(Me.cboSort1)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cmdSortClear)
        Me.Controls.Add(Me.cmdSortCancel)
        Me.Controls.Add(Me.Label5)
        Me.Text = "MxList-Sort By"

    End Sub

End Class
