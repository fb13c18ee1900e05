''' <summary>
''' Repositions the form's progress bar, option panel and its two radio buttons to suit the primary
''' screen's shape whenever the form is resized. The Resize handler compares the screen's width and
''' height and calls one of three layout routines, which share the same panel size and radio button
''' offsets.
''' </summary>
Public Class frmExport

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Stacks the controls lower (bar at y 96, panel at y 144) and, unlike the other two layouts,
    ''' leaves ClientSize unchanged.
    ''' </summary>
    Protected Function portrait()
        Me.ProgressBar1.Location = New System.Drawing.Point(24, 96)
        Me.Panel1.Location = New System.Drawing.Point(24, 144)
        Me.Panel1.Size = New System.Drawing.Size(160, 88)
        Me.RadioButton1.Location = New System.Drawing.Point(16, 56)
        Me.RadioButton2.Location = New System.Drawing.Point(16, 24)

    End Function

    Protected Function landscape()
        Me.ProgressBar1.Location = New System.Drawing.Point(72, 32)
        Me.Panel1.Location = New System.Drawing.Point(72, 72)
        Me.Panel1.Size = New System.Drawing.Size(160, 88)
        Me.RadioButton1.Location = New System.Drawing.Point(16, 56)
        Me.RadioButton2.Location = New System.Drawing.Point(16, 24)
        Me.ClientSize = New System.Drawing.Size(314, 189)

    End Function

    Protected Function square()
        Me.ProgressBar1.Location = New System.Drawing.Point(40, 32)
        Me.Panel1.Location = New System.Drawing.Point(40, 72)
        Me.Panel1.Size = New System.Drawing.Size(160, 88)
        Me.RadioButton1.Location = New System.Drawing.Point(16, 56)
        Me.RadioButton2.Location = New System.Drawing.Point(16, 24)
        Me.ClientSize = New System.Drawing.Size(234, 189)

    End Function

    Private Sub frmExport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' The choice uses the primary screen's bounds, not the form's own size, so a 1920 by 1080
    ''' screen always selects landscape.
    ''' </summary>
    Private Sub frmExport_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If Screen.PrimaryScreen.Bounds.Width > Screen.PrimaryScreen.Bounds.Height Then
            landscape()
        ElseIf Screen.PrimaryScreen.Bounds.Width < Screen.PrimaryScreen.Bounds.Height Then
            portrait()
        Else
            ' Reached only when the screen's width equals its height.
            square()
        End If
    End Sub

End Class
