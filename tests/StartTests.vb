<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the built APClient as its own process in a temporary work folder, against a temporary
''' share that DBSource names by its path without the leading slash.
''' </summary>
Public Class StartTests
    Implements IDisposable
    ''' <summary>
    ''' Each test instance gets its own folder under the temp path, so runs never share files;
    ''' Dispose deletes it all.
    ''' </summary>
    ReadOnly msRoot As String = Path.Combine(Path.GetTempPath(), "apclient-" & Guid.NewGuid().ToString("N"))
    ReadOnly msWork As String = Path.Combine(msRoot, "work")
    ReadOnly msAP7 As String = Path.Combine(msRoot, "share", "BK35", "AP7")
    ''' <summary>
    ''' Mid from 2 drops the path's leading slash, e.g. "/tmp/apclient-x/share" becomes
    ''' "tmp/apclient-x/share"; the program is expected to put "\\" before it (see the Start =&gt;
    ''' check below).
    ''' </summary>
    ReadOnly msServer As String = Mid(Path.Combine(msRoot, "share"), 2)

    Public Sub New()
        Directory.CreateDirectory(msWork)
        Directory.CreateDirectory(msAP7)
        ' The copy is named APClient.EXE in upper case, the name RunStart starts and the share's
        ' copy is compared against.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "APClient.exe"), Path.Combine(msWork, "APClient.EXE"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(msRoot, True)
    End Sub

    ' Starts APClient and returns its log; where it fails into ErrorProc, its message box is
    ' ended once the log holds the error.
    Private Function RunStart(ByVal pbFails As Boolean) As String
        Dim pInfo As New ProcessStartInfo("mono", "APClient.EXE")
        Dim sLog As String = Path.Combine(msWork, "APClient.log")
        pInfo.WorkingDirectory = msWork
        pInfo.UseShellExecute = False
        ' MONO_IOMAP=all lets Mono resolve the backslashed and differently cased paths the program
        ' builds on this file system.
        pInfo.EnvironmentVariables("MONO_IOMAP") = "all"
        Using pRun As Process = Process.Start(pInfo)
            If pbFails Then
                Dim dEnd As Date = Now.AddSeconds(60)
                ' ErrorProc writes the log before it shows its message box, so "[StartUp]" in the
                ' log means the box is up and blocking; after 60 seconds the process is killed
                ' anyway.
                Do Until (File.Exists(sLog) AndAlso File.ReadAllText(sLog).Contains("[StartUp]")) Or Now > dEnd
                    Threading.Thread.Sleep(200)
                Loop
                pRun.Kill()
                pRun.WaitForExit()
            Else
                ' A start that succeeds must exit on its own within a minute, or the test fails
                ' here.
                Assert.True(pRun.WaitForExit(60000))
            End If
        End Using
        ' No log at all makes this read throw, which fails the test.
        Return File.ReadAllText(sLog)
    End Function

    ' The AP03 stand-in's record, once it holds piStarts starts.
    Private Function AP03Record(ByVal piStarts As Integer) As String
        Dim sRecord As String = Path.Combine(msWork, "AP03.log")
        Dim dEnd As Date = Now.AddSeconds(30)
        ' The started program appends one line per start and may still be running after APClient
        ' exits, so the record is polled; after 30 seconds it is read as it stands.
        Do Until (File.Exists(sRecord) AndAlso File.ReadAllLines(sRecord).Length >= piStarts) Or Now > dEnd
            Threading.Thread.Sleep(200)
        Loop
        Return File.ReadAllText(sRecord)
    End Function

    <Fact>
    Public Sub StartCopiesUpdatesAndStartsTheMainProgram()
        ' The ini names the share by msServer and the program to start as AP03 without an
        ' extension; the log is expected to show AP03.EXE.
        File.WriteAllText(Path.Combine(msWork, "APClient.ini"), "[PARAM]" & vbCrLf & "DBSource=" & msServer & vbCrLf & "StartEXE=AP03" & vbCrLf & "UserID=u1" & vbCrLf & "UserPWD=p1" & vbCrLf)
        File.WriteAllText(Path.Combine(msWork, "IDMSG.MDB"), "old")
        ' Backdating the work folder's copies makes the share's files newer, so each is copied.
        File.SetLastWriteTime(Path.Combine(msWork, "IDMSG.MDB"), #1/1/2020#)
        File.Copy(Path.Combine(msWork, "APClient.EXE"), Path.Combine(msAP7, "APClient.EXE"))
        File.SetLastWriteTime(Path.Combine(msWork, "APClient.EXE"), #1/1/2020#)
        File.WriteAllText(Path.Combine(msAP7, "IDMSG.MDB"), "messages")
        File.WriteAllText(Path.Combine(msAP7, "POSINFO.EXE"), "posinfo")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AP03.exe"), Path.Combine(msAP7, "AP03.EXE"))
        ' One second back, because the rename stamp keeps whole seconds only and may round below
        ' the start.
        Dim dStart As Date = Now.AddSeconds(-1)

        Dim sLog As String = RunStart(False)

        Assert.Contains("DBSource=" & msServer, sLog)
        Assert.Contains("StartEXE=AP03.EXE", sLog)
        ' The log masks the password, while the stored connection strings below hold it in full.
        Assert.Contains("User ID= u1;Password=***;", sLog)
        Assert.Contains("Start =>\\" & msServer & "\BK35\AP7\AP03.EXE APS", sLog)
        Assert.Equal(msWork, GetSetting("SYS", "AP7", "WorkDir"))
        Assert.Equal(msServer, GetSetting("SYS", "AP7", "ServerID"))
        Assert.Equal("APClient", GetSetting("SYS", "ID", "IDMENUTITLE"))
        Assert.Equal("Provider=SQLOLEDB;Data Source=" & msServer & ";Initial Catalog= BK35MENU;User ID= u1;Password=p1;", GetSetting("SYS", "AP7", "IDMENUCNTSTR"))
        Assert.Equal("Provider=SQLOLEDB;Data Source=" & msServer & ";Initial Catalog= BKSQL;User ID= u1;Password=p1;", GetSetting("ID_KIT", "ADOCntStr", "AP7"))
        Assert.Equal("messages", File.ReadAllText(Path.Combine(msWork, "IDMSG.MDB")))
        Assert.Equal("posinfo", File.ReadAllText(Path.Combine(msWork, "POSINFO.EXE")))
        Assert.Equal(File.GetLastWriteTime(Path.Combine(msAP7, "APClient.EXE")), File.GetLastWriteTime(Path.Combine(msWork, "APClient.EXE")))
        ' The old program stays, renamed with the time of the update.
        Dim sOld As String = Assert.Single(Directory.GetFiles(msWork, "APClient.EXE.2*"))
        Assert.Equal(#1/1/2020#, File.GetLastWriteTime(sOld))
        ' The extension after "APClient.EXE." is the update time; Substring(1) drops its dot.
        Dim dRenamed As Date = Date.ParseExact(Path.GetExtension(sOld).Substring(1), "yyyyMMddHHmmss", Nothing)
        Assert.InRange(dRenamed, dStart, Now)
        Assert.Equal("APS" & vbCrLf, AP03Record(1))

        ' A second start finds every file up to date and copies nothing.
        File.Delete(Path.Combine(msWork, "APClient.log"))
        ' Nothing is newer now, so the log should record the dates it compared and no update.
        sLog = RunStart(False)
        Assert.DoesNotContain("Updated", sLog)
        Assert.Contains("IDMSG: ", sLog)
        Assert.Contains("POSINFO: ", sLog)
        Assert.Contains("APClient FileDate: ", sLog)
        Assert.Single(Directory.GetFiles(msWork, "APClient.EXE.2*"))
        Assert.Equal("APS" & vbCrLf & "APS" & vbCrLf, AP03Record(2))
    End Sub

    ''' <summary>
    ''' Where the share lacks the program to start, the start fails into ErrorProc, which logs it.
    ''' </summary>
    <Theory>
    <InlineData(Nothing, "DBSource=Server101|StartEXE=AP03.EXE|User ID= idsa;|IDMSG Not Found:\\Server101\BK35\AP7\IDMSG.MDB")>
    <InlineData("DBSource=(LOCAL)|StartEXE=", "StartEXE=AP03.EXE|IDMSG Not Found:C:\BK35\AP7\IDMSG.MDB|POSINFO Not Found:C:\BK35\AP7\POSINFO.EXE")>
    <InlineData("DBSource={share}|StartEXE=AP05.EXE", "StartEXE=AP05.EXE|IDMSG Not Found:\\{share}\BK35\AP7\IDMSG.MDB|POSINFO Not Found:\\{share}\BK35\AP7\POSINFO.EXE")>
    Public Sub StartFailsIntoErrorProc(ByVal psIni As String, ByVal psExpected As String)
        ' Nothing leaves no ini file at all, and the expected lines then give the values the
        ' program falls back to.
        If psIni IsNot Nothing Then
            ' "|" in the case's text separates ini lines, and {share} is replaced by this run's
            ' share.
            File.WriteAllText(Path.Combine(msWork, "APClient.ini"), "[PARAM]" & vbCrLf & Replace(Replace(psIni, "{share}", msServer), "|", vbCrLf) & vbCrLf)
        End If

        Dim sLog As String = RunStart(True)

        For Each sLine As String In Split(Replace(psExpected, "{share}", msServer), "|")
            Assert.Contains(sLine, sLog)
        Next
        ' InStr on Nothing gives 0, so only the (LOCAL) case checks that the machine's name
        ' replaced it.
        If InStr(psIni, "(LOCAL)") > 0 Then Assert.Contains("DBSource=" & Environment.MachineName, sLog)
        Assert.Contains("[StartUp]", sLog)
        Assert.DoesNotContain("Start =>", sLog)
        ' A failed start must leave the work folder without the message file.
        Assert.False(File.Exists(Path.Combine(msWork, "IDMSG.MDB")))
    End Sub
End Class
