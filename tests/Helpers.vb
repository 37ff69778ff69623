Imports System.Reflection
Imports System.Threading

''' <summary>
''' Answers, one after another, the modal windows that a piece of the program opens: each answer
''' acts on the newest modal window when its type name fits, never twice in a row on one window.
''' </summary>
Friend Class Dialogs
    Private ReadOnly Steps As New Queue(Of Tuple(Of String, Action(Of Form)))
    Public ReadOnly Messages As New List(Of String)

    ''' <summary>
    ''' Answers a window of the named type.
    ''' </summary>
    Public Function Answer(TypeName As String, Act As Action(Of Form)) As Dialogs
        Steps.Enqueue(Tuple.Create(TypeName, Act))
        Return Me
    End Function

    ''' <summary>
    ''' Answers a message box with the named button, keeping its text in Messages.
    ''' </summary>
    Public Function Reply(ButtonText As String) As Dialogs
        Return Answer("MessageBoxForm", Sub(F)
                                            Messages.Add(CStr(F.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(F)))
                                            Press(F, ButtonText)
                                        End Sub)
    End Function

    Public Sub Run(Act As Action)
        Dim Last As Form = Nothing
        Dim Failure As Exception = Nothing
        Dim Ticker As New Windows.Forms.Timer With {.Interval = 20}
        AddHandler Ticker.Tick, Sub()
                                    If Steps.Count = 0 Then Return
                                    Dim Top As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(F) F.Modal AndAlso F.Visible)
                                    If Top Is Nothing OrElse Top Is Last OrElse Top.GetType.Name <> Steps.Peek.Item1 Then Return
                                    Last = Top
                                    Dim Act1 As Action(Of Form) = Steps.Dequeue.Item2
                                    Top.BeginInvoke(Sub()
                                                        Try
                                                            Act1(Top)
                                                        Catch ex As Exception
                                                            Failure = ex
                                                            Top.Close()
                                                        End Try
                                                    End Sub)
                                End Sub
        Ticker.Start()
        Try
            Act()
        Finally
            Ticker.Dispose()
        End Try
        If Failure IsNot Nothing Then Throw New Exception("Answering a window failed", Failure)
        Assert.That(Steps.Select(Function(S) S.Item1), [Is].Empty, "windows that never opened")
    End Sub

    ''' <summary>
    ''' Clicks the button with this text anywhere on the window.
    ''' </summary>
    Public Shared Sub Press(F As Control, ButtonText As String)
        Find(Of Button)(F).First(Function(B) B.Text = ButtonText).PerformClick()
    End Sub

    Public Shared Function Find(Of T As Control)(Parent As Control) As List(Of T)
        Dim Found As New List(Of T)
        For Each Child As Control In Parent.Controls
            If TypeOf Child Is T Then Found.Add(CType(Child, T))
            Found.AddRange(Find(Of T)(Child))
        Next
        Return Found
    End Function

    ''' <summary>
    ''' Raises a control's Click as a mouse click would.
    ''' </summary>
    Public Shared Sub ClickOn(C As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(C, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Fills a picker's first text box, or its date pickers in order, and clicks OK.
    ''' </summary>
    Public Shared Function Pick(ParamArray Values() As Object) As Action(Of Form)
        Return Sub(F)
                   If TypeOf Values(0) Is String Then
                       Find(Of TextBox)(F)(0).Text = CStr(Values(0))
                   Else
                       For I As Integer = 0 To Values.Length - 1
                           Find(Of DateTimePicker)(F)(I).Value = CDate(Values(I))
                       Next
                   End If
                   Press(F, "OK")
               End Sub
    End Function
End Class

''' <summary>
''' Each test gets a fresh documents folder (under HOME, which the test command points at a
''' temporary folder) and a fresh data folder.
''' </summary>
<Apartment(ApartmentState.STA)>
Public MustInherit Class ProgramTest
    Protected Docs As String
    Protected Data As String
    Friend Main As frmMain

    <SetUp>
    Public Sub FreshFolders()
        Dim Home As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        If Not Home.StartsWith(Path.GetTempPath()) Then Assert.Fail("Run the tests with HOME set to a temporary folder.")
        Docs = Path.Combine(Home, "TrackAMinute")
        If Directory.Exists(Docs) Then Directory.Delete(Docs, True)
        Directory.CreateDirectory(Docs)
        Data = NewFolder()
        cLog.OverrideLogFilename(Path.Combine(Docs, "Log.txt"))
        cSettings.LoadSettings(Path.Combine(Docs, "Settings.ini"))
        DATAPATH = Data
        cProject = New clsProject
    End Sub

    <TearDown>
    Public Sub CloseMain()
        If Main IsNot Nothing Then Main.Dispose()
        Main = Nothing
    End Sub

    Protected Shared Function NewFolder() As String
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "tam-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Folder)
        Return Folder
    End Function

    ''' <summary>
    ''' Writes a job file. Each task is "title" or "title|start|minutes|start|minutes...".
    ''' </summary>
    Friend Function MakeJob(ID As String, Client As String, Title As String, ParamArray Tasks() As String) As clsJob
        Dim Job As New clsJob
        Job.SetID(ID)
        Job.Client = Client
        Job.Title = Title
        For I As Integer = 0 To Tasks.Length - 1
            Dim Parts() As String = Tasks(I).Split("|"c)
            Dim Task As New clsTask
            Task.SetID(CStr(I + 1))
            Task.Title = Parts(0)
            For P As Integer = 1 To Parts.Length - 1 Step 2
                Task.AddTime(CDate(Parts(P)), TimeSpan.FromMinutes(CDbl(Parts(P + 1))))
            Next
            Job.cTasks.Add(Task, Task.ID)
        Next
        Job.Save()
        Return Job
    End Function

    ''' <summary>
    ''' Starts the main window on the data folder, as the program does.
    ''' </summary>
    Protected Sub StartMain(ParamArray Settings() As String)
        File.WriteAllLines(Path.Combine(Docs, "Settings.ini"), {"Datapath=" & Data}.Concat(Settings))
        Main = New frmMain
        Main.Show()
        Application.DoEvents()
    End Sub

    Protected Function Rows(List As ListView) As String()
        Return List.Items.Cast(Of ListViewItem).Select(Function(I) String.Join("|", I.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(S) S.Text))).ToArray
    End Function

    Protected Function JobFile(ID As String) As String
        Return File.ReadAllText(Path.Combine(Data, "JOB_" & ID & "_data.xml"))
    End Function

    Protected Sub SelectRows(List As ListView, ParamArray Indexes() As Integer)
        List.FocusedItem = List.Items(Indexes.Last)
        For Each Item As ListViewItem In List.Items
            Item.Selected = Indexes.Contains(Item.Index)
        Next
        Application.DoEvents()
    End Sub

    Protected Sub CallHandler(Name As String, ParamArray Args() As Object)
        GetType(frmMain).GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Main, Args)
    End Sub
End Class
