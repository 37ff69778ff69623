' Keeps the open project's jobs in a keyed collection, loads them from job XML files or imports
' them from TAM1 job folders, saves the ones that changed, and hands out fresh numeric job IDs.
' Jobs are stored with their ID as the collection key. Both paths that add a job first assign an
' ID from NewJobID or check for a duplicate, so keys stay unique. NewJobID checks the project's
' jobs through the global cProject and also the job files on disk, so a new ID avoids jobs that
' exist only as files.
Option Explicit On

Imports System.IO
Imports LibSpacejock.SJFile
Imports LibSpacejockWin
Imports LibSpacejockWin.Globals

Friend Class clsProject

    ''' <summary>
    ''' A 1-based VB Collection of clsJob objects keyed by job ID; Add throws when the key is
    ''' already present.
    ''' </summary>
    Private mvarJobs As New Microsoft.VisualBasic.Collection

    Public ReadOnly Property cJobs() As Microsoft.VisualBasic.Collection
        Get
            cJobs = mvarJobs
        End Get
    End Property

    ''' <summary>
    ''' Index is a 1-based position, as in the VB Collection, and is not a job ID.
    ''' </summary>
    Default Public ReadOnly Property cJobByIndex(Index As Int16) As clsJob
        Get
            'Return the item specified by the caller in the Index parameter
            Return mvarJobs(Index)
        End Get
    End Property

    ''' <summary>
    ''' Checks only the collection keys, so it reports on jobs already loaded and not on files on
    ''' disk.
    ''' </summary>
    Public Function JobIDUsed(ID As String) As Boolean
        If mvarJobs.Contains(ID) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns Nothing instead of throwing when the ID is not a key, so callers must check the
    ''' result.
    ''' </summary>
    Public ReadOnly Property cJobByID(ID As String) As clsJob
        Get
            If mvarJobs.Contains(ID) Then
                cJobByID = mvarJobs(ID)
            Else
                cJobByID = Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' With Force every job is saved; otherwise a job is saved only when it or any of its tasks is
    ''' marked dirty.
    ''' </summary>
    Public Sub SaveAll(Force As Boolean)
        Dim ThisJob As clsJob
        For Each ThisJob In mvarJobs
            If Force Or ThisJob.Dirty Or ThisJob.AnyTasksDirty Then
                ThisJob.Save()
            End If
        Next
    End Sub

    ''' <summary>
    ''' If the folder string as passed starts with Job_ (case-insensitive, InStr returning 1), it is
    ''' imported as a single job and added to the current jobs without clearing them or saving it.
    ''' Any other folder replaces the whole project: the existing jobs are dropped, and each Job_
    ''' subfolder becomes a new job that is saved at once.
    ''' </summary>
    Public Sub ImportTAM1Project(SelectedFolder As String)

        Dim JobID As String

        cLog.AddAction("Loading project")

        Dim ThisJob As clsJob

        If InStr(1, SelectedFolder, "Job_", CompareMethod.Text) = 1 Then
            ThisJob = New clsJob
            ' The job gets a fresh ID from NewJobID rather than any number from the TAM1 data.
            JobID = NewJobID()
            ThisJob.ImportTAM1Job(SelectedFolder, JobID)
            mvarJobs.Add(ThisJob, ThisJob.ID)
        Else
            mvarJobs.Clear()
            Dim i As Int16
            Dim cAllFolders As New LibSpacejock.clsCollection(Of String)
            cFile.FillFolders(SelectedFolder, cAllFolders)
            For i = 1 To cAllFolders.Count
                If InStr(1, cAllFolders(i), "Job_", CompareMethod.Text) = 1 Then
                    ThisJob = New clsJob
                    JobID = NewJobID()
                    ThisJob.ImportTAM1Job(Path.Combine(SelectedFolder, cAllFolders(i)), JobID)
                    ThisJob.Save()
                    mvarJobs.Add(ThisJob, ThisJob.ID)
                End If
            Next
        End If

        cLog.AddAction("Project import complete")
    End Sub

    Public Sub Clear()
        mvarJobs.Clear()
    End Sub

    Public Function LoadAllJobs(SelectedFolder As String) As Boolean

        Dim ThisFile As String
        Dim ThisJob As clsJob
        Dim JobText As String
        Dim cAllFiles As LibSpacejock.clsCollection(Of String)

        ' Returns False only when an exception escapes. Files that fail to parse or have no ID are
        ' skipped, and the result stays True.
        LoadAllJobs = True

        Try

            cLog.AddAction("Loading project")

            mvarJobs.Clear()
            cAllFiles = New LibSpacejock.clsCollection(Of String)
            ' Files are listed by the *.xml pattern; the loop still rechecks the extension and the
            ' Job_ prefix before loading each one.
            cFile.FillFiles(SelectedFolder, "*.xml", cAllFiles)
            ThisJob = New clsJob
            JobText = ""

            For Each ThisFile In cAllFiles
                If cFile.ExtOnly(ThisFile).ToLower = "xml" Then
                    If InStr(1, ThisFile, "Job_", CompareMethod.Text) = 1 Then
                        cLog.AddAction("Loading job from " & ThisFile)
                        cFile.LoadTextFile(Path.Combine(SelectedFolder, ThisFile), JobText, False)
                        ThisJob = New clsJob
                        If ThisJob.CreateFromXML(JobText) Then
                            If Not ThisJob.ID = "" Then
                                ' Keeps drawing IDs until one is free. NewJobID also avoids
                                ' numbers that already have a job file, so the renamed job does
                                ' not share a number with any file on disk.
                                Do While mvarJobs.Contains(ThisJob.ID)
                                    'Jobs created with TAM1 will have the same ID as another job just by Luck. Rectify this.
                                    cLog.AddAction("Duplicate ID for " & ThisJob.Title & " - creating new ID.")
                                    ThisJob.SetID(NewJobID)
                                    cLog.AddAction("New ID is " & ThisJob.ID)
                                Loop
                                mvarJobs.Add(ThisJob, ThisJob.ID)
                            Else
                                cLog.AddAction("Job in " & ThisFile & " has no ID.")
                            End If
                        End If
                    End If
                End If
            Next

            cLog.AddAction("Project load complete")

        Catch ex As Exception
            LoadAllJobs = False
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Function

    ''' <summary>
    ''' Returns 0 when no job matches, because an Integer function result that is never assigned is
    ''' zero; otherwise returns the 1-based position for cJobByIndex.
    ''' </summary>
    Public Function IndexFromID(JobID As String) As Integer
        Dim i As Int16

        For i = 1 To mvarJobs.Count
            If mvarJobs.Item(i).JobID = JobID Then
                IndexFromID = i
                Exit For
            End If
        Next i
    End Function

    ''' <summary>
    ''' Finds the highest numeric job ID, then counts up from it until a number is neither a
    ''' collection key nor has a job file. Example: with jobs 3 and 7 loaded and a file for job 8 on
    ''' disk, the result is 9.
    ''' </summary>
    Public Function NewJobID() As String
        Dim FoundHighestJobID As Integer
        Dim ThisJobNo As Integer

        FoundHighestJobID = 0

        ' IDs are compared as numbers here. A failed conversion ends the scan and is logged, and
        ' the highest ID found before it is kept.
        Try
            Dim ThisJob As clsJob
            For Each ThisJob In mvarJobs
                If ThisJob.ID > FoundHighestJobID Then
                    FoundHighestJobID = ThisJob.ID
                End If
            Next
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
        ThisJobNo = FoundHighestJobID

        Try
            Do
                ThisJobNo += 1
            Loop Until (Not cProject.JobIDUsed(ThisJobNo)) And (Not cFile.FileExists(JobXMLFile(ThisJobNo)))
            NewJobID = ThisJobNo
        Catch ex As Exception
            ' If the search loop fails, the next number is returned without being checked.
            NewJobID = ThisJobNo + 1
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Function

End Class
