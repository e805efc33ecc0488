Option Compare Text
Option Explicit On
''' <summary>
''' The shared globals and helpers that the start and the message dialogs call.
''' </summary>
Public Module bmBase
    Public gWorkDir As String = ""
    Public gAP7Path As String = ""
    Public gIDMENUCNTSTR As String = ""
    Public gLOGFile As String = ""
    Dim msIniFile As String = ""

    ''' <summary>
    ''' The program's folder, file name and title.
    ''' </summary>
    Public Class App
        Public Shared ReadOnly Property Path() As String
            Get
                Return My.Application.Info.DirectoryPath
            End Get
        End Property
        Public Shared ReadOnly Property EXEName() As String
            Get
                Return System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath)
            End Get
        End Property
        Public Shared ReadOnly Property Title() As String
            Get
                Return My.Application.Info.Title
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The locale id of the running system.
    ''' </summary>
    Public ReadOnly Property LLID() As Integer
        Get
            Return System.Globalization.CultureInfo.CurrentCulture.LCID
        End Get
    End Property

    ''' <summary>
    ''' Records the ini file that getIni(key) reads and the log file, both in folder psPath.
    ''' </summary>
    Public Sub InitGlobal(ByVal psIniFile As String, ByVal psPath As String)
        msIniFile = psPath & "\" & psIniFile
        gLOGFile = psPath & "\" & App.EXEName & ".log"
    End Sub

    ''' <summary>
    ''' A key's value in a section of an ini file; "" where the file, section or key is missing.
    ''' </summary>
    Public Function getIni(ByVal psFile As String, ByVal psSection As String, ByVal psKey As String) As String
        Dim sLine As String
        Dim iEqual As Integer
        Dim bSection As Boolean = False
        getIni = ""
        If Not FileExists(psFile) Then Exit Function
        For Each sLine In System.IO.File.ReadAllLines(psFile)
            sLine = Trim(sLine)
            iEqual = InStr(sLine, "=")
            If Left(sLine, 1) = "[" Then
                bSection = (sLine = "[" & psSection & "]")
            ElseIf bSection And iEqual > 0 Then
                If Trim(Left(sLine, iEqual - 1)) = psKey Then Return Trim(Mid(sLine, iEqual + 1))
            End If
        Next
    End Function

    ''' <summary>
    ''' A key's value in section PARAM of the ini file that InitGlobal recorded.
    ''' </summary>
    Public Function getIni(ByVal psKey As String) As String
        Return getIni(msIniFile, "PARAM", psKey)
    End Function

    Public Function FileExists(ByVal psFile As String) As Boolean
        Return System.IO.File.Exists(psFile)
    End Function

    ''' <summary>
    ''' Appends a time-stamped line to gLOGFile, or to the file given.
    ''' </summary>
    Public Sub WriteLog(ByVal psMsg As String, Optional ByVal psLogFile As String = "")
        On Error Resume Next
        If psLogFile = "" Then psLogFile = gLOGFile
        System.IO.File.AppendAllText(psLogFile, Format(Now, "yyyy/MM/dd HH:mm:ss") & " " & psMsg & vbCrLf)
    End Sub

    ''' <summary>
    ''' Logs the current error and shows it to the user.
    ''' </summary>
    Public Sub ErrorProc(ByVal psProc As String)
        Dim sMsg As String = "Error " & Err.Number & ": " & Err.Description & " [" & psProc & "]"
        WriteLog(sMsg)
        MsgBox(sMsg, MsgBoxStyle.Critical, App.Title)
    End Sub

    ''' <summary>
    ''' Logs the current error with psMsg, and shows nothing.
    ''' </summary>
    Public Sub ErrorSave(ByVal psProc As String, ByVal psMsg As String)
        WriteLog("Error " & Err.Number & ": " & Err.Description & " [" & psProc & "] " & psMsg)
    End Sub

    ''' <summary>
    ''' The text to show. The project holds no translation table, so it is psText.
    ''' </summary>
    Public Function _T(ByVal psText As String, ByVal psOther As String) As String
        Return psText
    End Function

    Public Sub CCenterForm(ByVal pForm As Form)
        Dim rArea As Rectangle = Screen.PrimaryScreen.WorkingArea
        pForm.Location = New Point(rArea.Left + (rArea.Width - pForm.Width) \ 2, rArea.Top + (rArea.Height - pForm.Height) \ 2)
    End Sub

    Public Function CheckIDE() As Boolean
        Return Debugger.IsAttached
    End Function

    ''' <summary>
    ''' Starts the command line, a program then its arguments, in window style piWinStyle, without
    ''' waiting.
    ''' </summary>
    Public Sub StartDoc(ByVal psCmdLine As String, ByVal piWinStyle As Integer)
        Dim iSpace As Integer = InStr(psCmdLine & " ", " ")
        Dim pInfo As New ProcessStartInfo(Left(psCmdLine, iSpace - 1), Mid(psCmdLine, iSpace + 1))
        pInfo.UseShellExecute = True
        Select Case piWinStyle
            Case AppWinStyle.Hide : pInfo.WindowStyle = ProcessWindowStyle.Hidden
            Case AppWinStyle.MinimizedFocus, AppWinStyle.MinimizedNoFocus : pInfo.WindowStyle = ProcessWindowStyle.Minimized
            Case AppWinStyle.MaximizedFocus : pInfo.WindowStyle = ProcessWindowStyle.Maximized
        End Select
        Process.Start(pInfo)
    End Sub

    Public Sub DoEvents()
        Application.DoEvents()
    End Sub
End Module
