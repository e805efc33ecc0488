' Shows one reusable message form in two ways: ShowGO displays it modeless and lets Timer1 hide it
' after a countdown, while Sure and the ShowMsg overloads show it modally and turn the
' DialogResult into a Boolean. Each entry point rewrites txtMsg, the title and whether cmdOK is
' visible. The timed entry points reset miTick and miWaitTime, which Timer1_Tick uses to count
' seconds. A form left open by ShowGO may still be visible, so the modal paths hide it and stop
' the timer before calling ShowDialog.
Option Compare Text
Option Explicit On
Public Class frmMsg
    Dim miWaitTime As Integer = 0
    Dim miTick As Integer = 0
    '2008/06/06
    Sub ShowGO(ByVal psMsg As String, Optional ByVal psTitle As String = "", Optional ByVal piWaitTime As Integer = 7)
        On Error GoTo L1

        txtMsg.Text = psMsg
        If psTitle = "" Then
            Me.Text = bmBase._T("訊息視窗", "")
        Else
            Me.Text = psTitle
        End If
        cmdOK.Visible = False
        miTick = 0
        miWaitTime = piWaitTime
        ' With a 1000 ms interval each tick is one second; with the default piWaitTime of 7,
        ' miTick first exceeds 7 on the eighth tick, so the form hides after about eight seconds.
        Timer1.Interval = 1000
        Timer1.Enabled = True
        Me.Show()
L0:     On Error Resume Next
        Exit Sub
L1:
        bmBase.ErrorProc("ShowGO")
        GoTo L0
        Resume Next
    End Sub

    ''' <summary>
    ''' Asks a question with cmdOK shown, using bmBase._T defaults for any empty caption; returns
    ''' True only when ShowDialog ends with DialogResult.OK.
    ''' </summary>
    Function Sure(ByVal psMsg As String, Optional ByVal psTitle As String = "", Optional ByVal psOKButtonText As String = "", Optional ByVal psCancelButtonText As String = "") As Boolean
        txtMsg.Text = psMsg
        If psTitle = "" Then
            Me.Text = bmBase._T("訊息視窗", "")
        Else
            Me.Text = psTitle
        End If
        cmdOK.Visible = True
        If psOKButtonText = "" Then
            cmdOK.Text = bmBase._T("確定", "")
        Else
            cmdOK.Text = psOKButtonText
        End If
        If psCancelButtonText = "" Then
            cmdExit.Text = bmBase._T("取消", "")
        Else
            cmdExit.Text = psCancelButtonText
        End If
        ' As in ShowMsg, a form left shown by ShowGO is hidden and its countdown stopped.
        If Me.Visible Then Me.Hide()
        Timer1.Enabled = False
        If Me.ShowDialog() = Windows.Forms.DialogResult.OK Then Return True
        Return False
    End Function

    ''' <summary>
    ''' With pbReturn False the OK button is hidden and any way of closing counts as acknowledged,
    ''' giving True; with pbReturn True only DialogResult.OK gives True. An error before the dialog
    ''' returns is logged by ErrorSave and yields False.
    ''' </summary>
    Function ShowMsg(ByVal psMsg As String, Optional ByVal psTitle As String = "", Optional ByVal pbReturn As Boolean = False) As Boolean
        On Error GoTo L2
        Dim bRet As Boolean = False

        If Me.Visible Then Me.Hide()
        txtMsg.Text = psMsg
        If psTitle = "" Then
            Me.Text = bmBase._T("訊息視窗", "")
        Else
            Me.Text = psTitle
        End If
        cmdOK.Visible = pbReturn
        miTick = 0
        ' A zero wait and a disabled timer mean this overload never closes on its own.
        miWaitTime = 0
        Timer1.Enabled = False
        If Me.ShowDialog() = Windows.Forms.DialogResult.OK Then Return True
        Timer1.Enabled = False
        If Not pbReturn Then Return True
        Return False
        bRet = True
L1:     On Error Resume Next
        Return bRet
L2:
        ErrorSave("ShowMsg", "")
        GoTo L1
        Resume Next
        Return bRet
    End Function

    Sub ShowMsgLF(ByVal psMsg As String, ByVal piTimeOut As Integer, Optional ByVal pbMustWait As Boolean = False)
        On Error GoTo L1
        ' Nothing in this form sets the font back, so later messages from this instance keep the
        ' large bold font.
        txtMsg.Font = New Font("新細明體", 28, FontStyle.Bold)
        txtMsg.Text = psMsg
        cmdOK.Visible = False
        miTick = 0
        miWaitTime = piTimeOut
        Timer1.Interval = 1000
        Timer1.Enabled = True

        ' pbMustWait removes cmdExit, leaving the countdown or a click on the text to end the
        ' dialog; L0, reached on both the normal and error paths, makes it visible again.
        If pbMustWait Then cmdExit.Visible = False
        If Me.Visible Then Me.Hide()
        Me.ShowDialog()
L0:     On Error Resume Next
        cmdExit.Visible = True
        Timer1.Enabled = False
        Exit Sub
L1:
        ErrorProc("ShowMsgLF")
        GoTo L0
        Resume Next
    End Sub

    ''' <summary>
    ''' Timer1_Tick hiding the form ends ShowDialog, so the call blocks for about piTimeOut + 1
    ''' seconds unless dismissed sooner; returns True when the dialog ran without error.
    ''' </summary>
    Function ShowMsg(ByVal psMsg As String, ByVal piTimeOut As Integer, Optional ByVal pbMustWait As Boolean = False) As Boolean
        On Error GoTo L1
        Dim bRet As Boolean = False
        txtMsg.Text = psMsg
        cmdOK.Visible = False
        miTick = 0
        miWaitTime = piTimeOut
        Timer1.Interval = 1000
        Timer1.Enabled = True
        If pbMustWait Then cmdExit.Visible = False
        If Me.Visible Then Me.Hide()
        Me.ShowDialog()
        bRet = True
L0:     On Error Resume Next
        cmdExit.Visible = True
        Timer1.Enabled = False
        Return bRet
L1:
        ErrorProc("ShowMsg")
        GoTo L0
        Resume Next
        Return bRet
    End Function
    ''' <summary>
    ''' 顯示外來的訊息
    ''' </summary>
    ''' <param name="psMsg">訊息內容</param>
    ''' <param name="psTitle">視窗標題</param>
    ''' <param name="psReturn">是否含(Y/N)有傳回值</param>
    ''' <returns>傳回值為何(True/False)</returns>
    ''' <remarks>2007/03/26</remarks>
    Function ShowMsg(ByVal psMsg As String, ByVal psTitle As String, ByVal psReturn As String) As Boolean
        ' Unlike the other overloads, an empty psTitle is used as is.
        txtMsg.Text = psMsg
        Me.Text = psTitle
        If UCase(psReturn) = "Y" Then
            cmdOK.Visible = True
        Else
            cmdOK.Visible = False
        End If
        If Me.Visible Then Me.Hide()
        Timer1.Enabled = False
        If Me.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Return True
        Else
            If UCase(psReturn) = "Y" Then
                Return False
            Else
                Return True
            End If
        End If
    End Function

    Private Sub frmMsg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Me.TopMost = True
    End Sub

    Private Sub frmMsg_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        ' Mono's ShowDialog disables every open form, this one too once ShowGO has shown it, and
        ' keeps the last answer as the DialogResult.
        If Me.Modal Then Me.Enabled = True
        If Me.Modal And Me.Visible Then Me.DialogResult = Windows.Forms.DialogResult.None
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        On Error Resume Next
        Me.Hide()
    End Sub

    Private Sub txtMsg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMsg.Click
        On Error Resume Next
        cmdExit.Focus()
        ' Only a message without an OK choice closes on a click, so a question from Sure cannot be
        ' answered by clicking the text.
        If cmdOK.Visible = False Then Me.Hide()
    End Sub

    Private Sub txtMsg_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMsg.TextChanged

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        On Error Resume Next
        miTick = miTick + 1
        ' The test is strictly greater, so a wait of 0 hides on the first tick.
        If miTick > miWaitTime Then Me.Hide()
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' initForm runs after InitializeComponent so it works on the fully built form; an error
        ' there is logged and construction continues.
        initForm()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Sub initForm()
        On Error GoTo L1
        CCenterForm(Me)
L0:     On Error Resume Next
        Exit Sub
L1:
        ErrorSave("frmMsg.initForm", "")
        GoTo L0
        Resume Next

    End Sub

End Class
