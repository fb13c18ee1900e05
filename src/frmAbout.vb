''' <summary>
''' Shows a serial string read from the registry, with two characters replaced, and rearranges the
''' controls whenever the form is resized. On Load the value is read, passed through Return_String,
''' spliced and put into txtserialz. On Resize the primary screen's shape picks one of three layout
''' routines, each placing the same controls and setting the client size.
''' </summary>
Public Class frmAbout
    Inherits System.Windows.Forms.Form

    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        registry.GetStringValue("CYVELORTech", "MLSTSerial12", strserial)
        strserial = Return_String(strserial)
        ' Keeps all but the last four characters, appends "62", then the last two, so the two
        ' characters before the final two are replaced: "ABCDEFGH" becomes "ABCD62GH". A value
        ' shorter than four characters makes Mid throw an ArgumentException.
        strserial = Mid(strserial, 1, Len(strserial) - 4) & "62" & Mid(strserial, Len(strserial) - 1, 2)
        txtserialz.Text = strserial
    End Sub
    Private Sub frmAbout_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Clears the shared objAbout reference so it no longer points at this closing form.
        objAbout = Nothing
    End Sub

    Private Sub frmAbout_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The choice depends only on the primary screen's bounds, not the form's size, so a Resize
        ' raised by a layout's own ClientSize assignment picks the same layout again.
        If Screen.PrimaryScreen().Bounds.Width > Screen.PrimaryScreen().Bounds.Height Then
            Call landscape()
        ElseIf Screen.PrimaryScreen().Bounds.Width < Screen.PrimaryScreen().Bounds.Height Then
            Call portrait()
        Else
            ' Equal width and height falls through to the square layout.
            Call square()
        End If
    End Sub

    ''' <summary>
    ''' Returns no value; it is called only for the effect of moving and sizing controls.
    ''' </summary>
    Protected Function landscape()
        'scrn orientation
        With PictureBox1
            .Location = New System.Drawing.Point(10, 8)
            .Size = New System.Drawing.Size(60, 42)
        End With
        With Label2
            .Location = New System.Drawing.Point(10, 60)
            .Size = New System.Drawing.Size(54, 20)
        End With

        With Label3
            ' No other layout sets Label3's font, so after one landscape pass the 7-point Tahoma
            ' stays under portrait and square too.
            .Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
            .Location = New System.Drawing.Point(38, 140)
            .Size = New System.Drawing.Size(236, 14)
        End With
        Label4.Location = New System.Drawing.Point(68, 164)
        Label4.Size = New System.Drawing.Size(164, 14)

        With Panel5
            .Location = New System.Drawing.Point(88, 20)
            .Size = New System.Drawing.Size(140, 18)
        End With
        With Label1
            ' Label1 is resized but never moved, so it keeps whatever location it already had.
            .Size = New System.Drawing.Size(140, 18)
        End With
        With txtserialz
            .Location = New System.Drawing.Point(2, 88)
            .Size = New System.Drawing.Size(306, 42)
        End With
        Me.ClientSize = New System.Drawing.Size(312, 189)
    End Function
    ''' <summary>
    ''' Portrait puts the serial box lower, at 240 by 58, in a taller 240 by 222 client area.
    ''' </summary>
    Protected Function portrait()
        'scrn orientation
        With PictureBox1
            .Location = New System.Drawing.Point(10, 8)
            .Size = New System.Drawing.Size(60, 52)
        End With
        With Label2
            .Location = New System.Drawing.Point(2, 88)
            .Size = New System.Drawing.Size(54, 20)
        End With
        With Label3
            .Location = New System.Drawing.Point(2, 182)
            .Size = New System.Drawing.Size(236, 14)
        End With
        Label4.Location = New System.Drawing.Point(30, 204)
        Label4.Size = New System.Drawing.Size(164, 14)
        With Panel5
            .Location = New System.Drawing.Point(88, 20)
            .Size = New System.Drawing.Size(140, 18)
        End With
        With Label1
            .Size = New System.Drawing.Size(140, 18)
        End With
        With txtserialz
            .Location = New System.Drawing.Point(0, 114)
            .Size = New System.Drawing.Size(240, 58)
        End With
        Me.ClientSize = New System.Drawing.Size(240, 222)
    End Function
    ''' <summary>
    ''' Square matches landscape apart from Label3, Label4, a narrower serial box and a 234-wide
    ''' client area.
    ''' </summary>
    Protected Function square()
        'scrn orientation
        With PictureBox1
            .Location = New System.Drawing.Point(10, 8)
            .Size = New System.Drawing.Size(60, 42)
        End With
        With Label2
            .Location = New System.Drawing.Point(10, 60)
            .Size = New System.Drawing.Size(54, 20)
        End With
        With Label3
            .Location = New System.Drawing.Point(0, 138)
            .Size = New System.Drawing.Size(232, 14)
        End With
        With Label4
            .Location = New System.Drawing.Point(32, 162)
            .Size = New System.Drawing.Size(168, 14)
        End With
        With Panel5
            .Location = New System.Drawing.Point(88, 20)
            .Size = New System.Drawing.Size(140, 18)
        End With
        With Label1
            .Size = New System.Drawing.Size(140, 18)
        End With
        With txtserialz
            .Location = New System.Drawing.Point(2, 88)
            .Size = New System.Drawing.Size(224, 42)
        End With
        Me.ClientSize = New System.Drawing.Size(234, 189)
    End Function

End Class
