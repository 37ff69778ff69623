Imports LibSpacejockWin.Globals

Friend Class frmTask
    Inherits System.Windows.Forms.Form


    Public Sub New(ByVal JobID As String)
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.lblJobID.Text = JobID
        SetJobTooltip()
        ' A new task takes its ID from the job, so JobID must name an existing job.
        Me.lblTaskID.Text = cProject.cJobByID(JobID).NewTaskID
    End Sub
    Public Sub New(ByVal JobID As String, ByVal cTask As clsTask)
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' SetJobTooltip reads the job ID back from lblJobID, so the label must be set before
        ' calling it.
        Me.lblJobID.Text = JobID
        SetJobTooltip()
        Me.lblTaskID.Text = cTask.ID
        Me.txtTitle.Text = cTask.Title
        Me.txtDetails.Text = cTask.Details
    End Sub


    'Controls closure of form using Cancel button
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Hide()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    'Controls closure of form using Save button
    Private Sub cmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click
        ' Set before hiding so the caller sees OK; Cancel sets Cancel.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub SetJobTooltip()
        With cProject.cJobByID(Me.lblJobID.Text)
            Me.lblJobDesc.Text = .Title & vbCrLf & "for " & .Client
        End With
    End Sub

    Private Sub frmTask_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        cSettingsW.StoreWindowSettings("Task", Me)
    End Sub

    Private Sub frmTask_Load(sender As Object, e As EventArgs) Handles Me.Load

        Me.Icon = frmMain.Icon

        ' The "Task" key must match the one used when storing on close.
        cSettingsW.ReadWindowSettings("Task", Me, True)
    End Sub
End Class
