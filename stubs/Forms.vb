' Stand-in for the maker's shared library (LibSpacejockWin), which can't be had: the splash,
' about, registration and update windows, written from the program's calls.
Imports LibSpacejockWin.Globals

Namespace LibSpacejockWin

    Public Class frmSplash
        Inherits Form

        Public lblStatus As New Label With {.Dock = DockStyle.Bottom, .TextAlign = ContentAlignment.MiddleCenter, .Height = 24}

        Public Sub New(Image As Image)
            FormBorderStyle = FormBorderStyle.None
            StartPosition = FormStartPosition.CenterScreen
            ShowInTaskbar = False
            ClientSize = New Size(Image.Width, Image.Height + lblStatus.Height)
            Controls.Add(New PictureBox With {.Image = Image, .Dock = DockStyle.Fill})
            Controls.Add(lblStatus)
        End Sub
    End Class

    ''' <summary>
    ''' Shows the program's name and version.
    ''' </summary>
    Public Class frmAbout
        Inherits Form

        Public Sub New()
            Text = "About " & Application.ProductName
            StartPosition = FormStartPosition.CenterScreen
            ClientSize = New Size(320, 120)
            Dim cmdOK As New Button With {.Text = "OK", .Dock = DockStyle.Bottom}
            AddHandler cmdOK.Click, Sub() Close()
            Controls.Add(New Label With {.Text = Application.ProductName & vbCrLf & "Version " & Application.ProductVersion,
                                         .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter})
            Controls.Add(cmdOK)
        End Sub

        ''' <summary>
        ''' This stand-in shows no donation link, so there is nothing to hide.
        ''' </summary>
        Public Sub HideDonate()
        End Sub
    End Class

    ''' <summary>
    ''' Takes a name and a serial and keeps them in the settings as RegName and RegSer; whether
    ''' they register the program is for cReg.PassedReg.
    ''' </summary>
    Public Class frmReg
        Inherits Form

        Public txtName As New TextBox With {.Dock = DockStyle.Top}
        Public txtSerial As New TextBox With {.Dock = DockStyle.Top}

        Public Sub New(ProgCode As String, ProgName As String)
            Text = "Register " & ProgName
            StartPosition = FormStartPosition.CenterScreen
            ClientSize = New Size(360, 130)
            Dim cmdOK As New Button With {.Text = "OK", .Dock = DockStyle.Bottom}
            AddHandler cmdOK.Click, Sub()
                                        cSettings.sSet("RegName", txtName.Text)
                                        cSettings.sSet("RegSer", txtSerial.Text)
                                        Close()
                                    End Sub
            Controls.AddRange({txtSerial, New Label With {.Text = "Serial:", .Dock = DockStyle.Top},
                               txtName, New Label With {.Text = "Name:", .Dock = DockStyle.Top}, cmdOK})
        End Sub
    End Class

    ''' <summary>
    ''' Fetches the version text the update source offers and compares it with the program's. A
    ''' newer one can be downloaded from the same place; settings AutoCheckUpdates and
    ''' LastUpdateCheck steer the check made by itself.
    ''' </summary>
    Public Class frmUpdater
        Inherits Form

        Public Event NewVersionAvailable(VersionString As String)
        Public Event Status(Message As String)
        Public Event Finished()
        Public Event InstallFile(SaveToFolder As String, UpdateFilename As String)

        Private ReadOnly mvarSettingsFile As String
        Private mvarDownloadLink As Uri
        Private mvarSaveFolder As String
        Private mvarUpdateFilename As String
        Public txtDetails As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical, .Dock = DockStyle.Fill}
        Public WithEvents cmdDownload As New Button With {.Text = "Download", .Dock = DockStyle.Bottom}

        Public Sub New(SettingsFile As String, Beta As Boolean)
            mvarSettingsFile = SettingsFile
            Text = "Update available"
            ClientSize = New Size(420, 300)
            Controls.AddRange({txtDetails, cmdDownload})
        End Sub

        Public ReadOnly Property NoAutoCheck() As Boolean
            Get
                Return Not cSettings.sGet("AutoCheckUpdates", True)
            End Get
        End Property

        ''' <summary>
        ''' True when no check was made in the last seven days.
        ''' </summary>
        Public ReadOnly Property DoCheckNow() As Boolean
            Get
                Dim LastCheck As Date
                If Not Date.TryParse(cSettings.sGet("LastUpdateCheck", ""), Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, LastCheck) Then Return True
                Return Now.Subtract(LastCheck).TotalDays > 7
            End Get
        End Property

        Public Sub CheckForUpdate(SuppressForm As Boolean, VersionLink As String, DetailsLink As String, UpdateFilename As String,
                                  SaveFolder As String, CurrentVersion As String, ProductName As String)
            Try
                cSettings.sSet("LastUpdateCheck", Now.ToString("s"))
                cSettings.SaveSettings(mvarSettingsFile)
                Dim Offered As String
                Using Client As New Net.WebClient
                    Offered = Client.DownloadString(New Uri(VersionLink)).Trim()
                    If New Version(Offered) > New Version(CurrentVersion) Then
                        RaiseEvent NewVersionAvailable(ProductName & " " & Offered)
                        If Not SuppressForm Then
                            txtDetails.Text = Client.DownloadString(New Uri(DetailsLink))
                            mvarDownloadLink = New Uri(New Uri(VersionLink), UpdateFilename)
                            mvarSaveFolder = SaveFolder
                            mvarUpdateFilename = UpdateFilename
                            ShowDialog()
                        End If
                    Else
                        RaiseEvent Status(ProductName & " " & CurrentVersion & " is up to date (" & Offered & " offered).")
                    End If
                End Using
            Catch ex As Exception
                cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
                RaiseEvent Status("Unable to check for an update: " & ex.Message)
            End Try
            RaiseEvent Finished()
        End Sub

        Private Sub cmdDownload_Click(sender As Object, e As EventArgs) Handles cmdDownload.Click
            Try
                Using Client As New Net.WebClient
                    Client.DownloadFile(mvarDownloadLink, IO.Path.Combine(mvarSaveFolder, mvarUpdateFilename))
                End Using
                RaiseEvent InstallFile(mvarSaveFolder, mvarUpdateFilename)
                RaiseEvent Status(mvarUpdateFilename & " downloaded; it runs when the program quits.")
            Catch ex As Exception
                cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
                RaiseEvent Status("Unable to download the update: " & ex.Message)
            End Try
            Close()
        End Sub
    End Class
End Namespace
