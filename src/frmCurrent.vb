' Shows a running timer for a job and task, counting elapsed time in one-second steps on each
' Timer1 tick and displaying it. StartTimer resets the count and goes through ResumeTimer, while
' pause, resume and stop toggle Timer1 and raise events carrying the elapsed time. Stopping saves
' the window settings and hides the form rather than closing it, so the same instance is reused
' for the next task.
Imports LibSpacejockWin.Globals

Friend Class frmCurrent
    Private mvarJobID As String
    Private mvarTaskID As String

    Public Event TaskStopped(ByVal Elapsed As TimeSpan)
    Public Event TaskPaused(ByVal Elapsed As TimeSpan)
    Public Event TaskResumed()
    Public Event TaskStarted()
    Private Started As Boolean
    Private Paused As Boolean
    Private mvarElapsed As TimeSpan = New TimeSpan()

    Public ReadOnly Property Elapsed() As TimeSpan
        Get
            Elapsed = mvarElapsed
        End Get
    End Property

    Public Sub StartTimer(ByVal JobID As String, ByVal TaskID As String)
        mvarJobID = JobID
        mvarTaskID = TaskID

        Me.lblElapsed.Text = ""
        Started = True
        ' Reset here, before ResumeTimer enables Timer1, so each task starts counting from zero.
        mvarElapsed = New TimeSpan()
        ResumeTimer()
    End Sub

    Public Sub ResumeTimer()
        Me.lblPaused.Visible = False
        Me.cmdPauseResume.Text = "Pause"
        Me.Paused = False
        Timer1.Enabled = True
    End Sub

    Public Sub PauseTimer()
        Me.lblPaused.Visible = True
        Me.cmdPauseResume.Text = "Resume"
        Me.Paused = True
        Timer1.Enabled = False
        RaiseEvent TaskPaused(mvarElapsed)
    End Sub

    Public Sub StopTimer()
        ' A stop while paused raises TaskResumed before TaskStopped, so listeners see the pause
        ' closed before the stop.
        If Me.Paused Then
            Me.Paused = False
            RaiseEvent TaskResumed()
        End If
        Me.lblPaused.Visible = False
        RaiseEvent TaskStopped(mvarElapsed)
        Timer1.Enabled = False

        cSettingsW.StoreWindowSettings("Timer", Me)

        Me.Hide()
        Application.DoEvents
    End Sub

    Private Sub cmdStop_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdStop.Click
        StopTimer()
    End Sub

    ''' <summary>
    ''' The label is not refreshed here; the new value shows only on the next tick.
    ''' </summary>
    Public Sub SetElapsed(ByVal NewElapsed As TimeSpan)
        mvarElapsed = NewElapsed
    End Sub

    Private Sub frmCurrent_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If (e.CloseReason = CloseReason.UserClosing) Then
            ' Cancelling the user's close and hiding through StopTimer keeps the form undisposed.
            e.Cancel = True
            StopTimer()
        End If
    End Sub

    Private Sub frmCurrent_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Icon = frmMain.Icon

        cSettingsW.ReadWindowSettings("Timer", Me, True)
    End Sub

    Private Sub cmdPauseResume_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPauseResume.Click
        If Paused = True Then
            ResumeTimer()
            ' ResumeTimer itself raises no event, so only this button path reports TaskResumed.
            RaiseEvent TaskResumed()
        Else
            PauseTimer()
        End If
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Both branches add one second per tick, e.g. 0:00:00 becomes 0:00:01 and 0:01:59 becomes
        ' 0:02:00.
        If mvarElapsed = TimeSpan.Zero Then
            mvarElapsed = New TimeSpan(0, 0, 1)
        Else
            mvarElapsed = mvarElapsed.Add(TimeSpan.FromSeconds(1))
        End If

        Me.lblElapsed.Text = TimeSpanToString(mvarElapsed)
    End Sub
End Class
