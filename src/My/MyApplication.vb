Option Compare Text

Namespace My
Partial Friend Class MyApplication
    ''' <summary>
    ''' Reads the INI file beside the executable and stores connection strings and paths in the
    ''' registry with SaveSetting. It then refreshes local copies of support files from the shared
    ''' AP7 folder and launches the configured program with the argument APS. Finally it ends the
    ''' process with End, so no startup form ever appears. Any runtime error jumps to ErrorHandler,
    ''' which resumes at Finish and ends the same way.
    ''' </summary>
    Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
        On Error GoTo ErrorHandler
        Dim strToday As String = "R.230128"
        Dim tmpAP7, tmpAPClient, tmpNewClient, CntStr, tmpStartCmd, tmpUserPWD, tmpUserID, sFName, tmpDBSource, tmpStartEXE As String
        Dim tmpFileAP7, tmpFileWork, tmpFileDateAP7, tmpFileDateWork As String

        sFName = "APClient.ini"
        InitGlobal(sFName, ".")
        '===== Server =====
        If FileExists(App.Path & "\" & sFName) Then
            WriteLog("INI=" & sFName)
            tmpDBSource = getIni(App.Path & "\" & sFName, "PARAM", "DBSource")
            If tmpDBSource = "" Then tmpDBSource = "Server101"
            tmpStartEXE = getIni(App.Path & "\" & sFName, "PARAM", "StartEXE")
            If Trim(tmpStartEXE) = "" Then tmpStartEXE = "AP03.EXE"
            ' The extension is appended only when ".EXE" appears nowhere in the name, and the
            ' check ignores case: "AP05" becomes "AP05.EXE", while "ap05.exe" is left unchanged.
            If InStr(tmpStartEXE, ".EXE", vbTextCompare) < 1 Then
                tmpStartEXE = tmpStartEXE & ".EXE"
            End If
        Else
            tmpDBSource = "Server101"
            tmpStartEXE = "AP03.EXE"
        End If
        ' "(LOCAL)" is replaced by this machine's name. That also makes the comparison further
        ' down choose the local C:\BK35\AP7 path instead of a UNC share.
        If UCase(tmpDBSource) = "(LOCAL)" Then
            tmpDBSource = Environment.MachineName
        End If

        WriteLog("VersionID=" & strToday)
        WriteLog("LLID=" & LLID)
        WriteLog("EXE=" & App.EXEName)
        WriteLog("DBSource=" & tmpDBSource)
        WriteLog("StartEXE=" & tmpStartEXE)

        If CheckIDE() Then
            gWorkDir = "C:\APClient"
        Else
            gWorkDir = App.Path
        End If
        WriteLog("WorkDir=" & gWorkDir)
        SaveSetting("SYS", "AP7", "WorkDir", gWorkDir)
        tmpUserID = Trim(getIni("UserID"))
        ' Blank or missing credentials fall back to built-in values, so both connection strings
        ' below always contain a user and a password.
        If tmpUserID = "" Then tmpUserID = "idsa"
        tmpUserPWD = Trim(getIni("UserPWD"))
        If tmpUserPWD = "" Then tmpUserPWD = "<DB_PASSWORD>"
        '=== Ini_File
        gIDMENUCNTSTR = ""
        gIDMENUCNTSTR = "Provider=SQLOLEDB;"
        gIDMENUCNTSTR = gIDMENUCNTSTR & "Data Source=" & tmpDBSource & ";"
        gIDMENUCNTSTR = gIDMENUCNTSTR & "Initial Catalog= BK35MENU;"
        gIDMENUCNTSTR = gIDMENUCNTSTR & "User ID= " & tmpUserID & ";"
        gIDMENUCNTSTR = gIDMENUCNTSTR & "Password=" & tmpUserPWD & ";"
        ' Only the logged text has its exact "Password=...;" segment masked. gIDMENUCNTSTR still
        ' holds the real password when the next lines save it to the registry.
        WriteLog("IDMENUCNTSTR=" & Replace(gIDMENUCNTSTR, "Password=" & tmpUserPWD & ";", "Password=***;"), gLOGFile)
        WriteLog("App.Title=>" & App.Title)
        SaveSetting("SYS", "ID", "IDMENUTITLE", App.Title)
        SaveSetting("SYS", "AP7", "IDMENUCNTSTR", gIDMENUCNTSTR)
        SaveSetting("SYS", "AP7", "ServerID", tmpDBSource)
        '=== BK01 Source
        If UCase(tmpDBSource) = UCase(Environment.MachineName) Then
            gAP7Path = "C:\BK35\AP7"
        Else
            gAP7Path = "\\" & tmpDBSource & "\BK35\AP7"
        End If
        CntStr = "Provider=SQLOLEDB;"
        CntStr = CntStr & "Data Source=" & tmpDBSource & ";"
        CntStr = CntStr & "Initial Catalog= BKSQL;"
        CntStr = CntStr & "User ID= " & tmpUserID & ";"
        CntStr = CntStr & "Password=" & tmpUserPWD & ";"
        SaveSetting("ID_KIT", "ADOCntStr", "AP7", CntStr)
        '=====IDMSG
        tmpFileAP7 = gAP7Path & "\IDMSG.MDB"
        tmpFileWork = gWorkDir & "\IDMSG.MDB"
        ' The two last-write times are compared as strings, and the local file is overwritten
        ' whenever they differ in either direction. So a newer local copy is also replaced by the
        ' shared one, and a missing local copy is simply copied.
        If FileExists(tmpFileAP7) Then
            tmpFileDateAP7 = System.IO.File.GetLastWriteTime(tmpFileAP7).ToString
            If FileExists(tmpFileWork) Then
                tmpFileDateWork = System.IO.File.GetLastWriteTime(tmpFileWork).ToString
                If Not (tmpFileDateAP7 = tmpFileDateWork) Then
                    System.IO.File.Copy(tmpFileAP7, tmpFileWork, True)
                    WriteLog("IDMSG Updated: " & tmpFileDateAP7)
                Else
                    WriteLog("IDMSG: " & tmpFileDateWork)
                End If
            Else
                System.IO.File.Copy(tmpFileAP7, tmpFileWork, True)
                WriteLog("IDMSG Updated" & tmpFileDateAP7)
            End If

        Else
            WriteLog("IDMSG Not Found:" & tmpFileAP7)
        End If
        '=====APCLient
        tmpAP7 = gAP7Path & "\APClient.EXE"
        tmpAPClient = gWorkDir & "\APClient.EXE"
        If FileExists(tmpAP7) Then
            tmpFileDateAP7 = System.IO.File.GetLastWriteTime(tmpAP7).ToString
            tmpFileDateWork = System.IO.File.GetLastWriteTime(tmpAPClient).ToString
            ' Unlike IDMSG and POSINFO, this executable is replaced only when the shared copy is
            ' strictly newer. The current file is first renamed with a yyyyMMddHHmmss suffix,
            ' which frees the name for the Copy call below; that call passes no overwrite flag.
            If System.IO.File.GetLastWriteTime(tmpAP7) > System.IO.File.GetLastWriteTime(tmpAPClient) Then
                tmpNewClient = tmpAPClient & "." & Format(Date.Now, "yyyyMMddHHmmss")
                If FileExists(tmpNewClient) Then Kill(tmpNewClient)
                Rename(tmpAPClient, tmpNewClient)
                WriteLog("Rename OK")
                System.IO.File.Copy(tmpAP7, tmpAPClient)
                WriteLog("APClient Updated: " & tmpFileDateAP7)
            Else
                WriteLog("APClient FileDate: " & tmpFileDateWork)
            End If
        End If
        '=====POSINFO
        tmpFileAP7 = gAP7Path & "\POSINFO.EXE"
        tmpFileWork = gWorkDir & "\POSINFO.EXE"
        If FileExists(tmpFileAP7) Then
            tmpFileDateAP7 = System.IO.File.GetLastWriteTime(tmpFileAP7).ToString
            If FileExists(tmpFileWork) Then
                tmpFileDateWork = System.IO.File.GetLastWriteTime(tmpFileWork).ToString
                If Not (tmpFileDateAP7 = tmpFileDateWork) Then
                    System.IO.File.Copy(tmpFileAP7, tmpFileWork, True)
                    WriteLog("POSINFO Updated: " & tmpFileDateAP7)
                Else
                    WriteLog("POSINFO: " & tmpFileDateWork)
                End If
            Else
                System.IO.File.Copy(tmpFileAP7, tmpFileWork, True)
                WriteLog("POSINFO Updated" & tmpFileDateAP7)
            End If

        Else
            WriteLog("POSINFO Not Found:" & tmpFileAP7)
        End If
        '=====
        tmpStartCmd = gAP7Path & "\" & tmpStartEXE & " APS" 'AP03.exe, AP05.exe
        StartDoc(tmpStartCmd, AppWinStyle.NormalFocus)
        WriteLog("Start =>" & tmpStartCmd)
        ' DoEvents lets pending messages be processed before the process is terminated at Finish.
        DoEvents()
' End stops the whole application at once, on both the success path and the error path, so nothing
' after startup runs in this process.
Finish:
        On Error Resume Next
        End
ErrorHandler:
        ' After the error is reported, Resume Finish skips every remaining copy and launch step.
        ErrorProc("StartUp")
        Resume Finish
    End Sub
    ''' <summary>
    ''' Pings psServer and returns True only on a reply. If there is no reply, it shows a message
    ''' built from two translated fragments around the server name and returns False. An exception
    ''' raised by Ping goes to ErrorSave, and the result stays False because it was set before the
    ''' ping.
    ''' </summary>
    Private Function CheckNetwork(ByVal psServer As String) As Boolean
        On Error GoTo ErrorHandler
        Dim Msg As String
        Msg = ""
        CheckNetwork = False

        If Not My.Computer.Network.Ping(psServer) Then
            Msg = _T("主機", "") & ":" & psServer & _T("不存在或未開機", "")
            frmMsg.ShowMsg(Msg, App.Title, False)
            Exit Function
        End If
        CheckNetwork = True

Finish:
        On Error Resume Next
        Exit Function
ErrorHandler:
        ErrorSave("CheckNetwork", "")
        Resume Finish
    End Function

End Class
End Namespace
