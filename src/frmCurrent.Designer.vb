<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmCurrent
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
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
	Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents cmdStop As System.Windows.Forms.Button
    Public WithEvents lblFor As System.Windows.Forms.Label
    Public WithEvents lblElapsed As System.Windows.Forms.Label
    Public WithEvents lblDesc As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdStop = New System.Windows.Forms.Button()
        Me.lblFor = New System.Windows.Forms.Label()
        Me.lblElapsed = New System.Windows.Forms.Label()
        Me.lblDesc = New System.Windows.Forms.Label()
        Me.cmdPauseResume = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.lblPaused = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdStop
        '
        Me.cmdStop.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdStop.BackColor = System.Drawing.SystemColors.Control
        Me.cmdStop.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdStop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdStop.Location = New System.Drawing.Point(16, 137)
        Me.cmdStop.Name = "cmdStop"
        Me.cmdStop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdStop.Size = New System.Drawing.Size(88, 32)
        Me.cmdStop.TabIndex = 1
        Me.cmdStop.Text = "Stop"
        Me.cmdStop.UseVisualStyleBackColor = True
        '
        'lblFor
        '
        Me.lblFor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFor.BackColor = System.Drawing.Color.Transparent
        Me.lblFor.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFor.Location = New System.Drawing.Point(12, 53)
        Me.lblFor.Name = "lblFor"
        Me.lblFor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFor.Size = New System.Drawing.Size(274, 27)
        Me.lblFor.TabIndex = 3
        Me.lblFor.Text = "For"
        Me.lblFor.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblElapsed
        '
        Me.lblElapsed.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblElapsed.BackColor = System.Drawing.Color.Transparent
        Me.lblElapsed.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblElapsed.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblElapsed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblElapsed.Location = New System.Drawing.Point(10, 81)
        Me.lblElapsed.Name = "lblElapsed"
        Me.lblElapsed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblElapsed.Size = New System.Drawing.Size(276, 42)
        Me.lblElapsed.TabIndex = 2
        Me.lblElapsed.Text = "Time"
        Me.lblElapsed.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDesc
        '
        Me.lblDesc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDesc.BackColor = System.Drawing.Color.Transparent
        Me.lblDesc.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDesc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDesc.Location = New System.Drawing.Point(14, 11)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDesc.Size = New System.Drawing.Size(273, 27)
        Me.lblDesc.TabIndex = 0
        Me.lblDesc.Text = "Desc"
        Me.lblDesc.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmdPauseResume
        '
        Me.cmdPauseResume.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPauseResume.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPauseResume.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPauseResume.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPauseResume.Location = New System.Drawing.Point(190, 137)
        Me.cmdPauseResume.Name = "cmdPauseResume"
        Me.cmdPauseResume.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPauseResume.Size = New System.Drawing.Size(96, 32)
        Me.cmdPauseResume.TabIndex = 1
        Me.cmdPauseResume.Text = "Pause"
        Me.cmdPauseResume.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'lblPaused
        '
        Me.lblPaused.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblPaused.BackColor = System.Drawing.Color.Transparent
        Me.lblPaused.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPaused.ForeColor = System.Drawing.Color.Red
        Me.lblPaused.Location = New System.Drawing.Point(8, 137)
        Me.lblPaused.Name = "lblPaused"
        Me.lblPaused.Size = New System.Drawing.Size(279, 34)
        Me.lblPaused.TabIndex = 4
        Me.lblPaused.Text = "Paused"
        Me.lblPaused.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblPaused.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.lblElapsed)
        Me.Panel1.Controls.Add(Me.lblDesc)
        Me.Panel1.Controls.Add(Me.lblFor)
        Me.Panel1.Location = New System.Drawing.Point(0, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(292, 128)
        Me.Panel1.TabIndex = 5
        '
        'frmCurrent
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 21.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(297, 189)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.cmdPauseResume)
        Me.Controls.Add(Me.cmdStop)
        Me.Controls.Add(Me.lblPaused)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.Location = New System.Drawing.Point(4, 27)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(876, 230)
        Me.MinimumSize = New System.Drawing.Size(313, 230)
        Me.Name = "frmCurrent"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Current Task"
        Me.TopMost = True
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents cmdPauseResume As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents lblPaused As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
#End Region
End Class
