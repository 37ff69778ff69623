' Stand-in for the maker's shared library (LibSpacejockWin.Globals), which can't be had: the
' pickers for a file name, a folder, dates and a time, written from the program's calls.
Namespace LibSpacejockWin.Globals

    ''' <summary>
    ''' A small modal dialog: captioned inputs stacked above OK and Cancel.
    ''' </summary>
    Friend Class frmPick
        Inherits Form

        Private ReadOnly pnlInputs As New FlowLayoutPanel With {.FlowDirection = FlowDirection.TopDown, .AutoSize = True, .Dock = DockStyle.Fill, .Padding = New Padding(8)}

        Public Sub New(Title As String)
            Text = Title
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterParent
            MinimizeBox = False
            MaximizeBox = False
            AutoSize = True
            AutoSizeMode = AutoSizeMode.GrowAndShrink
            Controls.Add(pnlInputs)
        End Sub

        Public Function AddInput(Of T As Control)(Caption As String, Input As T) As T
            pnlInputs.Controls.Add(New Label With {.Text = Caption, .AutoSize = True})
            Input.Width = 360
            pnlInputs.Controls.Add(Input)
            Return Input
        End Function

        ''' <summary>
        ''' A text box with a Browse button that fills it from what Browse returns.
        ''' </summary>
        Public Function AddPathInput(Caption As String, Value As String, Browse As Func(Of String, String)) As TextBox
            Dim Input As TextBox = AddInput(Caption, New TextBox With {.Text = Value})
            Dim cmdBrowse As New Button With {.Text = "Browse...", .AutoSize = True}
            AddHandler cmdBrowse.Click, Sub()
                                            Dim Chosen As String = Browse(Input.Text)
                                            If Chosen <> "" Then Input.Text = Chosen
                                        End Sub
            pnlInputs.Controls.Add(cmdBrowse)
            Return Input
        End Function

        Public Function Ask() As Boolean
            Dim pnlButtons As New FlowLayoutPanel With {.AutoSize = True}
            Dim cmdOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
            Dim cmdCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
            pnlButtons.Controls.AddRange({cmdOK, cmdCancel})
            pnlInputs.Controls.Add(pnlButtons)
            AcceptButton = cmdOK
            CancelButton = cmdCancel
            Return ShowDialog() = DialogResult.OK
        End Function
    End Class

    Public Class clsFileSel
        ''' <summary>
        ''' The file to write, or "" on Cancel. Filter is a pattern such as *.csv.
        ''' </summary>
        Public Function GetOutputFilename(Title As String, Folder As String, DefaultName As String, Filter As String) As String
            Using Pick As New frmPick(Title)
                Dim Input As TextBox = Pick.AddPathInput("File:", IO.Path.Combine(Folder, DefaultName),
                    Function(Current)
                        Using Dialog As New SaveFileDialog With {.Title = Title, .Filter = Filter & "|" & Filter, .FileName = Current}
                            Return If(Dialog.ShowDialog() = DialogResult.OK, Dialog.FileName, "")
                        End Using
                    End Function)
                Return If(Pick.Ask(), Input.Text, "")
            End Using
        End Function

        ''' <summary>
        ''' A folder, or "" on Cancel.
        ''' </summary>
        Public Function GetPath(StartFolder As String, ShowNewFolderButton As Boolean) As String
            Using Pick As New frmPick("Choose a folder")
                Dim Input As TextBox = Pick.AddPathInput("Folder:", StartFolder,
                    Function(Current)
                        Using Dialog As New FolderBrowserDialog With {.SelectedPath = Current, .ShowNewFolderButton = ShowNewFolderButton}
                            Return If(Dialog.ShowDialog() = DialogResult.OK, Dialog.SelectedPath, "")
                        End Using
                    End Function)
                Return If(Pick.Ask(), Input.Text, "")
            End Using
        End Function
    End Class

    Public Class clsGetDate
        ''' <summary>
        ''' The start of the first day and the last moment of the second, so the end day counts.
        ''' Leaves both dates as they were on Cancel.
        ''' </summary>
        Public Sub GetStartAndEndDate(ByRef StartDate As Date, ByRef EndDate As Date, StartCaption As String, EndCaption As String)
            Using Pick As New frmPick(StartCaption & " - " & EndCaption)
                Dim dtpStart As DateTimePicker = Pick.AddInput(StartCaption, New DateTimePicker)
                Dim dtpEnd As DateTimePicker = Pick.AddInput(EndCaption, New DateTimePicker)
                If Pick.Ask() Then
                    StartDate = dtpStart.Value.Date
                    EndDate = dtpEnd.Value.Date.AddDays(1).AddTicks(-1)
                End If
            End Using
        End Sub

        ''' <summary>
        ''' Date.FromOADate(0) on Cancel.
        ''' </summary>
        Public Function GetDate(Title As String, DefaultDate As Date) As Date
            Using Pick As New frmPick(Title)
                Dim dtpDate As DateTimePicker = Pick.AddInput(Title, New DateTimePicker With {.Value = DefaultDate})
                Return If(Pick.Ask(), dtpDate.Value.Date, Date.FromOADate(0))
            End Using
        End Function
    End Class

    Public Class clsGetTime
        ''' <summary>
        ''' Date.FromOADate(0) on Cancel.
        ''' </summary>
        Public Function GetTime(DefaultTime As Date, ShowSeconds As Boolean, Title As String) As Date
            Using Pick As New frmPick(If(Title = "", "Enter time", Title))
                Dim dtpTime As DateTimePicker = Pick.AddInput("Time:", New DateTimePicker With {
                    .Format = DateTimePickerFormat.Custom, .CustomFormat = If(ShowSeconds, "HH:mm:ss", "HH:mm"), .ShowUpDown = True,
                    .Value = Date.Today.Add(DefaultTime.TimeOfDay)})
                Return If(Pick.Ask(), dtpTime.Value, Date.FromOADate(0))
            End Using
        End Function
    End Class
End Namespace
