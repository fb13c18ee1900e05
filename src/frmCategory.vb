' Maintains the CategoryMaster value lists for each column of type Category under the LTID shown
' on objReadWrite. populate must run first: it builds dtcbo from that object's comma-separated
' column lists, binds the combo to it and loads the values of the first column into lstCategory.
' Switching the combo first saves the list's current contents as the stored rows of the column
' being left, then loads the new column. New, OK and Delete edit rows one at a time and reload the
' list. The blnload flag on objReadWrite keeps the combo handler from writing while populate
' binds.
Imports InTheHand.Data.Adoce
Imports InTheHand.AdoceNet

Public Class frmCategory
    ''' <summary>
    ''' One row per Category column: Name for display and ID in column 1. Row N matches combo index
    ''' N, so every handler reads the column id by the combo's index.
    ''' </summary>
    Dim dtcbo As New DataTable
    Dim dtlst As New DataTable
    Dim rec As Recordset
    ''' <summary>
    ''' Combo index whose values lstCategory currently shows. It starts at 0, which matches the
    ''' first column loaded by populate.
    ''' </summary>
    Dim previousindex As Short
    ''' <summary>
    ''' Holds the "Values" table bound to lstCategory. Each reload clears it first because Fill adds
    ''' rows to a table that already exists.
    ''' </summary>
    Dim ds As New DataSet()
    Dim dr As DataRow
    Dim da As AdoceDataAdapter

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Portrait fits the form to pnlCat.
    ''' </summary>
    Protected Function portrait()
        ' The whole layout uses fixed pixel positions for a tall screen. pnlValue sits over the
        ' category controls and is only shown while a new value is being entered.
        pnlCat.Location = New Point(0, 0)
        pnlCat.Size = New Size(245, 272)

        pnlValue.Location = New Point(5, 40)
        pnlValue.Size = New Size(242, 128)

        cmdOK.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular)
        cmdOK.Location = New System.Drawing.Point(9, 90)
        cmdOK.Size = New System.Drawing.Size(60, 20)

        cmdCancelValue.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular)
        cmdCancelValue.Location = New System.Drawing.Point(89, 90)
        cmdCancelValue.Size = New System.Drawing.Size(60, 20)

        txtCatVal.Location = New System.Drawing.Point(9, 50)
        txtCatVal.Size = New System.Drawing.Size(224, 22)

        Label14.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular)
        Label14.Location = New System.Drawing.Point(9, 18)
        Label14.Size = New System.Drawing.Size(216, 20)

        TreeView1.ImageIndex = -1
        TreeView1.SelectedImageIndex = -1
        TreeView1.Size = New System.Drawing.Size(242, 128)

        cmdCatDelete.Location = New System.Drawing.Point(165, 232)
        cmdCatDelete.Size = New System.Drawing.Size(60, 20)
        cmdCatNew.Location = New System.Drawing.Point(87, 232)
        cmdCatNew.Size = New System.Drawing.Size(60, 20)
        cmdCatOk.Location = New System.Drawing.Point(9, 232)
        cmdCatOk.Size = New System.Drawing.Size(60, 20)
        cboCategory.Location = New System.Drawing.Point(81, 32)
        cboCategory.Size = New System.Drawing.Size(151, 22)
        lstCategory.Location = New System.Drawing.Point(10, 64)
        lstCategory.Size = New System.Drawing.Size(222, 142)

        Label13.Location = New System.Drawing.Point(8, 32)
        Label13.Size = New System.Drawing.Size(72, 20)

        Label12.Location = New System.Drawing.Point(61, 3)
        Label12.Size = New System.Drawing.Size(120, 20)
        ClientSize = New System.Drawing.Size(245, 272)
    End Function
    Protected Function landscape()
        ' Layout for a screen wider than it is tall. The list is shorter and wider so the three
        ' buttons fit below it at y 144.
        pnlCat.Size = New Size(304, 176)

        pnlValue.Location = New Point(32, 24)
        pnlValue.Size = New Size(248, 104)

        cmdOK.Location = New System.Drawing.Point(32, 64)
        cmdOK.Size = New System.Drawing.Size(60, 20)

        cmdCancelValue.Location = New System.Drawing.Point(120, 64)
        cmdCancelValue.Size = New System.Drawing.Size(60, 20)

        txtCatVal.Location = New System.Drawing.Point(8, 32)
        txtCatVal.Size = New System.Drawing.Size(224, 22)

        Label14.Location = New System.Drawing.Point(8, 8)
        Label14.Size = New System.Drawing.Size(216, 20)


        TreeView1.ImageIndex = -1
        TreeView1.SelectedImageIndex = -1
        TreeView1.Size = New System.Drawing.Size(248, 104)

        cmdCatDelete.Location = New System.Drawing.Point(184, 144)
        cmdCatDelete.Size = New System.Drawing.Size(60, 20)
        cmdCatNew.Location = New System.Drawing.Point(104, 144)
        cmdCatNew.Size = New System.Drawing.Size(60, 20)
        cmdCatOk.Location = New System.Drawing.Point(32, 144)
        cmdCatOk.Size = New System.Drawing.Size(60, 20)
        cboCategory.Location = New System.Drawing.Point(81, 32)
        cboCategory.Size = New System.Drawing.Size(215, 22)
        lstCategory.Location = New System.Drawing.Point(10, 64)
        lstCategory.Size = New System.Drawing.Size(286, 72)

        Label13.Location = New System.Drawing.Point(8, 32)
        Label13.Size = New System.Drawing.Size(72, 20)
        Label12.Location = New System.Drawing.Point(61, 3)
        Label12.Size = New System.Drawing.Size(120, 20)

        ClientSize = New System.Drawing.Size(306, 184)

    End Function
    Protected Function square()
        ' Layout for a screen whose width equals its height. Sizes fall between those of the other
        ' two layouts.
        pnlCat.Location = New Point(0, 8)
        pnlCat.Size = New Size(239, 176)

        cmdCatDelete.Location = New System.Drawing.Point(160, 144)
        cmdCatDelete.Size = New System.Drawing.Size(60, 20)
        cmdCatNew.Location = New System.Drawing.Point(80, 144)
        cmdCatNew.Size = New System.Drawing.Size(60, 20)
        cmdCatOk.Location = New System.Drawing.Point(8, 144)
        cmdCatOk.Size = New System.Drawing.Size(60, 20)
        cboCategory.Location = New System.Drawing.Point(81, 32)
        cboCategory.Size = New System.Drawing.Size(143, 22)
        lstCategory.Location = New System.Drawing.Point(10, 64)
        lstCategory.Size = New System.Drawing.Size(214, 72)

        Label13.Location = New System.Drawing.Point(8, 32)
        Label13.Size = New System.Drawing.Size(72, 20)

        Label12.Location = New System.Drawing.Point(61, 3)
        Label12.Size = New System.Drawing.Size(120, 20)

        pnlValue.Location = New Point(12, 30)
        pnlValue.Size = New Size(210, 104)

        cmdOK.Location = New System.Drawing.Point(32, 64)
        cmdOK.Size = New System.Drawing.Size(60, 20)
        cmdCancelValue.Location = New System.Drawing.Point(120, 64)
        cmdCancelValue.Size = New System.Drawing.Size(60, 20)
        txtCatVal.Location = New System.Drawing.Point(8, 32)
        txtCatVal.Size = New System.Drawing.Size(184, 22)
        Label14.Location = New System.Drawing.Point(4, 8)
        Label14.Size = New System.Drawing.Size(205, 20)


        TreeView1.Size = New System.Drawing.Size(210, 104)

        ClientSize = New System.Drawing.Size(240, 189)

    End Function

    Private Sub cmdCatOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCatOk.Click
        ' Shows objReadWrite again and closes this form. Values are not saved here: each add or
        ' delete has already reached the database.
        objReadWrite.enable()
        objReadWrite.BringToFront()
        objReadWrite.Show()
        Me.Close()

    End Sub

    Private Sub cmdCatNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCatNew.Click

        ' Locks the list and combo while the entry panel is open, so the combo index read in
        ' cmdOK_Click is still the column the user picked.
        lstCategory.Enabled = False
        cboCategory.Enabled = False
        pnlValue.Visible = True
        pnlValue.BringToFront()
        txtCatVal.Text = ""
        cboCategory.Enabled = False
        lstCategory.Enabled = False
    End Sub

    Private Sub cmdCatDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCatDelete.Click
        Try

            ' Matches on name, LTID and the column shown, so the same value under another
            ' category column of this list stays. Doubling single quotes keeps a value such as
            ' O'Neil inside the SQL string literal.
            Dim cmddel As New AdoceCommand("Delete From CategoryMaster Where CategoryName='" & Replace(lstCategory.Text, "'", "''") & "' and LTID='" & Replace(Trim(objReadWrite.lblLTID.Text), "'", "''") & "' and ColID=" & Val(dtcbo.Rows.Item(cboCategory.SelectedIndex).Item(1)) & " ", con)
            cmddel.ExecuteNonQuery()

            ' The delete above has already run. The list is reloaded only when a value was
            ' selected, and previousindex moves to the current combo index.
            If Not lstCategory.SelectedIndex = -1 Then
                previousindex = cboCategory.SelectedIndex
                ds.Clear()
                da = New AdoceDataAdapter("Select CategoryName from CategoryMaster where LTID='" & Replace(Trim(objReadWrite.lblLTID.Text), "'", "''") & "' and ColID=" & Val(dtcbo.Rows.Item(cboCategory.SelectedIndex).Item(1)) & " ", con)
                da.Fill(ds, "Values")
                lstCategory.DataSource = ds.Tables("Values")
                lstCategory.DisplayMember = "CategoryName"
                lstCategory.Refresh()
            End If

        Catch ex As Exception
        End Try
    End Sub
    Private Sub cboCategory_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCategory.SelectedIndexChanged
        Dim cmddeli As AdoceCommand
        Try
            ' blnload is True only while populate binds the combo. At that point the list holds no
            ' values for previousindex, and writing them would wipe the stored rows.
            If Not objReadWrite.blnload Then
                ' Replaces all stored rows for the column being left (previousindex) with the
                ' list's current items. The list therefore becomes the complete stored set for
                ' that column and LTID.
                cmddeli = New AdoceCommand("Delete From CategoryMaster Where ColID=" & Val(dtcbo.Rows.Item(previousindex).Item(1)) & "  and LTID='" & Replace(Trim(objReadWrite.lblLTID.Text), "'", "''") & "' ", con)
                cmddeli.ExecuteNonQuery()
                rec = New Recordset
                rec.Open("Select * from CategoryMaster", con, LockType.Optimistic)
                j = Val(dtcbo.Rows.Item(previousindex).Item(1))
                ' The list is data bound, so each item's display text is read by selecting it and
                ' reading Text. With an empty list, the rows are only deleted.
                For intI = 0 To lstCategory.Items.Count - 1
                    lstCategory.SelectedIndex = intI
                    rec.AddNew()
                    rec.Fields("CategoryName").Value = lstCategory.Text
                    rec.Fields("ColID").Value = j
                    rec.Fields("LTID").Value = Trim(objReadWrite.lblLTID.Text)
                    rec.Update()
                Next intI
                rec.Close()


                ' Records the new column before it loads, so the next switch saves this column's
                ' values.
                previousindex = cboCategory.SelectedIndex
                ds.Clear()
                da = New AdoceDataAdapter("Select CategoryName from CategoryMaster where LTID='" & Replace(Trim(objReadWrite.lblLTID.Text), "'", "''") & "' and ColID=" & Val(dtcbo.Rows.Item(cboCategory.SelectedIndex).Item(1)) & " ", con)
                da.Fill(ds, "Values")
                lstCategory.DataSource = ds.Tables("Values")
                lstCategory.DisplayMember = "CategoryName"
                lstCategory.Refresh()
            End If

        Catch ex As Exception
        End Try
    End Sub

    Sub populate()
        Try
            ' Builds the column table only once. If the combo already has items, calling populate
            ' again does nothing.
            If cboCategory.Items.Count = 0 Then
                ' RemoveAt(0), repeated as many times as there are columns, empties the table's
                ' schema before the two columns are added again.
                For intI = 0 To dtcbo.Columns.Count - 1
                    dtcbo.Columns.RemoveAt(0)
                Next intI
                dtcbo.Columns.Add("Name", Type.GetType("System.String"))
                dtcbo.Columns.Add("ID", Type.GetType("System.Int16"))
                ' strType, strColName and strColID are parallel lists that each end with a comma,
                ' so the last element is empty and Length-2 skips it. For example, strType
                ' "Text,Category,Category," with strColID "1,5,7," gives Length 4 and loops over
                ' indexes 0 to 2. That adds two rows with IDs 5 and 7.
                For intI = 0 To Split(objReadWrite.strType, ",").Length - 2
                    If Split(objReadWrite.strType, ",")(intI) = "Category" Then
                        dr = dtcbo.NewRow()
                        dr(0) = Split(objReadWrite.strColName, ",")(intI)
                        dr(1) = Split(objReadWrite.strColID, ",")(intI)
                        dtcbo.Rows.Add(dr)
                    End If
                Next intI
                ' Binding the DataSource raises SelectedIndexChanged. The flag makes that handler
                ' skip its save-and-reload while the combo is being bound.
                objReadWrite.blnload = True

                cboCategory.DataSource = dtcbo
                cboCategory.DisplayMember = "Name"

                ' With no Category columns, the combo stays empty and no values are loaded.
                If dtcbo.Rows.Count > 0 Then
                    da = New AdoceDataAdapter("Select CategoryName From CategoryMaster Where LTID='" & Replace(Trim(objReadWrite.lblLTID.Text), "'", "''") & "' and ColID =" & Val(dtcbo.Rows.Item(0).Item(1)) & " ", con)
                    da.Fill(ds, "Values")
                    lstCategory.DataSource = ds.Tables("Values")
                    lstCategory.DisplayMember = "CategoryName"
                    lstCategory.Refresh()
                End If

                objReadWrite.blnload = False

            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmCategory_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Clears the shared reference to this form once it closes, so the reference no longer
        ' points at a closed form.
        objCategory = Nothing
    End Sub
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Try
            ' A blank or whitespace-only value inserts nothing. The list and combo are still
            ' enabled again below.
            If Trim(txtCatVal.Text) <> "" Then
                cboCategory.Enabled = True
                lstCategory.Enabled = True
                pnlValue.Visible = False
                rec = New Recordset
                ' Opens the whole table with optimistic locking only to append one row. The column
                ' id comes from the combo index, which stayed fixed while the panel was open.
                rec.Open("Select * from CategoryMaster", con, LockType.Optimistic)
                rec.AddNew()
                rec.Fields("CategoryName").Value = Trim(txtCatVal.Text)
                rec.Fields("ColID").Value = Val(dtcbo.Rows.Item(cboCategory.SelectedIndex).Item(1))
                rec.Fields("LTID").Value = Trim(objReadWrite.lblLTID.Text)
                rec.Update()
                rec.Close()

                ' Reloads the list for the same column so the new value appears in it.
                ds.Clear()
                da = New AdoceDataAdapter("Select CategoryName From CategoryMaster Where LTID='" & Replace(Trim(objReadWrite.lblLTID.Text), "'", "''") & "' and ColID =" & Val(dtcbo.Rows.Item(cboCategory.SelectedIndex).Item(1)) & " ", con)
                da.Fill(ds, "Values")
                lstCategory.DataSource = ds.Tables("Values")
                lstCategory.DisplayMember = "CategoryName"
                lstCategory.Refresh()
            End If

            lstCategory.Enabled = True
            cboCategory.Enabled = True
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cmdCancelValue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelValue.Click
        ' Closes the entry panel without writing anything and unlocks the list and combo.
        cboCategory.Enabled = True
        lstCategory.Enabled = True
        pnlValue.Visible = False
        lstCategory.Enabled = True
        cboCategory.Enabled = True

    End Sub

    Private Sub pnlValue_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnlValue.GotFocus

    End Sub

    Private Sub frmCategory_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Orientation is taken from the primary screen's bounds, not from the form's own size.
        ' Wider than tall picks landscape, taller than wide picks portrait, and equal sides pick
        ' square.
        If System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width > System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height Then
            ''SET UP LANDSCAPE
            landscape()
        Else
            If System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width < System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height Then
                ''SET UP Portrait
                portrait()
            Else
                ''SET UP SQUARE
                square()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loading does no work of its own. The combo and list are filled only by populate.
    ''' </summary>
    Private Sub frmCategory_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
