' Shows a notice form modelessly, either as a splash with a wait cursor and no buttons
' (ShowSplash) or with a title (ShowGO). Both reset miTick and miWaitTime and start Timer1, whose
' ticks call ShowHide once the wait is reached. ShowHide undoes the splash settings by restoring
' cmdExit, clearing TopMost and TopLevel and resetting the cursor before hiding.
Option Compare Text
Option Explicit On
Public Class frmMsgNB
    Dim miWaitTime As Integer = 0
    Dim miTick As Integer = 0

    Sub ShowSplash(ByVal psMsg As String, ByVal piWaitTime As Integer)
        On Error GoTo L1
        TopMost = True
        TopLevel = True
        Cursor = Cursors.WaitCursor
        txtMsg.Text = psMsg
        Me.Text = ""
        cmdOK.Visible = False
        cmdExit.Visible = False
        miTick = 0
        miWaitTime = piWaitTime
        Timer1.Interval = 1000
        Timer1.Enabled = True
        Me.Show()
        ' DoEvents handles pending messages so the splash paints before the caller goes on with
        ' its work.
        DoEvents()
        BringToFront()
L0:     On Error Resume Next
        Exit Sub
L1:
        ErrorSave("ShowTOP", "")
        GoTo L0
        Resume Next
    End Sub

    Sub ShowHide()
        cmdExit.Visible = True
        TopMost = False
        TopLevel = False
        Cursor = Cursors.Default
        Me.Hide()
    End Sub
    Sub ShowGO(ByVal psMsg As String, Optional ByVal psTitle As String = "", Optional ByVal piWaitTime As Integer = 7)
        On Error GoTo L1

        txtMsg.Text = psMsg
        If psTitle = "" Then
            Me.Text = ""
        Else
            Me.Text = psTitle
        End If
        cmdOK.Visible = False
        ' ShowHide clears TopLevel.
        TopLevel = True
        miTick = 0
        miWaitTime = piWaitTime
        Timer1.Interval = 1000
        Timer1.Enabled = True
        Me.Show()
        BringToFront()
L0:     On Error Resume Next
        Exit Sub
L1:
        ErrorProc("ShowGO")
        GoTo L0
        Resume Next
    End Sub
    Private Sub initForm()
        On Error GoTo L1
L0:     On Error Resume Next
        Exit Sub
L1:
        ErrorProc("InitForm:")
        GoTo L0
        Resume Next
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        On Error GoTo L1
        miTick = miTick + 1
        ' Unlike frmMsg the test is >=, so a wait of 7 hides on the seventh tick, after about
        ' seven seconds.
        If miTick >= miWaitTime Then ShowHide()
L0:     On Error Resume Next
        Exit Sub
L1:
        ErrorProc("Timer1_Tick")
        GoTo L0
        Resume Next
    End Sub

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        initForm()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        On Error Resume Next
        ' Stopping the timer first keeps a later tick from calling ShowHide on the closed notice.
        Timer1.Enabled = False
        Me.Hide()
    End Sub

    Private Sub txtMsg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMsg.Click
        On Error Resume Next
        cmdExit.Focus()
        If cmdOK.Visible = False Then Me.Hide()
    End Sub

    Private Sub txtMsg_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMsg.TextChanged

    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

    End Sub
End Class
