Imports System.Diagnostics
Imports System.Threading
Imports System.Xml.Linq

''' <summary>Job 1: the start, run as a user runs it, with its registry in a home of its own.</summary>
Public Class StartTests
    Private ReadOnly home As String = Path.Combine(Path.GetTempPath(), "mxlist-home-" & Guid.NewGuid().ToString("N"))

    ''' <summary>Starts the program, waits until the count reads count, then ends it.</summary>
    Private Function Start(ByVal count As String) As Dictionary(Of String, String)
        Dim info As New ProcessStartInfo("mono", """" & GetType(frmHome).Assembly.Location & """")
        info.UseShellExecute = False
        info.RedirectStandardError = True
        info.EnvironmentVariables("HOME") = home
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        Using p As Process = Process.Start(info)
            Dim file As String = Path.Combine(home, ".mono/registry/CurrentUser/software/cyvelortech/values.xml")
            Dim values As New Dictionary(Of String, String)
            For i As Integer = 1 To 300
                Thread.Sleep(100)
                Try
                    values = XDocument.Load(file).Root.Elements("value").ToDictionary(Function(v) v.Attribute("name").Value, Function(v) v.Value)
                Catch ex As Exception
                End Try
                If values.ContainsKey("MLSTCnt12") AndAlso values("MLSTCnt12") = count Then Exit For
            Next
            Thread.Sleep(500)
            Assert.False(p.HasExited, "the program ended instead of showing Home: " & If(p.HasExited, p.StandardError.ReadToEnd(), ""))
            p.Kill()
            Return values
        End Using
    End Function

    <Fact>
    Public Sub FirstStartWritesSerialAndEachStartRaisesTheCount()
        Dim first As Dictionary(Of String, String) = Start("1")
        Assert.Equal("1", first("MLSTCnt12"))
        Assert.Equal(19, first("MLSTSerial12").Length)
        Assert.Equal("01", first("MLSTSerial12").Substring(15, 2))
        Assert.Equal(Path.GetDirectoryName(GetType(frmHome).Assembly.Location), first("EATPath"))

        Dim second As Dictionary(Of String, String) = Start("2")
        Assert.Equal("2", second("MLSTCnt12"))
        Assert.Equal("02", second("MLSTSerial12").Substring(15, 2))
        Assert.Equal(first("MLSTSerial12").Substring(0, 15), second("MLSTSerial12").Substring(0, 15))
    End Sub
End Class
