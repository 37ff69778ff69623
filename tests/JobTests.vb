Imports System.IO.Compression

''' <summary>
''' One test for each job in the jobs list, run through the main window's own handlers.
''' </summary>
Public Class JobTests
    Inherits ProgramTest

    ''' <summary>
    ''' Starts the window as a first run after a move would find things: the settings file sits
    ''' beside the program and the documents folder is gone. The test then checks that the file is
    ''' carried into the documents folder, that a log and a zip backup appear, and that the saved
    ''' window size and four column widths come back.
    ''' </summary>
    <Test>
    Public Sub Start_LoadsJobsMovesSettingsBacksUpAndRestoresSizes()
        MakeJob("1", "Acme", "Website", "Design|2026-01-05 10:00|60")
        Dim Beside As String = Path.Combine(LibSpacejockWin.App.App.Path, "Settings.ini")
        ' The file goes beside the program, not into Docs, so start-up has to carry it over.
        ' MainLeft and MainTop are written, but only the size and the column widths are checked.
        File.WriteAllLines(Beside, {"Datapath=" & Data, "MainLeft=5", "MainTop=5", "MainWidth=900", "MainHeight=600", "JobsColumns=50,60,70,80"})
        ' Deleting Docs after MakeJob keeps the job file in Data but removes the settings and log
        ' that SetUp made, so the window must recreate both.
        Directory.Delete(Docs, True)
        Main = New frmMain
        Main.Show()
        Application.DoEvents()

        Assert.That(Main.Text, [Is].EqualTo("Track a Minute (Unregistered Version)"))
        Assert.That(File.Exists(Beside), [Is].False)
        Assert.That(File.ReadAllText(Path.Combine(Docs, "Settings.ini")), Does.Contain("Datapath=" & Data))
        Assert.That(File.ReadAllText(Path.Combine(Docs, "Log.txt")), Does.Contain("Starting up"))
        ' The job's single 60-minute period shows as "1h ", with a trailing space, in the time
        ' column.
        Assert.That(Rows(Main.ListJobs), [Is].EqualTo({"1|Acme|Website|1h "}))
        ' The backup name carries today's abbreviated day name, so the expected name is built from
        ' Now while the test runs.
        Using Zip = ZipFile.OpenRead(Path.Combine(Data, "Backup_" & Format(Now, "ddd") & "_TAM2.zip"))
            ' Only each entry's file name is compared, and EquivalentTo ignores order. The job
            ' file, settings and log may therefore sit in any folder of the zip and in any
            ' sequence.
            Assert.That(Zip.Entries.Select(Function(E) E.Name), [Is].EquivalentTo({"JOB_1_data.xml", "Settings.ini", "Log.txt"}))
        End Using
        Assert.That(Main.Size, [Is].EqualTo(New Drawing.Size(900, 600)))
        Assert.That(Main.ListJobs.Columns.Cast(Of ColumnHeader).Select(Function(C) C.Width), [Is].EqualTo({50, 60, 70, 80}))
    End Sub

    ''' <summary>
    ''' Quitting ends the whole process, so the quit path runs in a child process started from this
    ''' assembly's QuitRun entry point. This test only prepares the files and reads what the child
    ''' leaves behind.
    ''' </summary>
    <Test>
    Public Sub Quit_StopsTheTimerAndSavesEverything()
        MakeJob("1", "Acme", "Website", "Design")
        ' The child process gets no SetUp, so it can find the data folder only through this
        ' settings file in the shared documents folder.
        File.WriteAllLines(Path.Combine(Docs, "Settings.ini"), {"Datapath=" & Data})
        ' With UseShellExecute off, the child inherits this process's environment, including the
        ' HOME that points the documents folder at the temporary one.
        Dim Run As Process = Process.Start(New ProcessStartInfo("mono", """" & GetType(QuitRun).Assembly.Location & """") With {.UseShellExecute = False})
        ' The wait is capped at 60000 ms, one minute, so a child stuck on an unanswered window
        ' fails the test instead of hanging it.
        Assert.That(Run.WaitForExit(60000), [Is].True, "the process ends")
        ' QuitRun calls Environment.Exit(1) only after the menu click returns. Exit code 0
        ' therefore shows that the Exit menu item ended the process by itself.
        Assert.That(Run.ExitCode, [Is].EqualTo(0))
        ' The 90 seconds forced onto the running timer should be saved as 00:01:30 even though
        ' Stop was never pressed.
        Assert.That(JobFile("1"), Does.Contain("<Elapsed>00:01:30</Elapsed>"))
        Dim Settings As String = File.ReadAllText(Path.Combine(Docs, "Settings.ini"))
        ' Only the presence of the MainWidth, JobsColumns and HoursColumns keys is checked; their
        ' values are not.
        Assert.That(Settings, Does.Contain("MainWidth=").And.Contain("JobsColumns=").And.Contain("HoursColumns="))
    End Sub

    ''' <summary>
    ''' Closing the main window should hide it to the tray, with a warning the first time only. Both
    ''' the tray menu item and a left click on the tray icon should show it again.
    ''' </summary>
    <Test>
    Public Sub HideToTray_WarnsOnceAndShowsAgain()
        StartMain()
        Dim Answers As New Dialogs
        ' Reply stores the warning box's text in Messages before it presses OK.
        Answers.Reply("OK").Run(Sub() Main.Close())
        Assert.That(Main.Visible, [Is].False)
        Assert.That(Answers.Messages(0), Does.Contain("minimises the program to the system tray"))
        Main.ShowToolStripMenuItem.PerformClick()
        Assert.That(Main.Visible, [Is].True)
        ' No Dialogs runs around this second Close, so a second warning box would stay modal and
        ' unanswered.
        Main.Close()
        Assert.That(Main.Visible, [Is].False, "hidden again, with no second warning")
        ' The tray icon has no PerformClick, so its MouseClick handler is called by name through
        ' reflection, with one left click at (0,0).
        CallHandler("NotifyIcon1_MouseClick", Main.NotifyIcon1, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        Assert.That(Main.Visible, [Is].True)
        ' The window is still open here, so the settings are saved explicitly; only the saved file
        ' shows whether the warned flag was kept.
        cSettings.SaveSettings(Path.Combine(Docs, "Settings.ini"))
        Assert.That(File.ReadAllText(Path.Combine(Docs, "Settings.ini")), Does.Contain("WarnedAboutSystray=True"))
    End Sub

    ''' <summary>
    ''' Uses three job dialogs: one cancelled, one saved with the offered ID, and one saved with the
    ''' ID box cleared. IDs are expected to follow on from the highest, so job 1 leads to an offer
    ''' of 2, and the blank ID becomes 3.
    ''' </summary>
    <Test>
    Public Sub AddJob_OffersNextIDAndSaves()
        MakeJob("1", "Acme", "Website")
        StartMain()
        Dim Offered As String = ""
        Dim Answers As New Dialogs
        Answers.Answer("frmJob", Sub(F)
                                     ' A title is typed before Cancel so that "nothing saved"
                                     ' means something: the typed text must be thrown away.
                                     CType(F, frmJob).txtProject.Text = "Cancelled"
                                     Dialogs.Press(F, "Cancel")
                                 End Sub).Run(Sub() Main.AddJobToolStripMenuItem.PerformClick())
        ' Enabled is checked because opening the dialog may disable the main window, and Cancel
        ' must leave it usable.
        Assert.That(Main.Enabled, [Is].True, "the main window works again after Cancel")
        Assert.That(Directory.GetFiles(Data, "JOB_*").Length, [Is].EqualTo(1), "nothing saved on Cancel")
        Answers = New Dialogs
        ' Both answers name frmJob. Dialogs never answers one window twice in a row, so the second
        ' answer waits for the frmJob that the second click opens.
        Answers.Answer("frmJob", Sub(F)
                                     Dim Job As frmJob = F
                                     Offered = Job.txtID.Text
                                     Job.txtClient.Text = "Bloggs"
                                     Job.txtProject.Text = "Shop"
                                     Dialogs.Press(Job, "Save")
                                 End Sub)
        Answers.Answer("frmJob", Sub(F)
                                     Dim Job As frmJob = F
                                     Job.txtID.Text = ""
                                     Job.txtProject.Text = "No ID given"
                                     Dialogs.Press(Job, "Save")
                                 End Sub)
        ' Both clicks run inside one Run, so the queued answers are used up in order, each by the
        ' dialog its click opens.
        Answers.Run(Sub()
                        Main.AddJobToolStripMenuItem.PerformClick()
                        Main.AddJobToolStripMenuItem.PerformClick()
                    End Sub)
        Assert.That(Offered, [Is].EqualTo("2"))
        Assert.That(JobFile("2"), Does.Contain("<Title>Shop</Title>").And.Contain("<Client>Bloggs</Client>"))
        Assert.That(JobFile("3"), Does.Contain("<Title>No ID given</Title>"))
        ' Each row is split on "|" and only its first column, the ID, is compared against 1, 2, 3.
        Assert.That(Rows(Main.ListJobs).Select(Function(R) R.Split("|"c)(0)), [Is].EqualTo({"1", "2", "3"}))
    End Sub

    ''' <summary>
    ''' Opens the job dialog on the focused job and expects it to show the stored client and title.
    ''' The ID then changes from 1 to 7, so the data file must be renamed rather than copied.
    ''' </summary>
    <Test>
    Public Sub EditJob_ChangesFieldsAndRenamesTheFile()
        MakeJob("1", "Acme", "Website")
        StartMain()
        Dim Shown As String = ""
        Dim Answers As New Dialogs
        Answers.Answer("frmJob", Sub(F)
                                     Dim Job As frmJob = F
                                     Shown = Job.txtClient.Text & "/" & Job.txtProject.Text
                                     Job.txtID.Text = "7"
                                     Job.txtClient.Text = "Acme Ltd"
                                     Job.txtDetails.Text = "New site"
                                     Dialogs.Press(Job, "Save")
                                 End Sub).Run(Sub() Main.mnuEditJob.PerformClick())
        Assert.That(Shown, [Is].EqualTo("Acme/Website"))
        Assert.That(File.Exists(Path.Combine(Data, "JOB_1_data.xml")), [Is].False)
        Assert.That(JobFile("7"), Does.Contain("<Client>Acme Ltd</Client>").And.Contain("<Details>New site</Details>"))
        ' The time column is empty, not "0", for a job with no periods.
        Assert.That(Rows(Main.ListJobs), [Is].EqualTo({"7|Acme Ltd|Website|"}))
    End Sub

    ''' <summary>
    ''' The list sorts by ID, so row indexes 0 and 2 are jobs 1 and 3. Confirming the deletion must
    ''' remove those rows and their files and leave job 2.
    ''' </summary>
    <Test>
    Public Sub DeleteJobs_RemovesRowsAndFiles()
        MakeJob("1", "Acme", "Website")
        MakeJob("2", "Bloggs", "Shop")
        MakeJob("3", "Carr", "Logo")
        StartMain()
        SelectRows(Main.ListJobs, 0, 2)
        Dim Answers As New Dialogs
        Answers.Reply("Yes").Run(Sub() Main.mnuDeleteSelectedJob.PerformClick())
        Assert.That(Rows(Main.ListJobs), [Is].EqualTo({"2|Bloggs|Shop|"}))
        Assert.That(Directory.GetFiles(Data, "JOB_*").Select(Function(F) Path.GetFileName(F)), [Is].EqualTo({"JOB_2_data.xml"}))
    End Sub

    ''' <summary>
    ''' IDs 10, 9 and 2 are written out of order. The first check shows the list sorts them as
    ''' numbers, 2, 9, 10, not as text, which would give 10, 2, 9.
    ''' </summary>
    <Test>
    Public Sub SortLists_ByColumnThenReversed()
        MakeJob("10", "Bloggs", "Shop")
        MakeJob("9", "Acme", "Website")
        MakeJob("2", "Carr", "Logo")
        StartMain()
        Dim IDs As Func(Of String()) = Function() Rows(Main.ListJobs).Select(Function(R) R.Split("|"c)(0)).ToArray
        Assert.That(IDs(), [Is].EqualTo({"2", "9", "10"}))
        ' Row 0, which is job 2, becomes the focused item, so the check after sorting can show
        ' that focus follows the job and not the row position.
        SelectRows(Main.ListJobs, 0)
        ' Column index 1 is the client column, and sorting the three clients alphabetically puts
        ' the jobs in the order 9, 10, 2.
        CallHandler("ListJobs_ColumnClick", Main.ListJobs, New ColumnClickEventArgs(1))
        Assert.That(IDs(), [Is].EqualTo({"9", "10", "2"}))
        Assert.That(Main.ListJobs.FocusedItem.Text, [Is].EqualTo("2"), "the focused job stays focused")
        ' A second click on the same column reverses the order, giving 2, 10, 9.
        CallHandler("ListJobs_ColumnClick", Main.ListJobs, New ColumnClickEventArgs(1))
        Assert.That(IDs(), [Is].EqualTo({"2", "10", "9"}))
    End Sub

    ''' <summary>
    ''' First checks that adding a task with no job is refused with a message. Then a job with two
    ''' tasks is written, and the new task should be offered ID 3.
    ''' </summary>
    <Test>
    Public Sub AddTask_NeedsAJobThenOffersNextIDAndSaves()
        StartMain()
        Dim Answers As New Dialogs
        Answers.Reply("OK").Run(Sub() Main.mnuAddTask.PerformClick())
        Assert.That(Answers.Messages, [Is].EqualTo({"Please select a job first"}))

        MakeJob("1", "Acme", "Website", "Design", "Build")
        ' The job is written after the window has loaded its list, so the window is disposed and
        ' restarted to read it. Main then holds the new window for TearDown.
        Main.Dispose()
        StartMain()
        Dim Offered As String = ""
        Answers = New Dialogs
        Answers.Answer("frmTask", Sub(F)
                                      Dim Task As frmTask = F
                                      Offered = Task.lblTaskID.Text
                                      Task.txtTitle.Text = "Test"
                                      Task.txtDetails.Text = "All pages"
                                      Dialogs.Press(Task, "Save")
                                  End Sub).Run(Sub() Main.mnuAddTaskToJob.PerformClick())
        Assert.That(Offered, [Is].EqualTo("3"))
        ' The expected text puts a newline and three tabs between the ID and Title elements. This
        ' proves ID 3 belongs to the task titled Test, not just that it appears somewhere in the
        ' file.
        Assert.That(JobFile("1"), Does.Contain("<ID>3</ID>" & vbCrLf & vbTab & vbTab & vbTab & "<Title>Test</Title>"))
        Assert.That(Rows(Main.ListTasks), Does.Contain("3|Test|"))
    End Sub

    ''' <summary>
    ''' Editing opens the task dialog on the only task and expects its current title. The new title
    ''' and details must reach both the file and the list.
    ''' </summary>
    <Test>
    Public Sub EditTask_ChangesTitleAndDetails()
        MakeJob("1", "Acme", "Website", "Design")
        StartMain()
        Dim Shown As String = ""
        Dim Answers As New Dialogs
        Answers.Answer("frmTask", Sub(F)
                                      Dim Task As frmTask = F
                                      Shown = Task.txtTitle.Text
                                      Task.txtTitle.Text = "Redesign"
                                      Task.txtDetails.Text = "Second go"
                                      Dialogs.Press(Task, "Save")
                                  End Sub).Run(Sub() Main.mnuEditTask.PerformClick())
        Assert.That(Shown, [Is].EqualTo("Design"))
        Assert.That(JobFile("1"), Does.Contain("<Title>Redesign</Title>").And.Contain("<Details>Second go</Details>"))
        Assert.That(Rows(Main.ListTasks), [Is].EqualTo({"1|Redesign|"}))
    End Sub

    ''' <summary>
    ''' Deleting tasks 1 and 2, in rows 0 and 1, must leave task 3, and the job must stay in the
    ''' project with one task.
    ''' </summary>
    <Test>
    Public Sub DeleteTasks_LeaveTheJob()
        MakeJob("1", "Acme", "Website", "Design", "Build", "Test")
        StartMain()
        SelectRows(Main.ListTasks, 0, 1)
        Dim Answers As New Dialogs
        Answers.Reply("Yes").Run(Sub() Main.mnuDeleteSelected.PerformClick())
        Assert.That(Rows(Main.ListTasks), [Is].EqualTo({"3|Test|"}))
        Assert.That(cProject.cJobByID("1").TaskCount, [Is].EqualTo(1))
    End Sub

    ''' <summary>
    ''' Covers timing in order: refused with no job, then start, pause from the timer window, resume
    ''' from the main window's button, and stop.
    ''' </summary>
    <Test>
    Public Sub TimeTask_CountsPausesAndStoresThePeriod()
        StartMain()
        Dim Answers As New Dialogs
        Answers.Reply("OK").Run(Sub() Main.cmdStart.PerformClick())
        ' This wording differs from AddTask's "Please select a job first", and the assertion
        ' compares it exactly.
        Assert.That(Answers.Messages, [Is].EqualTo({"Select a job first"}))

        MakeJob("1", "Acme", "Website", "Design")
        Main.Dispose()
        StartMain()
        Main.cmdStart.PerformClick()
        ' The timer window is not modal, so the test finds it among the open forms instead of
        ' answering it through Dialogs.
        Dim Timer As frmCurrent = Application.OpenForms.OfType(Of frmCurrent).Last(Function(F) F.Visible)
        Assert.That(Timer.Visible, [Is].True)
        Assert.That(Timer.lblFor.Text, [Is].EqualTo("(Design)"))
        Timer.cmdPauseResume.PerformClick()
        Assert.That(Main.cmdStart.Text, [Is].EqualTo("Resume"))
        Main.cmdStart.PerformClick()
        Assert.That(Timer.cmdPauseResume.Text, [Is].EqualTo("Pause"))
        ' SetElapsed sets the counted time straight to 1 min 30 s, so the test does not wait for
        ' real seconds.
        Timer.SetElapsed(New TimeSpan(0, 1, 30))
        Timer.cmdStop.PerformClick()
        ' DoEvents lets the messages queued by the Stop click run before the window's visibility
        ' is checked.
        Application.DoEvents()
        Assert.That(Timer.Visible, [Is].False)
        Assert.That(Main.cmdStart.Text, [Is].EqualTo("Start"))
        Assert.That(JobFile("1"), Does.Contain("<Elapsed>00:01:30</Elapsed>"))
        Assert.That(Rows(Main.ListTasks), [Is].EqualTo({"1|Design|1m 30s"}))
        ' The same 90 seconds shows as "1m 30s" in the task row and the job row, and as 00:01:30
        ' in the file.
        Assert.That(Rows(Main.ListJobs), [Is].EqualTo({"1|Acme|Website|1m 30s"}))
    End Sub

    ''' <summary>
    ''' Opens the add-time dialog on the highlighted job 2 and its task Till, and presses Ok with no
    ''' duration to draw the refusal. The test then sets a start through two pickers and enters 90
    ''' minutes.
    ''' </summary>
    <Test>
    Public Sub AddTime_RefusesZeroThenAddsThePeriod()
        MakeJob("1", "Acme", "Website", "Design")
        MakeJob("2", "Bloggs", "Shop", "Stock", "Till")
        StartMain()
        ' Row 1 is the second entry in each list: job 2, then its second task.
        SelectRows(Main.ListJobs, 1)
        SelectRows(Main.ListTasks, 1)
        Dim Shown As String = ""
        Dim Answers As New Dialogs
        Answers.Answer("frmTime", Sub(F)
                                      Dim Time As frmTime = F
                                      Shown = Time.cmbJob.Text & "/" & Time.cmbTask.Text
                                      Dialogs.Press(F, "Ok")
                                  End Sub)
        ' The message box comes between the two frmTime answers, so Last points at the box and the
        ' next answer may act on the same frmTime window again.
        Answers.Reply("OK")
        Answers.Answer("frmTime", Sub(F)
                                      Dim Time As frmTime = F
                                      ' Clicking the start date label and the start time label
                                      ' each opens a picker. These are answered, in that order, by
                                      ' the two frmPick steps queued below.
                                      Dialogs.ClickOn(Time.lblStartDate)
                                      Dialogs.ClickOn(Time.lblStartTime)
                                      Time.txtMinutes.Text = "90"
                                      Dialogs.Press(Time, "Ok")
                                  End Sub)
        ' VB date literals are month/day, so #3/4/2026# is 4 March 2026; the second picker
        ' supplies 9:15 on that day.
        Answers.Answer("frmPick", Dialogs.Pick(#3/4/2026#))
        Answers.Answer("frmPick", Dialogs.Pick(#3/4/2026 9:15:00 AM#))
        Answers.Run(Sub() Main.AddTimeToolStripMenuItem.PerformClick())
        Assert.That(Shown, [Is].EqualTo("Shop/Till"), "the form opens on the highlighted job and task")
        Assert.That(Answers.Messages, [Is].EqualTo({"Please enter a duration of at least one second."}))
        ' A start of 09:15 plus 90 minutes gives an end of 10:45 and an elapsed time of 01:30:00,
        ' shown in the list as "1h 30m ".
        Assert.That(JobFile("2"), Does.Contain("<Start>2026-03-04T09:15:00</Start>").And.Contain("<Elapsed>01:30:00</Elapsed>"))
        Assert.That(Rows(Main.ListHours), [Is].EqualTo({"04 Mar 2026 09:15:00|04 Mar 2026 10:45:00|1h 30m "}))
    End Sub

    ''' <summary>
    ''' The single period is edited in place. The dialog shows its 09:00 start and 30 minutes, and
    ''' entering 45 minutes moves the end from 09:30 to 09:45.
    ''' </summary>
    <Test>
    Public Sub EditTime_ReplacesThePeriod()
        MakeJob("1", "Acme", "Website", "Design|2026-03-04 09:00|30")
        StartMain()
        Dim Shown As String = ""
        Dim Answers As New Dialogs
        Answers.Answer("frmTime", Sub(F)
                                      Dim Time As frmTime = F
                                      Shown = Time.lblStartTime.Text & " " & Time.txtMinutes.Text
                                      Time.txtMinutes.Text = "45"
                                      Dialogs.Press(Time, "Ok")
                                  End Sub).Run(Sub() Main.EditSelectedTimeToolStripMenuItem2.PerformClick())
        Assert.That(Shown, [Is].EqualTo("09:00:00 30"))
        Assert.That(Rows(Main.ListHours), [Is].EqualTo({"04 Mar 2026 09:00:00|04 Mar 2026 09:45:00|45m "}))
        ' Not.Contain("00:30:00") shows the old period was replaced, not kept beside the new one.
        Assert.That(JobFile("1"), Does.Contain("<Elapsed>00:45:00</Elapsed>").And.Not.Contain("00:30:00"))
    End Sub

    ''' <summary>
    ''' The test selects no rows, so the period removed is the one the window focuses. The expected
    ''' result shows that this is the 20-minute period of 5 March.
    ''' </summary>
    <Test>
    Public Sub DeleteTime_RemovesTheFocusedPeriod()
        MakeJob("1", "Acme", "Website", "Design|2026-03-04 09:00|30|2026-03-05 09:00|20")
        StartMain()
        Dim Answers As New Dialogs
        Answers.Reply("Yes").Run(Sub() Main.DeleteSelectedTimesToolStripMenuItem2.PerformClick())
        Assert.That(Rows(Main.ListHours), [Is].EqualTo({"04 Mar 2026 09:00:00|04 Mar 2026 09:30:00|30m "}))
        Assert.That(JobFile("1"), Does.Not.Contain("00:20:00"))
    End Sub

    ''' <summary>
    ''' Merging two selected periods spans from the first start, 10:00, to the last end, 14:00 plus
    ''' 45 minutes, which is 14:45. The gap from 10:30 to 14:00 is counted too, giving 4h 45m.
    ''' </summary>
    <Test>
    Public Sub MergeTimes_SpansFirstStartToLastEnd()
        MakeJob("1", "Acme", "Website", "Design|2026-03-04 10:00|30|2026-03-04 14:00|45")
        StartMain()
        SelectRows(Main.ListHours, 0, 1)
        Dim Answers As New Dialogs
        Answers.Reply("Yes").Run(Sub() Main.MergeSelectedTimesToolStripMenuItem.PerformClick())
        Assert.That(Rows(Main.ListHours), [Is].EqualTo({"04 Mar 2026 10:00:00|04 Mar 2026 14:45:00|4h 45m "}))
    End Sub

    ''' <summary>
    ''' Aggregating needs at least two selected rows. With both selected, it sums 30 + 45 = 75
    ''' minutes and places them at the first start, giving 10:00 to 11:15 and 01:15:00.
    ''' </summary>
    <Test>
    Public Sub AggregateTimes_SumsAtTheFirstStart()
        MakeJob("1", "Acme", "Website", "Design|2026-03-04 10:00|30|2026-03-04 14:00|45")
        StartMain()
        SelectRows(Main.ListHours, 1)
        Dim Answers As New Dialogs
        Answers.Reply("OK").Run(Sub() Main.mnuAggregateTimes.PerformClick())
        Assert.That(Answers.Messages, [Is].EqualTo({"You must select at least two items"}))
        SelectRows(Main.ListHours, 0, 1)
        Answers = New Dialogs
        Answers.Reply("Yes").Run(Sub() Main.mnuAggregateTimes.PerformClick())
        Assert.That(Rows(Main.ListHours), [Is].EqualTo({"04 Mar 2026 10:00:00|04 Mar 2026 11:15:00|1h 15m "}))
        Assert.That(JobFile("1"), Does.Contain("<Elapsed>01:15:00</Elapsed>"))
    End Sub

    ''' <summary>
    ''' The period 10:00–11:00 overlaps 10:30–10:45, so the earlier row's first cell turns red. The
    ''' period 12:00–12:05 starts after both have ended and stays uncoloured.
    ''' </summary>
    <Test>
    Public Sub SeePeriods_OverlapTurnsThePreviousRowRed()
        MakeJob("1", "Acme", "Website", "Design|2026-03-04 10:00|60|2026-03-04 10:30|15|2026-03-04 12:00|5")
        StartMain()
        Assert.That(Rows(Main.ListHours), [Is].EqualTo({"04 Mar 2026 10:00:00|04 Mar 2026 11:00:00|1h ",
                                                     "04 Mar 2026 10:30:00|04 Mar 2026 10:45:00|15m ",
                                                     "04 Mar 2026 12:00:00|04 Mar 2026 12:05:00|5m "}))
        Assert.That(Main.ListHours.Items.Cast(Of ListViewItem).Select(Function(I) I.SubItems(0).ForeColor = Drawing.Color.Red), [Is].EqualTo({True, False, False}))
    End Sub

    ''' <summary>
    ''' The range 1 Mar to 1 Apr should take in the 120 minutes of 4 March and the 30 minutes
    ''' starting at 10:00 on 1 April, giving 2:30. The hour in May is left out.
    ''' </summary>
    <Test>
    Public Sub Export_WritesTotalsBetweenTheDates()
        MakeJob("1", "Acme", "Website", "Design|2026-03-04 10:00|120|2026-04-01 10:00|30|2026-05-01 10:00|60", "Build")
        StartMain()
        Dim Csv As String = Path.Combine(Data, "out.csv")
        Dim Answers As New Dialogs
        ' The answers run in order: a message box answered Yes, a picker with two date pickers for
        ' the range, then a picker whose text box takes the output file name.
        Answers.Reply("Yes").Answer("frmPick", Dialogs.Pick(#3/1/2026#, #4/1/2026#)).Answer("frmPick", Dialogs.Pick(Csv))
        Answers.Run(Sub() Main.ExportToolStripMenuItem.PerformClick())
        Assert.That(File.ReadAllLines(Csv), [Is].EqualTo({"Client, Job, Between 01 Mar 2026 and 01 Apr 2026",
                                                       """Acme"",""Website""", ",,Task,Time", ",,""Design"",2:30", ",,0:00", ",,,2:30"}))
    End Sub

    ''' <summary>
    ''' Builds a folder in the old format. master.txt holds the job, and each TASK file names a task
    ''' number, 42, whose details and hours live in files carrying that number. The 09:00–10:30
    ''' period should become 1h 30m.
    ''' </summary>
    <Test>
    Public Sub ImportOldData_BecomesJobs()
        Dim Old As String = Path.Combine(NewFolder(), "Job_1")
        Directory.CreateDirectory(Old)
        ' The title line "TITLE,Smith, Jones" holds a second comma, so the import must keep
        ' everything after the first comma as the title.
        File.WriteAllText(Path.Combine(Old, "master.txt"), "ID,5" & vbCrLf & "TITLE,Smith, Jones" & vbCrLf & "CLIENT,Acme" & vbCrLf)
        File.WriteAllText(Path.Combine(Old, "Details.txt"), "Old details")
        File.WriteAllText(Path.Combine(Old, "TASK_000001.txt"), "TASK,42" & vbCrLf & "TITLE,Drafting" & vbCrLf)
        File.WriteAllText(Path.Combine(Old, "TaskDet_000042.txt"), "Task details")
        File.WriteAllText(Path.Combine(Old, "Hours_000042.txt"), "1,1,2024-01-02 09:00:00,2024-01-02 10:30:00" & vbCrLf)
        StartMain()
        Dim Answers As New Dialogs
        ' The picker gets the folder that holds Job_1, not Job_1 itself.
        Answers.Answer("frmPick", Dialogs.Pick(Path.GetDirectoryName(Old))).Run(Sub() Main.ImportTAM1DataToolStripMenuItem.PerformClick())
        ' The row shows ID 1, not the 5 given in master.txt.
        Assert.That(Rows(Main.ListJobs), [Is].EqualTo({"1|Acme|Smith, Jones|1h 30m "}))
        Assert.That(JobFile("1"), Does.Contain("<Details>Old details</Details>").And.Contain("<Title>Drafting</Title>").And.Contain("<Details>Task details</Details>"))
    End Sub

    ''' <summary>
    ''' The settings dialog must refuse a folder that does not exist. It must then accept a folder
    ''' holding a job and reload the list from it, using time format 3.
    ''' </summary>
    <Test>
    Public Sub Settings_RefusesMissingFolderThenReloads()
        StartMain()
        Dim Other As String = NewFolder()
        ' DATAPATH points at Other before MakeJob, so the job file is written there; the window
        ' should show it only once the new path is accepted.
        DATAPATH = Other
        MakeJob("4", "Acme", "Website", "Design|2026-03-04 10:00|90")
        Dim Answers As New Dialogs
        Answers.Answer("frmSettings", Sub(F)
                                          Dim Settings As frmSettings = F
                                          Settings.txtPath.Text = Path.Combine(Other, "missing")
                                          Dialogs.Press(Settings, "OK")
                                      End Sub).Reply("OK")
        Answers.Answer("frmSettings", Sub(F)
                                          Dim Settings As frmSettings = F
                                          Settings.txtPath.Text = Other
                                          Settings.cmbTimeFormat.SelectedIndex = 3
                                          Dialogs.Press(Settings, "OK")
                                      End Sub)
        Answers.Run(Sub() Main.SettingsToolStripMenuItem.PerformClick())
        Assert.That(Answers.Messages, [Is].EqualTo({"Please enter a valid path"}))
        ' Time format index 3 shows the 90 minutes as "1:30".
        Assert.That(Rows(Main.ListJobs), [Is].EqualTo({"4|Acme|Website|1:30"}))
        ' The saved data path ends with the directory separator even though it was typed without
        ' one.
        Assert.That(File.ReadAllText(Path.Combine(Docs, "Settings.ini")), Does.Contain("TimeFormat=3").And.Contain("Datapath=" & Other & Path.DirectorySeparatorChar))
    End Sub

    ''' <summary>
    ''' Each report menu item writes Report.html in the documents folder, replacing the last one, so
    ''' each check reads the file right after its own click.
    ''' </summary>
    <Test>
    Public Sub Reports_WriteTheJobsTasksAndPeriods()
        MakeJob("1", "Acme", "Website", "Design|2026-03-04 10:00|90", "Build")
        MakeJob("2", "Bloggs", "Shop", "Stock")
        StartMain()
        Dim Report As String = Path.Combine(Docs, "Report.html")
        Main.AllJobsToolStripMenuItem.PerformClick()
        Assert.That(File.ReadAllText(Report), Does.Contain("Website for Acme").And.Contain("Shop for Bloggs").And.Contain("Task: <b>Stock</b>").And.Contain("04 Mar 2026 (10:00:00 to 11:30:00) Elapsed: 1h 30m"))
        Main.JobDetailedToolStripMenuItem.PerformClick()
        Assert.That(File.ReadAllText(Report), Does.Contain("(10:00:00 to 11:30:00)").And.Contain("Total elapsed time for job ""Website"": 1h 30m").And.Not.Contain("Bloggs"))
        Main.mnuPrintJob.PerformClick()
        ' The job report shows a total for each task but no period lines, hence no "(10:00:00".
        Assert.That(File.ReadAllText(Report), Does.Contain("Elapsed time for Design: <b>1h 30m </b>").And.Not.Contain("(10:00:00"))
        Main.mnuPrintTask.PerformClick()
        Assert.That(File.ReadAllText(Report), Does.Contain("<title>Design</title>").And.Contain("(10:00:00 to 11:30:00)").And.Not.Contain("Build"))
    End Sub

    ''' <summary>
    ''' The update source is a local folder holding a version file, details and an installer. The
    ''' test expects version 99.1 to be reported as newer.
    ''' </summary>
    <Test>
    Public Sub CheckForUpdate_DownloadsANewerVersionOrSaysSourceIsUnreachable()
        Dim Source As String = NewFolder()
        File.WriteAllText(Path.Combine(Source, "TrackAMinute2Version.txt"), "99.1")
        File.WriteAllText(Path.Combine(Source, "TrackAMinute2Details.txt"), "Faster timing")
        File.WriteAllText(Path.Combine(Source, "TrackAMinute2Upd.exe"), "installer")
        StartMain("UpdateSource=" & Source)
        ' Calling the update timer's Tick handler through reflection runs the automatic check
        ' without waiting for the timer.
        CallHandler("TimerUpdate_Tick", Main.TimerUpdate, EventArgs.Empty)
        Assert.That(Main.tssStatus.Text, [Is].EqualTo("Track a Minute 99.1 is available. Click here for details."))
        ' The status is cleared first so the second tick can show whether it checked again; the
        ' status must stay empty.
        Main.tssStatus.Text = ""
        CallHandler("TimerUpdate_Tick", Main.TimerUpdate, EventArgs.Empty)
        Assert.That(Main.tssStatus.Text, [Is].Empty, "checked by itself at most once a week")
        Dim Details As String = ""
        Dim Answers As New Dialogs
        Answers.Answer("frmUpdater", Sub(F)
                                         Details = Dialogs.Find(Of TextBox)(F)(0).Text
                                         Dialogs.Press(F, "Download")
                                     End Sub).Run(Sub() Main.CheckForUpdateToolStripMenuItem.PerformClick())
        Assert.That(Details, [Is].EqualTo("Faster timing"))
        ' Download copies the installer into the data folder with its content unchanged.
        Assert.That(File.ReadAllText(Path.Combine(Data, "TrackAMinute2Upd.exe")), [Is].EqualTo("installer"))
        Assert.That(Main.tssStatus.Text, Does.Contain("TrackAMinute2Upd.exe downloaded"))
        Main.CheckForBETAUpdateToolStripMenuItem.PerformClick()
        ' The beta check against the same folder is expected to report that it could not check.
        Assert.That(Main.tssStatus.Text, Does.StartWith("Unable to check for an update"))
    End Sub

    ''' <summary>
    ''' A log line added after start-up should reach Log.txt once the log is viewed.
    ''' </summary>
    <Test>
    Public Sub ViewLog_WritesPendingLines()
        StartMain()
        cLog.AddAction("A line not yet written")
        Main.ViewLogFileToolStripMenuItem.PerformClick()
        Assert.That(File.ReadAllText(Path.Combine(Docs, "Log.txt")), Does.Contain("A line not yet written"))
    End Sub

    ''' <summary>
    ''' The About window is read from the open forms rather than through Dialogs. Its first label
    ''' must end with a line break, "Version " and the program's version.
    ''' </summary>
    <Test>
    Public Sub About_ShowsNameAndVersion()
        StartMain()
        Main.AboutToolStripMenuItem.PerformClick()
        ' Single fails if zero or several About windows are open.
        Dim About As Form = Application.OpenForms.OfType(Of LibSpacejockWin.frmAbout).Single
        Assert.That(Dialogs.Find(Of Label)(About)(0).Text, Does.EndWith(vbCrLf & "Version " & LibSpacejockWin.App.App.Version()))
        About.Close()
    End Sub

    ''' <summary>
    ''' The registration dialog must save the typed name and serial to the settings file. With this
    ''' serial, the title must still read unregistered.
    ''' </summary>
    <Test>
    Public Sub Register_StoresNameAndSerialButStaysUnregistered()
        StartMain()
        Dim Answers As New Dialogs
        Answers.Answer("frmReg", Sub(F)
                                     Dim Reg As LibSpacejockWin.frmReg = F
                                     Reg.txtName.Text = "Jo Smith"
                                     Reg.txtSerial.Text = "1234-5678"
                                     Dialogs.Press(Reg, "OK")
                                 End Sub).Run(Sub() Main.RegisterToolStripMenuItem.PerformClick())
        Assert.That(File.ReadAllText(Path.Combine(Docs, "Settings.ini")), Does.Contain("RegName=Jo Smith").And.Contain("RegSer=1234-5678"))
        Assert.That(Main.Text, [Is].EqualTo("Track a Minute (Unregistered Version)"))
    End Sub
End Class

''' <summary>
''' Run as its own process by the Quit test, since quitting ends the process: times a task for
''' 90 counted seconds, then quits from the File menu.
''' </summary>
Public Class QuitRun
    ''' <summary>
    ''' Entry point of the child process in the Quit test. There is no SetUp here, so it runs on the
    ''' settings file the test wrote in the documents folder.
    ''' </summary>
    <STAThread>
    Public Shared Sub Main()
        Dim Main As New frmMain
        Main.Show()
        Application.DoEvents()
        ' Starting the timer, then forcing 90 seconds onto the visible timer window, gives the
        ' quit path a running period to save.
        Main.cmdStart.PerformClick()
        Application.OpenForms.OfType(Of frmCurrent).Last(Function(F) F.Visible).SetElapsed(New TimeSpan(0, 1, 30))
        Main.mnuExit.PerformClick()
        ' Reached only if the Exit menu item did not end the process, and exit code 1 makes the
        ' Quit test's exit-code check fail.
        Environment.Exit(1)
    End Sub
End Class
