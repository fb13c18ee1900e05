''' <summary>Job 16: the Category Values screen; job 15: category values inside the item view.</summary>
Public Class CategoryTests
    Implements IDisposable
    ''' <summary>
    ''' xUnit makes a fresh instance of this class, and so a fresh Running, for each test, and
    ''' Dispose releases it afterwards.
    ''' </summary>
    Private ReadOnly app As New Running

    Public Sub New()
        SeedEveryType()
        ' Adds a second category column, Shelf (ColID 21), at OrderNo 9. It gets its own value
        ' Front, the same name as one of Aisle's. Notes (ColID 9) moves from 9 to 10 so that no
        ' two columns share an order.
        Exec("INSERT INTO ColMaster VALUES(21, 'Shelf', 'Category', 0); INSERT INTO Details VALUES('L2', 21, 9, 0);" &
             "INSERT INTO CategoryMaster VALUES('L2', 21, 'Front'); update Details set OrderNo = 10 where LTID='L2' and ColID=9")
        app.OpenList("Kit")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        app.Dispose()
    End Sub

    Private Function Shown() As String()
        ' Reads field 0 of each bound row, which is the value name the screen currently lists.
        Return objCategory.lstCategory.Items.Cast(Of DataRowView).Select(Function(r) CStr(r(0))).ToArray()
    End Function

    <Fact>
    Public Sub NewDeleteAndSwitchingColumnsKeepEachColumnsValues()
        app.Do(Sub() objReadWrite.MenuItem11.PerformClick())
        Assert.Equal({"Front", "Back"}, Shown())
        app.Do(Sub()
                   objCategory.cmdCatNew.PerformClick()
                   ' A name of only a space is not taken, so the value panel stays open for
                   ' another try.
                   objCategory.txtCatVal.Text = " "
                   objCategory.cmdOK.PerformClick()
               End Sub)
        Assert.True(objCategory.pnlValue.Visible)
        app.Do(Sub()
                   objCategory.txtCatVal.Text = "Middle"
                   objCategory.cmdOK.PerformClick()
               End Sub)
        Assert.Equal({"Front", "Back", "Middle"}, Shown())

        app.Do(Sub() objCategory.cboCategory.SelectedIndex = 1)
        Assert.Equal({"Front"}, Shown())
        ' Aisle's three values are already in CategoryMaster under ColID 20 while Shelf is shown,
        ' with no separate save step.
        Assert.Equal(New Object() {"Front", "Back", "Middle"}, Column("select CategoryName from CategoryMaster where ColID=20"))
        app.Do(Sub() objCategory.lstCategory.SelectedIndex = 0)
        app.Do(Sub() objCategory.cmdCatDelete.PerformClick())
        Assert.Empty(Shown())

        ' Another column's value of the same name stays.
        app.Do(Sub() objCategory.cboCategory.SelectedIndex = 0)
        ' Deleting Shelf's Front removed only the ColID 21 row, so Aisle keeps all three of its
        ' values.
        Assert.Equal({"Front", "Back", "Middle"}, Shown())
        Assert.Equal(0L, Scalar("select count(*) from CategoryMaster where ColID=21"))
    End Sub

    <Fact>
    Public Sub EditValuesFromTheItemView()
        app.Press(objReadWrite.ToolBar1, objReadWrite.ToolBarButton3)
        Dim iv As frmItemView = objItemView
        ' Index 8 of the combo array is the ninth column of Kit, Aisle.
        Dim aisle As ComboBox = Field(Of ComboBox())(iv, "cbo")(8)
        ' The combo's GotFocus handler is raised before its last entry is picked, and the test
        ' expects that pick to open pnlCategory with the column's values.
        app.Do(Sub() Running.Raise(aisle, "OnGotFocus"))
        app.Do(Sub() aisle.SelectedIndex = aisle.Items.Count - 1)
        Assert.True(iv.pnlCategory.Visible)
        Assert.Equal({"Front", "Back"}, iv.lstValue.Items.Cast(Of Object).Select(Function(v) CStr(v)).ToArray())

        app.Do(Sub() iv.cmdDelete.PerformClick())
        Assert.Equal("First Select The Value To Delete", Running.Messages.Last())
        app.Do(Sub()
                   iv.cmdValuesNew.PerformClick()
                   iv.txtNew.Text = "Side"
                   iv.cmdOK.PerformClick()
                   iv.lstValue.SelectedIndex = 0
                   ' Index 0 is Front, so after Done the table holds Back and the new Side for
                   ' ColID 20.
                   iv.cmdDelete.PerformClick()
                   iv.cmdValuesDone.PerformClick()
               End Sub)
        Assert.False(iv.pnlCategory.Visible)
        Assert.Equal(New Object() {"Back", "Side"}, Column("select CategoryName from CategoryMaster where LTID='L2' and ColID=20"))
    End Sub
End Class
