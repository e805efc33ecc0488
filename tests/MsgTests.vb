''' <summary>
''' The message dialogs' jobs. A modal dialog is answered from a timer that runs in its own loop
''' once the form shows.
''' </summary>
Public Class MsgTests
    ' Runs pAction once pForm is shown.
    Private Sub WhenShown(ByVal pForm As Form, ByVal pAction As Action)
        Dim tWait As New Timer With {.Interval = 100}
        AddHandler tWait.Tick, Sub()
                                   If Not pForm.Visible Then Exit Sub
                                   tWait.Stop()
                                   pAction()
                               End Sub
        tWait.Start()
    End Sub

    ' Lets the form's timer run until it hides the form; returns whether the form was still shown
    ' after each tick.
    Private Function ShownAfterTicks(ByVal pForm As Form, ByVal pTimer As Timer) As List(Of Boolean)
        Dim lShown As New List(Of Boolean)
        Dim dEnd As Date = Now.AddSeconds(10)
        AddHandler pTimer.Tick, Sub() lShown.Add(pForm.Visible)
        Do While pForm.Visible And Now < dEnd
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return lShown
    End Function

    Private Sub ClickText(ByVal pText As TextBox)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(pText, {EventArgs.Empty})
    End Sub

    ' Answers the dialog that pForm shows next with pButton, noting whether OK and exit were shown.
    Private Sub AnswerWith(ByVal pForm As frmMsg, ByVal pButton As Button)
        WhenShown(pForm, Sub()
                             mbOKShown = pForm.cmdOK.Visible
                             mbExitShown = pForm.cmdExit.Visible
                             If pButton IsNot Nothing Then pButton.PerformClick()
                         End Sub)
    End Sub
    Dim mbOKShown, mbExitShown, mbErrorBox As Boolean

    ' Closes any form but pForm, as ErrorProc's message box; returns whether there was one.
    Private Function CloseErrorBox(ByVal pForm As Form) As Boolean
        Dim bFound As Boolean = False
        For i As Integer = Application.OpenForms.Count - 1 To 0 Step -1
            If Application.OpenForms(i) IsNot pForm Then Application.OpenForms(i).Close() : bFound = True
        Next
        Return bFound
    End Function

    <Fact>
    Public Sub SureIsTrueOnlyForOK()
        Using fMsg As New frmMsg
            AnswerWith(fMsg, fMsg.cmdOK)
            Assert.True(fMsg.Sure("msg1"))
            Assert.Equal("訊息視窗|確定|取消|msg1", fMsg.Text & "|" & fMsg.cmdOK.Text & "|" & fMsg.cmdExit.Text & "|" & fMsg.txtMsg.Text)
            ' Closing the window is False, also after an OK.
            WhenShown(fMsg, Sub() fMsg.Close())
            Assert.False(fMsg.Sure("msg3"))
            AnswerWith(fMsg, fMsg.cmdExit)
            Assert.False(fMsg.Sure("msg2", "T", "Yes", "No"))
            Assert.Equal("T|Yes|No", fMsg.Text & "|" & fMsg.cmdOK.Text & "|" & fMsg.cmdExit.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ShowMsgReturnsByItsButtons()
        Using fMsg As New frmMsg
            ' pbReturn: OK shows; OK gives True, exit False. Without it there is no OK, and any
            ' dismissal is True.
            AnswerWith(fMsg, fMsg.cmdOK)
            Assert.True(fMsg.ShowMsg("m", "T", True) And mbOKShown)
            AnswerWith(fMsg, fMsg.cmdExit)
            Assert.False(fMsg.ShowMsg("m", "T", True))
            AnswerWith(fMsg, fMsg.cmdExit)
            Assert.True(fMsg.ShowMsg("m", "T", False) And Not mbOKShown)

            ' psReturn: "y" in any case shows OK and cancel is False; any other value hides OK.
            AnswerWith(fMsg, fMsg.cmdExit)
            Assert.False(fMsg.ShowMsg("m", "T", "y") Or Not mbOKShown)
            AnswerWith(fMsg, fMsg.cmdOK)
            Assert.True(fMsg.ShowMsg("m", "T", "Y"))
            AnswerWith(fMsg, fMsg.cmdExit)
            Assert.True(fMsg.ShowMsg("m", "T", "N") And Not mbOKShown)
        End Using
    End Sub

    <Fact>
    Public Sub ShowGOHidesByItsTimerAndTheDialogsStopIt()
        Using fMsg As New frmMsg
            fMsg.ShowGO("go", "", 1)
            Assert.True(fMsg.Visible)
            Assert.False(fMsg.cmdOK.Visible)
            Assert.Equal("訊息視窗", fMsg.Text)
            ' Hidden one tick after the wait.
            Assert.Equal({True, False}, ShownAfterTicks(fMsg, fMsg.Timer1))

            ' Each dialog with OK hides a form left open by ShowGO, and that countdown no longer
            ' closes it: OK, clicked after it would have, gives True.
            For Each fDialog As Func(Of Boolean) In {Function() fMsg.Sure("s"), Function() fMsg.ShowMsg("m", "T", "Y"), Function() fMsg.ShowMsg("m", "T", True)}
                fMsg.ShowGO("go", "", 0)
                Dim tAnswer As New Timer With {.Interval = 2500}
                AddHandler tAnswer.Tick, Sub()
                                             tAnswer.Stop()
                                             fMsg.cmdOK.PerformClick()
                                         End Sub
                tAnswer.Start()
                Assert.True(fDialog())
            Next
        End Using
    End Sub

    <Fact>
    Public Sub TimedMessagesCloseByTheTimer()
        Using fMsg As New frmMsg
            AnswerWith(fMsg, Nothing)
            Assert.True(fMsg.ShowMsg("wait", 0, True))
            Assert.False(mbExitShown)
            ' mustWait holds for that call only.
            AnswerWith(fMsg, Nothing)
            Assert.True(fMsg.ShowMsg("wait", 0))
            Assert.True(mbExitShown)

            ' A form left open by ShowGO is hidden first and shown modally, not refused into an
            ' error box, which is closed here.
            fMsg.ShowGO("go", "", 5)
            WhenShown(fMsg, Sub() mbErrorBox = CloseErrorBox(fMsg))
            Assert.True(fMsg.ShowMsg("wait", 0))
            fMsg.ShowGO("go", "", 5)
            WhenShown(fMsg, Sub() mbErrorBox = CloseErrorBox(fMsg))
            fMsg.ShowMsgLF("large", 0, True)
            Assert.False(mbErrorBox)
            AnswerWith(fMsg, Nothing)
            fMsg.ShowMsgLF("large", 0, True)
            Assert.False(mbExitShown)
            Assert.Equal(28.0!, fMsg.txtMsg.Font.Size)
            Assert.True(fMsg.txtMsg.Font.Bold)
        End Using
    End Sub

    <Fact>
    Public Sub TextClickClosesOnlyAFormWithoutOK()
        Using fMsg As New frmMsg
            fMsg.ShowGO("go", "", 5)
            ClickText(fMsg.txtMsg)
            Assert.False(fMsg.Visible)

            WhenShown(fMsg, Sub()
                                ClickText(fMsg.txtMsg)
                                If fMsg.Visible Then fMsg.cmdOK.PerformClick()
                            End Sub)
            Assert.True(fMsg.Sure("sure?"))
        End Using
    End Sub

    <Fact>
    Public Sub FormOpensCentred()
        Using fMsg As New frmMsg
            Dim rArea As Drawing.Rectangle = Screen.PrimaryScreen.WorkingArea
            Dim rForm As Drawing.Rectangle
            fMsg.ShowGO("go", "", 5)
            rForm = fMsg.Bounds
            fMsg.Hide()
            Assert.InRange(rForm.Left + rForm.Width \ 2, rArea.Left + rArea.Width \ 2 - 2, rArea.Left + rArea.Width \ 2 + 2)
            Assert.InRange(rForm.Top + rForm.Height \ 2, rArea.Top + rArea.Height \ 2 - 2, rArea.Top + rArea.Height \ 2 + 2)
        End Using
    End Sub

    <Fact>
    Public Sub SplashHidesByItsTimerOrShowHide()
        Using fNB As New frmMsgNB
            fNB.ShowSplash("splash", 1)
            Assert.True(fNB.Visible)
            Assert.False(fNB.cmdExit.Visible)
            Assert.False(fNB.cmdOK.Visible)
            Assert.True(fNB.TopMost)
            Assert.Equal(Cursors.WaitCursor, fNB.Cursor)
            ' Hidden on the wait's own tick.
            Assert.Equal({False}, ShownAfterTicks(fNB, fNB.Timer1))
            Assert.Equal(Cursors.Default, fNB.Cursor)

            fNB.ShowSplash("splash", 5)
            fNB.ShowHide()
            Assert.False(fNB.Visible)
            Assert.Equal(Cursors.Default, fNB.Cursor)

            ' ShowGO after a splash shows the exit button again; exit hides it and stops the countdown.
            fNB.ShowGO("go", "T", 1)
            Assert.True(fNB.Visible And fNB.TopLevel)
            Assert.True(fNB.cmdExit.Visible)
            Assert.Equal("T", fNB.Text)
            fNB.cmdExit.PerformClick()
            Assert.False(fNB.Visible)
            Assert.False(fNB.Timer1.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ResizingScalesTheLayout()
        Using fNB As New frmMsgNB
            fNB.ShowGO("go", "", 5)
            Dim szBefore As Drawing.Size = fNB.ClientSize
            Dim rText As Drawing.Rectangle = fNB.txtMsg.Bounds
            Dim rExit As Drawing.Rectangle = fNB.cmdExit.Bounds
            Dim iBottom As Integer = fNB.pnlBottom.Height
            Dim sFont As Single = fNB.txtMsg.Font.Size
            fNB.ClientSize = New Drawing.Size(szBefore.Width * 3 \ 2, szBefore.Height * 3 \ 2)
            Application.DoEvents()
            Assert.InRange(fNB.txtMsg.Width, rText.Width * 3 \ 2 - 2, rText.Width * 3 \ 2 + 2)
            Assert.InRange(fNB.txtMsg.Top, rText.Top * 3 \ 2 - 2, rText.Top * 3 \ 2 + 2)
            Assert.InRange(fNB.cmdExit.Left, rExit.Left * 3 \ 2 - 2, rExit.Left * 3 \ 2 + 2)
            Assert.InRange(fNB.pnlBottom.Height, iBottom * 3 \ 2 - 2, iBottom * 3 \ 2 + 2)
            Assert.InRange(fNB.txtMsg.Font.Size, sFont * 1.45!, sFont * 1.55!)
            fNB.ShowHide()
        End Using
    End Sub
End Class
