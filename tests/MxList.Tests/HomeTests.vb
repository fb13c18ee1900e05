''' <summary>Jobs 5 to 11, 26 and 27: folders, lists and templates in Home.</summary>
Public Class HomeTests
    Implements IDisposable
    ''' <summary>
    ''' Each test gets its own Running, released in Dispose. There is no constructor, so each test
    ''' seeds what it needs.
    ''' </summary>
    Private ReadOnly app As New Running

    Public Sub Dispose() Implements IDisposable.Dispose
        app.Dispose()
    End Sub

    ''' <summary>
    ''' All three steps run in one Do call, so the panel is opened, named and confirmed together.
    ''' </summary>
    Private Sub NameAndOk(ByVal menu As MenuItem, ByVal name As String)
        app.Do(Sub()
                   menu.PerformClick()
                   objHome.txtName.Text = name
                   objHome.CmdOK.PerformClick()
               End Sub)
    End Sub

    ''' <summary>
    ''' The search runs inside Do and hands its result out through the captured variable.
    ''' </summary>
    Private Function Node(ByVal tree As TreeView, ByVal text As String) As TreeNode
        Dim found As TreeNode = Nothing
        app.Do(Sub() found = Find(tree.Nodes, text))
        Return found
    End Function

    ''' <summary>
    ''' Searches depth first, a node before its children, and returns the first node whose text
    ''' matches, or Nothing. Only nodes already in the tree are seen, so a folder's children are
    ''' found only after that folder has been selected.
    ''' </summary>
    Private Shared Function Find(ByVal nodes As TreeNodeCollection, ByVal text As String) As TreeNode
        For Each n As TreeNode In nodes
            If n.Text = text Then Return n
            Dim inner As TreeNode = Find(n.Nodes, text)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

    Private Sub [Select](ByVal tree As TreeView, ByVal text As String)
        Dim n As TreeNode = Node(tree, text)
        app.Do(Sub() tree.SelectedNode = n)
    End Sub

    <Fact>
    Public Sub StartShowsHomeWithTheEvaluationMessage()
        ' This is the first message recorded at start.
        Assert.Equal("Evaluation Version will Expire After 15 Uses. Please Register", Running.Messages(0))
        Assert.True(objHome.Visible)
    End Sub

    <Fact>
    Public Sub BrowseLoadsRootsAndAFoldersChildrenWhenSelected()
        SeedFolderWithList()
        app.ShowLists()
        Assert.Equal(New String() {"Work"}, objHome.TreeList.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray())
        ' The tag joins the Master row's ItemCode, LTID, IsFolder, FolderName, ParentCode and
        ' Password: here 2, F1, True, Work, 0 and an empty password, hence the trailing comma.
        Assert.Equal("2,F1,True,Work,0,", objHome.TreeList.Nodes(0).Tag)
        [Select](objHome.TreeList, "Work")
        ' Shopping appears only after Work is selected. Its ParentCode of 2 is Work's ItemCode.
        Assert.Equal("3,L1,False,Shopping,2,", Node(objHome.TreeList, "Shopping").Tag)

        app.Do(Sub() objHome.CboLstTmp.SelectedIndex = 1)
        ' Index 1 switches the combo to templates, and To Do is there without any seeding in this
        ' test.
        Assert.Equal("To Do", objHome.TreeTemplate.Nodes(0).Text)
    End Sub

    <Fact>
    Public Sub NewFolderGoesToTheRootOrIntoTheSelectedFolder()
        NameAndOk(objHome.MenuItem3, "Home")
        ' The new folder must be a root (ParentCode 0), marked as a folder, and not a template.
        Assert.Equal(1, Rows("select * from Master where FolderName='Home' and IsFolder = True and ParentCode = 0 and IsTemplate = False").Rows.Count)
        Assert.NotNull(Node(objHome.TreeList, "Home"))

        [Select](objHome.TreeList, "Home")
        NameAndOk(objHome.MenuItem3, "Garden")
        ' Home was selected, so Garden's ParentCode equals Home's ItemCode.
        Assert.Equal(Scalar("select ItemCode from Master where FolderName='Home'"), Scalar("select ParentCode from Master where FolderName='Garden'"))

        ' A blank name only closes the panel, and Home stays usable.
        NameAndOk(objHome.MenuItem3, "  ")
        ' There are still three rows, so the blank name added none. The panel closes and New is
        ' enabled.
        Assert.Equal(3L, Scalar("select count(*) from Master"))
        Assert.False(objHome.pnlFolder.Visible)
        Assert.True(objHome.CmdNew.Enabled)
    End Sub

    <Fact>
    Public Sub ATapOpensTheListTappedEveryTimeAndNothingElse()
        SeedList(0)
        Exec("INSERT INTO Master VALUES(5, 'L3', 0, 'Errands', 0, '', 0, ''); INSERT INTO Details VALUES('L3', 6, 0, 1); INSERT INTO Details VALUES('L3', 9, 1, 0)")
        app.ShowLists()
        ' The tree taking the focus, as at start, opens nothing.
        app.Do(Sub() objHome.TreeList.Focus())
        Assert.Null(objReadWrite)
        ' Errands is tapped twice to check that the same list opens again. Saving after each tap
        ' closes the list, and New is disabled while a list is open.
        For Each name As String In {"Shopping", "Errands", "Errands"}
            app.TapNode(objHome.TreeList, name)
            Assert.Equal(name, objReadWrite.lblListName.Text)
            Assert.False(objHome.CmdNew.Enabled)
            app.Press(objReadWrite.ToolBar1, objReadWrite.ToolBarButton1)
        Next
    End Sub

    <Fact>
    Public Sub ClosingHomeWithAListOpenEndsTheProgram()
        SeedList(0)
        app.OpenList("Shopping")
        ' The test expects disposing the app with a list open to end the program and clear
        ' objReadWrite.
        app.Dispose()
        Assert.True(app.Ended)
        Assert.Null(objReadWrite)
    End Sub

    <Fact>
    Public Sub RenameFolderAndList()
        SeedFolderWithList()
        app.ShowLists()
        [Select](objHome.TreeList, "Work")
        NameAndOk(objHome.MenuItem4, "Office")
        ' Office is selected first so that its children are loaded before Shopping is looked for.
        [Select](objHome.TreeList, "Office")
        [Select](objHome.TreeList, "Shopping")
        NameAndOk(objHome.MenuItem7, "Groceries")
        Assert.Equal("Office", Scalar("select FolderName from Master where LTID='F1'"))
        Assert.Equal("Groceries", Scalar("select FolderName from Master where LTID='L1'"))
        Assert.NotNull(Node(objHome.TreeList, "Office"))
    End Sub

    <Fact>
    Public Sub DeleteFolderTakesItsListsWithTheirRows()
        SeedFolderWithList()
        Exec("INSERT INTO Master VALUES(4, 'L2', 0, 'Other', 0, '', 0, '')")
        app.ShowLists()
        [Select](objHome.TreeList, "Work")
        ' The queued answer replies to the delete confirmation. No keeps all four Master rows.
        Running.Answers.Enqueue("No")
        app.Do(Sub() objHome.MenuItem5.PerformClick())
        Assert.Equal(4L, Scalar("select count(*) from Master"))

        Running.Answers.Enqueue("Yes")
        app.Do(Sub() objHome.MenuItem5.PerformClick())
        Assert.Equal(New Object() {"Other"}, Rows("select FolderName from Master where IsTemplate = False").Rows.Cast(Of DataRow).Select(Function(r) r(0)).ToArray())
        ' Yes removes Work and its list Shopping, together with L1's rows in each of the three
        ' tables.
        For Each table As String In {"Details", "LTValue", "CategoryMaster"}
            Assert.Equal(0L, Scalar("select count(*) from " & table & " where LTID='L1'"))
        Next
        Assert.Null(Node(objHome.TreeList, "Work"))
    End Sub

    <Fact>
    Public Sub DuplicateListCopiesDetailsValuesAndCategories()
        SeedFolderWithList()
        app.ShowLists()
        [Select](objHome.TreeList, "Work")
        [Select](objHome.TreeList, "Shopping")
        NameAndOk(objHome.MenuItem6, "Shopping 2")
        ' The copy lands in the same folder, ParentCode 2, under a new LTID.
        Dim ltid As String = CStr(Scalar("select LTID from Master where FolderName='Shopping 2' and ParentCode = 2"))
        Assert.Equal(4L, Scalar("select count(*) from Details where LTID='" & ltid & "'"))
        Assert.Equal("Skimmed", Scalar("select Value from LTValue where LTID='" & ltid & "' and DataID=200 and ColID=6"))
        ' The copy keeps the child's ParentID of 100, so the item tree carries over.
        Assert.Equal(100L, Scalar("select ParentID from LTValue where LTID='" & ltid & "' and DataID=200 and ColID=6"))
        Assert.Equal("Dairy", Scalar("select CategoryName from CategoryMaster where LTID='" & ltid & "'"))
    End Sub

    <Fact>
    Public Sub ListNoteIsShownAndSaved()
        SeedFolderWithList()
        app.ShowLists()
        ' A folder has no note, and Home stays usable.
        [Select](objHome.TreeList, "Work")
        ' For a folder, MenuItem11 opens no note form.
        app.Do(Sub() objHome.MenuItem11.PerformClick())
        Assert.Null(objNotes)
        Assert.True(objHome.CmdNew.Enabled)
        [Select](objHome.TreeList, "Shopping")
        app.Do(Sub() objHome.MenuItem11.PerformClick())
        ' The note shown is the Notes text of the list's Master row.
        Assert.Equal("buy early", objNotes.txtNote.Text)
        app.Do(Sub()
                   objNotes.txtNote.Text = "buy late"
                   objNotes.cmdDone.PerformClick()
               End Sub)
        Assert.Equal("buy late", Scalar("select Notes from Master where LTID='L1'"))
        Assert.Null(objNotes)
    End Sub

    <Fact>
    Public Sub SetPasswordChecksItsTwoEntries()
        SeedFolderWithList()
        app.ShowLists()
        [Select](objHome.TreeList, "Work")
        [Select](objHome.TreeList, "Shopping")
        app.Do(Sub() objHome.MenuItem12.PerformClick())
        app.Do(Sub()
                   objPassword.txtPass.Text = "abc"
                   objPassword.txtPassAgain.Text = "abd"
                   objPassword.cmdPassOK.PerformClick()
               End Sub)
        Assert.Equal("Please renter the correct password", Running.Messages.Last())
        ' Mismatched entries leave the Password column empty.
        Assert.Equal("", Scalar("select Password from Master where LTID='L1'"))
        app.Do(Sub()
                   objPassword.txtPassAgain.Text = "abc"
                   objPassword.cmdPassOK.PerformClick()
               End Sub)
        Assert.Equal("abc", Scalar("select Password from Master where LTID='L1'"))
        ' The last part of the tag is the password, now abc.
        Assert.Equal("3,L1,False,Shopping,2,abc", Node(objHome.TreeList, "Shopping").Tag)
    End Sub

    <Fact>
    Public Sub NewBlankTemplateGetsItsColumns()
        app.Do(Sub() objHome.CboLstTmp.SelectedIndex = 1)
        app.Do(Sub() objHome.CmdNew.PerformClick())
        ' New offers "New List" as the name.
        Assert.Equal("New List", objHome.txtName.Text)
        app.Do(Sub()
                   objHome.txtName.Text = "Packing"
                   objHome.CmdOK.PerformClick()
               End Sub)
        Dim ltid As String = CStr(Scalar("select LTID from Master where FolderName='Packing' and IsTemplate = True"))
        ' A blank template gets Done (1), Item (6) and Notes (9), in that order.
        Assert.Equal(New Object() {1L, 6L, 9L}, Rows("select ColID from Details where LTID='" & ltid & "' order by OrderNo").Rows.Cast(Of DataRow).Select(Function(r) r(0)).ToArray())
        Assert.NotNull(Node(objHome.TreeTemplate, "Packing"))
    End Sub

    <Fact>
    Public Sub TemplateFromListCopiesItsColumnsAndValues()
        SeedFolderWithList()
        app.Do(Sub() objHome.CboLstTmp.SelectedIndex = 1)
        app.Do(Sub() objHome.MenuItem19.PerformClick())
        app.Do(Sub()
                   objWizardTemplate.txtName.Text = " "
                   objWizardTemplate.cmdNewTemplate.PerformClick()
               End Sub)
        ' A name of a single space is refused.
        Assert.Equal("Please Enter Name For New Template", Running.Messages.Last())
        [Select](objWizardTemplate.TreeList, "Work")
        [Select](objWizardTemplate.TreeList, "Shopping")
        app.Do(Sub()
                   objWizardTemplate.txtName.Text = "Weekly"
                   objWizardTemplate.cmdNewTemplate.PerformClick()
               End Sub)
        Dim ltid As String = CStr(Scalar("select LTID from Master where FolderName='Weekly' and IsTemplate = True"))
        Assert.Equal(4L, Scalar("select count(*) from Details where LTID='" & ltid & "'"))
        ' 16 rows is four items times four columns, copied from Shopping.
        Assert.Equal(16L, Scalar("select count(*) from LTValue where LTID='" & ltid & "'"))
        Assert.NotNull(Node(objHome.TreeTemplate, "Weekly"))
        ' The wizard closes after making the template.
        Assert.Null(objWizardTemplate)
    End Sub

    <Fact>
    Public Sub TemplateFromListWithNoListMakesNothing()
        app.Do(Sub() objHome.CboLstTmp.SelectedIndex = 1)
        app.Do(Sub()
                   objHome.MenuItem19.PerformClick()
                   objWizardTemplate.txtName.Text = "Weekly"
                   objWizardTemplate.cmdNewTemplate.PerformClick()
               End Sub)
        ' There are two messages: the one from start and one more, for a template with no list
        ' chosen. Nothing is written, and the wizard stays open.
        Assert.Equal(2, Running.Messages.Count)
        Assert.Equal(0L, Scalar("select count(*) from Master where FolderName='Weekly'"))
        Assert.NotNull(objWizardTemplate)
    End Sub
End Class
