' Represents one task: its ID, title, details and the time entries logged against it, plus a dirty
' flag for unsaved changes. The entries live in a 1-based collection that SortTimes keeps in
' start-time order after each add or load. TotalTime caches the sum of their elapsed times until
' RecalcTotalTime refreshes it. A task is filled from the XML that DataAsXML writes, or imported
' from TAM1 text files. Both load paths end with the dirty flag cleared, so freshly loaded data
' does not count as a change.
Option Explicit On

Imports System.IO
Imports LibSpacejockWin
Imports LibSpacejockWin.Globals

Friend Class clsTask
    Const Modulename As String = "clsTask"
    ''' <summary>
    ''' Time entries, not keyed, ordered by start time; positions shift when entries are added,
    ''' removed or re-sorted.
    ''' </summary>
    Private mvarTimes As New Microsoft.VisualBasic.Collection
    Private mvarDirty As Boolean     'Has data changed since last save?
    ''' <summary>
    ''' Cached sum of every entry's Elapsed. Only RecalcTotalTime updates it, so it can fall behind
    ''' after AddTime or DeleteTime.
    ''' </summary>
    Public TotalTime As TimeSpan
    Private mvarID As String
    Private mvarTitle As String
    Private mvarDetails As String

    ''' <summary>
    ''' Reports whether any entry has changed since it was loaded, separately from the task's own
    ''' Dirty flag; it stops at the first dirty entry.
    ''' </summary>
    Public Function AnyTimesDirty() As Boolean

        Dim ThisTime As clsTime

        AnyTimesDirty = False

        For Each ThisTime In mvarTimes
            If ThisTime.Dirty = True Then
                AnyTimesDirty = True
                Exit For
            End If
        Next
    End Function

    Public ReadOnly Property Dirty() As Boolean
        Get
            Dirty = mvarDirty
        End Get
    End Property

    Public ReadOnly Property ID() As String
        Get
            ID = mvarID
        End Get
    End Property

    Public Property Title() As String
        Get
            Return mvarTitle
        End Get
        Set(myValue As String)
            mvarTitle = myValue
            mvarDirty = True
        End Set
    End Property

    Public Property Details() As String
        Get
            Return mvarDetails
        End Get
        Set(myValue As String)
            mvarDetails = myValue
            mvarDirty = True
        End Set
    End Property

    ''' <summary>
    ''' Recomputes the cached total before returning it, unlike reading TotalTime directly.
    ''' </summary>
    Public ReadOnly Property TotalTimeWithRecalc() As TimeSpan
        Get
            RecalcTotalTime()
            TotalTimeWithRecalc = TotalTime
        End Get
    End Property

    ''' <summary>
    ''' Adds the part of each entry that falls between FirstDate and LastDate, in four overlap
    ''' cases: wholly inside, running past the end, starting before the start, and covering the
    ''' whole range. Example: for 09:00 to 12:00, an entry starting at 08:00 and lasting two hours
    ''' adds one hour through the third case. An entry that only touches a boundary adds nothing.
    ''' </summary>
    Default Public ReadOnly Property TotalTimeBetweenDates(FirstDate As Date, LastDate As Date) As TimeSpan
        Get
            TotalTimeBetweenDates = TimeSpan.Zero
            Dim i As Int16
            For i = 1 To mvarTimes.Count
                If cTimeByIndex(i).StartTime >= FirstDate And cTimeByIndex(i).EndTime <= LastDate Then
                    TotalTimeBetweenDates = TotalTimeBetweenDates.Add(cTimeByIndex(i).Elapsed)
                ElseIf cTimeByIndex(i).StartTime >= FirstDate And cTimeByIndex(i).StartTime < LastDate And cTimeByIndex(i).EndTime > LastDate Then
                    TotalTimeBetweenDates = TotalTimeBetweenDates.Add(LastDate.Subtract(cTimeByIndex(i).StartTime))
                ElseIf cTimeByIndex(i).StartTime < FirstDate And cTimeByIndex(i).EndTime > FirstDate And cTimeByIndex(i).EndTime <= LastDate Then
                    TotalTimeBetweenDates = TotalTimeBetweenDates.Add(cTimeByIndex(i).EndTime.Subtract(FirstDate))
                ElseIf cTimeByIndex(i).StartTime < FirstDate And cTimeByIndex(i).EndTime > LastDate Then
                    TotalTimeBetweenDates = TotalTimeBetweenDates.Add(LastDate.Subtract(FirstDate))
                End If
            Next
        End Get
    End Property

    Public ReadOnly Property cTimes() As Microsoft.VisualBasic.Collection
        Get
            Return mvarTimes
        End Get
    End Property

    Public ReadOnly Property cTimeByIndex(Index As Int16) As clsTime
        'Return the time at the specified index.
        Get
            Return mvarTimes(Index)
        End Get
    End Property

    ''' <summary>
    ''' Sorting after the add puts the new entry in start-time order, and the task is marked dirty;
    ''' TotalTime is not recalculated here.
    ''' </summary>
    Public Sub AddTime(StartTime As Date, Elapsed As TimeSpan)

        Dim NewTime As New clsTime
        NewTime.StartTime = StartTime
        NewTime.Elapsed = Elapsed
        mvarTimes.Add(NewTime)
        SortTimes()
        mvarDirty = True

    End Sub

    ''' <summary>
    ''' Reads a TAM1 task file of KEY,value lines for the title and task number. It then reads the
    ''' TaskDet_ and Hours_ files named from that number padded to six digits; for example, task 42
    ''' reads TaskDet_000042.txt. Any exception stops the import at that point and is logged.
    ''' Entries read so far are kept, and the sort and total are skipped.
    ''' </summary>
    Public Sub ImportTAM1(ThisJobID As String, ThisTaskID As String, TaskFilename As String)

        Dim ThisLogItem As clsTime
        Dim TaskText As String
        Dim HoursFileName As String
        Dim PathOnly As String
        Dim Temp() As String
        Dim i As Int16
        Dim KeyWord As String
        Dim TaskNum As Long

        Try

            mvarTimes.Clear()
            mvarID = ThisTaskID
            PathOnly = cFile.PathOnly(TaskFilename)
            TaskText = ""
            cFile.ReadTextFile(TaskFilename, TaskText)

            Dim ThisLines() As String = Strings.Split(TaskText, vbNewLine)
            Dim ThisFields() As String

            For i = 0 To UBound(ThisLines)
                If ThisLines(i) <> "" Then
                    ' Splitting into at most two parts keeps any commas inside the value, so a
                    ' title can contain commas.
                    ThisFields = Strings.Split(ThisLines(i), ",", 2)
                    KeyWord = UCase(Trim(ThisFields(0)))
                    Select Case KeyWord
                        Case "TITLE"
                            Title = ThisFields(1)
                        Case "TASK"
                            TaskNum = CLng(ThisFields(1))
                    End Select
                End If
            Next

            ' If the task file had no TASK line, TaskNum stays 0 and the 000000 files are read.
            cFile.ReadTextFile(Path.Combine(PathOnly, "TaskDet_" & Format(TaskNum, "000000") & ".txt"), Details)
            HoursFileName = Path.Combine(PathOnly, "Hours_" & Format(TaskNum, "000000") & ".txt")
            cFile.ReadTextFile(HoursFileName, TaskText)
            ThisLines = Strings.Split(TaskText, vbNewLine)

            'The file is read in as a list of lines.
            For i = 0 To UBound(ThisLines)
                If ThisLines(i) <> "" Then
                    'Each line is in the CSV format and is split into Temp.
                    Temp = Strings.Split(ThisLines(i), ",")

                    ThisLogItem = New clsTime
                    ThisLogItem.TaskID = mvarID
                    ' Hours lines are CSV with the start in field 2 and the end in field 3. Fields
                    ' 0 and 1 are not used, and elapsed starts as end minus start.
                    ThisLogItem.StartTime = CDate(Trim(Temp(2)))
                    ThisLogItem.Elapsed = CDate(Temp(3)).Subtract(ThisLogItem.StartTime)

                    ' Field 4, when present, is the staff ID.
                    If UBound(Temp) > 3 Then
                        ThisLogItem.StaffID = Temp(4)
                    End If

                    ' Field 5, when present, is an explicit elapsed time that replaces end minus
                    ' start.
                    If UBound(Temp) > 4 Then
                        ' A field that does not parse leaves end minus start.
                        Dim ThisElapsed As TimeSpan
                        If TimeSpan.TryParse(Temp(5), ThisElapsed) Then
                            ThisLogItem.Elapsed = ThisElapsed
                        Else
                            cLog.AddAction("Error reading data from " & HoursFileName)
                        End If
                    End If

                    'Add the new item to the collection
                    mvarTimes.Add(ThisLogItem)
                End If
            Next

            SortTimes()
            RecalcTotalTime()

            ' Cleared last because the Title setter used above marks the task dirty, and imported
            ' data counts as saved.
            mvarDirty = False

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Takes an optional day count before the first dot, then hours, minutes and seconds through
    ''' TimeValue. Example: 1.02:03:04 gives one day, two hours, three minutes and four seconds. Any
    ''' parse failure returns a zero timespan.
    ''' </summary>
    Private Function StringToTimespan(sText As String) As System.TimeSpan
        Dim iDays As Integer
        Dim iHours As Integer
        Dim iMinutes As Integer
        Dim iSeconds As Integer

        StringToTimespan = New System.TimeSpan(0)
        Try

            'Timespans are represented as in .net as dayshours:mins:seconds.milliseconds.  Days and the point are left out if zero.
            'Extract the days if they exist.
            If InStr(sText, ".") > 0 Then
                iDays = Left(sText, InStr(sText, ".") - 1)
                sText = Mid(sText, InStr(sText, ".") + 1)
            End If

            'Time value properly ignores the milliseconds.
            iHours = TimeValue(sText).Hour
            iMinutes = TimeValue(sText).Minute
            iSeconds = TimeValue(sText).Second
            'Make the timespan from the days in the text and the hours, minutes and seconds from the timevalue, ignoring the milliseconds.

            StringToTimespan = New System.TimeSpan(iDays, iHours, iMinutes, iSeconds)
        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Removes only the first entry whose start time matches as text and whose elapsed time has the
    ''' same absolute length. The task is marked dirty whether or not anything matched, and
    ''' TotalTime is not changed.
    ''' </summary>
    Public Sub DeleteTime(StartTime As Date, Elapsed As TimeSpan)
        Dim i As Integer

        Try
            For i = 1 To mvarTimes.Count
                'Timespans are compared by their duration. Dates are compared as strings.
                If cTimeByIndex(i).StartTime.ToString() = StartTime.ToString Then
                    If cTimeByIndex(i).Elapsed.Duration = Elapsed.Duration Then
                        mvarTimes.Remove(i)
                        Exit For
                    End If
                End If
            Next
            mvarDirty = True
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Makes repeated passes that swap out-of-order neighbours until a pass makes no swap.
    ''' </summary>
    Private Sub SortTimes()
        'Sort time objects by start date

        Dim DoneSort As Boolean
        Dim TotalItems As Int16
        Dim ThisTime As clsTime
        Dim t As Int16, StartItem As Int16

        'If there is only one time elapsed then return.
        If mvarTimes.Count <= 1 Then Return

        Try
            StartItem = 1
            TotalItems = mvarTimes.Count
            Do
                DoneSort = True
                For t = StartItem To TotalItems - 1
                    If cTimeByIndex(t).StartTime > cTimeByIndex(t + 1).StartTime Then
                        DoneSort = False
                        ThisTime = cTimeByIndex(t)
                        ' Removing item t moves the old t+1 to position t, so adding after
                        ' position t swaps the pair. Example: [10:00, 09:00] becomes [09:00], then
                        ' [09:00, 10:00].
                        mvarTimes.Remove(t)
                        mvarTimes.Add(ThisTime, , , t)
                    End If
                Next t
            Loop Until DoneSort = True
        Catch ex As Exception

        End Try
    End Sub

    Public Sub RecalcTotalTime()
        Dim ThisTime As clsTime

        Try
            TotalTime = TimeSpan.Zero
            For Each ThisTime In mvarTimes
                TotalTime = TotalTime.Add(ThisTime.Elapsed)
            Next
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Builds the tab-indented TASK element with ID, Title, Details and a TIMES block holding each
    ''' entry's own XML; CreateFromXML reads the same tags back. On Error logs any failure and
    ''' resumes at the next statement, so a failing part is left out instead of stopping the build.
    ''' </summary>
    Public Function DataAsXML() As String
        On Error GoTo ErrorHandler

        DataAsXML = ""

        Dim TimesLoop As Int16
        Dim TempText As String

        DataAsXML = vbTab & vbTab & "<TASK>" & vbNewLine

        TempText = vbTab & vbTab & vbTab & cXML.EncloseString(mvarID, "<ID>", "</ID>")
        DataAsXML = cText.JoinStrings(DataAsXML, TempText & vbNewLine)

        TempText = vbTab & vbTab & vbTab & cXML.EncloseString(mvarTitle, "<Title>", "</Title>")
        DataAsXML = cText.JoinStrings(DataAsXML, TempText & vbNewLine)

        TempText = vbTab & vbTab & vbTab & cXML.EncloseString(mvarDetails, "<Details>", "</Details>")
        DataAsXML = cText.JoinStrings(DataAsXML, TempText & vbNewLine)

        'Get times
        DataAsXML = DataAsXML & vbTab & vbTab & vbTab & "<TIMES>" & vbNewLine

        For TimesLoop = 1 To Me.TimesCount
            DataAsXML = DataAsXML & cTimeByIndex(TimesLoop).DataAsXML
        Next

        DataAsXML = DataAsXML & vbTab & vbTab & vbTab & "</TIMES>" & vbNewLine


        DataAsXML &= vbTab & vbTab & "</TASK>" & vbNewLine

        Exit Function

ErrorHandler:
        cLog.AddAction(Err.Description & " (" & Err.Number & ")", System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next

    End Function

    ''' <summary>
    ''' Clears the task before parsing, so an empty or failed load leaves an empty task with ID -1.
    ''' Returns False when no TASK element is found or an exception occurs.
    ''' </summary>
    Public Function CreateFromXML(XMLData As String) As Boolean

        CreateFromXML = True

        Dim TempTime As clsTime
        Dim TimeCount As Integer

        Try
            XMLData = cXML.ExtractBetweenTags(XMLData, "<TASK>", "</TASK>")

            Clear()

            If XMLData = "" Then
                CreateFromXML = False
                Exit Function
            End If

            mvarID = cXML.ExtractString(XMLData, "<ID>", "</ID>")
            mvarTitle = cXML.ExtractString(XMLData, "<Title>", "</Title>")
            mvarDetails = cXML.ExtractString(XMLData, "<Details>", "</Details>")

            'Extract times
            Dim TimesArray(1) As String
            cXML.ExtractXMLArray(XMLData, "<TIMES>", "</TIMES>", "</TIME>", TimesArray)

            ' Only array elements that contain a TIME tag become entries. An entry is added even
            ' if its own CreateFromXML returned False.
            For TimeCount = 0 To UBound(TimesArray)
                If InStr(1, TimesArray(TimeCount), "<TIME>", CompareMethod.Text) > 0 Then
                    TempTime = New clsTime
                    TempTime.CreateFromXML(TimesArray(TimeCount))
                    mvarTimes.Add(TempTime)
                End If
            Next

            SortTimes()
            RecalcTotalTime()

        Catch ex As Exception
            CreateFromXML = False
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        ' Also reached after an exception, so a partly read task still counts as unchanged.
        mvarDirty = False

    End Function

    ''' <summary>
    ''' -1 marks an ID that has not been set; TotalTime is left as it was.
    ''' </summary>
    Public Sub Clear()
        mvarDetails = ""
        mvarID = "-1"
        mvarTimes.Clear()
        mvarTitle = ""
        mvarDirty = False
    End Sub

    Public ReadOnly Property TimesCount() As Integer
        Get
            'Return the current number of time entries
            Return cTimes.Count
        End Get
    End Property

    ''' <summary>
    ''' Marks the task dirty, unlike the loaders, which set mvarID directly.
    ''' </summary>
    Public Sub SetID(NewID As String)
        mvarID = NewID
        mvarDirty = True
    End Sub

End Class
