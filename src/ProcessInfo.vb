' Opens a help page in a help viewer through the native CreateProcess, with the class itself
' serving as the structure the call fills.
Imports System.Runtime.InteropServices

''' <summary>
''' Sequential layout keeps the four fields in declared order for native marshaling.
''' </summary>
<StructLayout(LayoutKind.Sequential)> _
Public Class ProcessInfo
    Public hProcess As IntPtr, hThread As IntPtr
    Public ProcessID As IntPtr, ThreadID As IntPtr

    <DllImport("coredll.dll", EntryPoint:="CreateProcess")> _
    Protected Shared Function CreateProcess(ByVal imageName As String, ByVal cmdLine As String, ByVal lpProcessAttributes As IntPtr, ByVal lpThreadAttributes As IntPtr, ByVal boolInheritHandles As Int32, ByVal dwCreationFlags As Int32, ByVal lpEnvironment As IntPtr, ByVal lpCurrentDir As IntPtr, ByVal si() As [Byte], ByVal pi As ProcessInfo) As Int32
    End Function

    Public Sub Help()
        ' An upper bound of 128 gives 129 zeroed bytes as the startup buffer.
        Dim si(16 * 8) As [Byte]
        Dim pi As New ProcessInfo

        CreateProcess("peghelp.exe", "MxList.htm", _
                    IntPtr.Zero, IntPtr.Zero, _
                    0, 0, _
                    IntPtr.Zero, IntPtr.Zero, _
                    si, pi)
    End Sub

End Class
