''' <summary>Jobs 14 and 15: the item view, a control a column type.</summary>
Public Class ItemViewTests
    Implements IDisposable
    ''' <summary>
    ''' Each test gets its own Running; the constructor only seeds Kit, and each test opens it
    ''' itself.
    ''' </summary>
    Private ReadOnly app As New Running

    Public Sub New()
        SeedEveryType()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        app.Dispose()
    End Sub

    ''' <summary>
    ''' Values are ordered by ItemCode, which SeedEveryType set to the column's position plus one.
    ''' So index i is column i: Done, Priority, Flag, Status, Due Date, Item, Price, Quantity,
    ''' Aisle, Notes.
    ''' </summary>
    Private Function Values(ByVal dataId As Object) As Object()
        Return Column("select Value from LTValue where LTID='L2' and DataID=" & dataId & " order by ItemCode")
    End Function

    <Fact>
    Public Sub EditShowsEveryTypeAndDoneSavesIt()
        app.OpenList("Kit")
        app.Press(objReadWrite.ToolBar1, objReadWrite.ToolBarButton3)
        Dim iv As frmItemView = objItemView
        ' Each control array is indexed by column position. Index 3 is Status, the three-state
        ' box, whose stored "0" shows as Unchecked.
        Assert.True(Field(Of CheckBox())(iv, "chkBox")(3).ThreeState)
        Assert.Equal("2", Field(Of TextBox())(iv, "txtBoxN")(1).Text)
        Assert.Equal(CheckState.Unchecked, Field(Of CheckBox())(iv, "chkBox")(3).CheckState)
        Assert.Equal(#12/24/2026#, Field(Of DateTimePickerControl.DateTimePicker())(iv, "m_picker")(4).Value.Date)
        Assert.Equal("Tent", Field(Of TextBox())(iv, "txtBox")(5).Text)
        Assert.Equal("Front", Field(Of TextBox())(iv, "txtBox")(8).Text)
        ' Flag, at position 2, is stored as "1" and shows as image index 1.
        Assert.Equal(1S, iv.ImageIndexes(2))

        app.Do(Sub()
                   Field(Of CheckBox())(iv, "chkBox")(0).Checked = True
                   Field(Of CheckBox())(iv, "chkBox")(3).CheckState = CheckState.Indeterminate
                   Field(Of TextBox())(iv, "txtBox")(5).Text = "Tarp"
                   Field(Of TextBox())(iv, "txtBoxN")(6).Text = "10"
               End Sub)
        app.Press(iv.ToolBar1, iv.ToolBarButton1)
        ' Status set to Indeterminate is saved as "1", and the untouched columns keep their stored
        ' values.
        Assert.Equal(New Object() {"True", "2", "1", "1", "12/24/2026", "Tarp", "10", "1", "Front", "big"}, Values(100))
        ' Grid header cells start at column 4, so column 9 is the sixth column, Item.
        Assert.Equal({"Tarp"}, app.GridColumn(9))
    End Sub

    <Fact>
    Public Sub NewItemThroughTheItemViewAndIndent()
        app.OpenList("Kit")
        app.Press(objReadWrite.ToolBar1, objReadWrite.ToolBarButton2)
        Dim iv As frmItemView = objItemView
        Assert.Equal("New", objReadWrite.calledFrom)
        app.Do(Sub()
                   Field(Of TextBox())(iv, "txtBox")(5).Text = "Pegs"
                   Field(Of TextBox())(iv, "txtBoxN")(7).Text = "24"
                   iv.cmdIncreaseIndent.PerformClick()
               End Sub)
        ' Increase shows indent 1, and the decrease that follows brings it back, so Pegs is saved
        ' at the top level.
        Assert.Equal("1", iv.txtIndent.Text)
        app.Do(Sub() iv.cmdDecreaseIndent.PerformClick())
        ' New saves the item and empties the controls for the next one.
        app.Press(iv.ToolBar1, iv.ToolBarButton2)
        Assert.Equal("", Field(Of TextBox())(iv, "txtBox")(5).Text)
        Dim id As Object = Scalar("select DataID from LTValue where LTID='L2' and Value='Pegs'")
        ' A new item stores "0" for unset numbers and flags, "False" for Done, and "" for Aisle
        ' and Notes. Its date, at position 4, is read back from the row rather than fixed.
        Assert.Equal(New Object() {"False", "0", "0", "0", Values(id)(4), "Pegs", "0", "24", "", ""}, Values(id))

        ' Cancel leaves without saving.
        app.Do(Sub() Field(Of TextBox())(iv, "txtBox")(5).Text = "Mallet")
        app.Press(iv.ToolBar1, iv.ToolBarButton3)
        ' Cancel writes nothing, and the grid lists only Tent and Pegs.
        Assert.Equal(0L, Scalar("select count(*) from LTValue where Value='Mallet'"))
        Assert.Equal({"Tent", "Pegs"}, app.GridColumn(9))
    End Sub

    <Fact>
    Public Sub ANewChildIsNamedByItsParentAndTakesItsDeeperChildren()
        ' Poles (200) sits under Tent two levels deeper.
        Exec("INSERT INTO LTValue SELECT ItemCode + 20, 200, LTID, ColID, CASE ColID WHEN 6 THEN 'Poles' ELSE Value END, 2, 100 FROM LTValue WHERE DataID = 100")
        app.OpenList("Kit")
        app.Press(objReadWrite.ToolBar1, objReadWrite.ToolBarButton2)
        Dim iv As frmItemView = objItemView
        app.Do(Sub()
                   Field(Of TextBox())(iv, "txtBox")(5).Text = "Pegs"
                   iv.cmdIncreaseIndent.PerformClick()
               End Sub)
        app.Press(iv.ToolBar1, iv.ToolBarButton1)
        Assert.Equal("2. Tent", objReadWrite.dtCombo.Rows(1)("Name"))
        ' Pegs, one level below Tent, takes Poles also in the database.
        Dim id As Object = Scalar("select DataID from LTValue where LTID='L2' and Value='Pegs'")
        ' Pegs is saved at indent 1 between Tent and Poles, so Poles' ParentID changes from 100 to
        ' Pegs' DataID.
        Assert.Equal(New Object() {id}, Column("select distinct ParentID from LTValue where DataID=200"))
    End Sub

    <Fact>
    Public Sub PreviousAndNextSaveTheShownItem()
        ' Stove (DataID 200) copies Tent's Ident and ParentID, so it is a top-level sibling of
        ' Tent.
        Exec("INSERT INTO LTValue SELECT ItemCode + 100, 200, LTID, ColID, CASE WHEN ColID = 6 THEN 'Stove' ELSE Value END, Ident, ParentID FROM LTValue WHERE DataID = 100")
        app.OpenList("Kit")
        app.Press(objReadWrite.ToolBar1, objReadWrite.ToolBarButton3)
        Dim iv As frmItemView = objItemView
        Dim item As TextBox = Field(Of TextBox())(iv, "txtBox")(5)
        ' ToolBarButton5 is Next and ToolBarButton4 is Previous. Stove's edit is saved by the move
        ' back.
        app.Press(iv.ToolBar1, iv.ToolBarButton5)
        Assert.Equal("Stove", item.Text)
        app.Do(Sub() item.Text = "Gas stove")
        app.Press(iv.ToolBar1, iv.ToolBarButton4)
        Assert.Equal("Tent", item.Text)
        Assert.Equal("Gas stove", Scalar("select Value from LTValue where DataID=200 and ColID=6"))

        ' After Next, switching the view saves the edit too.
        app.Press(iv.ToolBar1, iv.ToolBarButton5)
        app.Do(Sub() item.Text = "Camp stove")
        app.Do(Sub() iv.CboViews.SelectedIndex = 0)
        Assert.Equal("Camp stove", Scalar("select Value from LTValue where DataID=200 and ColID=6"))

        ' Inside a level, Next stops at the last item shown there and keeps its edit.
        app.Do(Sub() objHome.previousList = "")
        app.Press(objReadWrite.ToolBar1, objReadWrite.ToolBarButton1)
        ' Stove becomes Tent's child (Ident 1), and Rope (300) is a new top-level item that reuses
        ' Tent's ItemCodes.
        Exec("update LTValue set ParentID=100, Ident=1 where DataID=200;" &
             "INSERT INTO LTValue SELECT ItemCode, 300, LTID, ColID, CASE WHEN ColID = 6 THEN 'Rope' ELSE Value END, Ident, ParentID FROM LTValue WHERE DataID = 100")
        app.OpenList("Kit")
        app.Tap(1, 3)
        app.Press(objReadWrite.ToolBar1, objReadWrite.ToolBarButton3)
        iv = objItemView
        item = Field(Of TextBox())(iv, "txtBox")(5)
        app.Do(Sub() item.Text = "Stove")
        app.Press(iv.ToolBar1, iv.ToolBarButton5)
        app.Do(Sub() item.Text = "Gas stove")
        app.Press(iv.ToolBar1, iv.ToolBarButton1)
        ' The edit made after Next reaches Stove's row once Done is pressed.
        Assert.Equal("Gas stove", Scalar("select Value from LTValue where DataID=200 and ColID=6"))
    End Sub

    <Fact>
    Public Sub ANumberTypedIntoAnIntegerFieldIsSaved()
        app.OpenList("Kit")
        app.Press(objReadWrite.ToolBar1, objReadWrite.ToolBarButton3)
        Dim iv As frmItemView = objItemView
        ' A tap on the Priority box hands the focus to its combo box, where the keys arrive.
        app.Do(Sub() Field(Of TextBox())(iv, "txtBoxN")(1).Focus())
        Dim combo As ComboBox = Field(Of ComboBox())(iv, "cbo")(1)
        ' Three messages, each carrying the 7 key, are sent straight to the combo, where the typed
        ' input arrives.
        For Each msg As Integer() In {New Integer() {&H100, Keys.D7}, New Integer() {&H102, AscW("7"c)}, New Integer() {&H101, Keys.D7}}
            app.Do(Sub() Running.Send(combo, msg(0), New IntPtr(msg(1)), IntPtr.Zero))
        Next
        ' The focus moves on to the Item box before the Priority box is read.
        app.Do(Sub() Field(Of TextBox())(iv, "txtBox")(5).Focus())
        Assert.Equal("7", Field(Of TextBox())(iv, "txtBoxN")(1).Text)
        app.Press(iv.ToolBar1, iv.ToolBarButton1)
        ' Priority, at position 1, is saved as "7".
        Assert.Equal("7", Values(100)(1))
    End Sub
End Class
