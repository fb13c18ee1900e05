Imports System.ComponentModel
Public Class frmNotes
	''' <summary>
	''' Single recordset reused by both save branches; each save opens it on one Master row and
	''' closes it again before returning.
	''' </summary>
	Dim rec As New InTheHand.AdoceNet.Recordset

	''' <summary>
	''' Only the portrait layout hides the control box, adds the three controls to the form and sets
	''' the caption, so these run whenever the form is resized on a taller-than-wide screen.
	''' </summary>
	Protected Function portrait()
		Me.cmdDone.Location = New System.Drawing.Point(78, 244)
		Me.cmdDone.Size = New System.Drawing.Size(60, 20)
		Me.Label8.Location = New System.Drawing.Point(3, 5)
		Me.Label8.Size = New System.Drawing.Size(237, 16)
		Me.txtNote.Location = New System.Drawing.Point(0, 26)
		Me.txtNote.Size = New System.Drawing.Size(240, 214)
		Me.ControlBox = False
		Me.Controls.Add(Me.cmdDone)
		Me.Controls.Add(Me.Label8)
		Me.Controls.Add(Me.txtNote)
		Me.Text = "MxList-Notes"
		Me.ClientSize = New System.Drawing.Size(240, 270)
	End Function

	Protected Function landscape()
		Me.cmdDone.Location = New System.Drawing.Point(96, 160)
		Me.cmdDone.Size = New System.Drawing.Size(60, 20)
		Me.Label8.Location = New System.Drawing.Point(3, 5)
		Me.Label8.Size = New System.Drawing.Size(237, 16)
		Me.txtNote.Location = New System.Drawing.Point(0, 26)
		Me.txtNote.Size = New System.Drawing.Size(312, 126)
		Me.ClientSize = New System.Drawing.Size(314, 183)
	End Function

	Protected Function square()
		Me.cmdDone.Location = New System.Drawing.Point(88, 160)
		Me.cmdDone.Size = New System.Drawing.Size(60, 20)
		Me.Label8.Location = New System.Drawing.Point(3, 5)
		Me.Label8.Size = New System.Drawing.Size(237, 16)
		Me.txtNote.Location = New System.Drawing.Point(0, 24)
		Me.txtNote.Size = New System.Drawing.Size(232, 126)
		Me.ClientSize = New System.Drawing.Size(240, 189)
	End Function

	''' <summary>
	''' Clears the shared objNotes reference whenever this form closes.
	''' </summary>
	Private Sub frmNotes_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
		objNotes = Nothing
	End Sub

	Private Sub cmdDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDone.Click
		Try
			' Index 0 saves against the node selected in TreeList, any other index against
			' TreeTemplate.
			If objHome.CboLstTmp.SelectedIndex = 0 Then
				' LTID is the second comma-separated field of the node's Tag, with single quotes
				' doubled so it stays one SQL literal: Tag "x,O'Neil" gives LTID 'O''Neil'. A Tag
				' without a comma throws here and is reported by the Catch.
				rec.Open("Select Notes from Master Where LTID='" & Replace(Split(objHome.TreeList.SelectedNode.Tag, ",")(1), "'", "''") & "' ", con, InTheHand.AdoceNet.LockType.Optimistic)
				rec.Fields(0).Value = Me.txtNote.Text
				rec.Update()
				rec.Close()
			Else
				rec.Open("Select Notes from Master Where LTID='" & Replace(Split(objHome.TreeTemplate.SelectedNode.Tag, ",")(1), "'", "''") & "' ", con, InTheHand.AdoceNet.LockType.Optimistic)
				rec.Fields(0).Value = Me.txtNote.Text
				rec.Update()
				rec.Close()
			End If
			' The home form is restored only after a successful save; on any error the message box
			' shows and this form stays open.
			objHome.enable()
			objHome.BringToFront()
			objHome.Show()
			Me.Close()
		Catch ex As Exception
			MsgBox(ex.Message)
		End Try
	End Sub


	''' <summary>
	''' Layout follows the primary screen's shape, not the form's: a 320x240 screen gives landscape,
	''' 240x320 portrait, equal sides square.
	''' </summary>
	Private Sub frmNotes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
		If System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width > System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height Then
			landscape()
		ElseIf System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width < System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height Then
			portrait()
		Else
			square()
		End If
	End Sub
End Class
