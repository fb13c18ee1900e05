Option Strict Off
Option Explicit On

Imports InTheHand.AdoceNet

Public Class frmPassword
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Shared recordset used by both the Clear and OK handlers, each of which opens it on one
    ''' Master row, writes the Password column, updates and closes it again before touching the
    ''' tree.
    ''' </summary>
    Dim rec As New Recordset
#Region " Portrait "

    ''' <summary>
    ''' Lays out the controls for a screen taller than it is wide, stacking the labels and boxes
    ''' down a 240-wide client area with the three buttons in a row at the bottom.
    ''' </summary>
    Protected Function Portrait()
        cmdClearPass.Location = New System.Drawing.Point(23, 221)
        cmdClearPass.Size = New System.Drawing.Size(60, 20)
        cmdCancelPass.Location = New System.Drawing.Point(171, 221)
        cmdCancelPass.Size = New System.Drawing.Size(60, 20)
        cmdPassOK.Location = New System.Drawing.Point(97, 221)
        cmdPassOK.Size = New System.Drawing.Size(60, 20)
        txtPassAgain.Location = New System.Drawing.Point(1, 165)
        txtPassAgain.Size = New System.Drawing.Size(238, 20)
        Label10.Location = New System.Drawing.Point(1, 133)
        Label10.Size = New System.Drawing.Size(192, 20)
        Label9.Location = New System.Drawing.Point(1, 58)
        Label9.Size = New System.Drawing.Size(168, 20)
        txtPass.Location = New System.Drawing.Point(1, 93)
        txtPass.Size = New System.Drawing.Size(238, 20)
        Label7.Location = New System.Drawing.Point(0, 8)
        Label7.Size = New System.Drawing.Size(240, 31)
        Me.ClientSize = New System.Drawing.Size(240, 248)
    End Function

#End Region

#Region " Landscape "

    ''' <summary>
    ''' Wider layout for a screen wider than it is tall: the boxes stretch to 296 and the client
    ''' area becomes 318 by 189.
    ''' </summary>
    Protected Function landscape()
        cmdClearPass.Location = New System.Drawing.Point(16, 152)
        cmdClearPass.Size = New System.Drawing.Size(60, 20)
        cmdCancelPass.Location = New System.Drawing.Point(232, 152)
        cmdCancelPass.Size = New System.Drawing.Size(60, 20)
        cmdPassOK.Location = New System.Drawing.Point(120, 152)
        cmdPassOK.Size = New System.Drawing.Size(60, 20)
        txtPassAgain.Location = New System.Drawing.Point(16, 88)
        txtPassAgain.Size = New System.Drawing.Size(296, 22)
        Label10.Location = New System.Drawing.Point(0, 74)
        Label10.Size = New System.Drawing.Size(196, 16)
        Label9.Location = New System.Drawing.Point(0, 32)
        Label9.Size = New System.Drawing.Size(168, 16)
        txtPass.Location = New System.Drawing.Point(16, 48)
        txtPass.Size = New System.Drawing.Size(296, 22)
        Label7.Location = New System.Drawing.Point(0, 8)
        Label7.Size = New System.Drawing.Size(168, 16)
        Me.ClientSize = New System.Drawing.Size(318, 189)
    End Function

#End Region

#Region " sqaure "

    ''' <summary>
    ''' Layout used when the screen width equals its height; unlike the other two layouts it also
    ''' sets the mask character on the retype box.
    ''' </summary>
    Protected Function square()
        cmdClearPass.Location = New System.Drawing.Point(16, 120)
        cmdClearPass.Size = New System.Drawing.Size(60, 20)
        cmdCancelPass.Location = New System.Drawing.Point(160, 120)
        cmdCancelPass.Size = New System.Drawing.Size(60, 20)
        cmdPassOK.Location = New System.Drawing.Point(88, 120)
        cmdPassOK.Size = New System.Drawing.Size(60, 20)
        txtPassAgain.Location = New System.Drawing.Point(16, 88)
        txtPassAgain.PasswordChar = "*"c
        txtPassAgain.Size = New System.Drawing.Size(216, 22)
        Label10.Location = New System.Drawing.Point(0, 74)
        Label10.Size = New System.Drawing.Size(192, 16)
        Label9.Location = New System.Drawing.Point(0, 32)
        Label9.Size = New System.Drawing.Size(168, 16)
        txtPass.Location = New System.Drawing.Point(16, 48)
        txtPass.Size = New System.Drawing.Size(216, 22)
        Label7.Location = New System.Drawing.Point(0, 8)
        Label7.Size = New System.Drawing.Size(240, 18)
        Me.ClientSize = New System.Drawing.Size(240, 161)
    End Function

#End Region

    ''' <summary>
    ''' Clears the shared objPassword reference so it no longer points at this form once it closes.
    ''' </summary>
    Private Sub frmPassword_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        objPassword = Nothing

    End Sub

#Region " Clear "

    ''' <summary>
    ''' Removes the password of the selected list or template, both in the Master table and in the
    ''' tree node's Tag, then returns to the home form.
    ''' </summary>
    Private Sub cmdClearPass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClearPass.Click
        Try
            Dim arrTree() As String
            Dim objListName As TreeView

            ' Combo index 0 means the list tree is active; any other index uses the template tree.
            If objHome.CboLstTmp.SelectedIndex = 0 Then
                objListName = objHome.TreeList
            Else
                objListName = objHome.TreeTemplate
            End If
            ' The node Tag is comma separated and field 1 holds the LTID used as the row key;
            ' single quotes are doubled so the value stays inside the SQL literal.
            rec.Open("Select * from Master Where LTID='" & Replace(Split(objListName.SelectedNode.Tag, ",")(1), "'", "''") & "' ", con, LockType.Optimistic)
            rec.Fields("Password").Value = ""
            rec.Update()
            rec.Close()

            ' Rebuilds the Tag from every field except the last one, leaving that last field
            ' empty. For example "x,L7,b,c,d,secret" splits into six parts, the loop copies parts
            ' 0 to 4 to give "x,L7,b,c,d,", and nothing follows the final comma.
            arrTree = Split(objListName.SelectedNode.Tag, ",")
            objListName.SelectedNode.Tag = ""

            For i = 0 To UBound(arrTree) - 1
                objListName.SelectedNode.Tag = objListName.SelectedNode.Tag & arrTree(i) & ","
            Next
            objListName.SelectedNode.Tag = objListName.SelectedNode.Tag & ""
            objListName.Refresh()
            objHome.enable()

            objHome.BringToFront()
            objHome.Show()
            Me.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

#End Region

#Region " OK "

    Private Sub cmdPassOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPassOK.Click
        Try
            Dim arrTree() As String
            Dim objListName As TreeView

            If objHome.CboLstTmp.SelectedIndex = 0 Then
                objListName = objHome.TreeList
            Else
                objListName = objHome.TreeTemplate
            End If
            ' A visible first password box means set mode (save a new password); when it is hidden
            ' the form only checks the password typed in the retype box.
            If txtPass.Visible = True Then
                ' A blank or spaces-only password is refused. The match test compares the
                ' untrimmed texts, so "abc " and "abc " match and "abc" is stored.
                If Trim(txtPass.Text).Length = 0 Then
                    MsgBox("Please enter the password to save")
                    Exit Sub
                ElseIf txtPass.Text <> txtPassAgain.Text Then
                    MsgBox("Please renter the correct password")
                    Exit Sub
                End If
                ' Uses the same LTID lookup as Clear, then stores the trimmed password in the row
                ' and as the node Tag's last field.
                rec.Open("Select * from Master Where LTID='" & Replace(Split(objListName.SelectedNode.Tag, ",")(1), "'", "''") & "' ", con, LockType.Optimistic)

                rec.Fields("Password").Value = Trim(txtPass.Text)
                rec.Update()
                rec.Close()
                arrTree = Split(objListName.SelectedNode.Tag, ",")
                objListName.SelectedNode.Tag = ""

                For i = 0 To UBound(arrTree) - 1
                    objListName.SelectedNode.Tag = objListName.SelectedNode.Tag & arrTree(i) & ","
                Next
                objListName.SelectedNode.Tag = objListName.SelectedNode.Tag & Trim(txtPass.Text)
                objListName.Refresh()
                objHome.enable()
                objHome.BringToFront()
                objHome.Show()
                Me.Close()
            Else
                ' Check mode compares the trimmed entry with Tag field 5. For "x,L7,b,c,d,secret"
                ' that field is "secret".
                If Trim(txtPassAgain.Text) = Split(objListName.SelectedNode.Tag, ",")(5) Then
                    ' The read/write form is created only when no instance exists yet, and is
                    ' reused after that.
                    If objReadWrite Is Nothing Then
                        objReadWrite = New frmReadWrite()
                    End If
                    ' The grid is reloaded only when no list has been opened yet or the LTID
                    ' differs from the one last shown; previousList is then updated so reopening
                    ' the same list just brings the existing form forward.
                    If objHome.previousList = "" Or Not objHome.previousList = Split(objListName.SelectedNode.Tag, ",")(1) Then
                        objReadWrite.clearData()
                        objReadWrite.lblLTID.Text = Split(objListName.SelectedNode.Tag, ",")(1)
                        objReadWrite.display()
                        objReadWrite.Show()
                        objReadWrite.BringToFront()
                        objReadWrite.showGrid(0)
                        objHome.previousList = Split(objListName.SelectedNode.Tag, ",")(1)
                        objReadWrite.CboViews.SelectedIndex = 0
                        objReadWrite.lblListName.Text = objListName.SelectedNode.Text
                        Me.Close()
                    Else
                        objReadWrite.Show()
                        objReadWrite.BringToFront()
                        objReadWrite.CboViews.SelectedIndex = 0
                        objReadWrite.lblListName.Text = objListName.SelectedNode.Text
                        Me.Close()
                    End If
                Else
                    ' A wrong password empties the retype box and keeps this form open for another
                    ' try.
                    MsgBox("Please enter correct password")
                    txtPassAgain.Text = ""
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Leaves the database and Tag untouched, and re-enables and shows the home form before
    ''' closing.
    ''' </summary>
    Private Sub cmdCancelPass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelPass.Click
        objHome.enable()
        objHome.BringToFront()
        objHome.Show()
        Me.Close()
    End Sub

    Private Sub frmPassword_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Picks the layout from the primary screen's width and height rather than this form's own
        ' size; equal sides fall through to the square layout.
        If System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width > System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height Then
            landscape()
        ElseIf System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width < System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height Then
            Portrait()
        Else
            square()
        End If
    End Sub
End Class
