' Holds one logged period of work: a start time, an elapsed span, and IDs linking it to a staff
' member, a task and a job. Every property setter marks the entry dirty, while Clear and
' CreateFromXML leave it clean, so the owning task's AnyTimesDirty reflects only edits made after
' loading. DataAsXML and CreateFromXML form a matched pair over the ID, StaffID, Start and Elapsed
' tags.
Option Explicit On

Imports LibSpacejock.SJFile
Imports LibSpacejockWin
Imports LibSpacejockWin.Globals

Friend Class clsTime

    Private mvarJobID As String = Nothing
    Private mvarTaskID As String = Nothing
    Private mvarID As String = Nothing
    Private mvarStaffID As String = Nothing
    Private mvarStartTime As DateTime
    Private mvarElapsed As TimeSpan
    ''' <summary>
    ''' Set by every setter and cleared only by Clear and CreateFromXML.
    ''' </summary>
    Private mvarDirty As Boolean

    Public ReadOnly Property Dirty() As Boolean
        Get
            Dirty = mvarDirty
        End Get
    End Property

    Public Property JobID() As String
        Get
            Return mvarJobID
        End Get
        Set(value As String)
            mvarJobID = value
            mvarDirty = True
        End Set
    End Property

    Public Property TaskID() As String
        Get
            Return mvarTaskID
        End Get
        Set(value As String)
            mvarTaskID = value
            mvarDirty = True
        End Set
    End Property

    Public Property ID() As String
        Get
            Return mvarID
        End Get
        Set(value As String)
            mvarID = value
            mvarDirty = True
        End Set
    End Property

    Public Property StaffID() As String
        Get
            Return mvarStaffID
        End Get
        Set(value As String)
            mvarStaffID = value
            mvarDirty = True
        End Set
    End Property

    Public Property StartTime() As Date
        Get
            Return mvarStartTime
        End Get
        Set(value As Date)
            mvarStartTime = value
            mvarDirty = True
        End Set
    End Property

    Public Property Elapsed() As TimeSpan
        Get
            Return mvarElapsed
        End Get
        Set(value As TimeSpan)
            mvarElapsed = value
            mvarDirty = True
        End Set
    End Property

    ''' <summary>
    ''' Computed from start plus elapsed and never stored; a negative Elapsed gives an end before
    ''' the start.
    ''' </summary>
    Public ReadOnly Property EndTime() As Date
        Get
            Return StartTime.Add(Elapsed)
        End Get
    End Property

    ''' <summary>
    ''' JobID and TaskID are not written, so an entry rebuilt from this text keeps the -1 that Clear
    ''' gives them. Elapsed is written with TimeSpan.ToString (one and a half hours becomes
    ''' 01:30:00), a form TimeSpan.TryParse reads back.
    ''' </summary>
    Public Function DataAsXML() As String
        On Error GoTo ErrorHandler

        DataAsXML = ""

        Dim SingleTime As String
        Dim TempText As String

        SingleTime = vbTab & vbTab & vbTab & "<TIME>" & vbNewLine

        TempText = vbTab & vbTab & vbTab & vbTab & cXML.EncloseString(mvarID, "<ID>", "</ID>")
        SingleTime = cText.JoinStrings(SingleTime, TempText & vbNewLine)

        TempText = vbTab & vbTab & vbTab & vbTab & cXML.EncloseString(mvarStaffID, "<StaffID>", "</StaffID>")
        SingleTime = cText.JoinStrings(SingleTime, TempText & vbNewLine)

        TempText = vbTab & vbTab & vbTab & vbTab & cXML.EncloseDate(mvarStartTime, "<Start>", "</Start>")
        SingleTime = cText.JoinStrings(SingleTime, TempText & vbNewLine)

        TempText = vbTab & vbTab & vbTab & vbTab & cXML.EncloseString(mvarElapsed.ToString, "<Elapsed>", "</Elapsed>")
        SingleTime = cText.JoinStrings(SingleTime, TempText & vbNewLine)

        SingleTime &= vbTab & vbTab & vbTab & "</TIME>" & vbNewLine

        ' The return comes before the handler. An error is logged and the code resumes at the next
        ' statement, so the element is built without the failing part.
        Return SingleTime

ErrorHandler:
        cLog.AddAction(Err.Description & " (" & Err.Number & ")", System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next

    End Function

    ''' <summary>
    ''' -1 stands for an unset ID; the start becomes the OLE Automation zero date and elapsed
    ''' becomes zero.
    ''' </summary>
    Public Sub Clear()
        mvarJobID = "-1"
        mvarTaskID = "-1"
        mvarElapsed = TimeSpan.Zero
        mvarID = "-1"
        mvarStaffID = "-1"
        mvarStartTime = DateTime.FromOADate(0)
        mvarDirty = False
    End Sub

    Public Function CreateFromXML(XMLData As String) As Boolean
        Dim Temp As String

        CreateFromXML = True
        Try

            XMLData = cXML.ExtractBetweenTags(XMLData, "<TIME>", "</TIME>")

            ' Clear runs before the empty check, so a string with no TIME element leaves a cleared
            ' entry and returns False.
            Clear()

            If XMLData = "" Then
                CreateFromXML = False
                Exit Function
            End If

            mvarID = cXML.ExtractString(XMLData, "<ID>", "</ID>")
            mvarStaffID = cXML.ExtractString(XMLData, "<StaffID>", "</StaffID>")
            mvarStartTime = cXML.ExtractDate(XMLData, "<Start>", "</Start>")

            Temp = cXML.ExtractString(XMLData, "<Elapsed>", "</Elapsed>")

            ' When parsing fails, TryParse leaves Elapsed at zero; the entry is kept and the
            ' function still returns True.
            If Not TimeSpan.TryParse(Temp, mvarElapsed) Then
                cLog.AddAction("Couldn't read timespan " & Temp)
            End If

        Catch ex As Exception
            CreateFromXML = False
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        ' Also reached after an exception, so a loaded entry is never dirty.
        mvarDirty = False

    End Function


End Class
