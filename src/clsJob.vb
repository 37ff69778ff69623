' Holds one job, with its title, client, details, ID and a keyed collection of clsTask objects,
' and tracks unsaved edits through a dirty flag. A job is filled either from saved XML by
' CreateFromXML or from a folder of text files by ImportTAM1Job. It is written back by Save
' through DataAsXML and erased by Delete. Task times are summed into the public TotalTime field,
' which is only current after RecalcTotalTime runs; TotalTimeWithRecalc runs it first. Tasks are
' keyed by their ID strings, so new IDs come from NewTaskID to avoid clashing keys.
Imports LibSpacejock
Imports LibSpacejockWin.Globals

Class clsJob
    ''' <summary>
    ''' Keyed by each task's ID string; Visual Basic Collection indexes run from 1, not 0.
    ''' </summary>
    Private mvarTasks As Collection
    ''' <summary>
    ''' Sum of all task totals, set only by RecalcTotalTime, so it goes stale when tasks change
    ''' until that is called again.
    ''' </summary>
    Public TotalTime As TimeSpan
    Private mvarID As String
    Private mvarTitle As String
    Private mvarClient As String
    Private mvarDetails As String
    ''' <summary>
    ''' Set by the Title, Client and Details setters and by SetID. Cleared after an import, a load,
    ''' a successful save, a delete or Clear. Task edits are reported separately by AnyTasksDirty.
    ''' </summary>
    Private mvarDirty As Boolean

    Public Sub New()
        mvarTasks = New Collection
    End Sub

    Public ReadOnly Property Dirty() As Boolean
        Get
            Return mvarDirty

        End Get
    End Property

    Public Function AnyTasksDirty() As Boolean
        Dim ThisTask As clsTask
        Dim Res As Boolean

        Res = False
        ' Stops at the first task that is itself dirty or has dirty times; a job with no tasks
        ' returns False.
        For Each ThisTask In mvarTasks
            If (ThisTask.Dirty) Or (ThisTask.AnyTimesDirty) Then
                Res = True
                Exit For
            End If
        Next ThisTask
        Return Res
    End Function

    Public ReadOnly Property ID() As String
        Get
            Return mvarID
        End Get
    End Property

    Public Property Title() As String
        Get
            Title = mvarTitle
        End Get
        Set(ByVal Val As String)
            mvarTitle = Val
            mvarDirty = True
        End Set
    End Property

    Public Property Client() As String
        Get
            Client = mvarClient
        End Get
        Set(ByVal Val As String)
            mvarClient = Val
            mvarDirty = True
        End Set
    End Property

    Public Property Details() As String
        Get
            Details = mvarDetails
        End Get
        Set(ByVal Val As String)
            mvarDetails = Val
            mvarDirty = True
        End Set
    End Property


    ' **************************************************************************************************************************************
    '   TIME PROPERTIES & METHODS
    ' **************************************************************************************************************************************
    Public ReadOnly Property TotalTimeWithRecalc() As TimeSpan
        Get
            RecalcTotalTime()
            TotalTimeWithRecalc = TotalTime
        End Get
    End Property

    ''' <summary>
    ''' Default property, so Job(FirstDate, LastDate) adds up each task's own default date-range
    ''' total; a job with no tasks gives TimeSpan.Zero.
    ''' </summary>
    Default Public ReadOnly Property TotalTimeBetweenDates(ByVal FirstDate As Date, ByVal LastDate As Date) As TimeSpan
        Get
            Dim I As Integer
            TotalTimeBetweenDates = TimeSpan.Zero
            For I = 1 To cTasks.Count
                TotalTimeBetweenDates = TotalTimeBetweenDates + cTaskByIndex(I)(FirstDate, LastDate)
            Next I
        End Get
    End Property

    ''' <summary>
    ''' Returns the collection object itself, so items a caller adds or removes change this job's
    ''' tasks directly.
    ''' </summary>
    Public ReadOnly Property cTasks() As Collection
        Get
            Return mvarTasks
        End Get
    End Property


    ''' <summary>
    ''' Index is 1-based, running from 1 to TaskCount.
    ''' </summary>
    Public ReadOnly Property cTaskByIndex(ByVal Index As Short) As clsTask
        Get
            Return mvarTasks.Item(Index)
        End Get
    End Property

    Public Function TaskIDUsed(ByVal ID As String) As Boolean
        Return cTasks.Contains(ID)
    End Function

    Public ReadOnly Property cTaskByID(ByVal ID As String) As clsTask
        Get
            ' A missing ID gives a fresh clsTask that is not in the collection, so changes made to
            ' it are not saved with the job.
            If mvarTasks.Contains(ID) Then
                Return mvarTasks.Item(ID)
            Else
                Return New clsTask
            End If
        End Get
    End Property

    Public Sub SetID(ByVal NewID As String)
        mvarID = NewID
        mvarDirty = True
    End Sub

    Public Sub ImportTAM1Job(ByVal JobFolder As String, ByVal NewJobID As String)
        Dim MasterFileName As String
        Dim Master As String = ""
        Dim MasterLines() As String
        Dim ThisFields() As String
        Dim TaskFiles As clsCollection(Of String)
        Dim I As Short
        Dim NewTaskNum As Integer
        Dim NewTask As clsTask

        mvarTasks.Clear()
        MasterFileName = System.IO.Path.Combine(JobFolder, "master.txt")
        mvarTasks = New Collection
        mvarID = NewJobID
        ' These setters mark the job dirty, but the flag is cleared again at the end of the
        ' import.
        Details = ""
        Title = ""
        Client = ""

        cFile.ReadTextFile(MasterFileName, Master)
        MasterLines = Split(Master, vbCrLf)
        For I = 0 To UBound(MasterLines)
            If MasterLines(I) <> "" Then
                ' A limit of 2 keeps commas inside the value, e.g. "TITLE,Smith, Jones" gives
                ' "TITLE" and "Smith, Jones". A line with no comma gets an empty value.
                ThisFields = Split(MasterLines(I), ",", 2)
                ReDim Preserve ThisFields(1)

                Select Case UCase(Trim(ThisFields(0)))
                    ' The ID line is skipped, so the job keeps NewJobID.
                    Case "ID"
                    Case "TITLE"
                        Title = Trim(ThisFields(1))
                    Case "CLIENT"
                        Client = Trim(ThisFields(1))
                End Select
            End If
        Next I

        ' Details come from Details.txt and replace the empty value set above.
        cFile.ReadTextFile(System.IO.Path.Combine(JobFolder, "Details.txt"), Details)

        ' Read the individual tasks
        TaskFiles = New clsCollection(Of String)
        cFile.FillFiles(JobFolder, "*.*", TaskFiles)
        For I = 1 To TaskFiles.Count()
            ' InStr returning 1 means the file name starts with TASK_, ignoring case; every other
            ' file in the folder is skipped.
            If InStr(1, TaskFiles.Item(I), "TASK_", CompareMethod.Text) = 1 Then
                ' OK, this is actually a task file
                ' Called after each Add, so imported tasks get increasing IDs that are not already
                ' in use.
                NewTaskNum = CInt(NewTaskID())
                NewTask = New clsTask
                NewTask.ImportTAM1(ID, CStr(NewTaskNum), System.IO.Path.Combine(JobFolder, TaskFiles.Item(I)))
                ' The task's ID is its key, which is how TaskIDUsed and cTaskByID find it later.
                mvarTasks.Add(NewTask, NewTask.ID)
            End If
        Next I

        ' Brings TotalTime up to date for the imported tasks.
        RecalcTotalTime()
        mvarDirty = False
    End Sub

    Public Sub RecalcTotalTime()
        Dim ThisTask As clsTask

        TotalTime = TimeSpan.Zero
        For Each ThisTask In mvarTasks
            ThisTask.RecalcTotalTime()
            TotalTime = TotalTime.Add(ThisTask.TotalTime)
        Next ThisTask
    End Sub

    Public Function Save() As Boolean
        Dim Res As Boolean
        Dim FileName As String

        If mvarID = "" Then
            ' A job with no ID has never been saved, so it gets one from the project before its
            ' file name is built.
            mvarID = cProject.NewJobID()
        End If
        FileName = JobXMLFile(mvarID)
        Res = cFile.WriteTextFile(FileName, DataAsXML, False)
        ' The flag stays set when the write fails, so the job still counts as unsaved.
        If Res Then mvarDirty = False
        Save = Res
    End Function

    Public Function Delete() As Boolean
        Dim Res As Boolean

        If mvarID = "" Then
            ' An empty ID means no file was ever written, so there is nothing to erase.
            Res = True
        Else
            Res = cFile.EraseFile(JobXMLFile(mvarID))
            ' Cleared whatever EraseFile returned.
            mvarDirty = False
        End If
        Delete = Res
    End Function

    Public Function DataAsXML() As String
        Dim S, T As String
        Dim I As Short

        ' Any error is logged and execution resumes at the following statement, so the method
        ' still returns whatever text was built.
        On Error GoTo DataAsXML_error

        S = "<?xml version=" & Chr(34) & "1.0" & Chr(34) & " encoding=" & Chr(34) & "iso-8859-1" & Chr(34) & "?>" & vbCrLf
        S = S & "<TrackAMinute2>" & vbCrLf
        S = S & "<Version>" & LibSpacejockWin.App.App.Version() & "</Version>" & vbCrLf
        S = S & vbTab & "<JOB>" & vbCrLf
        T = vbTab & vbTab & cXML.EncloseString(mvarID, "<ID>", "</ID>")
        S = cText.JoinStrings(S, T & vbCrLf)
        T = vbTab & vbTab & cXML.EncloseString(mvarTitle, "<Title>", "</Title>")
        S = cText.JoinStrings(S, T & vbCrLf)
        T = vbTab & vbTab & cXML.EncloseString(mvarClient, "<Client>", "</Client>")
        S = cText.JoinStrings(S, T & vbCrLf)
        T = vbTab & vbTab & cXML.EncloseString(mvarDetails, "<Details>", "</Details>")
        S = cText.JoinStrings(S, T & vbCrLf)
        S = S & vbTab & vbTab & "<TASKS>" & vbCrLf
        ' Each task writes its own XML, placed between the TASKS tags.
        For I = 1 To TaskCount
            S = S & cTaskByIndex(I).DataAsXML
        Next I
        S = S & vbTab & vbTab & "</TASKS>" & vbCrLf
        S = S & vbTab & "</JOB>" & vbCrLf
        DataAsXML = S & "</TrackAMinute2>" & vbCrLf
        Exit Function

DataAsXML_error:
        cLog.AddAction(Err.Description & " (" & CStr(Err.Number) & ")", System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Function


    Public Sub Clear()
        mvarClient = ""
        mvarDetails = ""
        mvarID = -1
        mvarTasks.Clear()
        mvarTitle = ""
        mvarDirty = False
    End Sub


    Public Function CreateFromXML(ByVal XMLData As String) As Boolean

        Dim Res As Boolean
        Try

            Dim TaskArray(1) As String
            Dim I, MaxID As Integer
            Dim ThisTask As clsTask

            Res = True
            XMLData = cXML.ExtractBetweenTags(XMLData, "<JOB>", "</JOB>")
            ' Clear runs before the empty check, so input with no JOB block leaves the job cleared
            ' and returns False.
            Me.Clear()
            If XMLData = "" Then
                Res = False
                Return Res
            End If
            mvarID = cXML.ExtractString(XMLData, "<ID>", "</ID>")
            mvarTitle = cXML.ExtractString(XMLData, "<Title>", "</Title>")
            mvarDetails = cXML.ExtractString(XMLData, "<Details>", "</Details>")
            mvarClient = cXML.ExtractString(XMLData, "<Client>", "</Client>")

            cXML.ExtractXMLArray(XMLData, "<TASKS>", "</TASKS>", "</TASK>", TaskArray)
            MaxID = 0
            For I = 0 To UBound(TaskArray)
                ' Array entries that contain no TASK tag are skipped.
                If InStr(1, TaskArray(I), "<TASK>", CompareMethod.Text) > 0 Then
                    ThisTask = New clsTask
                    ThisTask.CreateFromXML(TaskArray(I))
                    ' Stored task IDs are replaced by 1, 2, 3 and so on in file order, so the
                    ' collection keys cannot clash.
                    MaxID = MaxID + 1
                    ThisTask.SetID(CStr(MaxID))
                    mvarTasks.Add(ThisTask, ThisTask.ID)
                End If
            Next I
            RecalcTotalTime()

        Catch ex As Exception
            Res = False
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
        ' Reached both on success and after a logged exception, so a load never leaves the job
        ' marked as changed.
        mvarDirty = False
        Return Res
    End Function

    Public ReadOnly Property TaskCount() As Integer
        Get
            Return mvarTasks.Count()
        End Get
    End Property


    Public Function NewTaskID() As String

        Dim ThisTaskID As String

        ThisTaskID = "0"
        Try

            For Each ThisTask As clsTask In mvarTasks
                ' IDs are compared as strings. For IDs "9" and "10" this picks "9", since "1"
                ' sorts before "9". The loop below then finds "10" taken and returns "11".
                If ThisTask.ID > ThisTaskID Then
                    ThisTaskID = ThisTask.ID
                End If
            Next ThisTask
            ThisTaskID = CStr(CDbl(ThisTaskID) + 1)
            ' Keys are checked in whole-number form, and the ID keeps stepping up until a free one
            ' is found, so a normal return gives an ID not already in the collection.
            Do While mvarTasks.Contains(CStr(CInt(ThisTaskID)))
                ThisTaskID = CStr(CDbl(ThisTaskID) + 1)
            Loop
        Catch ex As Exception
            ' On a failure, such as an ID that is not a number, the error is logged and the value
            ' reached so far is returned; that value starts as "0".
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
        Return ThisTaskID
    End Function

End Class
