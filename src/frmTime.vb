' Dialog that collects a start date and time, a duration in days, hours, minutes and seconds, and
' a job with one of its tasks. SetupForm fills the fields with the current date and time and a
' zero duration, then loads the job list from cProject and the first job's tasks. Clicking either
' start label opens a picker for it, and changing the job reloads the task list. Save checks the
' duration, sets DialogResult to OK and hides the form, so the caller can read StartDateTime and
' Elapsed afterwards.
Option Explicit On
Imports System.Reflection
Imports LibSpacejockWin.Globals

Friend Class frmTime
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' While True, the job combo's change handler does nothing, so refilling the combos does not
    ''' trigger a second task load.
    ''' </summary>
    Private SuppressChange As Boolean

    Public ReadOnly Property StartDateTime() As DateTime
        Get
            ' Adds the date's whole-day OA value to the time's fractional-day value, so a date of
            ' serial N and a time of 06:00 (0.25) give N.25.
            StartDateTime = DateTime.FromOADate(DateValue(lblStartDate.Text).ToOADate + TimeValue(lblStartTime.Text).ToOADate)
        End Get
    End Property

    Public ReadOnly Property Elapsed() As TimeSpan
        Get
            ' Val turns non-numeric text into 0 instead of throwing, so this property never fails
            ' on bad input.
            Elapsed = New TimeSpan(CInt(Val(txtDays.Text)), CInt(Val(txtHours.Text)), CInt(Val(txtMinutes.Text)), CInt(Val(txtSeconds.Text)))
        End Get
    End Property

    Private Sub cmbJob_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbJob.SelectedIndexChanged
        If SuppressChange Then Exit Sub
        ' The selected item is a clsJob and is late-bound here, so ID is resolved at run time.
        FillTasks(cmbJob.SelectedItem.ID)
    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        ' Hiding rather than closing keeps the controls' values readable through the properties.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub cmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click

        Try
            ' The four texts are joined as strings before the conversion, not added, so any
            ' nonzero digit makes the value positive: "0"+"00"+"01"+"00" gives "0000100", which is
            ' 100. Text that is not a number makes CDbl throw and reach the Catch.
            If CDbl(txtDays.Text + txtHours.Text + txtMinutes.Text + txtSeconds.Text) <= 0 Then
                MsgBox("Please enter a duration of at least one second.")
                Exit Sub
            End If
            DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Hide()

        Catch ex As Exception
            MsgBox("Duration fields (day, hour, etc) can only contain numbers.")
        End Try
    End Sub

    Public Sub SetupForm()

        Try
            lblStartDate.Text = cDateSubs.ShortFormatDate(Now.Date)
            lblStartTime.Text = Format(Now, "HH:mm:ss")

            txtDays.Text = "0"
            txtHours.Text = "00"
            txtMinutes.Text = "00"
            txtSeconds.Text = "00"

            SuppressChange = True
            FillJobs()
            If (cmbJob.Items.Count > 0) Then
                FillTasks(cmbJob.Items(0).ID)
            End If

            SuppressChange = False

        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub FillJobs()

        Try
            Dim tJob As clsJob
            cmbJob.Items.Clear()
            cmbJob.DisplayMember = "Title"

            For Each tJob In cProject.cJobs
                cmbJob.Items.Add(tJob)
            Next
            If (cmbJob.Items.Count > 0) Then
                ' Selecting the first job is skipped when the project has no jobs, so SetupForm
                ' then loads no tasks.
                cmbJob.SelectedIndex = 0
            End If

        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub FillTasks(ByVal JobID As String)

        Try
            Dim tTask As clsTask

            cmbTask.Items.Clear()
            cmbTask.DisplayMember = "Title"
            ' Any failure to find the job or its tasks is logged by the Catch, leaving the task
            ' list empty.
            For Each tTask In cProject.cJobByID(JobID).cTasks
                cmbTask.Items.Add(tTask)
            Next
            If (cmbTask.Items.Count > 0) Then
                cmbTask.SelectedIndex = 0
            End If

        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub lblStartDate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblStartDate.Click

        Try
            Dim tdate As DateTime
            tdate = cGetDate.GetDate("Enter date", DateValue(lblStartDate.Text))
            ' A picked date whose OA value truncates to zero leaves the label unchanged.
            If CLng(tdate.ToOADate) <> 0 Then
                lblStartDate.Text = cDateSubs.ShortFormatDate(tdate)
            End If

        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub lblStartTime_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblStartTime.Click

        Try
            Dim tTime As DateTime

            tTime = cGetTime.GetTime(TimeValue(lblStartTime.Text), True, "")
            ' A returned time equal to OA date 0 leaves the label unchanged.
            If tTime <> DateTime.FromOADate(0) Then
                lblStartTime.Text = Format(tTime, "HH:mm:ss")
            End If

        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub frmTime_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = frmMain.Icon
    End Sub

    Private Sub Frame1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Frame1.Enter

    End Sub

    Private Sub cmbTask_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTask.SelectedIndexChanged
        If SuppressChange Then Exit Sub

    End Sub
End Class
