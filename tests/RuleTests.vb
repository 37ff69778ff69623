''' <summary>
''' The rules the jobs rest on: time formats, period sums, the job file and the project's IDs.
''' </summary>
Public Class RuleTests
    Inherits ProgramTest

    <TestCase(0, "1d 5m ", "", "45s")>
    <TestCase(1, "24h 5m ", "", "45s")>
    <TestCase(2, "24h 5m ", "0s", "45s")>
    <TestCase(3, "24:05", "0s", "45s")>
    <TestCase(7, "1d 5m ", "", "45s")>
    Public Sub TimeSpanToString_EachFormat(Format As Integer, DayAndMinutes As String, Zero As String, Seconds As String)
        ' TimeFormat is shared state read by TimeSpanToString, so each case sets it before
        ' formatting and puts it back to 0 at the end.
        TimeFormat = Format
        Assert.That(TimeSpanToString(New TimeSpan(1, 0, 5, 0)), [Is].EqualTo(DayAndMinutes))
        Assert.That(TimeSpanToString(TimeSpan.Zero), [Is].EqualTo(Zero))
        Assert.That(TimeSpanToString(TimeSpan.FromSeconds(45)), [Is].EqualTo(Seconds))
        ' Restoring format 0 keeps later tests, which expect format 0 output such as "2m ", from
        ' inheriting this case's setting.
        TimeFormat = 0
    End Sub

    <Test>
    Public Sub TimeSpanToString_PadsMinutesAndDropsSecondsPastAMinute()
        ' Under format 3, 2 minutes 30 seconds is expected as "0:02": the hour is unpadded, the
        ' minutes are padded to two digits and the 30 seconds are dropped. Format 2 turns the same
        ' span into "2m " with a trailing space.
        TimeFormat = 3
        Assert.That(TimeSpanToString(New TimeSpan(0, 2, 30)), [Is].EqualTo("0:02"))
        TimeFormat = 2
        Assert.That(TimeSpanToString(New TimeSpan(0, 2, 30)), [Is].EqualTo("2m "))
        TimeFormat = 0
    End Sub

    ''' <summary>
    ''' The counted range is 9:00 to 12:00. OverlapsTheEnd runs from 11:00 to 13:00, so 60 of its
    ''' minutes fall inside. Spans runs from 8:00 to 13:00 and counts the full 180. After starts
    ''' exactly at 12:00 and EndsAtTheStart ends exactly at 9:00, and both are expected to count 0,
    ''' so touching an edge of the range adds nothing.
    ''' </summary>
    <TestCase("2026-03-04 09:30", 60, 60, TestName:="Inside")>
    <TestCase("2026-03-04 11:00", 120, 60, TestName:="OverlapsTheEnd")>
    <TestCase("2026-03-04 08:00", 120, 60, TestName:="OverlapsTheStart")>
    <TestCase("2026-03-04 08:00", 300, 180, TestName:="Spans")>
    <TestCase("2026-03-04 12:00", 30, 0, TestName:="After")>
    <TestCase("2026-03-04 07:00", 120, 0, TestName:="EndsAtTheStart")>
    Public Sub TotalTimeBetweenDates_CountsOnlyThePartInRange(Start As String, Minutes As Integer, Counted As Integer)
        Dim Task As New clsTask
        ' CDate parses the case's text into a start time, and the span is given in minutes.
        Task.AddTime(CDate(Start), TimeSpan.FromMinutes(Minutes))
        Assert.That(Task.TotalTimeBetweenDates(#3/4/2026 9:00:00 AM#, #3/4/2026 12:00:00 PM#), [Is].EqualTo(TimeSpan.FromMinutes(Counted)))
    End Sub

    <Test>
    Public Sub Task_KeepsPeriodsInStartOrderDeletesByStartAndDurationAndTotals()
        ' The periods are added out of order, at 14:00, 9:00 and 11:00, and are expected back
        ' sorted by start hour. DeleteTime removes a period only when both its start and its
        ' duration match.
        Dim Task As New clsTask
        Task.AddTime(#3/4/2026 2:00:00 PM#, TimeSpan.FromMinutes(10))
        Task.AddTime(#3/4/2026 9:00:00 AM#, TimeSpan.FromMinutes(20))
        Task.AddTime(#3/4/2026 11:00:00 AM#, TimeSpan.FromMinutes(30))
        Assert.That(Task.cTimes.Cast(Of clsTime).Select(Function(T) T.StartTime.Hour), [Is].EqualTo({9, 11, 14}))
        Task.DeleteTime(#3/4/2026 11:00:00 AM#, TimeSpan.FromMinutes(99))
        Assert.That(Task.TimesCount, [Is].EqualTo(3), "a different duration matches nothing")
        Task.DeleteTime(#3/4/2026 11:00:00 AM#, TimeSpan.FromMinutes(30))
        Assert.That(Task.cTimes.Cast(Of clsTime).Select(Function(T) T.StartTime.Hour), [Is].EqualTo({9, 14}))
        ' After the 30-minute period is deleted, the total is 20 + 10 = 30 minutes.
        Assert.That(Task.TotalTimeWithRecalc, [Is].EqualTo(TimeSpan.FromMinutes(30)))
    End Sub

    <Test>
    Public Sub JobFile_RoundTripsTextDatesAndLongPeriodsAndRenumbersTasks()
        ' The title, details and client hold XML special characters, a CRLF and a non-ASCII
        ' letter, to check that the job file keeps text unchanged.
        Dim Job As New clsJob
        Job.SetID("3")
        Job.Title = "Fish & <Chips>"
        Job.Details = "Line one" & vbCrLf & "Line two"
        Job.Client = "Café"
        ' Each task is keyed in cTasks by its ID string in the order 4, 9, 2. That order decides
        ' how the tasks are renumbered on load.
        For Each ID As String In {"4", "9", "2"}
            Dim Task As New clsTask
            Task.SetID(ID)
            Task.Title = "Task " & ID & " > rest"
            Job.cTasks.Add(Task, ID)
        Next
        ' The period starts two seconds before midnight and lasts more than a day. This checks
        ' that both the date and a duration of over 24 hours come back exactly.
        Job.cTaskByID("9").AddTime(#3/4/2026 11:59:58 PM#, New TimeSpan(1, 2, 3, 4))

        Dim Loaded As New clsJob
        Assert.That(Loaded.CreateFromXML(Job.DataAsXML), [Is].True)
        Assert.That({Loaded.ID, Loaded.Title, Loaded.Details, Loaded.Client}, [Is].EqualTo({"3", "Fish & <Chips>", "Line one" & vbCrLf & "Line two", "Café"}))
        ' After loading, the tasks are numbered 1, 2 and 3 in their stored order and their titles
        ' keep their text. The old task 9 therefore becomes task 2.
        Assert.That(Loaded.cTasks.Cast(Of clsTask).Select(Function(T) T.ID & ":" & T.Title), [Is].EqualTo({"1:Task 4 > rest", "2:Task 9 > rest", "3:Task 2 > rest"}))
        ' The only period lives on the old task 9, which is now task "2". Index 1 selects its
        ' single period.
        Dim Time As clsTime = Loaded.cTaskByID("2").cTimeByIndex(1)
        Assert.That(Time.StartTime, [Is].EqualTo(#3/4/2026 11:59:58 PM#))
        Assert.That(Time.Elapsed, [Is].EqualTo(New TimeSpan(1, 2, 3, 4)))
        ' The job total equals this one period because no other task holds time.
        Assert.That(Loaded.TotalTime, [Is].EqualTo(New TimeSpan(1, 2, 3, 4)))
    End Sub

    ''' <summary>
    ''' An empty string and a document cut off before its closing tags are both expected to return
    ''' False.
    ''' </summary>
    <TestCase("")>
    <TestCase("<TrackAMinute2><JOB><ID>1</ID>")>
    Public Sub JobFile_EmptyOrBrokenGivesFalse(Text As String)
        Assert.That(New clsJob().CreateFromXML(Text), [Is].False)
    End Sub

    <Test>
    Public Sub NewTaskID_ComparesAsTextThenSkipsUsedIDs()
        Dim Job As New clsJob
        For Each ID As String In {"1", "2", "9", "10"}
            ' The collection key and the task's own ID are set to the same value, so lookups by
            ' key and by ID agree. For IDs 1, 2, 9 and 10 the next ID is expected to be "11".
            Job.cTasks.Add(New clsTask, ID)
            CType(Job.cTasks(ID), clsTask).SetID(ID)
        Next
        Assert.That(Job.NewTaskID, [Is].EqualTo("11"))
    End Sub

    <Test>
    Public Sub Job_SaveGivesAnIDlessJobTheNextFreeIDDeleteErasesItAndAFailedSaveKeepsItChanged()
        ' Loading job 4 from disk makes 5 the next free ID. An unsaved job with no ID receives
        ' that ID when it is saved.
        MakeJob("4", "Acme", "Website")
        cProject.LoadAllJobs(Data)
        Dim Job As New clsJob
        Job.Title = "No ID"
        Assert.That(Job.Save(), [Is].True)
        Assert.That(Job.ID, [Is].EqualTo("5"))
        Assert.That(JobFile("5"), Does.Contain("<Title>No ID</Title>"))
        Assert.That(Job.Delete(), [Is].True)
        Assert.That(File.Exists(Path.Combine(Data, "JOB_5_data.xml")), [Is].False)
        ' A folder placed at the job file's path makes the next write fail. Save is then expected
        ' to return False and leave Dirty set, so the change is not lost.
        Directory.CreateDirectory(Path.Combine(Data, "JOB_5_data.xml"))
        Job.Title = "Blocked"
        Assert.That(Job.Save(), [Is].False)
        Assert.That(Job.Dirty, [Is].True)
    End Sub

    <Test>
    Public Sub Project_LoadsOnlyJobFilesRenumbersDuplicatesAndSkipsUsedIDs()
        MakeJob("2", "Acme", "First")
        ' JOB_2_copy.xml holds a second job with ID 2. Other.xml has the same content but is
        ' expected to be ignored, which leaves two loaded jobs.
        File.Copy(Path.Combine(Data, "JOB_2_data.xml"), Path.Combine(Data, "JOB_2_copy.xml"))
        File.Copy(Path.Combine(Data, "JOB_2_data.xml"), Path.Combine(Data, "Other.xml"))
        MakeJob("6", "Acme", "Second")
        ' Job 6's file is removed and job 7's file is empty, so neither job is expected among
        ' those loaded.
        File.Delete(Path.Combine(Data, "JOB_6_data.xml"))
        File.WriteAllText(Path.Combine(Data, "JOB_7_data.xml"), "")

        Assert.That(cProject.LoadAllJobs(Data), [Is].True)
        Assert.That(cProject.cJobs.Count, [Is].EqualTo(2))
        Assert.That(cProject.JobIDUsed("2"), [Is].True)
        Dim Renumbered As String = cProject.cJobs.Cast(Of clsJob).Single(Function(J) J.ID <> "2").ID
        ' The duplicate ID 2 is moved to 3, the first ID not yet in use.
        Assert.That(Renumbered, [Is].EqualTo("3"))
        ' With IDs 2 and 3 loaded, the next ID is 4. Once a job 4 is written by MakeJob, the next
        ' ID becomes 5.
        Assert.That(cProject.NewJobID, [Is].EqualTo("4"))
        MakeJob("4", "Acme", "On disk only")
        Assert.That(cProject.NewJobID, [Is].EqualTo("5"))
    End Sub

    <Test>
    Public Sub SaveAll_SavesOnlyChangedJobsUnlessForced()
        MakeJob("1", "Acme", "One")
        MakeJob("2", "Acme", "Two", "Task")
        cProject.LoadAllJobs(Data)
        ' Both files are deleted after loading, so any file found afterwards must have been
        ' written by SaveAll.
        File.Delete(Path.Combine(Data, "JOB_1_data.xml"))
        File.Delete(Path.Combine(Data, "JOB_2_data.xml"))
        ' Only job 2 changes here, so only its file reappears when SaveAll is not forced. A forced
        ' save also writes job 1.
        cProject.cJobByID("2").cTaskByIndex(1).AddTime(Now, TimeSpan.FromMinutes(1))
        cProject.SaveAll(False)
        Assert.That(Directory.GetFiles(Data, "JOB_*").Select(Function(F) Path.GetFileName(F)), [Is].EqualTo({"JOB_2_data.xml"}))
        cProject.SaveAll(True)
        Assert.That(File.Exists(Path.Combine(Data, "JOB_1_data.xml")), [Is].True)
    End Sub

    <Test>
    Public Sub ImportTAM1_ReadsEveryJobFolderOrOneByNameWithStaffAndElapsedFields()
        Dim Old As String = NewFolder()
        ' Only the two folders whose names start with "Job_" are expected to be imported, as jobs
        ' 1 and 2.
        For Each Name As String In {"Job_a", "Job_b", "Other"}
            Dim Folder As String = Path.Combine(Old, Name)
            Directory.CreateDirectory(Folder)
            File.WriteAllText(Path.Combine(Folder, "master.txt"), "TITLE," & Name & vbCrLf)
            ' "TASK,7" links the task to Hours_000007.txt. The title keeps everything after the
            ' first comma, so the text "Work, more" stays whole.
            File.WriteAllText(Path.Combine(Folder, "TASK_1.txt"), "TASK,7" & vbCrLf & "TITLE,Work, more" & vbCrLf)
            ' Each row ends with a staff ID and an elapsed time. The second row has neither, so
            ' its elapsed time is end minus start (30 minutes) with an empty staff ID. The third
            ' row's field "bad" is expected to fall back to end minus start as well (10 minutes).
            File.WriteAllText(Path.Combine(Folder, "Hours_000007.txt"), "1,1,2024-01-02 09:00,2024-01-02 10:00,S1,00:20:00" & vbCrLf & "1,1,2024-01-03 09:00,2024-01-03 09:30" & vbCrLf & "1,1,2024-01-04 09:00,2024-01-04 09:10,S2,bad" & vbCrLf)
        Next
        cProject.ImportTAM1Project(Old)
        Assert.That(cProject.cJobs.Cast(Of clsJob).Select(Function(J) J.ID & ":" & J.Title), [Is].EqualTo({"1:Job_a", "2:Job_b"}))
        Dim Task As clsTask = cProject.cJobByID("2").cTaskByIndex(1)
        Assert.That(Task.Title, [Is].EqualTo("Work, more"))
        Assert.That(Task.cTimes.Cast(Of clsTime).Select(Function(T) T.StaffID & " " & T.Elapsed.ToString), [Is].EqualTo({"S1 00:20:00", " 00:30:00", "S2 00:10:00"}))
        ' Import writes each job to its file, and the elapsed time is stored as hh:mm:ss.
        Assert.That(JobFile("2"), Does.Contain("<Elapsed>00:20:00</Elapsed>"))
        Directory.SetCurrentDirectory(Old)
        ' A bare folder name is resolved against the current directory. The job imported this way
        ' takes the next ID, 3.
        cProject.ImportTAM1Project("Job_a")
        Assert.That(cProject.cJobByID("3").cTaskByIndex(1).Title, [Is].EqualTo("Work, more"))
    End Sub

    <Test>
    Public Sub TimeForm_CarriesMinutesAndJoinsDateAndTime()
        Using Time As New frmTime
            Time.txtHours.Text = "1"
            ' Ninety minutes plus one hour carries over to 2 hours 30 minutes. The start is built
            ' by joining the date label with the time label.
            Time.txtMinutes.Text = "90"
            Time.lblStartDate.Text = "04 Mar 2026"
            Time.lblStartTime.Text = "09:15:30"
            Assert.That(Time.Elapsed, [Is].EqualTo(New TimeSpan(2, 30, 0)))
            Assert.That(Time.StartDateTime, [Is].EqualTo(#3/4/2026 9:15:30 AM#))
        End Using
    End Sub

    <Test>
    Public Sub TimerWindow_RaisesItsEventsWithTheElapsedTime()
        Dim Heard As New List(Of String)
        Using Timer As New frmCurrent
            AddHandler Timer.TaskPaused, Sub(E) Heard.Add("paused " & E.ToString)
            AddHandler Timer.TaskResumed, Sub() Heard.Add("resumed")
            AddHandler Timer.TaskStopped, Sub(E) Heard.Add("stopped " & E.ToString)
            ' SetElapsed fixes the value that every event argument carries, so each event reports
            ' 00:00:05.
            Timer.StartTimer("1", "1")
            Timer.SetElapsed(TimeSpan.FromSeconds(5))
            ' Each click toggles the timer, raising paused and then resumed. The last three
            ' entries come from PauseTimer and StopTimer together.
            Dialogs.ClickOn(Timer.cmdPauseResume)
            Dialogs.ClickOn(Timer.cmdPauseResume)
            Timer.PauseTimer()
            Timer.StopTimer()
        End Using
        Assert.That(Heard, [Is].EqualTo({"paused 00:00:05", "resumed", "paused 00:00:05", "resumed", "stopped 00:00:05"}))
    End Sub

    <Test>
    Public Sub Timer_StoresThePeriodOnTheTaskThatWasTimed()
        MakeJob("1", "Acme", "Website", "Design", "Build")
        StartMain()
        SelectRows(Main.ListTasks, 0)
        ' Timing starts on Design, and Build is selected before stopping. The two minutes are
        ' still expected on Design, the task that was being timed.
        Main.cmdStart.PerformClick()
        SelectRows(Main.ListTasks, 1)
        ' The timer window is the last visible frmCurrent that is open.
        Application.OpenForms.OfType(Of frmCurrent).Last(Function(F) F.Visible).SetElapsed(TimeSpan.FromMinutes(2))
        Main.cmdStop.PerformClick()
        ' Rows are "ID|title|total". A task with no time shows an empty total, and two minutes
        ' shows as "2m ".
        Assert.That(Rows(Main.ListTasks), [Is].EqualTo({"1|Design|2m ", "2|Build|"}))
        Dim Saved As New clsJob
        ' Reading the job file back shows that the period was saved to disk, not only displayed in
        ' the list.
        Saved.CreateFromXML(JobFile("1"))
        Assert.That(Saved.cTaskByID("1").TotalTime, [Is].EqualTo(TimeSpan.FromMinutes(2)))
    End Sub
End Class
