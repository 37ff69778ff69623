<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmJob
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public WithEvents txtID As System.Windows.Forms.TextBox
	Public WithEvents txtClient As System.Windows.Forms.TextBox
	Public WithEvents txtProject As System.Windows.Forms.TextBox
	Public WithEvents txtDetails As System.Windows.Forms.TextBox
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents cmdSave As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.Frame1 = New System.Windows.Forms.GroupBox()
		Me.txtID = New System.Windows.Forms.TextBox()
		Me.txtClient = New System.Windows.Forms.TextBox()
		Me.txtProject = New System.Windows.Forms.TextBox()
		Me.txtDetails = New System.Windows.Forms.TextBox()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.cmdSave = New System.Windows.Forms.Button()
		Me.cmdCancel = New System.Windows.Forms.Button()
		Me.Frame1.SuspendLayout()
		Me.SuspendLayout()
		'
		'Frame1
		'
		Me.Frame1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Frame1.Controls.Add(Me.txtID)
		Me.Frame1.Controls.Add(Me.txtClient)
		Me.Frame1.Controls.Add(Me.txtProject)
		Me.Frame1.Controls.Add(Me.txtDetails)
		Me.Frame1.Controls.Add(Me.Label1)
		Me.Frame1.Controls.Add(Me.Label2)
		Me.Frame1.Controls.Add(Me.Label3)
		Me.Frame1.Controls.Add(Me.Label4)
		Me.Frame1.Location = New System.Drawing.Point(4, 10)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Size = New System.Drawing.Size(476, 372)
		Me.Frame1.TabIndex = 2
		Me.Frame1.TabStop = False
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(14, 37)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(74, 27)
		Me.Label1.Text = "Job ID:"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'txtID
		'
		Me.txtID.Location = New System.Drawing.Point(99, 32)
		Me.txtID.Name = "txtID"
		Me.txtID.Size = New System.Drawing.Size(100, 29)
		Me.txtID.TabIndex = 0
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(14, 79)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(74, 27)
		Me.Label2.Text = "Client:"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'txtClient
		'
		Me.txtClient.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtClient.Location = New System.Drawing.Point(99, 74)
		Me.txtClient.Name = "txtClient"
		Me.txtClient.Size = New System.Drawing.Size(362, 29)
		Me.txtClient.TabIndex = 1
		'
		'Label3
		'
		Me.Label3.Location = New System.Drawing.Point(14, 121)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(74, 27)
		Me.Label3.Text = "Title:"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'txtProject
		'
		Me.txtProject.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtProject.Location = New System.Drawing.Point(99, 116)
		Me.txtProject.Name = "txtProject"
		Me.txtProject.Size = New System.Drawing.Size(362, 29)
		Me.txtProject.TabIndex = 2
		'
		'Label4
		'
		Me.Label4.Location = New System.Drawing.Point(14, 163)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(74, 27)
		Me.Label4.Text = "Details:"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'txtDetails
		'
		Me.txtDetails.AcceptsReturn = True
		Me.txtDetails.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtDetails.Location = New System.Drawing.Point(99, 158)
		Me.txtDetails.Multiline = True
		Me.txtDetails.Name = "txtDetails"
		Me.txtDetails.Size = New System.Drawing.Size(362, 190)
		Me.txtDetails.TabIndex = 3
		'
		'cmdSave
		'
		Me.cmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdSave.Location = New System.Drawing.Point(375, 414)
		Me.cmdSave.Name = "cmdSave"
		Me.cmdSave.Size = New System.Drawing.Size(92, 53)
		Me.cmdSave.TabIndex = 4
		Me.cmdSave.Text = "Save"
		Me.cmdSave.UseVisualStyleBackColor = True
		'
		'cmdCancel
		'
		Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cmdCancel.Location = New System.Drawing.Point(27, 414)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.Size = New System.Drawing.Size(92, 53)
		Me.cmdCancel.TabIndex = 5
		Me.cmdCancel.Text = "Cancel"
		Me.cmdCancel.UseVisualStyleBackColor = True
		'
		'frmJob
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 21.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(486, 485)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.cmdSave)
		Me.Controls.Add(Me.cmdCancel)
		Me.Font = New System.Drawing.Font("Segoe UI", 12.0!)
		Me.MinimumSize = New System.Drawing.Size(418, 459)
		Me.Name = "frmJob"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Job Details"
		Me.Frame1.ResumeLayout(False)
		Me.Frame1.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
#End Region
End Class
