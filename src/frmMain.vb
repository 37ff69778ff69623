' Runs the main window of a time tracker. At startup it loads every job from DATAPATH into
' cProject and shows three linked list views: jobs, the focused job's tasks, and the focused
' task's time records. Selecting a job fills the task list and selecting a task fills the hours
' list. Each edit, merge or delete saves the affected job and then refills the task list, which
' also refreshes that job's total in the job list. The Timer* fields hold the timing state, which
' is shared with the frmCurrent window; its pause, resume and stop events lead back into the same
' display helpers. Closing the window only hides it to the tray, and ExitProg saves jobs and
' settings, runs any downloaded updater and ends the process.
Imports System.ComponentModel
Imports LibSpacejock.SJZip
Imports LibSpacejockWin.Globals.modGlobals

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Raises the NewVersionAvailable, Status, Finished and InstallFile events handled further
    ''' down. It is created in frmMain_Load after the settings file exists, and TimerUpdate is
    ''' enabled only after that, so the first tick always finds it set.
    ''' </summary>
    Private WithEvents Updater As LibSpacejockWin.frmUpdater
    Private Const ProgName As String = "TrackAMinute2"
    Private Const modulename As String = "frmMain"
    ''' <summary>
    ''' True from the moment StartRunning starts a session until StopRunning records it. Pausing
    ''' leaves this set and uses TimerPaused instead.
    ''' </summary>
    Private TimerRunning As Boolean
    ''' <summary>
    ''' An extra state on top of TimerRunning. DisplayPaused sets it; DisplayResumed, StartRunning
    ''' and StopRunning clear it. cmdStart_Click checks it first to decide between resume, pause and
    ''' start.
    ''' </summary>
    Private TimerPaused As Boolean
    ''' <summary>
    ''' Wall-clock time when the current session started. StopRunning stores it as the record's
    ''' start, together with the elapsed time read from fCurrent.
    ''' </summary>
    Private TimerStart As Date
    ''' <summary>
    ''' Keys of the task and job being timed, compared with list item keys. StopRunning resets both
    ''' to the string "-1" afterwards.
    ''' </summary>
    Private TimerTaskID As String
    Private TimerJobID As String
    ''' <summary>
    ''' Each list has its own sorter, so the two keep separate column and order state.
    ''' DisplayProject and FillTaskList reset them to column 0, ascending, after each refill.
    ''' </summary>
    Private LVWTaskSorter As New LibSpacejockWin.clsListViewSort
    Private LVWJobSorter As New LibSpacejockWin.clsListViewSort
    ''' <summary>
    ''' A single instance created with the form. It is shown and hidden, not recreated, so its event
    ''' handlers below stay connected for the life of the program.
    ''' </summary>
    Private WithEvents fCurrent As New frmCurrent

    ''' <summary>
    ''' A close by the user hides the window and cancels the close, after a notice shown only once
    ''' and remembered in the WarnedAboutSystray setting. A close from Task Manager or from Windows
    ''' shutdown goes through ExitProg(False), so jobs and settings are saved before the process
    ''' ends. Any other close reason is let through untouched.
    ''' </summary>
    Private Sub frmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            If Not cSettings.sGet("WarnedAboutSystray", False) Then
                MsgBox(
                    "Closing the Track-A-Minute main window minimises the program to the system tray. To shut the program down, " &
                    "right-click the TAM2 icon in the system tray and choose 'quit', or use the 'quit' menu entry on the main screen.")
                cSettings.sSet("WarnedAboutSystray", True)
            End If
            Hide()
            ' Cancelling keeps the form, and with it the tray icon, alive. Only ExitProg actually
            ' ends the program.
            e.Cancel = True
        End If
        If e.CloseReason = CloseReason.TaskManagerClosing Or
           e.CloseReason = CloseReason.WindowsShutDown Then
            ExitProg(False)
        End If
    End Sub

    ''' <summary>
    ''' The order of these steps matters. The settings folder and log file must exist before
    ''' settings are loaded. Settings must be loaded before DATAPATH and TimeFormat are read. Jobs
    ''' must load before the lists are filled, the backup is made and the window and column layout
    ''' is restored.
    ''' </summary>
    Private Sub frmMain_Load(eventSender As Object, eventArgs As EventArgs) Handles MyBase.Load
        Dim Splash = New LibSpacejockWin.frmSplash(My.Resources.TAM2Splash)
        Splash.lblStatus.Text = "Starting Application"
        Splash.Show()
        cDelay.DoEvents()

        ' Settings and the log live in a TrackAMinute folder under My Documents, which is created
        ' on first use.
        TAMSettingsFolder = IO.Path.Combine(cSpecialFolders.MyDocsFolder, "TrackAMinute")
        cFile.MkMissingDir(TAMSettingsFolder)
        cLog.OverrideLogFilename(IO.Path.Combine(TAMSettingsFolder, "Log.txt"))

        cLog.LogEvent("TrackaMinute2 Starting up", True)

        SETTINGS_FILE = IO.Path.Combine(TAMSettingsFolder, "Settings.ini")
        ' On a first run with no settings file in the documents folder, the settings file in the
        ' program folder is loaded and saved there. The program-folder copy is then erased, so
        ' later starts read only the documents copy.
        If cFile.FileExists(SETTINGS_FILE) Then
            cSettings.LoadSettings(SETTINGS_FILE)
        Else
            cSettings.LoadSettings(IO.Path.Combine(LibSpacejockWin.App.App.Path, "Settings.ini"))
            cSettings.SaveSettings(SETTINGS_FILE)
            cFile.EraseFile(IO.Path.Combine(LibSpacejockWin.App.App.Path, "Settings.ini"))
        End If

        ' When no Datapath setting exists, job files are kept beside the settings. TimeFormat is
        ' stored as an integer and defaults to 0.
        DATAPATH = cSettings.sGet("Datapath", TAMSettingsFolder)
        TimeFormat = CInt(cSettings.sGet("TimeFormat", 0))
        cProject = New clsProject

        ' If loading fails, ExitProg(True) skips SaveAll and the settings save, so nothing from
        ' the failed load is written back over the job files.
        If LoadAllJobs() Then
            DisplayProject(False)

            ' A failed backup is only logged; startup carries on either way.
            Try
                cLog.AddAction("Backing up all project files")
                Dim Filelist = New LibSpacejock.clsCollection(Of String)
                Dim Allfiles = New LibSpacejock.clsCollection(Of String)
                cFile.FillFiles(DATAPATH, "*.xml", Allfiles)
                Dim i As Integer
                For i = 1 To Allfiles.Count
                    ' With a text compare, InStr returns 1 only when the name begins with JOB_ in
                    ' any letter case. For example, "job_12.xml" is backed up and "old_JOB_1.xml"
                    ' is not.
                    If InStr(Allfiles(i), "JOB_", CompareMethod.Text) = 1 Then
                        Filelist.Add(IO.Path.Combine(DATAPATH, Allfiles(i)))
                    End If
                Next
                Filelist.Add(SETTINGS_FILE)
                Filelist.Add(cLog.CurrentLogFilename)
                ' The name holds only the abbreviated weekday from the "ddd" format, for example
                ' Backup_Mon_TAM2.zip. That gives one backup name per day of the week.
                Dim BackupFile = IO.Path.Combine(DATAPATH, "Backup_" & Format(Now(), "ddd") & "_TAM2.zip")
                Dim cZip = New clsBackup
                If cZip.BackupToZip(Filelist, BackupFile, DATAPATH) Then cLog.AddAction("Backup complete")
                cZip = Nothing
            Catch ex As Exception
                cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
            End Try

            cLog.AddAction("TrackaMinute2 Startup complete")
            ' The saved window and column layouts are applied only once the lists have been
            ' filled.
            cSettingsW.ReadWindowSettings("Main", Me, True)
            cSettingsW.ReadColumnSettings("Jobs", ListJobs)
            cSettingsW.ReadColumnSettings("Tasks", ListTasks)
            cSettingsW.ReadColumnSettings("Hours", ListHours)

            Updater = New LibSpacejockWin.frmUpdater(SETTINGS_FILE, False)
            TimerUpdate.Enabled = True
            ' Besides setting the registration globals, CheckReg rebuilds the window title.
            CheckReg()
            Splash.Hide()
            cDelay.DoEvents()
        Else
            ExitProg(True)
        End If
    End Sub

    Private Const MinWidth As Short = 7236

    Public Sub mnuExit_Click(eventSender As Object, eventArgs As EventArgs) Handles mnuExit.Click
        ExitProg()
    End Sub

    ''' <summary>
    ''' Rebuilds the job list from cProject.cJobs and keeps the previously focused job focused when
    ''' its ID still exists. When ForceTaskRefresh is true it also refills the task list for that
    ''' job.
    ''' </summary>
    Private Sub DisplayProject(ForceTaskRefresh As Boolean)
        Dim LastItem As String = ""
        Try
            If Not ListJobs.FocusedItem Is Nothing Then
                LastItem = ListJobs.FocusedItem.Text
            End If
            ' The sorter is detached while rows are added, so that adding rows does not sort the
            ' list each time. It is attached again, and the list is sorted once, after the loop.
            ListJobs.ListViewItemSorter = Nothing
            ListJobs.BeginUpdate()
            ListJobs.Items.Clear()

            Dim lItem As ListViewItem
            Dim cJob As clsJob

            For Each cJob In cProject.cJobs
                ' Each row's key and text are both the job ID, which lets ContainsKey and
                ' Items(key) find rows by ID. The columns are ID, Client, Title and total time;
                ' AddEditTime and StartRunning read these by index.
                lItem = ListJobs.Items.Add(cJob.ID, cJob.ID, "")
                lItem.SubItems.Add(cJob.Client)
                lItem.SubItems.Add(cJob.Title)
                lItem.SubItems.Add(TimeSpanToString(cJob.TotalTime))
                lItem.Selected = False
            Next cJob

            ListJobs.ListViewItemSorter = LVWJobSorter
            LVWJobSorter.Order = SortOrder.Ascending
            LVWJobSorter.SortColumn = 0
            ListJobs.Sort()
            ' The focus goes back to the previously focused ID if it is still present, otherwise
            ' to the first row after sorting. For example, if the focused job "J2" was just
            ' deleted, the first row gets the focus instead.
            If ListJobs.Items.Count > 0 Then
                If Not (ListJobs.Items.ContainsKey(LastItem)) Then
                    LastItem = ListJobs.Items(0).Name
                End If
                ListJobs.FocusedItem = ListJobs.Items(LastItem)
                ListJobs.FocusedItem.EnsureVisible()
                ListJobs.FocusedItem.Selected = True
                If ForceTaskRefresh Then
                    FillTaskList(LastItem)
                End If
            Else
                ListTasks.Items.Clear()
                ListHours.Items.Clear()
                LastItem = ""
            End If
            ListJobs.EndUpdate()
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' Loads every job from DATAPATH into cProject, shows an error box on failure, and returns the
    ''' result to the caller.
    ''' </summary>
    Private Function LoadAllJobs() As Boolean
        Dim Result As Boolean = cProject.LoadAllJobs(DATAPATH)
        If Not Result Then cShowErr.ShowErr("Unable to load project", Reflection.MethodBase.GetCurrentMethod(), "")
        Return Result
    End Function


    ''' <summary>
    ''' Stops any running timer, saves unless BypassSave is set, removes the tray icon, flushes the
    ''' log and starts any pending updater. Errors are logged and do not stop the shutdown.
    ''' </summary>
    Private Sub ExitProg(Optional BypassSave As Boolean = False)
        cLog.AddAction("Shutting down")
        ' The running session must be recorded into its job before SaveAll, or the time on the
        ' clock would be lost.
        If TimerRunning Then StopRunning(HideForm:=True)

        Try
            ' Within this form, only the failed-load path in frmMain_Load passes True here.
            If Not BypassSave Then
                cLog.AddAction("Saving jobs")
                cProject.SaveAll(True)
                cLog.AddAction("Saving settings")
                cSettingsW.StoreWindowSettings("Main", Me)
                cSettingsW.StoreColumnSettings("Jobs", ListJobs)
                cSettingsW.StoreColumnSettings("Tasks", ListTasks)
                cSettingsW.StoreColumnSettings("Hours", ListHours)
                cSettings.SaveSettings(SETTINGS_FILE)
            End If
            cLog.AddAction("Removing Tray Icon")
            ' The tray icon is hidden before the process ends, so the icon is taken away rather
            ' than left behind.
            NotifyIcon1.Visible = False
            cLog.WriteActionsToLog()
            Hide()

            ' Updater_InstallFile sets RunOnExit. The installer starts only after the data has
            ' been saved, and there is a one-second pause before the process ends.
            If RunOnExit <> "" Then
                cLog.LogEvent("Running " & RunOnExit)
                cFile.RunFile(RunOnExit)
                cDelay.Sleep(1000)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
            cLog.WriteActionsToLog()
        End Try

        ' The End statement after this stops the process at once without raising any further form
        ' events, so everything that needs saving has to be done above.
        cLog.LogEvent("Shutdown complete")
        End
    End Sub


    ''' <summary>
    ''' Refills the task list for JobID and keeps the previously focused task focused. It marks the
    ''' timed task in blue and then copies the job's new total into its row in the job list.
    ''' </summary>
    Private Sub FillTaskList(JobID As String)
        Dim LastItem As String = ""
        Try
            If Not ListTasks.FocusedItem Is Nothing Then
                LastItem = ListTasks.FocusedItem.Text
            End If
            ListTasks.ListViewItemSorter = Nothing

            ListTasks.Items.Clear()
            ' An unknown job ID, such as the "" that CurrentJobID returns when no job is focused,
            ' leaves the task list and the hours list empty.
            If Not cProject.JobIDUsed(JobID) Then
                ListHours.Items.Clear()
                Exit Sub
            End If

            Dim cJob As clsJob = cProject.cJobByID(JobID)
            ' Totals are recalculated before the rows are built, so both the task totals and the
            ' job total that UpdateJobHours copies across include the latest time records.
            cJob.RecalcTotalTime()

            Dim cTask As clsTask
            Dim lItem As ListViewItem
            ListTasks.BeginUpdate()

            ' The timed task is coloured only when this list shows the timed job, because the task
            ' key alone does not say which job the task belongs to.
            Dim ShowTimer As Boolean = False
            If TimerRunning Then
                If (JobID = TimerJobID) Then ShowTimer = True
            End If


            For Each cTask In cJob.cTasks

                lItem = ListTasks.Items.Add(cTask.ID, cTask.ID, "")
                lItem.SubItems.Add(cTask.Title)
                lItem.SubItems.Add(TimeSpanToString(cTask.TotalTime))
                If ShowTimer Then
                    ' ColourTask finds the row by its key, so this works on the row that was just
                    ' added.
                    If TimerTaskID = cTask.ID Then ColourTask(TimerTaskID, Color.Blue)
                End If
                lItem.Selected = False
            Next cTask


            ListTasks.ListViewItemSorter = LVWTaskSorter
            LVWTaskSorter.SortColumn = 0
            LVWTaskSorter.Order = SortOrder.Ascending
            ListTasks.Sort()
            ' The same refocus rule as in DisplayProject: the old focused task if its ID still
            ' exists, otherwise the first row.
            If ListTasks.Items.Count > 0 Then
                If Not ListTasks.Items.ContainsKey(LastItem) Then
                    LastItem = ListTasks.Items(0).Name
                End If
                ListTasks.FocusedItem = ListTasks.Items(LastItem)
                ListTasks.FocusedItem.EnsureVisible()
                ListTasks.FocusedItem.Selected = True
            End If
            UpdateJobHours(JobID)

            ListTasks.EndUpdate()
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' Lists each time record of the task with its start, end and elapsed time. A row turns red
    ''' when the record after it starts before that row ends. The last row is selected and scrolled
    ''' into view.
    ''' </summary>
    Private Sub FillHoursList(JobID As String, TaskID As String)
        Try
            Dim lItem As ListViewItem
            Dim cTime As clsTime
            Dim index As Short
            Dim ts As TimeSpan

            ListHours.Items.Clear()

            Dim cJob As clsJob = cProject.cJobByID(JobID)
            ' If the task is not in the job, the hours list is left empty.
            If Not cJob.TaskIDUsed(TaskID) Then Exit Sub

            ListHours.BeginUpdate()

            Dim cTask As clsTask = cJob.cTaskByID(TaskID)
            ' cTimes is indexed from 1 and the list view from 0. Within this loop the row just
            ' added is therefore at index - 1, and the previous row is at index - 2.
            For index = 1 To cTask.cTimes.Count
                cTime = cTask.cTimes(index)
                ts = cTime.Elapsed
                lItem = ListHours.Items.Add(cDateSubs.ShortFormatDate(cTime.StartTime) & " " & Format(cTime.StartTime, "HH:mm:ss"))
                lItem.SubItems.Add(cDateSubs.ShortFormatDate(cTime.EndTime) & " " & Format(cTime.EndTime, "HH:mm:ss"))
                lItem.SubItems.Add(TimeSpanToString(ts))
                ' The Tag holds the elapsed time as a TimeSpan string.
                lItem.Tag = ts.ToString
                ' The start of this record is compared with the end shown in the previous row. For
                ' example, if the previous row runs from 10:00 to 10:30 and this one starts at
                ' 10:15, the previous row's start text turns red.
                If (index > 1) Then
                    If CDate(lItem.Text) < ConvToDateTime(ListHours.Items(index - 2).SubItems(1).Text) Then ListHours.Items(index - 2).SubItems(0).ForeColor = Color.Red
                End If
            Next index
            ' The newest record, the last row, ends up focused and visible.
            If ListHours.Items.Count > 0 Then
                ListHours.Items(0).Selected = False
                ListHours.Items(ListHours.Items.Count - 1).Selected = True
                ListHours.FocusedItem = ListHours.Items(ListHours.Items.Count - 1)
                ListHours.FocusedItem.EnsureVisible()
            End If
            ListHours.EndUpdate()
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Public Sub mnuMergeTime_Click(eventSender As Object, eventArgs As EventArgs)
    End Sub


    ''' <summary>
    ''' Resets the title and buttons in every case. When a session is running, it reads the elapsed
    ''' time from fCurrent, records it against the timed task, saves that job and refreshes the
    ''' list. It then clears the timer IDs and the start time.
    ''' </summary>
    Private Sub StopRunning(HideForm As Boolean)
        CurrentTitle = ""
        UpdateWindowTitle()
        DisplayStopped()
        Try
            TimerPaused = False

            If TimerRunning Then
                Dim Elapsed As TimeSpan = TimeSpan.Zero
                ' If fCurrent cannot report a value, Elapsed stays zero and the check below then
                ' records nothing.
                Try
                    Elapsed = fCurrent.Elapsed
                Catch
                End Try
                Try
                    If HideForm Then
                        fCurrent.Hide()
                        My.Application.DoEvents()
                    End If
                Catch
                End Try
                ' Sets the task row back to the normal text colour.
                ColourTask(TimerTaskID, SystemColors.WindowText)
                UpdateWindowTitle()
                TimerRunning = False

                Dim cJob As clsJob = cProject.cJobByID(TimerJobID)
                Dim cTask As clsTask = cJob.cTaskByID(TimerTaskID)

                ' A zero elapsed time adds no record and saves nothing.
                If Elapsed <> TimeSpan.Zero Then
                    cTask.AddTime(TimerStart, Elapsed)
                    cJob.Save()
                    ' This refreshes the job focused in the job list, which may not be the job
                    ' whose time was just recorded.
                    FillTaskList(CurrentJobID)
                End If
            End If
            ' The integer -1 is converted to the string "-1". The start is set to the OLE
            ' Automation zero date, so the next StartRunning treats any selection as a new target.
            TimerJobID = -1
            TimerTaskID = -1
            TimerStart = Date.FromOADate(0)
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' frmTask supplies the new ID through lblTaskID. The task is added under that key, the job is
    ''' saved, and DisplayProject(True) refreshes the job list and the task list.
    ''' </summary>
    Private Sub AddNewTask()
        If ListJobs.FocusedItem Is Nothing Then
            MsgBox("Please select a job first")
            Exit Sub
        End If
        Try
            Dim JobID As String = Trim(ListJobs.FocusedItem.Text)
            Dim Tframe As New frmTask(JobID)

            If Tframe.ShowDialog() = DialogResult.OK Then

                Dim cTask As New clsTask
                cTask.SetID(Tframe.lblTaskID.Text)
                cTask.Title = Tframe.txtTitle.Text
                cTask.Details = Tframe.txtDetails.Text

                cProject.cJobByID(JobID).cTasks.Add(cTask, cTask.ID)
                cProject.cJobByID(JobID).Save()
                DisplayProject(True)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub

    Private Sub AddNewTime()
        AddEditTime(True)
    End Sub

    ''' <summary>
    ''' Adds a time record, or replaces the focused one, through frmTime. Both modes need a focused
    ''' job and a focused task, because the combo boxes are preselected from them. An error, such as
    ''' when nothing is focused, is logged by the Catch below.
    ''' </summary>
    Private Sub AddEditTime(DoAddNotEdit As Boolean)
        Try
            Dim Stime As Date
            Dim Etime As Date
            Dim Elapsed As TimeSpan
            Dim index As Short

            Dim fTime As New frmTime
            cLog.AddAction("Setting up time edit form")
            fTime.SetupForm()

            ' The combo boxes are preselected by matching item titles to the job row's Title
            ' column (2) and the task row's Title column (1). The first match wins; when there is
            ' no match the combo keeps its default selection.
            For index = 0 To fTime.cmbJob.Items.Count - 1
                If fTime.cmbJob.Items(index).Title = ListJobs.FocusedItem.SubItems(2).Text Then
                    fTime.cmbJob.SelectedIndex = index
                    Exit For
                End If
            Next index

            For index = 0 To fTime.cmbTask.Items.Count - 1
                If fTime.cmbTask.Items(index).Title = ListTasks.FocusedItem.SubItems(1).Text Then
                    fTime.cmbTask.SelectedIndex = index
                    Exit For
                End If
            Next index

            ' In edit mode the old start and elapsed time come from the focused hours row. For
            ' example, 09:00:00 to 10:30:15 fills in 0 days, 1 hour, 30 minutes and 15 seconds.
            ' The job and task combos are locked so that only the time can change.
            If Not DoAddNotEdit Then
                Stime = ConvToDateTime(ListHours.FocusedItem.Text)

                Etime = ConvToDateTime(ListHours.FocusedItem.SubItems(1).Text)
                Elapsed = Etime.Subtract(Stime)
                fTime.cmbJob.Enabled = False
                fTime.cmbTask.Enabled = False
                fTime.lblStartDate.Text = cDateSubs.ShortFormatDate(Stime)
                fTime.lblStartTime.Text = Format(Stime, "HH:mm:ss")
                fTime.txtDays.Text = Elapsed.Days
                fTime.txtHours.Text = Elapsed.Hours
                fTime.txtMinutes.Text = Elapsed.Minutes
                fTime.txtSeconds.Text = Elapsed.Seconds
            End If

            ' An edit deletes the old record, matched by its start and elapsed time, and then adds
            ' the new one. The record is written to the job and task focused in the main lists,
            ' and that job is saved and its task list refilled.
            If (fTime.ShowDialog() = DialogResult.OK) Then
                If Not DoAddNotEdit Then cProject.cJobByID(CurrentJobID).cTaskByID(CurrentTaskID).DeleteTime(Stime, Elapsed)
                cProject.cJobByID(CurrentJobID).cTaskByID(CurrentTaskID).AddTime(fTime.StartDateTime, fTime.Elapsed)
                cProject.cJobByID(CurrentJobID).Save()
                FillTaskList(CurrentJobID)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub

    ''' <summary>
    ''' Returns "" when no job is focused; FillTaskList treats that as an unknown job.
    ''' </summary>
    Private Function CurrentJobID() As String
        If ListJobs.FocusedItem Is Nothing Then Return ""
        Return Trim(ListJobs.FocusedItem.Text)
    End Function

    ''' <summary>
    ''' The text goes through CLng and back to String, so "007" comes back as "7". Text that is not
    ''' numeric, or the lack of a focused task, raises an exception.
    ''' </summary>
    Private Function CurrentTaskID() As String
        Return CLng(ListTasks.FocusedItem.Text)
    End Function

    Private Function CurrentStartDate() As Date
        Return ConvToDateTime(ListHours.FocusedItem.Text)
    End Function

    ''' <summary>
    ''' The elapsed time is the end minus the start of the focused hours row. For example, 10:30
    ''' minus 09:00 gives 1:30.
    ''' </summary>
    Private Function CurrentElapsed() As TimeSpan
        Return ConvToDateTime(ListHours.FocusedItem.SubItems(1).Text).Subtract(ConvToDateTime(ListHours.FocusedItem.Text))
    End Function


    ''' <summary>
    ''' Does nothing if the job has no row, and ignores any error while writing the total into
    ''' column 3.
    ''' </summary>
    Private Sub UpdateJobHours(JobID As String)
        Try
            If Not ListJobs.Items.ContainsKey(JobID) Then Exit Sub

            ListJobs.Items(JobID).SubItems(3).Text = TimeSpanToString(cProject.cJobByID(JobID).TotalTime)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' DateValue gives the date at midnight. TimeValue gives the time on OLE Automation day 0, so
    ''' its OADate is only the day fraction. Adding the two gives the full moment; for example,
    ''' 12:00 adds 0.5 to the date. Both functions parse using the current culture.
    ''' </summary>
    Private Function ConvToDateTime(DateStr As String) As Date
        Return Date.FromOADate(DateValue(DateStr).ToOADate() + TimeValue(DateStr).ToOADate())
    End Function

    ''' <summary>
    ''' Does nothing when the task is not in the current list, for example when a different job is
    ''' shown.
    ''' </summary>
    Private Sub ColourTask(TaskID As String, Colour As Color)
        If ListTasks.Items.ContainsKey(TaskID) Then
            ListTasks.Items(TaskID).ForeColor = Colour
        End If
    End Sub

    ''' <summary>
    ''' Edits the focused job through frmJob. If the ID was changed, the old job file is deleted and
    ''' the job is moved to the new key before its fields are saved.
    ''' </summary>
    Private Sub EditSelectedJob()
        If ListJobs.FocusedItem Is Nothing Then Exit Sub
        Try
            Dim eJob As New frmJob
            Dim JobID As String = ListJobs.FocusedItem.Text
            eJob.EditJob(JobID)

            If eJob.Saved Then
                Dim cJob As clsJob = cProject.cJobByID(JobID)

                ' The job is removed under its old key before SetID and added again under the new
                ' key, because the collection is keyed by ID. cJob.Save then writes the job under
                ' its new ID.
                If Trim(eJob.txtID.Text) <> JobID Then
                    cJob.Delete()
                    cProject.cJobs.Remove(JobID)
                    cJob.SetID(Trim(eJob.txtID.Text))
                    cProject.cJobs.Add(cJob, Trim(eJob.txtID.Text))
                End If

                cJob.Title = eJob.txtProject.Text
                cJob.Details = eJob.txtDetails.Text
                cJob.Client = eJob.txtClient.Text
                cJob.Save()
                DisplayProject(True)
            End If

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' Acts as a three-way toggle. Paused means resume, running means pause, and idle means start,
    ''' which needs a focused job and a focused task first.
    ''' </summary>
    Private Sub cmdStart_Click(sender As Object, e As EventArgs) Handles cmdStart.Click
        Try
            If TimerPaused Then
                DisplayResumed()
                fCurrent.ResumeTimer()
            ElseIf TimerRunning Then
                DisplayPaused()
                fCurrent.PauseTimer()
            Else
                If ListJobs.FocusedItem Is Nothing Then
                    MsgBox("Select a job first")
                    Exit Sub
                End If
                If ListTasks.FocusedItem Is Nothing Then
                    MsgBox("Select a task first")
                    Exit Sub
                End If
                StartRunning()
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private CurrentTitle As String = ""

    ''' <summary>
    ''' Starts timing the focused task. A run on a different task is stopped and recorded first,
    ''' then fCurrent is set up and shown and the task row is marked in blue.
    ''' </summary>
    Private Sub StartRunning()
        TimerPaused = False
        Try

            Dim JobID As String = ListJobs.FocusedItem.Name
            Dim TaskID As String = ListTasks.FocusedItem.Name

            DisplayRunning()

            Dim StartTimer As Boolean
            ' If the focused pair is already the timer target, a new run starts only when nothing
            ' is running. A different pair first stops the current run without hiding fCurrent,
            ' which is reused below, and then takes over as the new target.
            If (JobID = TimerJobID And TaskID = TimerTaskID) Then
                If Not TimerRunning Then StartTimer = True
            Else
                If TimerRunning Then StopRunning(HideForm:=False)

                ' The title is made from the task title and the job's Client column, which is
                ' column 1.
                CurrentTitle = ListTasks.FocusedItem.SubItems(1).Text & " for " & ListJobs.FocusedItem.SubItems(1).Text
                UpdateWindowTitle()

                TimerJobID = ListJobs.FocusedItem.Name
                TimerTaskID = ListTasks.FocusedItem.Name
                StartTimer = True
            End If
            If StartTimer Then
                cmdStop.Enabled = True
                cmdStart.Text = "Pause"
                ' Taken here, so a pause does not move the start of the record that StopRunning
                ' adds later.
                TimerStart = Now()
                fCurrent.lblDesc.Text = cProject.cJobByID(TimerJobID).Title & " for " & cProject.cJobByID(TimerJobID).Client
                fCurrent.lblFor.Text = "(" & cProject.cJobByID(TimerJobID).cTaskByID(TimerTaskID).Title & ")"
                fCurrent.StartTimer(TimerJobID, TimerTaskID)
                fCurrent.Show()
                ColourTask(TimerTaskID, Color.Blue)
                ' TimerRunning is set last, once fCurrent is running and the row has been
                ' coloured.
                TimerRunning = True
            End If

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub cmdStop_Click(sender As Object, e As EventArgs) Handles cmdStop.Click
        StopRunning(HideForm:=True)

    End Sub

    Private Sub ListHours_DoubleClick(sender As Object, e As EventArgs) Handles ListHours.DoubleClick
        AddEditTime(DoAddNotEdit:=False)
    End Sub

    Private Sub ListJobs_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles ListJobs.ColumnClick
        LVWJobSorter.DoSort(ListJobs, e.Column)
    End Sub

    Private Sub ListJobs_DoubleClick(sender As Object, e As EventArgs) Handles ListJobs.DoubleClick
        EditSelectedJob()
    End Sub

    Private Sub ListTasks_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles ListTasks.ColumnClick
        LVWTaskSorter.DoSort(ListTasks, e.Column)
    End Sub

    Private Sub ListTasks_DoubleClick(sender As Object, e As EventArgs) Handles ListTasks.DoubleClick
        EditSelectedTask()
    End Sub

    Private Sub ListTasks_MouseDown(sender As Object, e As MouseEventArgs) Handles ListTasks.MouseDown
    End Sub

    ''' <summary>
    ''' Any previously focused time row is dropped, and then the hours for the newly focused task
    ''' are loaded. Errors are ignored, such as when the event fires while no job is focused.
    ''' </summary>
    Private Sub ListTasks_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListTasks.SelectedIndexChanged
        Try
            If ListTasks.FocusedItem Is Nothing Then Exit Sub

            ListHours.FocusedItem = Nothing

            FillHoursList(ListJobs.FocusedItem.Name, ListTasks.FocusedItem.Name)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Because the task focus is cleared first, FillTaskList focuses the first task of the newly
    ''' selected job.
    ''' </summary>
    Private Sub ListJobs_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListJobs.SelectedIndexChanged
        Try
            If ListJobs.FocusedItem Is Nothing Then Exit Sub

            ListTasks.FocusedItem = Nothing

            FillTaskList(ListJobs.FocusedItem.Name)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' The new job is saved to disk before it is added to cProject under its ID. The job list is
    ''' then rebuilt.
    ''' </summary>
    Private Sub AddJobToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddJobToolStripMenuItem.Click
        Try
            Dim eJob As New frmJob
            eJob.NewJob()

            If eJob.Saved Then
                Dim cJob As New clsJob
                cJob.SetID(eJob.txtID.Text)
                cJob.Title = eJob.txtProject.Text
                cJob.Details = eJob.txtDetails.Text
                cJob.Client = eJob.txtClient.Text
                cJob.Save()
                cProject.cJobs.Add(cJob, cJob.ID)
                DisplayProject(False)
            End If

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub mnuEditJob_Click(sender As Object, e As EventArgs) Handles mnuEditJob.Click
        EditSelectedJob()
    End Sub

    Private Sub AddTaskToSelectedJobToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles mnuAddTaskToJob.Click
        AddNewTask()
    End Sub

    Private Sub AddTaskToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles mnuAddTask.Click
        AddNewTask()
    End Sub

    Private Sub mnuEditTask_Click(sender As Object, e As EventArgs) Handles mnuEditTask.Click
        If ListTasks.FocusedItem Is Nothing Then
            MsgBox("Please select a task first")
            Exit Sub
        End If
        EditSelectedTask()
    End Sub

    Private Sub AddTimeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddTimeToolStripMenuItem.Click
        AddNewTime()
    End Sub

    ''' <summary>
    ''' Checks for a focused job and task before opening AddEditTime in edit mode. The focused hours
    ''' row is read inside AddEditTime, and a missing one is logged there.
    ''' </summary>
    Private Sub EditSelectedTimeToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles EditSelectedTimeToolStripMenuItem2.Click
        cLog.AddAction("Entered Edit Time menu")

        If ListJobs.FocusedItem Is Nothing Then
            MsgBox("Select a job first")
            Exit Sub
        End If
        If ListTasks.FocusedItem Is Nothing Then
            MsgBox("Select a task first")
            Exit Sub
        End If

        AddEditTime(DoAddNotEdit:=False)
    End Sub

    Private Sub MergeSelectedToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MergeSelectedTimesToolStripMenuItem.Click
        If MsgBox("This will convert the selected items into a single " &
                  "entry spanning the earliest start to the latest finish. Are you sure?", vbYesNo) = vbNo Then
            Return
        End If


        MergeSelectedtimes()
    End Sub

    ''' <summary>
    ''' SelectedItems comes in row order, so the first and last selected rows give the span. For
    ''' example, 09:00–10:00 and 11:00–11:30 become one record starting at 09:00 with 2:30 elapsed,
    ''' which includes the gap. If either boundary parses to the OLE Automation zero date, nothing
    ''' changes. Each selected record is deleted by its start and elapsed time before the merged
    ''' record is added and the job is saved.
    ''' </summary>
    Private Sub MergeSelectedtimes()
        If ListHours.SelectedItems.Count < 2 Then Exit Sub
        Try
            Dim FirstStart As Date = ConvToDateTime(ListHours.SelectedItems(0).Text)
            Dim FirstIndex As Integer = ListHours.SelectedItems(0).Index
            Dim LastEnd As Date = ConvToDateTime(ListHours.SelectedItems(ListHours.SelectedItems.Count - 1).SubItems(1).Text)
            Dim LastIndex As Integer = ListHours.SelectedItems(ListHours.SelectedItems.Count - 1).Index
            If FirstStart = Date.FromOADate(0) Or LastEnd = Date.FromOADate(0) Then Exit Sub
            Dim index As Integer
            Dim Stime As Date
            Dim Etime As Date
            Dim cTask As clsTask = cProject.cJobByID(CurrentJobID).cTaskByID(CurrentTaskID)
            For index = 0 To ListHours.SelectedItems.Count - 1
                Stime = ConvToDateTime(ListHours.SelectedItems(index).Text)
                Etime = ConvToDateTime(ListHours.SelectedItems(index).SubItems(1).Text)
                cTask.DeleteTime(Stime, Etime.Subtract(Stime))
            Next index
            cTask.AddTime(FirstStart, LastEnd.Subtract(FirstStart))
            cProject.cJobByID(CurrentJobID).Save()
            FillTaskList(CurrentJobID)
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' Deletes only the focused record, matched by its start and its end-minus-start elapsed time.
    ''' The job is then saved and the lists refreshed.
    ''' </summary>
    Private Sub DeleteSelectedTimesToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles DeleteSelectedTimesToolStripMenuItem2.Click
        If ListHours.FocusedItem Is Nothing Then
            MsgBox("Please select a time first")
            Exit Sub
        End If
        If MsgBox("Are you sure?", vbYesNo) = vbNo Then Exit Sub
        Try
            cProject.cJobByID(CurrentJobID).cTaskByID(CurrentTaskID).DeleteTime(CurrentStartDate, CurrentElapsed)
            cProject.cJobByID(CurrentJobID).Save()
            FillTaskList(CurrentJobID)

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' Only the title and details change; the task keeps its ID and its time records.
    ''' </summary>
    Private Sub EditSelectedTask()
        If ListTasks.FocusedItem Is Nothing Or ListJobs.FocusedItem Is Nothing Then Exit Sub

        Try
            Dim JobID As String = ListJobs.FocusedItem.Text
            Dim TaskID As String = ListTasks.FocusedItem.Text
            Dim cTask As clsTask = cProject.cJobByID(JobID).cTaskByID(TaskID)
            Dim eTframe As New frmTask(JobID, cTask)
            If eTframe.ShowDialog() = DialogResult.OK Then
                cTask.Title = eTframe.txtTitle.Text
                cTask.Details = eTframe.txtDetails.Text
                cProject.cJobByID(JobID).Save()
                FillTaskList(JobID)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub

    Private Sub mnuAddStaff_Click(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Writes a CSV file by appending one line at a time. The file is erased first, and if that
    ''' fails, for example because another program has it open, the export stops. For each job it
    ''' writes a client and title line, a ",,Task,Time" heading, one line per task and a job total
    ''' in the fourth column.
    ''' </summary>
    Private Sub ExportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportToolStripMenuItem.Click
        Try
            Dim StartDate As Date
            Dim EndDate As Date
            Dim SpecifyDate As Boolean

            If MsgBox("Specify start and end dates?", vbYesNo) = vbYes Then
                cGetDate.GetStartAndEndDate(StartDate, EndDate, "Start Date", "End Date")
                SpecifyDate = True
            End If


            Dim Filename As String = cFileSel.GetOutputFilename("Specify a .csv file to export to", DATAPATH, "Export.csv", "*.csv")
            If Filename <> "" Then
                If Not cFile.EraseFile(Filename) Then
                    MsgBox("Unable to write to " & Filename & vbCrLf &
                           "If you're viewing the file in another program, please close it before attempting to overwrite it.")
                    Exit Sub
                End If

                If SpecifyDate Then
                    cFile.AppendToTextFile(Filename, "Client, Job, Between " & cDateSubs.ShortFormatDate(StartDate) & " and " & cDateSubs.ShortFormatDate(EndDate), False)
                Else
                    cFile.AppendToTextFile(Filename, "Client, Job", False)
                End If

                Dim idx As Integer
                Dim index As Integer
                Dim cJob As clsJob
                Dim cTask As clsTask
                Dim jTime As TimeSpan
                Dim tTime As TimeSpan

                ' The project's default indexer is used here with 1-based positions.
                For idx = 1 To cProject.cJobs.Count
                    cJob = cProject(idx)
                    cFile.AppendToTextFile(Filename, cText.AddQuotes(cJob.Client) & "," & cText.AddQuotes(cJob.Title), False)
                    cFile.AppendToTextFile(Filename, ",,Task,Time", False)
                    For index = 1 To cJob.cTasks.Count
                        cTask = cJob.cTaskByIndex(index)
                        ' With a date range, each total counts only the time between StartDate and
                        ' EndDate; without one, totals are recalculated from all records.
                        If SpecifyDate Then
                            tTime = cTask.TotalTimeBetweenDates(StartDate, EndDate)
                        Else
                            tTime = cTask.TotalTimeWithRecalc
                        End If
                        ' Times are written as whole hours and two-digit minutes, with seconds
                        ' dropped. For example, 1 day, 2 hours and 5 minutes has TotalHours 26.08
                        ' and is written as "26:05". A zero total writes "0:00" with no task
                        ' title.
                        If tTime <> TimeSpan.Zero Then cFile.AppendToTextFile(Filename, ",," & cText.AddQuotes(cTask.Title) & "," & CStr(Fix(tTime.TotalHours)) & ":" & tTime.Minutes.ToString("00"), False)
                        If tTime = TimeSpan.Zero Then cFile.AppendToTextFile(Filename, ",,0:00", False)
                    Next index
                    If SpecifyDate Then
                        jTime = cJob.TotalTimeBetweenDates(StartDate, EndDate)
                    Else
                        jTime = cJob.TotalTimeWithRecalc
                    End If
                    If jTime <> TimeSpan.Zero Then cFile.AppendToTextFile(Filename, ",,," & CStr(Fix(jTime.TotalHours)) & ":" & jTime.Minutes.ToString("00"), False)
                    If jTime = TimeSpan.Zero Then cFile.AppendToTextFile(Filename, ",,,0:00", False)
                Next idx
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' Runs once only: the timer turns itself off on the first tick. It then checks for updates if
    ''' the updater says a check is due and automatic checks are not turned off.
    ''' </summary>
    Private Sub TimerUpdate_Tick(eventSender As Object, eventArgs As EventArgs) Handles TimerUpdate.Tick
        TimerUpdate.Enabled = False
        If Updater.NoAutoCheck Then Exit Sub
        If Updater.DoCheckNow Then CheckForUpdate(True, False)
    End Sub

    ''' <summary>
    ''' A beta check uses the beta version and details links and a different installer file name.
    ''' Downloads go to DATAPATH.
    ''' </summary>
    Private Sub CheckForUpdate(SuppressForm As Boolean, Beta As Boolean)
        Dim VersionLink As String = cWWW.GenVersionLink(ProgName, Beta)
        Dim Detailslink As String = cWWW.GenDetailsLink(ProgName, Beta)
        Dim Updfilename As String
        If Beta Then
            Updfilename = "TrackAMinute2BetaUpd.exe"
        Else
            Updfilename = "TrackAMinute2Upd.exe"
        End If
        Updater.CheckForUpdate(SuppressForm, VersionLink, Detailslink, Updfilename, DATAPATH, My.Application.Info.Version.ToString, My.Application.Info.ProductName)
    End Sub

    Private Sub Updater_NewVersionAvailable(VersionString As String) Handles Updater.NewVersionAvailable
        tssStatus.Text = VersionString & " is available. Click here for details."
    End Sub

    Public Sub Updater_Finished() Handles Updater.Finished
        cLog.LogEvent("Updater has finished.")
    End Sub

    Public Sub Updater_Status(Message As String) Handles Updater.Status
        tssStatus.Text = Message
    End Sub

    Private RunOnExit As String

    ''' <summary>
    ''' Stores the installer path for ExitProg to run once the data has been saved.
    ''' </summary>
    Public Sub Updater_InstallFile(SaveToFolder As String, UpdateFilename As String) Handles Updater.InstallFile
        RunOnExit = IO.Path.Combine(SaveToFolder, UpdateFilename)
    End Sub

    Private Sub CheckForUpdateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CheckForUpdateToolStripMenuItem.Click
        CheckForUpdate(False, False)
    End Sub

    ''' <summary>
    ''' These mirror what happens in fCurrent. A stop from that window is recorded through
    ''' StopRunning without hiding fCurrent from here.
    ''' </summary>
    Private Sub fCurrent_TaskPaused(Elapsed As TimeSpan) Handles fCurrent.TaskPaused
        DisplayPaused()
    End Sub

    Private Sub fCurrent_TaskResumed() Handles fCurrent.TaskResumed
        DisplayResumed()
    End Sub

    Private Sub fCurrent_TaskStopped(Elapsed As TimeSpan) Handles fCurrent.TaskStopped
        StopRunning(False)
    End Sub

    ''' <summary>
    ''' Changes only the button text and the pause flag. TimerRunning is changed only by
    ''' StartRunning and StopRunning.
    ''' </summary>
    Private Sub DisplayPaused()
        cmdStart.Text = "Resume"
        TimerPaused = True
    End Sub

    Private Sub DisplayStopped()
        cmdStart.Text = "Start"
        cmdStop.Enabled = False
    End Sub

    Private Sub DisplayResumed()
        cmdStart.Text = "Pause"
        TimerPaused = False
    End Sub

    Private Sub DisplayRunning()
        cmdStart.Text = "Pause"
    End Sub

    ''' <summary>
    ''' Sums the elapsed times of the selected records and adds the total as one record at the first
    ''' selected start, leaving out the gaps between them. For example, 09:00–10:00 and 11:00–11:30
    ''' become 09:00 with 1:30 elapsed. Each original record is deleted by its start and elapsed
    ''' time, and the job is saved.
    ''' </summary>
    Private Sub mnuAggregateTimes_Click(sender As Object, e As EventArgs) Handles mnuAggregateTimes.Click
        If ListHours.SelectedItems.Count <= 1 Then
            MsgBox("You must select at least two items")
            Exit Sub
        End If
        Try
            If MsgBox("This will create an aggregrate of all the elapsed times, then add this total " &
                      "to the first selected item. Are you sure?", vbYesNo) = vbYes Then

                Dim ElapsedTotal As TimeSpan = TimeSpan.Zero
                Dim index As Integer
                Dim Stime As Date
                Dim Etime As Date
                Dim StartOfFirst As Date
                Dim cTask As clsTask = cProject.cJobByID(CurrentJobID).cTaskByID(CurrentTaskID)
                For index = 0 To ListHours.SelectedItems.Count - 1
                    Stime = ConvToDateTime(ListHours.SelectedItems(index).Text)
                    If index = 0 Then StartOfFirst = Stime
                    Etime = ConvToDateTime(ListHours.SelectedItems(index).SubItems(1).Text)
                    ElapsedTotal = ElapsedTotal.Add(Etime.Subtract(Stime))
                    cTask.DeleteTime(Stime, Etime.Subtract(Stime))
                Next index
                cTask.AddTime(StartOfFirst, ElapsedTotal)
                cProject.cJobByID(CurrentJobID).Save()
                FillTaskList(CurrentJobID)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub mnuTimes_Click(sender As Object, e As EventArgs) Handles mnuTimes.Click
    End Sub

    Private Sub AboutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutToolStripMenuItem.Click
        Dim f As New LibSpacejockWin.frmAbout
        f.HideDonate()
        f.Show()
    End Sub

    ''' <summary>
    ''' All items are disabled first and then enabled to fit the current selection. The menu opens
    ''' at the mouse position.
    ''' </summary>
    Private Sub ctxTask_Opening(sender As Object, e As CancelEventArgs) Handles ctxTask.Opening
        cMenuSubs.DisableDropdownItems(ctxTask)
        EnableOrDisableTasksMenu()
        ctxTask.Left = MousePosition.X
        ctxTask.Top = MousePosition.Y
    End Sub

    Private Sub ctxJob_Opening(sender As Object, e As CancelEventArgs) Handles ctxJob.Opening
        cMenuSubs.DisableDropdownItems(ctxJob)
        EnableOrDisableJobsMenu()
        ctxJob.Left = MousePosition.X
        ctxJob.Top = MousePosition.Y
    End Sub

    Private Sub ctxTime_Opening(sender As Object, e As CancelEventArgs) Handles ctxTime.Opening
        cMenuSubs.DisableDropdownItems(ctxTime)
        EnableOrDisableTimesMenu()
        ctxTime.Left = MousePosition.X
        ctxTime.Top = MousePosition.Y
    End Sub

    ''' <summary>
    ''' Imports from a folder the user picks, starting at the program folder, and then redraws the
    ''' job list and task list.
    ''' </summary>
    Private Sub ImportTAM1DataToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportTAM1DataToolStripMenuItem.Click
        Dim Path As String = cFileSel.GetPath(LibSpacejockWin.App.App.Path, False)
        If Path = "" Then Exit Sub
        cProject.ImportTAM1Project(Path)
        DisplayProject(True)
    End Sub

    ''' <summary>
    ''' A job that is being timed is stopped and recorded before it is cleared, removed from
    ''' cProject and its XML file erased. The list view is not rebuilt until the loop ends, so
    ''' SelectedItems stays stable while it is read.
    ''' </summary>
    Private Sub mnuDeleteSelectedJob_Click(sender As Object, e As EventArgs) Handles mnuDeleteSelectedJob.Click
        If MsgBox("Are you sure you want to delete the selected job(s)?", vbYesNo) <> vbYes Then Exit Sub
        Dim index As Integer
        Dim JobID As String
        For index = 0 To ListJobs.SelectedItems.Count - 1
            JobID = ListJobs.SelectedItems(index).Text
            If JobID = TimerJobID Then StopRunning(HideForm:=True)
            cProject.cJobByID(JobID).Clear()
            cProject.cJobs.Remove(JobID)
            cFile.EraseFile(JobXMLFile(JobID))
        Next index
        DisplayProject(True)
    End Sub

    ''' <summary>
    ''' Removes the selected tasks from the in-memory job and then refills the task list.
    ''' </summary>
    Private Sub mnuDeleteSelected_Click(sender As Object, e As EventArgs) Handles mnuDeleteSelected.Click
        If MsgBox("Are you sure you want to delete the selected task(s)?", vbYesNo) <> vbYes Then Exit Sub

        Dim JobID As String = CurrentJobID()
        Dim index As Integer
        Dim TaskID As String
        For index = 0 To ListTasks.SelectedItems.Count - 1
            TaskID = ListTasks.SelectedItems(index).Text
            cProject.cJobByID(JobID).cTasks.Remove(TaskID)
        Next index
        FillTaskList(JobID)
    End Sub

    ''' <summary>
    ''' After the dialog closes, all jobs and settings are saved, TimeFormat is read again, and the
    ''' jobs are reloaded from DATAPATH and redisplayed.
    ''' </summary>
    Private Sub SettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SettingsToolStripMenuItem.Click
        Dim Form = New frmSettings()
        Form.ShowDialog()
        cProject.SaveAll(False)
        cSettings.SaveSettings(SETTINGS_FILE)
        TimeFormat = CInt(cSettings.sGet("TimeFormat", 0))
        LoadAllJobs()
        DisplayProject(True)
    End Sub

    Private Sub mnuPrintJob_Click(sender As Object, e As EventArgs) Handles mnuPrintJob.Click
        PrintJob(WithTimes:=False)
    End Sub

    ''' <summary>
    ''' Adds a table for one task to the report. When WithTimes is set it lists each record, then
    ''' adds the task total. A record that spans two dates shows both full dates, while a same-day
    ''' record shows the date once with the two times in brackets.
    ''' </summary>
    Private Sub PrintTask(ByRef Report As LibSpacejockWin.clsReportAsHtml, cTask As clsTask, WithTimes As Boolean)
        Report.OpenTable("")
        Report.OpenRow("")
        Report.AddCell("Task: <b>" & cTask.Title & "</b>", "")
        Report.CloseRow()
        Dim Displayed As String
        If WithTimes Then

            Dim cTime As clsTime
            For Each cTime In cTask.cTimes
                Report.OpenRow("")
                If cDateSubs.ShortFormatDate(cTime.StartTime) <> cDateSubs.ShortFormatDate(cTime.EndTime) Then
                    Displayed = cDateSubs.ShortFormatDate(cTime.StartTime) & " " & Format(cTime.StartTime, "HH:mm:ss")
                    Displayed = Displayed & " to " & cDateSubs.ShortFormatDate(cTime.EndTime) & " " & Format(cTime.EndTime, "HH:mm:ss")
                    Displayed = Displayed & ". Elapsed: " & TimeSpanToString(cTime.Elapsed)
                Else
                    Displayed = cDateSubs.ShortFormatDate(cTime.StartTime) & " (" & Format(cTime.StartTime, "HH:mm:ss")
                    Displayed = Displayed & " to " & Format(cTime.EndTime, "HH:mm:ss") & ")"
                    Displayed = Displayed & " Elapsed: " & TimeSpanToString(cTime.Elapsed)
                End If
                Report.AddCell(Displayed, "")
                Report.CloseRow()
            Next
        End If
        Report.OpenRow("")
        Report.AddCell("Elapsed time for " & cTask.Title & ": <b>" & TimeSpanToString(cTask.TotalTime) & "</b>", "")
        Report.CloseRow()
        Report.CloseTable()

    End Sub

    Private Sub mnuJob_DropDownOpening(sender As Object, e As EventArgs) Handles mnuJob.DropDownOpening
        cMenuSubs.DisableDropdownItems(mnuJob)
        EnableOrDisableJobsMenu()
    End Sub

    Private Sub mnuTask_DropDownOpening(sender As Object, e As EventArgs) Handles mnuTask.DropDownOpening
        cMenuSubs.DisableDropdownItems(mnuTask)
        EnableOrDisableTasksMenu()
    End Sub

    Private Sub mnuTimes_DropDownOpening(sender As Object, e As EventArgs) Handles mnuTimes.DropDownOpening
        cMenuSubs.DisableDropdownItems(mnuTimes)
        EnableOrDisableTimesMenu()
    End Sub

    ''' <summary>
    ''' Job printing needs a focused job, all-jobs printing needs at least one job, and task
    ''' printing needs a focused task.
    ''' </summary>
    Private Sub PrintToolStripMenuItem_DropDownOpening(sender As Object, e As EventArgs) Handles PrintToolStripMenuItem.DropDownOpening
        cMenuSubs.DisableDropdownItems(PrintToolStripMenuItem)
        If Not ListJobs.FocusedItem Is Nothing Then
            mnuPrintJob.Enabled = True
            JobDetailedToolStripMenuItem.Enabled = True
        End If
        If ListJobs.Items.Count > 0 Then
            AllJobsToolStripMenuItem.Enabled = True
        End If
        If Not ListTasks.FocusedItem Is Nothing Then
            mnuPrintTask.Enabled = True
        End If


    End Sub

    Private Sub mnuPrintTask_Click(sender As Object, e As EventArgs) Handles mnuPrintTask.Click
        Dim cTask As clsTask = cProject.cJobByID(CurrentJobID()).cTaskByID(CurrentTaskID)
        Dim Report As New LibSpacejockWin.clsReportAsHtml(cTask.Title)
        Report.AddCentered(cProject.cJobByID(CurrentJobID).Title & " for " & cProject.cJobByID(CurrentJobID).Client)
        PrintTask(Report, cTask, WithTimes:=True)
        Report.Show()

    End Sub

    Private Sub JobDetailedToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles JobDetailedToolStripMenuItem.Click
        PrintJob(WithTimes:=True)
    End Sub

    ''' <summary>
    ''' OverrideTitle is called before each job so that AddTitle inside PrintJob prints that job's
    ''' heading. A line break separates the jobs.
    ''' </summary>
    Private Sub PrintAllJobs(WithTimes As Boolean)
        Dim Report As New LibSpacejockWin.clsReportAsHtml("All Jobs - Detailed Report")
        Dim cJob As clsJob
        For Each cJob In cProject.cJobs
            Report.OverrideTitle(cJob.Title & " for " & cJob.Client)
            PrintJob(Report, cJob, WithTimes)
            Report.AddBR(1)
        Next
        Report.Show()
    End Sub

    ''' <summary>
    ''' Builds a report for the focused job, with the title "Title for Client", and shows it.
    ''' </summary>
    Private Sub PrintJob(WithTimes As Boolean)
        Dim cJob As clsJob = cProject.cJobByID(CurrentJobID())
        Dim Report As New LibSpacejockWin.clsReportAsHtml(cJob.Title & " for " & cJob.Client)

        PrintJob(Report, cJob, WithTimes)

        Report.Show()

    End Sub

    ''' <summary>
    ''' Builds an outer table with a border, a title row and one cell per task. The border is set to
    ''' 0 before each nested task table, so the task tables have no border. The job total follows in
    ''' the last row.
    ''' </summary>
    Private Sub PrintJob(ByRef Report As LibSpacejockWin.clsReportAsHtml, cJob As clsJob, WithTimes As Boolean)
        Try
            Dim cTask As clsTask

            Report.SetTableBorder(1)
            Report.OpenTable("")
            Report.OpenRow("")
            Report.OpenCell("")
            Report.AddTitle()
            Report.CloseCell()
            Report.CloseRow()

            For Each cTask In cJob.cTasks
                Report.OpenRow("")
                Report.OpenCell("")
                Report.SetTableBorder(0)
                PrintTask(Report, cTask, WithTimes)
                Report.CloseCell()
                Report.CloseRow()
            Next

            Report.OpenRow("")
            Report.AddCell("Total elapsed time for job " & cText.AddQuotes(cJob.Title) & ": " & TimeSpanToString(cJob.TotalTime), "")
            Report.CloseRow()
            Report.CloseTable()
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub


    ''' <summary>
    ''' Adding, editing and deleting times need a focused task. Merging and aggregating need two or
    ''' more selected time rows, which matches the checks inside those actions.
    ''' </summary>
    Private Sub EnableOrDisableTimesMenu()
        If Not ListTasks.FocusedItem Is Nothing Then
            AddTimeToolStripMenuItem.Enabled = True
            EditSelectedTimeToolStripMenuItem2.Enabled = True
            DeleteSelectedTimesToolStripMenuItem2.Enabled = True
        End If
        If ListHours.SelectedItems.Count >= 2 Then
            MergeSelectedTimesToolStripMenuItem.Enabled = True
            mnuAggregateTimes.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Adding a job is always allowed. Adding a task, deleting and editing need a focused job.
    ''' </summary>
    Private Sub EnableOrDisableJobsMenu()
        AddJobToolStripMenuItem.Enabled = True
        If Not ListJobs.FocusedItem Is Nothing Then
            mnuAddTaskToJob.Enabled = True
            mnuDeleteSelectedJob.Enabled = True
            mnuEditJob.Enabled = True
        End If
    End Sub

    Private Sub EnableOrDisableTasksMenu()
        If Not ListJobs.SelectedItems Is Nothing Then
            mnuAddTask.Enabled = True
        End If
        If Not ListTasks.FocusedItem Is Nothing Then
            mnuEditTask.Enabled = True
            mnuDeleteSelected.Enabled = True
        End If
    End Sub

    Private Sub mnuTask_Click(sender As Object, e As EventArgs) Handles mnuTask.Click
    End Sub

    Private Sub Panel1_Paint(sender As Object, e As PaintEventArgs) Handles Panel1.Paint

    End Sub

    Private Sub PrintToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrintToolStripMenuItem.Click

    End Sub

    Private Sub CheckForBETAUpdateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CheckForBETAUpdateToolStripMenuItem.Click
        CheckForUpdate(False, True)
    End Sub

    ''' <summary>
    ''' Queued actions are written out first, so the file that opens is up to date.
    ''' </summary>
    Private Sub ViewLogFileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewLogFileToolStripMenuItem.Click
        cLog.WriteActionsToLog()
        cFile.RunFile(cLog.CurrentLogFilename)
    End Sub

    Private Sub ShowToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowToolStripMenuItem.Click
        DoShowWindow()
    End Sub

    Private Sub QuitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles QuitToolStripMenuItem.Click
        ExitProg(False)
    End Sub

    Private Sub NotifyIcon1_MouseClick(sender As Object, e As MouseEventArgs) Handles NotifyIcon1.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Left Then DoShowWindow()
    End Sub

    ''' <summary>
    ''' Switching a visible window to minimised and back to normal brings it forward, and the saved
    ''' position is applied again. A hidden window is simply shown.
    ''' </summary>
    Private Sub DoShowWindow()
        If Me.Visible Then
            WindowState = FormWindowState.Minimized
            WindowState = FormWindowState.Normal
            cSettingsW.ReadWindowSettings("Main", Me, True)
        Else
            MyBase.Show()
        End If
        Me.BringToFront()
    End Sub

    Private Sub AllJobsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AllJobsToolStripMenuItem.Click
        PrintAllJobs(True)
    End Sub

    ''' <summary>
    ''' The settings are saved after the dialog so that any registration values it stored are kept.
    ''' Registration is then checked again and the result logged.
    ''' </summary>
    Private Sub RegisterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RegisterToolStripMenuItem.Click
        Dim f = New LibSpacejockWin.frmReg("TAM2", ProgName)
        f.ShowDialog()
        cSettings.SaveSettings(SETTINGS_FILE)
        CheckReg()
        If Registered Then
            cLog.LogEvent("Registered to " & RegName)
        End If

    End Sub

    ''' <summary>
    ''' Clears the registration globals, decrypts the stored name and serial, and checks them. A
    ''' failure at either step is logged and leaves the program unregistered. The window title is
    ''' then rebuilt to show the result.
    ''' </summary>
    Private Sub CheckReg()
        RegName = ""
        RegSerial = ""
        Registered = False

        Try
            RegName = cDecrypt.DecryptWithUnwrapW(cSettings.sGet("RegName", ""))
            RegSerial = cDecrypt.DecryptWithUnwrapW(cSettings.sGet("RegSer", ""))
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try
        Try
            If cReg.PassedReg("TAM2", RegName, RegSerial) Then Registered = True
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
        End Try

        UpdateWindowTitle()
    End Sub

    ''' <summary>
    ''' For example, "Track a Minute - Draft for ClientA (Unregistered Version)" while a task is
    ''' timed and no registration is present. With no task running, CurrentTitle is empty and the
    ''' middle part is left out.
    ''' </summary>
    Private Sub UpdateWindowTitle()
        Text = "Track a Minute"
        If CurrentTitle.Length > 0 Then Text &= " - " & CurrentTitle
        If Registered Then
            Text &= " (Registered Version)"
        Else
            Text &= " (Unregistered Version)"
        End If
    End Sub

    Private Sub NotifyIcon1_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick

    End Sub
End Class
