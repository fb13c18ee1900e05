''' <summary>Job 24: the note view shows and saves the note of each item.</summary>
Public Class NoteViewTests
    Implements IDisposable
    Private ReadOnly app As New Running

    ''' <summary>
    ''' Bread (300) gets the note fresh in column 9, and Shopping opens, so each test starts in its
    ''' list screen.
    ''' </summary>
    Public Sub New()
        SeedList(0)
        Exec("update LTValue set Value='fresh' where DataID=300 and ColID=9")
        app.OpenList("Shopping")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        app.Dispose()
    End Sub

    ''' <summary>
    ''' Reads an item's note, its column 9 value, straight from the database.
    ''' </summary>
    Private Function Note(ByVal dataId As Integer) As Object
        Return Scalar("select Value from LTValue where DataID=" & dataId & " and ColID=9")
    End Function

    <Fact>
    Public Sub PreviousNextAndNewSaveTheNotes()
        ' Index 3 of CboViews opens objNoteView on Milk, whose note is empty. ToolBarButton3 moves
        ' on to Bread and saves whole for Milk; ToolBarButton2 comes back and saves sliced for
        ' Bread.
        app.Do(Sub() objReadWrite.CboViews.SelectedIndex = 3)
        Dim nv As frmNoteView = objNoteView
        Assert.Equal("", nv.txtNote.Text)
        app.Do(Sub() nv.txtNote.Text = "whole")
        app.Press(nv.ToolBar1, nv.ToolBarButton3)
        Assert.Equal("fresh", nv.txtNote.Text)
        Assert.Equal("whole", Note(100))
        app.Do(Sub() nv.txtNote.Text = "sliced")
        app.Press(nv.ToolBar1, nv.ToolBarButton2)
        Assert.Equal("whole", nv.txtNote.Text)
        Assert.Equal("sliced", Note(300))

        ' New empties the box; the next New saves its text as a new item, and a blank one
        ' is not saved.
        app.Press(objReadWrite.ToolBar1, objReadWrite.ToolBarButton2)
        Assert.Equal("", nv.txtNote.Text)
        app.Do(Sub() nv.txtNote.Text = "tent pegs")
        app.Press(objReadWrite.ToolBar1, objReadWrite.ToolBarButton2)
        ' The new item gets its four values under one DataID. The blank New that follows adds
        ' nothing, leaving the 16 seeded rows plus these 4.
        Dim id As Object = Scalar("select DataID from LTValue where Value='tent pegs'")
        Assert.Equal(4L, Scalar("select count(*) from LTValue where DataID=" & id))
        app.Press(objReadWrite.ToolBar1, objReadWrite.ToolBarButton2)
        Assert.Equal(20L, Scalar("select count(*) from LTValue"))
        ' Beside the top-level items, the new item is one of them.
        app.Press(nv.ToolBar1, nv.ToolBarButton1)
        ' Every row of the new item has Ident 0 and ParentID 0, which places it at the top level.
        Assert.Equal(New Object() {"0|0"}, Column("select distinct Ident || '|' || ParentID from LTValue where DataID=" & id))
    End Sub

    <Fact>
    Public Sub InTheTreeEachItemShowsItsNoteAndPreviousStopsAtTheFirst()
        ' In the tree, grid rows run Milk, Skimmed, Bread, Rye, so row 3 is Bread.
        ' treeTableRowIndex counts grid rows from 1.
        app.Do(Sub() objReadWrite.PictureBoxViews_Click(Nothing, EventArgs.Empty))
        app.Tap(3, 5)
        app.Do(Sub() objReadWrite.CboViews.SelectedIndex = 3)
        Dim nv As frmNoteView = objNoteView
        Assert.Equal("fresh", nv.txtNote.Text)
        ' Three presses of Previous from Bread stop at row 1, Milk. Next then shows Skimmed's
        ' note, low fat, and Bread's note is left as fresh.
        For Each time As Integer In {1, 2, 3}
            app.Press(nv.ToolBar1, nv.ToolBarButton2)
        Next
        Assert.Equal(1, objReadWrite.treeTableRowIndex)
        app.Press(nv.ToolBar1, nv.ToolBarButton3)
        Assert.Equal("low fat", nv.txtNote.Text)
        Assert.Equal("fresh", Note(300))
    End Sub

    <Fact>
    Public Sub PreviousInsideALevelShowsTheNoteOfTheItemThere()
        ' The list is closed with Done before the insert and opened again after it. Whole (250)
        ' copies Skimmed with the note creamy, so Milk's level holds two items.
        app.Do(Sub() objHome.previousList = "")
        app.Press(objReadWrite.ToolBar1, objReadWrite.ToolBarButton1)
        Exec("INSERT INTO LTValue SELECT ItemCode + 100, 250, LTID, ColID, CASE ColID WHEN 6 THEN 'Whole' WHEN 9 THEN 'creamy' ELSE Value END, Ident, ParentID FROM LTValue WHERE DataID = 200")
        app.OpenList("Shopping")
        app.Tap(1, 3)
        app.Do(Sub() objReadWrite.CboViews.SelectedIndex = 3)
        Dim nv As frmNoteView = objNoteView
        app.Press(nv.ToolBar1, nv.ToolBarButton3)
        Assert.Equal("creamy", nv.txtNote.Text)
        ' Previous comes back from Whole to Skimmed and shows its note, low fat.
        app.Press(nv.ToolBar1, nv.ToolBarButton2)
        Assert.Equal("low fat", nv.txtNote.Text)

        ' Back at the top through the navigation box, a new item is one of the top items.
        app.Do(Sub() objReadWrite.cboNavigation.SelectedIndex = 0)
        app.Press(objReadWrite.ToolBar1, objReadWrite.ToolBarButton2)
        app.Do(Sub() nv.txtNote.Text = "tent pegs")
        app.Press(objReadWrite.ToolBar1, objReadWrite.ToolBarButton2)
        ' Ident and ParentID are 0 in every row of the new item, even though the note view was
        ' last used inside Milk's level.
        Assert.Equal(New Object() {"0|0"}, Column("select distinct Ident || '|' || ParentID from LTValue where DataID in (select DataID from LTValue where Value='tent pegs')"))
    End Sub
End Class
