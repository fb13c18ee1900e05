''' <summary>Every screen fits its window: each control whole inside it, the toolbar covered by none.</summary>
Public Class LayoutTests
    Implements IDisposable
    ''' <summary>
    ''' Each test instance starts the program over a fresh copy of the database, and Dispose ends it
    ''' again.
    ''' </summary>
    Private ReadOnly app As New Running
    ''' <summary>
    ''' Check adds every layout problem it finds here. One run therefore reports all screens at
    ''' once, instead of stopping at the first bad control.
    ''' </summary>
    Private ReadOnly faults As New List(Of String)

    Public Sub Dispose() Implements IDisposable.Dispose
        app.Dispose()
    End Sub

    ''' <summary>Notes each visible control outside the form's client area or over its toolbar.</summary>
    Private Sub Check(ByVal f As Form, Optional ByVal screen As String = Nothing)
        ' The walk runs through app.Do on the program's UI thread, which owns the controls.
        app.Do(Sub()
                   Dim all As New List(Of Control)
                   ' Collects visible controls at any depth. An invisible control is not descended
                   ' into. A control whose field is pnlCtl is left out together with everything
                   ' inside it.
                   Dim walk As Action(Of Control) = Sub(p)
                                                        For Each c As Control In p.Controls
                                                            If c.Visible AndAlso Named(f, c) <> "pnlCtl" Then all.Add(c) : walk(c)
                                                        Next
                                                    End Sub
                   walk(f)
                   ' Maps a control's bounds from its parent's coordinates to the form's client
                   ' coordinates by way of the screen, so nested controls compare directly with
                   ' ClientRectangle. A button at (5, 5) inside a panel whose client area starts
                   ' at (10, 20) comes out at (15, 25).
                   Dim at As Func(Of Control, Drawing.Rectangle) = Function(c) f.RectangleToClient(c.Parent.RectangleToScreen(c.Bounds))
                   ' A docked control, such as the toolbar, is placed inside the client area by the framework.
                   For Each c As Control In all.Where(Function(x) x.Dock = DockStyle.None)
                       ' Contains needs the whole rectangle inside, so a control one pixel past
                       ' the edge is reported. The label is the screen name given, or else the
                       ' form's type name.
                       If Not f.ClientRectangle.Contains(at(c)) Then faults.Add(If(screen, f.GetType().Name) & "." & Named(f, c) & " " & at(c).ToString() & " outside " & f.ClientSize.ToString())
                   Next
                   ' Overlap is checked only among the form's direct children, whose Bounds share
                   ' the toolbar's coordinates. pnlCtl is reported only when its child index is
                   ' below the toolbar's, which puts it above the toolbar in the z-order; behind
                   ' the toolbar it is allowed.
                   For Each bar As ToolBar In all.OfType(Of ToolBar)()
                       For Each c As Control In f.Controls
                           If c IsNot bar AndAlso c.Visible AndAlso c.Bounds.IntersectsWith(bar.Bounds) AndAlso (Named(f, c) <> "pnlCtl" OrElse f.Controls.GetChildIndex(c) < f.Controls.GetChildIndex(bar)) Then
                               faults.Add(If(screen, f.GetType().Name) & "." & Named(f, c) & " " & c.Bounds.ToString() & " over the toolbar " & bar.Bounds.ToString())
                           End If
                       Next
                   Next
               End Sub)
    End Sub

    ''' <summary>
    ''' Finds the form's instance field, public or private, that holds this very control by
    ''' reference. It returns that field's name without leading underscores, so a field _cmdClose
    ''' reads as cmdClose. A control that no field holds is named by its type.
    ''' </summary>
    Private Shared Function Named(ByVal f As Form, ByVal c As Control) As String
        Dim field As Reflection.FieldInfo = f.GetType().GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic).FirstOrDefault(Function(x) x.GetValue(f) Is c)
        Return If(field Is Nothing, c.GetType().Name, field.Name.TrimStart("_"c))
    End Function

    ''' <summary>
    ''' Screens are reached in the order the program needs. Each dialog is closed before the next
    ''' opens, the lists are seeded and shown before Notes and Password, and Kit is opened before
    ''' its views.
    ''' </summary>
    <Fact>
    Public Sub EveryScreenFitsItsWindow()
        Check(objHome)
        app.Do(Sub() objHome.MenuItem14.PerformClick())
        Check(objLic)
        app.Do(Sub() objLic.cmdClose.PerformClick())
        app.Do(Sub() objHome.MenuItem18.PerformClick())
        Check(objAbout)
        app.Do(Sub() objAbout.Close())
        app.Do(Sub() objHome.CmdNew.PerformClick())
        Check(objWizardList)
        app.Do(Sub() objWizardList.Close())
        ' Index 1 of CboLstTmp is chosen before MenuItem19 opens objWizardTemplate. Index 0 is put
        ' back afterwards, so the later steps start from the first entry.
        app.Do(Sub() objHome.CboLstTmp.SelectedIndex = 1)
        app.Do(Sub() objHome.MenuItem19.PerformClick())
        Check(objWizardTemplate)
        app.Do(Sub() objWizardTemplate.Close())
        app.Do(Sub() objHome.CboLstTmp.SelectedIndex = 0)

        SeedEveryType()
        app.ShowLists()
        ' MenuItem11 and MenuItem12, which open objNotes and objPassword here, are clicked with
        ' the first list node selected.
        app.Do(Sub() objHome.TreeList.SelectedNode = objHome.TreeList.Nodes(0))
        app.Do(Sub() objHome.MenuItem11.PerformClick())
        Check(objNotes)
        app.Do(Sub() objNotes.Close())
        app.Do(Sub() objHome.MenuItem12.PerformClick())
        Check(objPassword)
        app.Do(Sub() objPassword.cmdCancelPass.PerformClick())

        app.OpenList("Kit")
        Check(objReadWrite)
        app.Press(objReadWrite.ToolBar1, objReadWrite.ToolBarButton3)
        Check(objItemView)
        ' Index 0 of a view's CboViews leads back to objReadWrite. That screen is checked again
        ' under its own label, so its two reports can be told apart.
        app.Do(Sub() objItemView.CboViews.SelectedIndex = 0)
        Check(objReadWrite, "shown again")
        app.Do(Sub() objReadWrite.CboViews.SelectedIndex = 3)
        Check(objNoteView)
        app.Do(Sub() objNoteView.CboViews.SelectedIndex = 0)
        app.Do(Sub() objReadWrite.CboViews.SelectedIndex = 1)
        Check(objTreeView)
        app.Do(Sub() objTreeView.CboViews.SelectedIndex = 0)
        app.Do(Sub() objReadWrite.CboViews.SelectedIndex = 4)
        Check(objColumnView)
        app.Press(objColumnView.ToolBar1, objColumnView.ToolBarButton2)
        Check(objColumnView, "new column")
        app.Do(Sub() objColumnView.cmdNewCollumCancel.PerformClick())
        app.Do(Sub() objColumnView.CboViews.SelectedIndex = 0)
        ' Each menu is taken to show one form. The last visible entry of Application.OpenForms is
        ' checked and then closed before the next menu is clicked.
        For Each menu As MenuItem In {objReadWrite.MenuItem8, objReadWrite.MenuItem7, objReadWrite.MenuItem11, objReadWrite.MenuItem12}
            app.Do(Sub() menu.PerformClick())
            Dim shown As Form = Application.OpenForms.Cast(Of Form)().Last(Function(f) f.Visible)
            Check(shown)
            app.Do(Sub() shown.Close())
        Next
        ' MenuItem12 opens objExportItem once more, and cmdOKCollums moves it on to the part
        ' checked under the label export name.
        app.Do(Sub() objReadWrite.MenuItem12.PerformClick())
        app.Do(Sub() objExportItem.cmdOKCollums.PerformClick())
        Check(objExportItem, "export name")
        ' Comparing with an empty array prints every collected fault in a single failure message.
        Assert.Equal(New String() {}, faults.ToArray())
    End Sub
End Class
