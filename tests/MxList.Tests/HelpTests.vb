''' <summary>Job 4: Help starts the help viewer on MxList.htm.</summary>
Public Class HelpTests
    <Fact>
    Public Sub HelpStartsTheViewerOnThePage()
        ' A recorder stands in for the viewer in a working folder of the test's own.
        Dim folder As String = Path.Combine(Path.GetTempPath(), "mxlist-help-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Dim viewer As String = Path.Combine(folder, "peghelp.exe")
        File.WriteAllText(viewer, "#!/bin/sh" & vbLf & "echo ""$1"" > """ & folder & "/opened""" & vbLf)
        ' The script needs its execute bit, and the wait makes sure chmod has finished before Help
        ' is used.
        Diagnostics.Process.Start("chmod", "+x " & viewer).WaitForExit()
        Dim before As String = Environment.CurrentDirectory
        Environment.CurrentDirectory = folder
        Try
            Using app As New Running()
                app.Do(Sub() objHome.MenuItem17.PerformClick())
                ' The viewer runs as its own process, so the file is polled up to 50 times at 100
                ' ms, about five seconds in all.
                For i As Integer = 1 To 50
                    If File.Exists(Path.Combine(folder, "opened")) Then Exit For
                    Threading.Thread.Sleep(100)
                Next
                Assert.Equal("MxList.htm", File.ReadAllText(Path.Combine(folder, "opened")).Trim())
                Assert.True(objHome.Visible)
            End Using
        Finally
            ' Restoring the directory keeps later tests from running inside the temporary folder.
            Environment.CurrentDirectory = before
        End Try
    End Sub
End Class
