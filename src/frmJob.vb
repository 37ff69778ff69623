Imports LibSpacejockWin.Globals

Friend Class frmJob
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' True only once Save has been clicked; Cancel and closing the window leave it False.
    ''' </summary>
    Public Saved As Boolean

    Public Sub NewJob()
        Me.txtID.Text = cProject.NewJobID
        Me.ShowDialog()
    End Sub

    Public Sub EditJob(ByVal JobID As String)
        With cProject.cJobByID(JobID)
            Me.txtID.Text = .ID
            Me.txtClient.Text = .Client
            Me.txtProject.Text = .Title
            Me.txtDetails.Text = .Details
        End With
        Me.ShowDialog()
    End Sub

    'Controls closure of form using Cancel button
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Hide()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    'Controls closure of form using Save button
    Private Sub cmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click
        Saved = True
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub frmJob_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        cSettingsW.StoreWindowSettings("Job", Me)
    End Sub

    Private Sub frmJob_Load(sender As Object, e As EventArgs) Handles Me.Load

        Me.Icon = frmMain.Icon

        ' The "Job" key must match the one used when storing on close.
        cSettingsW.ReadWindowSettings("Job", Me, True)
    End Sub
End Class
