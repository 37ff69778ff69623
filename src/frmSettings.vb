' Settings dialog that fills its controls from DATAPATH and stored settings, then on OK checks the
' folder, saves the path and time format, and updates the shared DATAPATH.
Imports LibSpacejockWin.Globals

Public Class frmSettings


    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        ' Nothing is saved until the folder check passes, so a bad path leaves both settings
        ' untouched and the dialog open.
        If cFile.FolderExists(txtPath.Text) = False Then
            MsgBox("Please enter a valid path")
            Exit Sub
        End If

        cSettings.sSet("Datapath", cFile.AddSlashIfMissing(txtPath.Text))
        ' DATAPATH is read back from settings so it matches the stored path, which has a trailing
        ' slash added if one was missing.
        DATAPATH = cSettings.sGet("Datapath", DATAPATH)

        ' The index is saved rather than the text, so it depends on the TimeFormats order used in
        ' Load.
        cSettings.sSet("TimeFormat", cmbTimeFormat.SelectedIndex)

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub txtPath_TextChanged(sender As Object, e As EventArgs) Handles txtPath.TextChanged
    End Sub


    Private Sub frmSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtPath.Text = DATAPATH
        cmbTimeFormat.Items.Clear()
        Dim idx As Integer

        For Each t In TimeFormats
            cmbTimeFormat.Items.Add(t)
        Next

        idx = cSettings.sGet("TimeFormat", 0)
        cmbTimeFormat.SelectedIndex = idx
    End Sub

    Private Sub cmdPickPath_Click(sender As Object, e As EventArgs) Handles cmdPickPath.Click
        Dim s As String

        s = cFileSel.GetPath(txtPath.Text, False)
        ' An empty result leaves the current path as it was.
        If s <> "" Then txtPath.Text = s
    End Sub
End Class
