<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmTime
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()>
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()>
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents lblStartDate As System.Windows.Forms.Label
	Public WithEvents lblStartTime As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents cmbTask As System.Windows.Forms.ComboBox
	Public WithEvents cmbJob As System.Windows.Forms.ComboBox
	Public WithEvents cmdSave As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.Frame1 = New System.Windows.Forms.GroupBox()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.txtSeconds = New System.Windows.Forms.TextBox()
		Me.txtMinutes = New System.Windows.Forms.TextBox()
		Me.txtHours = New System.Windows.Forms.TextBox()
		Me.txtDays = New System.Windows.Forms.TextBox()
		Me.lblStartDate = New System.Windows.Forms.Label()
		Me.lblStartTime = New System.Windows.Forms.Label()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.cmbTask = New System.Windows.Forms.ComboBox()
		Me.cmbJob = New System.Windows.Forms.ComboBox()
		Me.cmdSave = New System.Windows.Forms.Button()
		Me.cmdCancel = New System.Windows.Forms.Button()
		Me.Frame1.SuspendLayout()
		Me.SuspendLayout()
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(Me.Label5)
		Me.Frame1.Controls.Add(Me.Label4)
		Me.Frame1.Controls.Add(Me.Label3)
		Me.Frame1.Controls.Add(Me.Label2)
		Me.Frame1.Controls.Add(Me.txtSeconds)
		Me.Frame1.Controls.Add(Me.txtMinutes)
		Me.Frame1.Controls.Add(Me.txtHours)
		Me.Frame1.Controls.Add(Me.txtDays)
		Me.Frame1.Controls.Add(Me.lblStartDate)
		Me.Frame1.Controls.Add(Me.lblStartTime)
		Me.Frame1.Controls.Add(Me.Label6)
		Me.Frame1.Controls.Add(Me.Label1)
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(16, 128)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(348, 163)
		Me.Frame1.TabIndex = 4
		Me.Frame1.TabStop = False
		'
		'Label5
		'
		Me.Label5.AutoSize = True
		Me.Label5.Location = New System.Drawing.Point(308, 126)
		Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(19, 21)
		Me.Label5.TabIndex = 12
		Me.Label5.Text = "S"
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'Label4
		'
		Me.Label4.AutoSize = True
		Me.Label4.Location = New System.Drawing.Point(250, 126)
		Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(24, 21)
		Me.Label4.TabIndex = 12
		Me.Label4.Text = "M"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.Location = New System.Drawing.Point(195, 126)
		Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(21, 21)
		Me.Label3.TabIndex = 12
		Me.Label3.Text = "H"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.Location = New System.Drawing.Point(130, 126)
		Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(21, 21)
		Me.Label2.TabIndex = 12
		Me.Label2.Text = "D"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'txtSeconds
		'
		Me.txtSeconds.Location = New System.Drawing.Point(297, 89)
		Me.txtSeconds.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.txtSeconds.Name = "txtSeconds"
		Me.txtSeconds.Size = New System.Drawing.Size(40, 29)
		Me.txtSeconds.TabIndex = 5
		'
		'txtMinutes
		'
		Me.txtMinutes.Location = New System.Drawing.Point(240, 89)
		Me.txtMinutes.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.txtMinutes.Name = "txtMinutes"
		Me.txtMinutes.Size = New System.Drawing.Size(40, 29)
		Me.txtMinutes.TabIndex = 4
		'
		'txtHours
		'
		Me.txtHours.Location = New System.Drawing.Point(184, 89)
		Me.txtHours.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.txtHours.Name = "txtHours"
		Me.txtHours.Size = New System.Drawing.Size(40, 29)
		Me.txtHours.TabIndex = 3
		'
		'txtDays
		'
		Me.txtDays.Location = New System.Drawing.Point(122, 89)
		Me.txtDays.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.txtDays.Name = "txtDays"
		Me.txtDays.Size = New System.Drawing.Size(40, 29)
		Me.txtDays.TabIndex = 2
		'
		'lblStartDate
		'
		Me.lblStartDate.BackColor = System.Drawing.SystemColors.Window
		Me.lblStartDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblStartDate.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblStartDate.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblStartDate.Location = New System.Drawing.Point(98, 32)
		Me.lblStartDate.Name = "lblStartDate"
		Me.lblStartDate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblStartDate.Size = New System.Drawing.Size(132, 37)
		Me.lblStartDate.TabIndex = 10
		Me.lblStartDate.Text = "Label1"
		Me.lblStartDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblStartTime
		'
		Me.lblStartTime.BackColor = System.Drawing.SystemColors.Window
		Me.lblStartTime.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblStartTime.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblStartTime.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblStartTime.Location = New System.Drawing.Point(236, 32)
		Me.lblStartTime.Name = "lblStartTime"
		Me.lblStartTime.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblStartTime.Size = New System.Drawing.Size(104, 37)
		Me.lblStartTime.TabIndex = 8
		Me.lblStartTime.Text = "Label1"
		Me.lblStartTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'Label6
		'
		Me.Label6.BackColor = System.Drawing.SystemColors.Control
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label6.Location = New System.Drawing.Point(6, 94)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(82, 24)
		Me.Label6.TabIndex = 6
		Me.Label6.Text = "Elapsed:"
		Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(9, 40)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(60, 23)
		Me.Label1.TabIndex = 6
		Me.Label1.Text = "Start:"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'cmbTask
		'
		Me.cmbTask.BackColor = System.Drawing.SystemColors.Window
		Me.cmbTask.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbTask.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbTask.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbTask.Location = New System.Drawing.Point(18, 74)
		Me.cmbTask.Name = "cmbTask"
		Me.cmbTask.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbTask.Size = New System.Drawing.Size(344, 29)
		Me.cmbTask.TabIndex = 1
		'
		'cmbJob
		'
		Me.cmbJob.BackColor = System.Drawing.SystemColors.Window
		Me.cmbJob.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbJob.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbJob.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbJob.Location = New System.Drawing.Point(18, 21)
		Me.cmbJob.Name = "cmbJob"
		Me.cmbJob.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbJob.Size = New System.Drawing.Size(344, 29)
		Me.cmbJob.TabIndex = 0
		'
		'cmdSave
		'
		Me.cmdSave.BackColor = System.Drawing.SystemColors.Control
		Me.cmdSave.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSave.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSave.Location = New System.Drawing.Point(273, 320)
		Me.cmdSave.Name = "cmdSave"
		Me.cmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSave.Size = New System.Drawing.Size(92, 48)
		Me.cmdSave.TabIndex = 1
		Me.cmdSave.Text = "Ok"
		Me.cmdSave.UseVisualStyleBackColor = True
		'
		'cmdCancel
		'
		Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCancel.Location = New System.Drawing.Point(22, 320)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(92, 48)
		Me.cmdCancel.TabIndex = 0
		Me.cmdCancel.Text = "Cancel"
		Me.cmdCancel.UseVisualStyleBackColor = True
		'
		'frmTime
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 21.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(381, 386)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.cmbTask)
		Me.Controls.Add(Me.cmbJob)
		Me.Controls.Add(Me.cmdSave)
		Me.Controls.Add(Me.cmdCancel)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Segoe UI", 12.0!)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(4, 27)
		Me.MaximizeBox = False
		Me.Name = "frmTime"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Time Details"
		Me.Frame1.ResumeLayout(False)
		Me.Frame1.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
	Public WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents txtSeconds As System.Windows.Forms.TextBox
	Friend WithEvents txtMinutes As System.Windows.Forms.TextBox
	Friend WithEvents txtHours As System.Windows.Forms.TextBox
	Friend WithEvents txtDays As System.Windows.Forms.TextBox
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
#End Region
End Class
