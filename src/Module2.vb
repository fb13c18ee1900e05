' Starts the program, holds the global state the forms share, and decides at launch whether the
' copy runs as evaluation, expired or registered. Main creates the shared connection, then hands
' control to Intialize_Reg. Intialize_Reg reads a serial and a launch count from the registry,
' cleans both with Return_String and updates them. It then runs either the home form or the
' license form. Connect opens a database file beside the executable using that same connection.
Option Explicit On
Imports InTheHand.AdoceNet
Imports InTheHand.Data.Adoce
Module Module2
    Public frmval As Integer
    Public value As String
    Public result As Integer
    'The following integers are throughout the program
    Public Val1, GlVal, BVal1 As Integer 'these are global variables passed between programs
    Private Const adUpdate As Integer = &H1040000 'constant identifies recordset being updated
    Public hlp As New ProcessInfo
    Public con As AdoceConnection
    Public strserial, strOwner, strformName, strlabel, strdbPath, strUnitsCSV, strhelp, strFormula As String
    Public Const PI = 3.14159
    Public byteCnvID As Byte 'ID for the convertion item selected currently 
    Public I As Long
    Public count1, ID, ProdID, ProdName, ProdCode, strreturnVal As String
    Public App_State As Integer

    ''' <summary>
    ''' Matches the App_State numbers set in Intialize_Reg: 0 evaluation, 1 expired, 2 registered.
    ''' </summary>
    Enum Reg_State
        Evaluation
        Expired
        Registered
    End Enum

    ''' <summary>
    ''' con must exist before Intialize_Reg runs, since Connect and Connected use it; Main stays
    ''' inside Intialize_Reg while a form run by Application.Run is open.
    ''' </summary>
    Public Sub Main()
        con = New AdoceConnection
        Dim objRegistry As New Initialize_App
        objRegistry.Intialize_Reg()
    End Sub
    Public Function AppPath() As String
        Dim szPath As String
        szPath = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
        Return szPath

    End Function
    ''' <summary>
    ''' Keeps only ASCII digits and letters, e.g. "12-10 0a" becomes "12100a", so registry values
    ''' are cleaned before Mid and CInt parse them; empty input is returned unchanged, and
    ''' ToCharArray replaces the 26-slot array, so length is not limited.
    ''' </summary>
    Public Function Return_String(ByVal str As String) As String
        Dim arrayChar(25) As Char
        Dim I As Integer

        If str = "" Then
            Return str
        End If
        arrayChar = str.ToCharArray
        str = ""
        For I = 0 To arrayChar.GetLength(0) - 1

            If (Asc(arrayChar(I)) >= 48 And Asc(arrayChar(I)) <= 57) Or (Asc(arrayChar(I)) >= 65 And Asc(arrayChar(I)) <= 90) Or (Asc(arrayChar(I)) >= 97 And Asc(arrayChar(I)) <= 122) Then
                str = str + arrayChar(I).ToString
            End If
        Next
        Return str
    End Function

End Module
Public Class Initialize_App
    ''' <summary>
    ''' With OS major version 4 or higher it opens db_MxList1 and deletes db_MxList, otherwise the
    ''' reverse; exceptions are caught and dropped, a throwing Open skips the delete, and the
    ''' outcome shows only through Connected.
    ''' </summary>
    Public Shared Sub Connect()
        If Environment.OSVersion.Version.Major >= 4 Then
            Try
                con.Open(AppPath & "\" & "db_MxList1")
                Dim dbPath As String = AppPath() & "\" & "db_MxList"
                Dim dbFile As New System.IO.FileInfo(dbPath) 'oFile used by data refresh
                If dbFile.Exists Then
                    dbFile.Delete()
                End If
            Catch Ex As Exception

            End Try
        Else
            Try
                con.Open(AppPath & "\" & "db_MxList")
                Dim dbPath As String = AppPath() & "\" & "db_MxList1"
                Dim dbFile As New System.IO.FileInfo(dbPath) 'oFile used by data refresh
                If dbFile.Exists Then
                    dbFile.Delete()
                End If
            Catch Ex As Exception

            End Try
        End If

    End Sub
    Public Shared ReadOnly Property Connected() As Boolean
        Get
            If con.State = ConnectionState.Closed Then
                Return False
            End If
            If Not (con.State = ConnectionState.Closed) Then
                Return True
            End If
        End Get
    End Property
    ''' <summary>
    ''' The getter also leaves the value in the shared strreturnVal; both accessors rely on the key
    ''' that Intialize_Reg creates first.
    ''' </summary>
    Public Shared Property Get_Set_Serial() As String
        Get
            registry.GetStringValue("CYVELORTech", "MLSTSerial12", strreturnVal)
            Return strreturnVal
        End Get
        Set(ByVal serial As String)
            registry.SetValueString("CYVELORTech", "MLSTSerial12", serial)
        End Set
    End Property
    Public Shared Property Get_Set_Count() As String
        Get
            registry.GetStringValue("CYVELORTech", "MLSTCnt12", strreturnVal)
            Return strreturnVal
        End Get
        Set(ByVal Str As String)
            registry.SetValueString("CYVELORTech", "MLSTCnt12", Str)
        End Set
    End Property

    ''' <summary>
    ''' The two characters starting at Len-3 of the serial hold a two-digit launch counter, kept in
    ''' step with the separate MLSTCnt12 count.
    ''' </summary>
    Public Sub Intialize_Reg()
        result = registry.CreateKey("CYVELORTech")
        Dim Str As String
        strserial = Me.Get_Set_Serial
        strserial = Module2.Return_String(strserial)
        'Count Valid Users
        Str = Me.Get_Set_Count
        Str = Module2.Return_String(Str)
        'Check if Serial is valid
        If Str = "C0DElNSTALED" Then
            If CInt(Mid(strserial, Len(strserial) - 3, 2)) = 99 Then
                App_State = 2
                objHome = New frmHome
                Application.Run(objHome)
            End If
        Else
            ' Under 15 characters counts as no serial. The new one has 19 characters, since each
            ' time part plus 10 has two digits, and its "00" lands where the counter is read,
            ' matching the count "0".
            If Len(strserial) < 15 Then
                strserial = "12" & "10" & "0" & _
                CType(Month(Date.Today) + 10, String) & _
                CType(DateAndTime.Day(Date.Today) + 10, String) & _
                CType((Month(Date.Today) + 10), String) & _
                CType((Second(Date.Now) + 10), String) & _
                CType((Hour(Date.Now) + 10), String) & "00" & _
                CType((Minute(Date.Now) + 10), String)
                Str = "0"
                strdbPath = AppPath()
                result = registry.CreateValueString("CYVELORTech", "MLSTSerial12", strserial)
                result = registry.CreateValueString("CYVELORTech", "EATPath", strdbPath)
                result = registry.CreateValueString("CYVELORTech", "MLSTCnt12", Str) 'create the registry value
                result = registry.CreateValueString("CYVELORTech", "EATDt", CType(Date.Today, String))
            End If
            ' Counter and count advance only while equal. Example: serial ending "0025", count 0,
            ' gives "0125" and count 1; a counter of 9 becomes "10" without padding.
            If CInt(Mid(strserial, Len(strserial) - 3, 2)) = CInt(Str) Then
                If Len(CStr(CInt(Mid(strserial, Len(strserial) - 3, 2)) + 1)) = 1 Then
                    strserial = Mid(strserial, 1, Len(strserial) - 4) & "0" & CType(CInt(Mid(strserial, Len(strserial) - 3, 2)) + 1, String) & Mid(strserial, Len(strserial) - 1, 2)
                Else
                    strserial = Mid(strserial, 1, Len(strserial) - 4) & CType(CInt(Mid(strserial, Len(strserial) - 3, 2)) + 1, String) & Mid(strserial, Len(strserial) - 1, 2)
                End If
                Me.Get_Set_Serial = strserial
                Me.Get_Set_Count = CType(CInt(Str) + 1, String)
            End If
            ' Both counter and count must stay below 16 to keep the evaluation running.
            If CInt(Me.Get_Set_Count) < 16 And CInt(Mid(strserial, Len(strserial) - 3, 2)) < 16 Then
                App_State = 0
                objHome = New frmHome
                Application.Run(objHome)
            Else
                App_State = 1
                MsgBox("Evaluation version has expired. To continue using 'MxListPro v1.1' you will need to purchase the product.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "MxListPro v1.1 - CYVELOR Tech")
                objLic = New frmLicense
                Application.Run(objLic)
            End If
        End If


    End Sub

End Class
