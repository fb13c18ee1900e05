''' <summary>Jobs 1 to 3: the evaluation count, Register and About.</summary>
Public Class LicenceTests
    ''' <summary>
    ''' Reads the serial the program stores under the current user's registry key. A fresh Running
    ''' deletes that key, so the value exists only once a start has written it.
    ''' </summary>
    Private Shared Function Serial() As String
        Return CStr(Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\CYVELORTech").GetValue("MLSTSerial12"))
    End Function

    <Fact>
    Public Sub EachStartCountsDownUntilTheEvaluationExpires()
        Using app As New Running()
            Assert.Equal("Evaluation Version will Expire After 15 Uses. Please Register", Running.Messages.Single())
        End Using
        ' The first start writes a 19-digit serial whose counter, the two digits before the last
        ' two, goes up with the count.
        Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\CYVELORTech")
        Assert.Equal("1", key.GetValue("MLSTCnt12"))
        Assert.Matches("^\d{15}01\d\d$", Serial())
        Assert.Equal(Path.GetDirectoryName(GetType(frmHome).Assembly.Location), key.GetValue("EATPath"))
        For start As Integer = 2 To 15
            Using app As New Running(freshInstall:=False)
                Assert.Equal("Evaluation Version will Expire After " & (16 - start) & " Uses. Please Register", Running.Messages.Single())
                ' The two digits at index 15 are the counter checked after the first start,
                ' zero-padded: start 2 gives 02 and start 15 gives 15.
                Assert.Equal(start.ToString("00"), Serial().Substring(15, 2))
            End Using
        Next
        For start As Integer = 16 To 17
            ' Dispose is called by hand rather than through Using, so that Ended can be read
            ' afterwards to show that closing the licence form ends the program. Home never opens,
            ' so objHome stays Nothing.
            Dim app As New Running(freshInstall:=False)
            Assert.StartsWith("Evaluation version has expired.", Running.Messages.Single())
            Assert.Null(objHome)
            Assert.True(objLic.Visible)
            Assert.Equal(Serial(), objLic.txtserialz.Text)
            app.Dispose()
            Assert.True(app.Ended, "the program goes on after the licence form closed")
        Next
    End Sub

    <Fact>
    Public Sub RegisterAndAboutOpenOverHome()
        Using app As New Running()
            app.Do(Sub() objHome.MenuItem14.PerformClick())
            Assert.True(objLic.Visible)
            Assert.True(objHome.Visible)
            app.Do(Sub() objLic.cmdClose.PerformClick())
            Assert.Null(objLic)

            app.Do(Sub() objHome.MenuItem18.PerformClick())
            Dim s As String = Serial()
            ' About shows the stored serial with its two counter digits replaced by 62 and the
            ' other seventeen unchanged.
            Assert.Equal(Left(s, 15) & "62" & Right(s, 2), objAbout.txtserialz.Text)
        End Using
    End Sub

    <Fact>
    Public Sub AboutFromTheListScreen()
        Using app As New Running()
            SeedList(0)
            app.OpenList("Shopping")
            app.Do(Sub() objReadWrite.MenuItem14.PerformClick())
            Assert.True(objAbout.Visible)
            ' From the list screen only the length is checked: 19 digits, the same as the stored
            ' serial.
            Assert.Equal(19, objAbout.txtserialz.Text.Length)
        End Using
    End Sub
End Class
