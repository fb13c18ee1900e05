Imports System.Reflection
Imports System.Threading

''' <summary>
''' The program started as a user starts it (Module2.Main, behind its evaluation check), on a
''' thread of its own, over a fresh copy of the shipped database. Steps run on its UI thread;
''' message boxes are answered as the test says and their text is kept in Messages.
''' </summary>
Public NotInheritable Class Running
    Implements IDisposable

    Public Shared ReadOnly Messages As New List(Of String)
    Public Shared ReadOnly Answers As New Queue(Of String)
    Private ReadOnly ui As Thread
    Private ReadOnly main As Form
    ''' <summary>Whether the program had ended when Dispose returned.</summary>
    Public Ended As Boolean

    ''' <summary>Starts the program; a fresh install has no evaluation count yet.</summary>
    Public Sub New(Optional ByVal freshInstall As Boolean = True)
        Dim dir As String = Path.GetDirectoryName(GetType(frmHome).Assembly.Location)
        File.Delete(Path.Combine(dir, "db_MxList1"))
        File.Copy(Path.Combine(dir, "db_MxList1.shipped"), Path.Combine(dir, "db_MxList1"))
        ' test.runsettings gives the tests a home, and so a registry, of their own.
        If freshInstall Then Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\CYVELORTech", False)
        Messages.Clear()
        Answers.Clear()
        For Each f As FieldInfo In GetType(frmHome).Assembly.GetType("MxList.Module3").GetFields()
            f.SetValue(Nothing, If(f.FieldType.IsValueType, Activator.CreateInstance(f.FieldType), Nothing))
        Next
        ui = New Thread(AddressOf RunProgram)
        ui.SetApartmentState(ApartmentState.STA)
        ui.IsBackground = True
        ui.Start()
        For i As Integer = 1 To 200
            main = If(CType(objHome, Form), objLic)
            If main IsNot Nothing AndAlso main.IsHandleCreated AndAlso Messages.Count > 0 Then Exit For
            Thread.Sleep(50)
        Next
        Settle()
    End Sub

    Private Sub RunProgram()
        Dim answerer As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler answerer.Tick, AddressOf AnswerMessageBoxes
        answerer.Start()
        Module2.Main()
        answerer.Dispose()
    End Sub

    Private Shared Sub AnswerMessageBoxes(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.GetType().Name <> "MessageBoxForm" OrElse Not f.Visible Then Continue For
            Dim type As Type = f.GetType()
            Dim text As String = CStr(type.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
            Dim buttons As Button() = CType(type.GetField("buttons", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), Button())
            Messages.Add(text)
            Dim answer As String = If(Answers.Count > 0, Answers.Dequeue(), Nothing)
            Dim chosen As Button = buttons.FirstOrDefault(Function(b) b IsNot Nothing AndAlso (answer Is Nothing OrElse b.Text.Replace("&", "") = answer))
            chosen.PerformClick()
        Next
    End Sub

    ''' <summary>Runs a step on the program's UI thread and lets it finish its work.</summary>
    Public Sub [Do](ByVal stepToRun As Action)
        main.Invoke(stepToRun)
        Settle()
    End Sub

    ''' <summary>Raises an event of a control as the framework does, e.g. OnClick.</summary>
    Public Shared Sub Raise(ByVal c As Control, ByVal handler As String)
        GetType(Control).GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>Reloads Home's list tree from the database.</summary>
    Public Sub ShowLists()
        [Do](Sub()
                 objHome.isListEdited = True
                 objHome.display("Lists")
             End Sub)
    End Sub

    ''' <summary>Taps a list in Home's list tree, as a user opens it.</summary>
    Public Sub OpenList(ByVal name As String)
        ShowLists()
        TapNode(objHome.TreeList, name)
    End Sub

    ''' <summary>
    ''' Taps a top-level node of a tree with the mouse messages of a tap, which Mono delivers as
    ''' the focus first, then the mouse down, the click and the selection, and the mouse up.
    ''' </summary>
    Public Sub TapNode(ByVal tree As TreeView, ByVal name As String)
        Dim node As TreeNode = Nothing
        [Do](Sub() node = tree.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = name))
        TapNode(node, 2)
    End Sub

    ''' <summary>Taps a node x pixels right of its text's left edge; its check box lies left of it.</summary>
    Public Sub TapNode(ByVal node As TreeNode, ByVal x As Integer)
        [Do](Sub()
                 Dim b As Drawing.Rectangle = node.Bounds
                 Dim at As New IntPtr((b.Top + 2) << 16 Or (b.Left + x))
                 For Each msg As Integer In {&H201, &H202}
                     Send(node.TreeView, msg, New IntPtr(1), at)
                 Next
             End Sub)
    End Sub

    ''' <summary>Hands a window message to a control as the message loop does.</summary>
    Public Shared Sub Send(ByVal c As Control, ByVal msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr)
        GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {Message.Create(c.Handle, msg, wParam, lParam)})
    End Sub

    ''' <summary>Presses a toolbar button as a tap does.</summary>
    Public Sub Press(ByVal bar As ToolBar, ByVal button As ToolBarButton)
        [Do](Sub() GetType(ToolBar).GetMethod("OnButtonClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(bar, New Object() {New ToolBarButtonClickEventArgs(button)}))
    End Sub

    ''' <summary>Taps a cell of the grid in the list screen.</summary>
    Public Sub Tap(ByVal row As Integer, ByVal col As Integer)
        [Do](Sub()
                 objReadWrite.flgGrid.Select(row, col, False)
                 Raise(objReadWrite.flgGrid, "OnClick")
             End Sub)
    End Sub

    ''' <summary>The texts of a grid column below the header.</summary>
    Public Function GridColumn(ByVal col As Integer) As String()
        Dim g As C1.Win.C1FlexGrid.C1FlexGrid = objReadWrite.flgGrid
        Return Enumerable.Range(1, g.Rows.Count - 1).Select(Function(r) Convert.ToString(g(r, col))).ToArray()
    End Function

    Private Sub Settle()
        main.Invoke(New Action(AddressOf Application.DoEvents))
    End Sub

    ''' <summary>Ends the program as a user does: closes its main form, Home or the licence form.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If Ended Then Return
        main.Invoke(New Action(AddressOf main.Close))
        Ended = ui.Join(10000)
    End Sub
End Class
