''' <summary>
''' Shows the serial and how to buy the program. No code can be entered here, so it registers
''' nothing.
''' </summary>
Public Class frmLicense
    Inherits System.Windows.Forms.Form

    Private Sub frmLicense_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        registry.GetStringValue("CYVELORTech", "MLSTSerial12", strserial)
        txtserialz.Text = Return_String(strserial)
    End Sub

    Private Sub frmLicense_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        objLic = Nothing
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
