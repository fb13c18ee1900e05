' Resets one column of the grid held by objReadWrite to a default value, both in its in-memory
' table dtGrid and in the LTValue rows stored through con. populate must run first; it fills the
' list from strColName, so each list index matches the same position in the comma-separated
' strType and strColID. Clear and Cancel both re-enable and show objReadWrite, then close this
' form, and Closing clears the shared objClearColumns reference. Resize picks one of three fixed
' layouts from the screen's shape.
Option Strict Off
Option Explicit On
Imports InTheHand.AdoceNet

Public Class frmClearColumns

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Wide-screen layout with fixed coordinates for a 310 by 183 client area.
    ''' </summary>
    Protected Function landscape()
        cmdClear.Location = New System.Drawing.Point(56, 152)
        cmdClear.Size = New System.Drawing.Size(60, 20)
        cmdCancel.Location = New System.Drawing.Point(176, 152)
        cmdCancel.Size = New System.Drawing.Size(60, 20)
        Label2.Location = New System.Drawing.Point(0, 112)
        Label2.Size = New System.Drawing.Size(295, 40)
        lstClearColumn.Location = New System.Drawing.Point(15, 32)
        lstClearColumn.Size = New System.Drawing.Size(290, 72)
        label1.Location = New System.Drawing.Point(0, 8)
        label1.Size = New System.Drawing.Size(256, 19)
        Me.ClientSize = New System.Drawing.Size(310, 183)
    End Function

    Protected Function Portrait()
        cmdClear.Location = New System.Drawing.Point(4, 237)
        cmdClear.Size = New System.Drawing.Size(60, 20)
        cmdCancel.Location = New System.Drawing.Point(125, 237)
        cmdCancel.Size = New System.Drawing.Size(60, 20)
        Label2.Location = New System.Drawing.Point(1, 194)
        Label2.Size = New System.Drawing.Size(236, 42)
        lstClearColumn.Location = New System.Drawing.Point(4, 50)
        lstClearColumn.Size = New System.Drawing.Size(184, 132)
        label1.Location = New System.Drawing.Point(2, 13)
        label1.Size = New System.Drawing.Size(237, 24)
        Me.ClientSize = New System.Drawing.Size(240, 262)
    End Function
    Protected Function square()
        cmdClear.Location = New System.Drawing.Point(16, 160)
        cmdClear.Size = New System.Drawing.Size(60, 20)
        cmdCancel.Location = New System.Drawing.Point(104, 160)
        cmdCancel.Size = New System.Drawing.Size(60, 20)
        Label2.Location = New System.Drawing.Point(0, 112)
        Label2.Size = New System.Drawing.Size(232, 40)
        lstClearColumn.Location = New System.Drawing.Point(2, 32)
        lstClearColumn.Size = New System.Drawing.Size(200, 72)
        label1.Location = New System.Drawing.Point(0, 8)
        label1.Size = New System.Drawing.Size(220, 19)
        Me.ClientSize = New System.Drawing.Size(234, 189)
    End Function

    ''' <summary>
    ''' Shared recordset, opened and closed inside each Clear click.
    ''' </summary>
    Dim rec As New Recordset
    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        Dim objDefault As Object
        Dim intJ As Integer
        Try
            ' With nothing selected, nothing is changed and the code goes straight to returning to
            ' objReadWrite.
            If lstClearColumn.Text <> "" Then
                ' The selected index picks the same position in strType, so the default suits the
                ' column's type; for example, with strType "a,b," index 1 gives "b".
                objDefault = DefaultValue(Split(objReadWrite.strType, ",")(lstClearColumn.SelectedIndex))
                For intI = 0 To objReadWrite.dtGrid.Rows.Count - 1
                    objReadWrite.dtGrid.Rows(intI)(lstClearColumn.Text) = objDefault
                Next
                ' Single quotes in the LTID are doubled to keep the SQL literal intact, and ColID
                ' is taken from strColID at the same index and passed through Val.
                rec.Open("Select Value From LTValue Where LTID='" + Replace(objReadWrite.lblLTID.Text, "'", "''") + "' And ColID=" & Val(Split(objReadWrite.strColID, ",")(lstClearColumn.SelectedIndex)) & " ", con, LockType.Optimistic)
                If rec.Count > 0 Then
                    rec.MoveFirst()
                    ' Each matching row is written and saved one at a time, with Update called
                    ' before moving on.
                    For intJ = 0 To rec.Count - 1
                        rec.Fields(0).Value = objDefault
                        rec.Update()
                        rec.MoveNext()
                    Next
                End If
                rec.Close()
                ' Marks the directly edited rows as unchanged, so they are not treated as pending
                ' edits.
                objReadWrite.dtGrid.AcceptChanges()
                ' View 0 redraws the flat grid for the current row and reselects it, one row down
                ' to allow for the header. The other view rebuilds the tree and reselects the
                ' parent node, keeping both tree index fields in step.
                If objReadWrite.intView = 0 Then
                    objReadWrite.showGrid(objReadWrite.dtShowGrid.Rows(objReadWrite.tableRowIndex).Item(0))
                    If objReadWrite.dtShowGrid.Rows.Count > 0 Then objReadWrite.selectRow(objReadWrite.tableRowIndex + 1)
                Else
                    objReadWrite.populate(objReadWrite.ColTree)
                    ' Guards against tableRowIndex being past the end of the rebuilt table.
                    If objReadWrite.dtShowGrid.Rows.Count > objReadWrite.tableRowIndex Then
                        Dim pnode As C1.Win.C1FlexGrid.Node = objReadWrite.searchParent(objReadWrite.dtShowGrid.Rows(objReadWrite.tableRowIndex).Item(1))
                        objReadWrite.selectRow(pnode.Row.Index)
                        objReadWrite.treeTableRowIndex = pnode.Row.Index
                        objReadWrite.treeTableRowIndexEdit = pnode.Row.Index
                    End If

                End If
            End If

            objReadWrite.enable()
            objReadWrite.BringToFront()
            objReadWrite.Show()
            Me.Close()
        Catch ex As Exception
            ' On error, the message is shown and this form stays open.
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns to objReadWrite without changing any data.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            objReadWrite.enable()
            objReadWrite.BringToFront()
            objReadWrite.Show()
            Me.Close()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub frmClearColumns_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Clears the global reference so the next use creates a new form.
        objClearColumns = Nothing
    End Sub

    Public Sub populate()
        Try
            lstClearColumn.Items.Clear()
            lstClearColumn.Refresh()

            ' The last split element is not listed. For example, "Text,Number," splits into three
            ' parts, and the loop adds only indexes 0 and 1.
            For intI = 0 To Split(objReadWrite.strType, ",").Length - 2
                lstClearColumn.Items.Add(Split(objReadWrite.strColName, ",")(intI))
            Next

            ' Preselects the first column so Clear has a target.
            If lstClearColumn.Items.Count > 0 Then lstClearColumn.SelectedIndex = 0
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' A screen whose width equals its height uses the square layout.
    ''' </summary>
    Private Sub frmClearColumns_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        'to be used as keyboard become visible
        If Screen.PrimaryScreen.Bounds.Width > System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height Then
            landscape()
        Else
            If Screen.PrimaryScreen.Bounds.Width < System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height Then
                Portrait()
            Else
                square()
            End If
        End If
    End Sub
End Class
