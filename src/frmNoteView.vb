' Shows the note text of the current row held by objReadWrite, read from the last column of either
' the data table dtShowGrid (when intView is 0) or the grid flgGrid, and stores column 0 of that
' row in parentID. populate loads the note, the toolbar's Previous and Next buttons move
' objReadWrite's row index and reload it, and choosing another view in CboViews passes that choice
' to objReadWrite and closes this form. Both navigation buttons call checkCaledFrom before moving
' and then record the direction in calledFrom. Portrait, landscape and square each place the
' controls at fixed bounds.
Partial Public Class frmNoteView

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' Sets fixed bounds only; unlike landscape and square it leaves ClientSize unchanged.
    ''' </summary>
    Protected Function Portrait()

        Panel1.Location = New System.Drawing.Point(-2, 1)
        Panel1.Size = New System.Drawing.Size(245, 40)
        CboViews.Location = New System.Drawing.Point(132, 3)
        CboViews.Size = New System.Drawing.Size(107, 22)
        lblListName.Location = New System.Drawing.Point(1, 4)
        lblListName.Size = New System.Drawing.Size(133, 20)
        txtNote.Location = New System.Drawing.Point(0, 28)
        txtNote.Size = New System.Drawing.Size(240, 244)
        ImageListToolBar.ImageSize = New System.Drawing.Size(24, 18)



    End Function
    ''' <summary>
    ''' Widens the panel to 320 and stretches CboViews to 187 so it fills the width, then puts
    ''' txtNote below the panel at y 45.
    ''' </summary>
    Protected Function landscape()

        Panel1.Location = New System.Drawing.Point(0, 1)
        Panel1.Size = New System.Drawing.Size(320, 40)
        CboViews.Location = New System.Drawing.Point(132, 3)
        CboViews.Size = New System.Drawing.Size(187, 22)
        lblListName.Location = New System.Drawing.Point(1, 4)
        lblListName.Size = New System.Drawing.Size(133, 20)
        txtNote.Location = New System.Drawing.Point(2, 45)
        txtNote.Size = New System.Drawing.Size(314, 140)
        ImageListToolBar.ImageSize = New System.Drawing.Size(24, 18)
        Me.ClientSize = New System.Drawing.Size(320, 166)
    End Function
    ''' <summary>
    ''' Uses a shorter 30-pixel panel, so txtNote starts higher, at y 32.
    ''' </summary>
    Protected Function square()

        Panel1.Location = New System.Drawing.Point(0, 0)
        Panel1.Size = New System.Drawing.Size(240, 30)
        CboViews.Location = New System.Drawing.Point(132, 3)
        CboViews.Size = New System.Drawing.Size(104, 22)
        lblListName.Location = New System.Drawing.Point(1, 3)
        lblListName.Size = New System.Drawing.Size(131, 22)
        txtNote.Location = New System.Drawing.Point(0, 32)
        txtNote.Size = New System.Drawing.Size(234, 132)
        ImageListToolBar.ImageSize = New System.Drawing.Size(24, 18)
        Me.ClientSize = New System.Drawing.Size(234, 166)

    End Function

    Private Sub frmNoteView_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Clears the shared reference, so a later check of objNoteView finds Nothing rather than
        ' this closed form.
        objNoteView = Nothing
    End Sub

    Private Sub CboViews_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboViews.SelectedIndexChanged
        ' Index 3 is the entry populate selects, so choosing it again does nothing. Index 0 first
        ' re-enables and shows objReadWrite, and any other index just passes the choice to
        ' objReadWrite's combo box before this form closes.
        If CboViews.SelectedIndex = 3 Then
            Exit Sub
        ElseIf CboViews.SelectedIndex = 0 Then
            objReadWrite.enable()
            objReadWrite.Show()
            objReadWrite.BringToFront()
            objReadWrite.CboViews.SelectedIndex = CboViews.SelectedIndex
            Me.Close()
        Else
            objReadWrite.CboViews.SelectedIndex = CboViews.SelectedIndex
            Me.Close()
        End If
    End Sub
    Sub populate()
        ' Setting index 3 raises SelectedIndexChanged, which takes the Exit Sub branch, so
        ' populating never closes the form.
        CboViews.SelectedIndex = 3
        If objReadWrite.intView = 0 Then
            ' An empty table clears the note. A tableRowIndex at or past the row count leaves the
            ' text unchanged.
            If objReadWrite.dtShowGrid.Rows.Count = 0 Then
                txtNote.Text = ""
            ElseIf objReadWrite.dtShowGrid.Rows.Count > objReadWrite.tableRowIndex Then
                ' Val turns column 0 into a number, giving 0 for non-numeric text. The note column
                ' comes from dtGrid's column count, so with 5 columns the note is item 4 of the
                ' dtShowGrid row.
                parentID = Val(objReadWrite.dtShowGrid.Rows(objReadWrite.tableRowIndex).Item(0))
                txtNote.Text = objReadWrite.dtShowGrid.Rows(objReadWrite.tableRowIndex).Item(objReadWrite.dtGrid.Columns.Count - 1)
            End If
        Else
            ' A note loads for every item row; row 0 is the header. With 10 rows in dtGrid,
            ' indexes 1 to 10 load.
            If objReadWrite.treeTableRowIndex <= objReadWrite.dtGrid.Rows.Count And objReadWrite.treeTableRowIndex > 0 Then
                ' flgGrid is indexed by row and then column, and the note is its last column.
                parentID = Val(objReadWrite.flgGrid(objReadWrite.treeTableRowIndex, 0))
                txtNote.Text = objReadWrite.flgGrid(objReadWrite.treeTableRowIndex, objReadWrite.flgGrid.Cols.Count - 1)
            End If
        End If
    End Sub

    Private Sub MenuItem26_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        hlp.Help()
    End Sub

    Private Sub MenuItem27_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        If objAbout Is Nothing Then objAbout = New frmAbout

        Me.SendToBack()
        objAbout.Show()
        objAbout.BringToFront()
    End Sub

    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick

        ' Any exception from a step is caught and its message shown, and the form stays open.
        Try
            If e.Button Is ToolBarButton1 Then
                ' Calls doneList before closing the form.
                objReadWrite.doneList()
                Me.Close()
            ElseIf e.Button Is ToolBarButton2 Then
                ' checkCaledFrom runs before the index moves, and calledFrom is set only
                ' afterwards, so it still sees the direction of the previous press.
                objReadWrite.checkCaledFrom()
                If objReadWrite.intView = 0 Then
                    ' The table index stops at 0. A press at row 0 changes nothing but still sets
                    ' calledFrom to "Previous".
                    If objReadWrite.tableRowIndex > 0 Then
                        objReadWrite.tableRowIndex -= 1
                        parentID = Val(objReadWrite.dtShowGrid.Rows(objReadWrite.tableRowIndex).Item(0))
                        txtNote.Text = objReadWrite.dtShowGrid.Rows(objReadWrite.tableRowIndex).Item(objReadWrite.dtGrid.Columns.Count - 1)
                    End If
                Else
                    ' Stepping back stops at row 1, the first item below the header.
                    If objReadWrite.treeTableRowIndex > 1 Then
                        objReadWrite.treeTableRowIndex -= 1
                        parentID = Val(objReadWrite.flgGrid(objReadWrite.treeTableRowIndex, 0))
                        txtNote.Text = objReadWrite.flgGrid(objReadWrite.treeTableRowIndex, objReadWrite.flgGrid.Cols.Count - 1)
                    End If
                End If
                objReadWrite.calledFrom = "Previous"
            ElseIf e.Button Is ToolBarButton3 Then
                objReadWrite.checkCaledFrom()
                If objReadWrite.intView = 0 Then
                    ' The table index stops at the last row. With 4 rows it can rise to 3 and no
                    ' further.
                    If objReadWrite.tableRowIndex < objReadWrite.dtShowGrid.Rows.Count - 1 Then
                        objReadWrite.tableRowIndex += 1
                        parentID = Val(objReadWrite.dtShowGrid.Rows(objReadWrite.tableRowIndex).Item(0))
                        txtNote.Text = objReadWrite.dtShowGrid.Rows(objReadWrite.tableRowIndex).Item(objReadWrite.dtGrid.Columns.Count - 1)
                    End If
                Else
                    ' The tree index moves forward only when it is above 0 and below the last
                    ' item row, whose index is the dtGrid row count.
                    If objReadWrite.treeTableRowIndex < objReadWrite.dtGrid.Rows.Count And objReadWrite.treeTableRowIndex > 0 Then
                        objReadWrite.treeTableRowIndex += 1
                        parentID = Val(objReadWrite.flgGrid(objReadWrite.treeTableRowIndex, 0))
                        txtNote.Text = objReadWrite.flgGrid(objReadWrite.treeTableRowIndex, objReadWrite.flgGrid.Cols.Count - 1)
                    End If
                End If
                objReadWrite.calledFrom = "Next"
            End If
        Catch ex As Exception
            ' Shows the exception text in a message box instead of rethrowing it.
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub frmNoteView_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub txtNote_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNote.TextChanged

    End Sub

    ''' <summary>
    ''' Does nothing, so no layout function runs from here when the form is resized.
    ''' </summary>
    Private Sub frmNoteView_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize


    End Sub
End Class
