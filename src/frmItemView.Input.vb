' Collects the values of the form's per-column editor controls into a string array, and filters
' keystrokes in its text boxes. readFromControls reads lblType as a comma-separated list of column
' types and, for each index, reads the control that suits that type. checkControls reports whether
' any entry of such an array is non-empty, taking its entry count from lblColID instead.
Imports MxList.DateTimePickerControl

Partial Public Class frmItemView
    Inherits System.Windows.Forms.Form

    Public Function readFromControls() As String()
        Dim arr(25) As String, DataType As String
        Dim lastIndex As Integer
        Try
            ' Subtracting 2 drops the empty piece after a trailing comma: "State,String," splits
            ' into three pieces, giving lastIndex 1.
            lastIndex = Split(Trim(lblType.Text), ",").Length - 2
            For intI = 0 To lastIndex
                DataType = Split(Trim(lblType.Text), ",")(intI)
                If DataType = "State" Then
                    ' The three checkbox states map to "0", "1" and "2".
                    If chkBox(intI).CheckState = CheckState.Unchecked Then
                        arr(intI) = "0"
                    ElseIf chkBox(intI).CheckState = CheckState.Indeterminate Then
                        arr(intI) = "1"
                    Else
                        arr(intI) = "2"
                    End If
                ElseIf DataType = "Category" Then
                    arr(intI) = Trim(txtBox(intI).Text)
                ElseIf DataType = "Integer" Then
                    arr(intI) = Trim(txtBoxN(intI).Text)
                ElseIf DataType = "Date" Then
                    arr(intI) = m_picker(intI).Value
                ElseIf DataType = "Image" Then
                    arr(intI) = ImageIndexes(intI)
                ElseIf DataType = "Number" Then
                    arr(intI) = Trim(txtBoxN(intI).Text)
                ElseIf DataType = "Currency" Then
                    arr(intI) = Trim(txtBoxN(intI).Text)
                ElseIf DataType = "String" Then
                    arr(intI) = Trim(txtBox(intI).Text)
                ElseIf DataType = "Yes/No" Then
                    arr(intI) = chkBox(intI).Checked
                End If
            Next
            ' The array always has 26 slots, and indexes past lastIndex stay Nothing; if an
            ' exception occurs, the message is shown and the function returns Nothing.
            readFromControls = arr
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function

    Private Sub TextboxN_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextboxN.KeyPress
        ' Digits and '.' (codes 46 and 48–57) pass this test, but '/' (47) does not.
        If Not (Asc(e.KeyChar) >= 46 And Asc(e.KeyChar) <= 57 And Asc(e.KeyChar) <> 47) Then
            If Not (Asc(e.KeyChar) = Asc(46) Or Asc(e.KeyChar) = Asc(8) Or Asc(e.KeyChar) = 8) Then
                e.Handled = True
            End If
        End If
    End Sub
    Private Sub Textbox_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Textbox.KeyPress
        If e.KeyChar = "," Then
            e.Handled = True
        End If
    End Sub
    Public Function checkControls(ByRef str() As String) As Boolean
        Dim lastIndex As Integer
        Try
            ' str must hold at least as many entries as lblColID lists; if an exception is raised,
            ' it is swallowed and the function returns False.
            lastIndex = Split(Trim(lblColID.Text), ",").Length - 2
            For intI = 0 To lastIndex
                If str(intI) <> "" Then
                    checkControls = True
                    Exit Function
                End If
            Next
            checkControls = False
        Catch ex As Exception
        End Try
    End Function
End Class
