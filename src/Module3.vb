' Shares data-access objects, one reference per form, and loop counters across the program. It
' also supplies small helpers: a default text value for each column type, a bitmap copy, and
' numeric IDs built from the current time. Module2 uses objHome and objLic at startup.
Option Explicit On 

Imports InTheHand.Data.Adoce
Imports InTheHand.AdoceNet
Imports System.Drawing
Imports C1.Win

Module Module3
    Private cmd As AdoceCommand
    Private rec As InTheHand.AdoceNet.Recordset
    Public da As AdoceDataAdapter
    Public strPath As String
    Public objHome As frmHome
    Public objReadWrite As frmReadWrite
    Public objItemView As frmItemView
    Public objAbout As frmAbout
    Public objLic As frmLicense
    Public objNotes As frmNotes
    Public objWizardTemplate As frmWizardTemplate
    Public objWizardList As frmWizardList
    Public objPassword As frmPassword
    Public objClearColumns As frmClearColumns
    Public objSort As frmSort
    Public objExportItem As frmExportItem
    Public objCategory As frmCategory
    Public objNoteView As frmNoteView
    Public objColumnView As frmColumnView
    Public objTreeView As frmTreeView
    Public intI As Integer
    Public j As Integer
    Public k As Integer
    Public parentID As Integer
    ''' <summary>
    ''' Unlisted types assign nothing, so the function returns Nothing rather than an empty string;
    ''' numeric types give "0" or "0.0", and Yes/No gives "False".
    ''' </summary>
    Public Function DefaultValue(ByVal strType As String) As String
        Select Case strType
            Case "Yes/No"
                DefaultValue = "False"
            Case "Date"
                DefaultValue = ""
            Case "State"
                DefaultValue = "0"
            Case "Category"
                DefaultValue = ""
            Case "Currency"
                DefaultValue = "0.0"
            Case "Image"
                DefaultValue = "0"
            Case "Number"
                DefaultValue = "0.0"
            Case "Integer"
                DefaultValue = "0"
            Case "String"
                DefaultValue = ""
            Case "Text"
                DefaultValue = ""

        End Select

    End Function
    ''' <summary>
    ''' The result is a new copy of srcBmp, so its size and pixels follow srcBmp; the Graphics
    ''' object is disposed before returning.
    ''' </summary>
    Public Function MakeBitmap(ByVal color As Color, ByVal width As Integer, ByVal height As Integer, ByVal srcBmp As Bitmap) As Bitmap
        Dim bm As New Bitmap(srcBmp)

        ' Get a Graphics object to draw on the image.
        Dim gr As Graphics = Graphics.FromImage(bm)
        gr.Dispose()

        ' Return the result.
        Return bm
    End Function
    ''' <summary>
    ''' Digits are the unpadded day, two-digit month, hour Mod 9, two-digit minute and two-digit
    ''' second. Example: day 5, March, 14:07:09 gives 5, 03, 5, 07, 09, so 50350709; a two-digit day
    ''' adds a digit. Calls in the same second, or in hours 9 apart, can repeat a value.
    ''' </summary>
    Public Function GetColID() As Long
        Dim tDay As String = CType(Now.Day, String)
        If Now.Month < 10 Then
            tDay = tDay & "0" & CType(Now.Month, String)
        Else
            tDay = tDay & CType(Now.Month, String)
        End If
        tDay = tDay & CType(Now.Hour Mod 9, String)
        If Now.Minute < 10 Then
            tDay = tDay & "0" & CType(Now.Minute, String)
        Else
            tDay = tDay & CType(Now.Minute, String)
        End If
        If Now.Second < 10 Then
            tDay = tDay & "0" & CType(Now.Second, String)
        Else
            tDay = tDay & CType(Now.Second, String)
        End If
        GetColID = CType(tDay, Long)
    End Function
    ''' <summary>
    ''' Builds its ID exactly as GetColID does, so both return equal values within the same second.
    ''' </summary>
    Public Function GetDataID() As Long
        Dim tDay As String = CType(Now.Day, String)
        If Now.Month < 10 Then
            tDay = tDay & "0" & CType(Now.Month, String)
        Else
            tDay = tDay & CType(Now.Month, String)
        End If
        tDay = tDay & CType(Now.Hour Mod 9, String)
        If Now.Minute < 10 Then
            tDay = tDay & "0" & CType(Now.Minute, String)
        Else
            tDay = tDay & CType(Now.Minute, String)
        End If
        If Now.Second < 10 Then
            tDay = tDay & "0" & CType(Now.Second, String)
        Else
            tDay = tDay & CType(Now.Second, String)
        End If
        GetDataID = CType(tDay, Long)
    End Function


End Module
