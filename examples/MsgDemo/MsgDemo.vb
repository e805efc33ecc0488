' Opens each call of APClient's message dialogs in turn with the message given on the command line,
' and prints what each returns. A modal dialog that nobody answers is answered with OK after three
' seconds, so that the example also runs unattended under Xvfb.
Module MsgDemo
    Sub Main(ByVal args() As String)
        Dim sMsg As String = Join(args, " ")
        Dim fMsg As New APClient.frmMsg
        Dim fNB As New APClient.frmMsgNB
        Dim tAnswer As New Timer With {.Interval = 3000}
        AddHandler tAnswer.Tick, Sub() If fMsg.Modal And fMsg.Visible Then fMsg.DialogResult = DialogResult.OK
        tAnswer.Start()

        fMsg.ShowGO(sMsg, "", 1)
        Console.WriteLine("frmMsg.ShowGO: hidden by its timer after " & WaitHidden(fMsg) & " s")
        Console.WriteLine("frmMsg.Sure: " & fMsg.Sure(sMsg))
        Console.WriteLine("frmMsg.ShowMsg(title, pbReturn): " & fMsg.ShowMsg(sMsg, "ShowMsg", True))
        Console.WriteLine("frmMsg.ShowMsg(timeout, mustWait): " & fMsg.ShowMsg(sMsg, 2, True))
        fMsg.ShowMsgLF(sMsg, 2, False)
        Console.WriteLine("frmMsg.ShowMsgLF: closed by its timer")
        Console.WriteLine("frmMsg.ShowMsg(title, psReturn): " & fMsg.ShowMsg(sMsg, "ShowMsg", "Y"))
        fNB.ShowSplash(sMsg, 2)
        Console.WriteLine("frmMsgNB.ShowSplash: hidden by its timer after " & WaitHidden(fNB) & " s")
        fNB.ShowGO(sMsg, "ShowGO", 2)
        Console.WriteLine("frmMsgNB.ShowGO: hidden by its timer after " & WaitHidden(fNB) & " s")
    End Sub

    ' Runs the form's events until it hides; returns the seconds that took.
    Function WaitHidden(ByVal pForm As Form) As Integer
        Dim dStart As Date = Now
        Do While pForm.Visible
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return CInt((Now - dStart).TotalSeconds)
    End Function
End Module
