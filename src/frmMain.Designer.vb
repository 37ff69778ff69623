<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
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
    Public WithEvents _ListHours_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
    Public WithEvents _ListHours_ColumnHeader_2 As System.Windows.Forms.ColumnHeader
    Public WithEvents _ListHours_ColumnHeader_3 As System.Windows.Forms.ColumnHeader
    Public WithEvents ListHours As System.Windows.Forms.ListView
    Public WithEvents _ListJobs_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
    Public WithEvents _ListJobs_ColumnHeader_2 As System.Windows.Forms.ColumnHeader
    Public WithEvents _ListJobs_ColumnHeader_3 As System.Windows.Forms.ColumnHeader
    Public WithEvents _ListJobs_ColumnHeader_4 As System.Windows.Forms.ColumnHeader
    Public WithEvents ListJobs As System.Windows.Forms.ListView
    Public WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuJob As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuTask As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuTimes As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuStaff As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.cmdStop = New System.Windows.Forms.Button()
        Me.cmdStart = New System.Windows.Forms.Button()
        Me.ListHours = New System.Windows.Forms.ListView()
        Me._ListHours_ColumnHeader_1 = New System.Windows.Forms.ColumnHeader()
        Me._ListHours_ColumnHeader_2 = New System.Windows.Forms.ColumnHeader()
        Me._ListHours_ColumnHeader_3 = New System.Windows.Forms.ColumnHeader()
        Me.ctxTime = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddTimeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditSelectedTimeToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAggregateTimes = New System.Windows.Forms.ToolStripMenuItem()
        Me.MergeSelectedTimesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteSelectedTimesToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTimes = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListJobs = New System.Windows.Forms.ListView()
        Me._ListJobs_ColumnHeader_1 = New System.Windows.Forms.ColumnHeader()
        Me._ListJobs_ColumnHeader_2 = New System.Windows.Forms.ColumnHeader()
        Me._ListJobs_ColumnHeader_3 = New System.Windows.Forms.ColumnHeader()
        Me._ListJobs_ColumnHeader_4 = New System.Windows.Forms.ColumnHeader()
        Me.ctxJob = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddJobToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditJob = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddTaskToJob = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDeleteSelectedJob = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuJob = New System.Windows.Forms.ToolStripMenuItem()
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportTAM1DataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AllJobsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.JobDetailedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintJob = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintTask = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTask = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxTask = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuAddTask = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditTask = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDeleteSelected = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuStaff = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxStaff = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckForUpdateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DebugToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckForBETAUpdateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewLogFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RegisterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ListTasks = New System.Windows.Forms.ListView()
        Me._ListTasks_ColumnHeader_1 = New System.Windows.Forms.ColumnHeader()
        Me._ListTasks_ColumnHeader_2 = New System.Windows.Forms.ColumnHeader()
        Me._ListTasks_ColumnHeader_3 = New System.Windows.Forms.ColumnHeader()
        Me.ListStaff = New System.Windows.Forms.ListView()
        Me._ListStaff_ColumnHeader_1 = New System.Windows.Forms.ColumnHeader()
        Me._ListStaff_ColumnHeader_2 = New System.Windows.Forms.ColumnHeader()
        Me.TimerUpdate = New System.Windows.Forms.Timer(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tssStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ctxSysTray = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ShowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.QuitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.ctxTime.SuspendLayout()
        Me.ctxJob.SuspendLayout()
        Me.MainMenu1.SuspendLayout()
        Me.ctxTask.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.ctxSysTray.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdStop
        '
        Me.cmdStop.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.cmdStop.BackColor = System.Drawing.SystemColors.Control
        Me.cmdStop.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdStop.Enabled = False
        Me.cmdStop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdStop.Location = New System.Drawing.Point(966, 82)
        Me.cmdStop.Name = "cmdStop"
        Me.cmdStop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdStop.Size = New System.Drawing.Size(80, 47)
        Me.cmdStop.TabIndex = 8
        Me.cmdStop.Text = "Stop"
        Me.ToolTip1.SetToolTip(Me.cmdStop, "Stop working on selected task")
        Me.cmdStop.UseVisualStyleBackColor = True
        '
        'cmdStart
        '
        Me.cmdStart.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.cmdStart.BackColor = System.Drawing.SystemColors.Control
        Me.cmdStart.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdStart.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdStart.Location = New System.Drawing.Point(966, 29)
        Me.cmdStart.Name = "cmdStart"
        Me.cmdStart.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdStart.Size = New System.Drawing.Size(80, 47)
        Me.cmdStart.TabIndex = 7
        Me.cmdStart.Text = "Start"
        Me.ToolTip1.SetToolTip(Me.cmdStart, "Start working on selected task")
        Me.cmdStart.UseVisualStyleBackColor = True
        '
        'ListHours
        '
        Me.ListHours.BackColor = System.Drawing.SystemColors.Window
        Me.ListHours.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ListHours.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._ListHours_ColumnHeader_1, Me._ListHours_ColumnHeader_2, Me._ListHours_ColumnHeader_3})
        Me.ListHours.ContextMenuStrip = Me.ctxTime
        Me.ListHours.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListHours.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListHours.FullRowSelect = True
        Me.ListHours.HideSelection = False
        Me.ListHours.Location = New System.Drawing.Point(4, 5)
        Me.ListHours.Name = "ListHours"
        Me.ListHours.Size = New System.Drawing.Size(1062, 145)
        Me.ListHours.TabIndex = 4
        Me.ListHours.UseCompatibleStateImageBehavior = False
        Me.ListHours.View = System.Windows.Forms.View.Details
        '
        '_ListHours_ColumnHeader_1
        '
        Me._ListHours_ColumnHeader_1.Text = "Start"
        Me._ListHours_ColumnHeader_1.Width = 145
        '
        '_ListHours_ColumnHeader_2
        '
        Me._ListHours_ColumnHeader_2.Text = "End"
        Me._ListHours_ColumnHeader_2.Width = 166
        '
        '_ListHours_ColumnHeader_3
        '
        Me._ListHours_ColumnHeader_3.Text = "Elapsed"
        Me._ListHours_ColumnHeader_3.Width = 229
        '
        'ctxTime
        '
        Me.ctxTime.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddTimeToolStripMenuItem, Me.EditSelectedTimeToolStripMenuItem2, Me.ToolStripSeparator5, Me.mnuAggregateTimes, Me.MergeSelectedTimesToolStripMenuItem, Me.ToolStripSeparator3, Me.DeleteSelectedTimesToolStripMenuItem2})
        Me.ctxTime.Name = "ctxTime"
        Me.ctxTime.OwnerItem = Me.mnuTimes
        Me.ctxTime.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ctxTime.ShowImageMargin = False
        Me.ctxTime.Size = New System.Drawing.Size(188, 146)
        '
        'AddTimeToolStripMenuItem
        '
        Me.AddTimeToolStripMenuItem.Name = "AddTimeToolStripMenuItem"
        Me.AddTimeToolStripMenuItem.Size = New System.Drawing.Size(187, 26)
        Me.AddTimeToolStripMenuItem.Text = "Add new time"
        '
        'EditSelectedTimeToolStripMenuItem2
        '
        Me.EditSelectedTimeToolStripMenuItem2.Name = "EditSelectedTimeToolStripMenuItem2"
        Me.EditSelectedTimeToolStripMenuItem2.Size = New System.Drawing.Size(187, 26)
        Me.EditSelectedTimeToolStripMenuItem2.Text = "Edit selected"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(184, 6)
        '
        'mnuAggregateTimes
        '
        Me.mnuAggregateTimes.Name = "mnuAggregateTimes"
        Me.mnuAggregateTimes.Size = New System.Drawing.Size(187, 26)
        Me.mnuAggregateTimes.Text = "Aggregate selected"
        '
        'MergeSelectedTimesToolStripMenuItem
        '
        Me.MergeSelectedTimesToolStripMenuItem.Name = "MergeSelectedTimesToolStripMenuItem"
        Me.MergeSelectedTimesToolStripMenuItem.Size = New System.Drawing.Size(187, 26)
        Me.MergeSelectedTimesToolStripMenuItem.Text = "Merge selected"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(184, 6)
        '
        'DeleteSelectedTimesToolStripMenuItem2
        '
        Me.DeleteSelectedTimesToolStripMenuItem2.Name = "DeleteSelectedTimesToolStripMenuItem2"
        Me.DeleteSelectedTimesToolStripMenuItem2.Size = New System.Drawing.Size(187, 26)
        Me.DeleteSelectedTimesToolStripMenuItem2.Text = "Delete selected"
        '
        'mnuTimes
        '
        Me.mnuTimes.DropDown = Me.ctxTime
        Me.mnuTimes.Name = "mnuTimes"
        Me.mnuTimes.Size = New System.Drawing.Size(63, 25)
        Me.mnuTimes.Text = "Times"
        '
        'ListJobs
        '
        Me.ListJobs.BackColor = System.Drawing.SystemColors.Window
        Me.ListJobs.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ListJobs.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._ListJobs_ColumnHeader_1, Me._ListJobs_ColumnHeader_2, Me._ListJobs_ColumnHeader_3, Me._ListJobs_ColumnHeader_4})
        Me.ListJobs.ContextMenuStrip = Me.ctxJob
        Me.ListJobs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListJobs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListJobs.FullRowSelect = True
        Me.ListJobs.HideSelection = False
        Me.ListJobs.Location = New System.Drawing.Point(4, 5)
        Me.ListJobs.Name = "ListJobs"
        Me.ListJobs.Size = New System.Drawing.Size(1062, 392)
        Me.ListJobs.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ListJobs.TabIndex = 0
        Me.ListJobs.UseCompatibleStateImageBehavior = False
        Me.ListJobs.View = System.Windows.Forms.View.Details
        '
        '_ListJobs_ColumnHeader_1
        '
        Me._ListJobs_ColumnHeader_1.Text = "JobNum"
        Me._ListJobs_ColumnHeader_1.Width = 107
        '
        '_ListJobs_ColumnHeader_2
        '
        Me._ListJobs_ColumnHeader_2.Text = "Client"
        Me._ListJobs_ColumnHeader_2.Width = 136
        '
        '_ListJobs_ColumnHeader_3
        '
        Me._ListJobs_ColumnHeader_3.Text = "Description"
        Me._ListJobs_ColumnHeader_3.Width = 261
        '
        '_ListJobs_ColumnHeader_4
        '
        Me._ListJobs_ColumnHeader_4.Text = "Elapsed Time"
        Me._ListJobs_ColumnHeader_4.Width = 120
        '
        'ctxJob
        '
        Me.ctxJob.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddJobToolStripMenuItem, Me.mnuEditJob, Me.mnuAddTaskToJob, Me.ToolStripSeparator1, Me.mnuDeleteSelectedJob})
        Me.ctxJob.Name = "ctxJob"
        Me.ctxJob.OwnerItem = Me.mnuJob
        Me.ctxJob.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ctxJob.ShowImageMargin = False
        Me.ctxJob.Size = New System.Drawing.Size(220, 114)
        '
        'AddJobToolStripMenuItem
        '
        Me.AddJobToolStripMenuItem.Name = "AddJobToolStripMenuItem"
        Me.AddJobToolStripMenuItem.Size = New System.Drawing.Size(219, 26)
        Me.AddJobToolStripMenuItem.Text = "Add new job"
        '
        'mnuEditJob
        '
        Me.mnuEditJob.Name = "mnuEditJob"
        Me.mnuEditJob.Size = New System.Drawing.Size(219, 26)
        Me.mnuEditJob.Text = "Edit selected"
        '
        'mnuAddTaskToJob
        '
        Me.mnuAddTaskToJob.Name = "mnuAddTaskToJob"
        Me.mnuAddTaskToJob.Size = New System.Drawing.Size(219, 26)
        Me.mnuAddTaskToJob.Text = "Add task to selected job"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(216, 6)
        '
        'mnuDeleteSelectedJob
        '
        Me.mnuDeleteSelectedJob.Name = "mnuDeleteSelectedJob"
        Me.mnuDeleteSelectedJob.Size = New System.Drawing.Size(219, 26)
        Me.mnuDeleteSelectedJob.Text = "Delete selected"
        '
        'mnuJob
        '
        Me.mnuJob.DropDown = Me.ctxJob
        Me.mnuJob.Name = "mnuJob"
        Me.mnuJob.Size = New System.Drawing.Size(46, 25)
        Me.mnuJob.Text = "Job"
        '
        'MainMenu1
        '
        Me.MainMenu1.BackColor = System.Drawing.SystemColors.Control
        Me.MainMenu1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.EditToolStripMenuItem, Me.PrintToolStripMenuItem, Me.mnuJob, Me.mnuTask, Me.mnuTimes, Me.mnuStaff, Me.ToolsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Padding = New System.Windows.Forms.Padding(6, 3, 0, 3)
        Me.MainMenu1.Size = New System.Drawing.Size(1070, 31)
        Me.MainMenu1.TabIndex = 6
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImportTAM1DataToolStripMenuItem, Me.ExportToolStripMenuItem, Me.ToolStripSeparator4, Me.mnuExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(46, 25)
        Me.mnuFile.Text = "File"
        '
        'ImportTAM1DataToolStripMenuItem
        '
        Me.ImportTAM1DataToolStripMenuItem.Name = "ImportTAM1DataToolStripMenuItem"
        Me.ImportTAM1DataToolStripMenuItem.Size = New System.Drawing.Size(205, 26)
        Me.ImportTAM1DataToolStripMenuItem.Text = "Import TAM1 data"
        '
        'ExportToolStripMenuItem
        '
        Me.ExportToolStripMenuItem.Name = "ExportToolStripMenuItem"
        Me.ExportToolStripMenuItem.Size = New System.Drawing.Size(205, 26)
        Me.ExportToolStripMenuItem.Text = "Export"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(202, 6)
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Size = New System.Drawing.Size(205, 26)
        Me.mnuExit.Text = "Quit"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SettingsToolStripMenuItem})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(48, 25)
        Me.EditToolStripMenuItem.Text = "Edit"
        '
        'SettingsToolStripMenuItem
        '
        Me.SettingsToolStripMenuItem.Name = "SettingsToolStripMenuItem"
        Me.SettingsToolStripMenuItem.Size = New System.Drawing.Size(136, 26)
        Me.SettingsToolStripMenuItem.Text = "Settings"
        '
        'PrintToolStripMenuItem
        '
        Me.PrintToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AllJobsToolStripMenuItem, Me.ToolStripSeparator7, Me.JobDetailedToolStripMenuItem, Me.mnuPrintJob, Me.mnuPrintTask})
        Me.PrintToolStripMenuItem.Name = "PrintToolStripMenuItem"
        Me.PrintToolStripMenuItem.Size = New System.Drawing.Size(55, 25)
        Me.PrintToolStripMenuItem.Text = "Print"
        '
        'AllJobsToolStripMenuItem
        '
        Me.AllJobsToolStripMenuItem.Name = "AllJobsToolStripMenuItem"
        Me.AllJobsToolStripMenuItem.Size = New System.Drawing.Size(237, 26)
        Me.AllJobsToolStripMenuItem.Text = "All Jobs"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(234, 6)
        '
        'JobDetailedToolStripMenuItem
        '
        Me.JobDetailedToolStripMenuItem.Name = "JobDetailedToolStripMenuItem"
        Me.JobDetailedToolStripMenuItem.Size = New System.Drawing.Size(237, 26)
        Me.JobDetailedToolStripMenuItem.Text = "Selected Job (Detailed)"
        '
        'mnuPrintJob
        '
        Me.mnuPrintJob.Name = "mnuPrintJob"
        Me.mnuPrintJob.Size = New System.Drawing.Size(237, 26)
        Me.mnuPrintJob.Text = "Selected Job (Brief)"
        '
        'mnuPrintTask
        '
        Me.mnuPrintTask.Name = "mnuPrintTask"
        Me.mnuPrintTask.Size = New System.Drawing.Size(237, 26)
        Me.mnuPrintTask.Text = "Selected Task"
        '
        'mnuTask
        '
        Me.mnuTask.DropDown = Me.ctxTask
        Me.mnuTask.Name = "mnuTask"
        Me.mnuTask.Size = New System.Drawing.Size(51, 25)
        Me.mnuTask.Text = "Task"
        '
        'ctxTask
        '
        Me.ctxTask.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAddTask, Me.mnuEditTask, Me.ToolStripSeparator2, Me.mnuDeleteSelected})
        Me.ctxTask.Name = "ctxTask"
        Me.ctxTask.OwnerItem = Me.mnuTask
        Me.ctxTask.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ctxTask.ShowImageMargin = False
        Me.ctxTask.Size = New System.Drawing.Size(160, 88)
        '
        'mnuAddTask
        '
        Me.mnuAddTask.Name = "mnuAddTask"
        Me.mnuAddTask.Size = New System.Drawing.Size(159, 26)
        Me.mnuAddTask.Text = "Add new task"
        '
        'mnuEditTask
        '
        Me.mnuEditTask.Name = "mnuEditTask"
        Me.mnuEditTask.Size = New System.Drawing.Size(159, 26)
        Me.mnuEditTask.Text = "Edit selected"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(156, 6)
        '
        'mnuDeleteSelected
        '
        Me.mnuDeleteSelected.Name = "mnuDeleteSelected"
        Me.mnuDeleteSelected.Size = New System.Drawing.Size(159, 26)
        Me.mnuDeleteSelected.Text = "Delete selected"
        '
        'mnuStaff
        '
        Me.mnuStaff.DropDown = Me.ctxStaff
        Me.mnuStaff.Name = "mnuStaff"
        Me.mnuStaff.Size = New System.Drawing.Size(53, 25)
        Me.mnuStaff.Text = "Staff"
        Me.mnuStaff.Visible = False
        '
        'ctxStaff
        '
        Me.ctxStaff.Name = "ctxTime"
        Me.ctxStaff.OwnerItem = Me.mnuStaff
        Me.ctxStaff.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ctxStaff.ShowImageMargin = False
        Me.ctxStaff.Size = New System.Drawing.Size(36, 4)
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CheckForUpdateToolStripMenuItem, Me.DebugToolStripMenuItem})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Size = New System.Drawing.Size(57, 25)
        Me.ToolsToolStripMenuItem.Text = "Tools"
        '
        'CheckForUpdateToolStripMenuItem
        '
        Me.CheckForUpdateToolStripMenuItem.Name = "CheckForUpdateToolStripMenuItem"
        Me.CheckForUpdateToolStripMenuItem.Size = New System.Drawing.Size(198, 26)
        Me.CheckForUpdateToolStripMenuItem.Text = "Check for update"
        '
        'DebugToolStripMenuItem
        '
        Me.DebugToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CheckForBETAUpdateToolStripMenuItem, Me.ViewLogFileToolStripMenuItem})
        Me.DebugToolStripMenuItem.Name = "DebugToolStripMenuItem"
        Me.DebugToolStripMenuItem.Size = New System.Drawing.Size(198, 26)
        Me.DebugToolStripMenuItem.Text = "Debug"
        '
        'CheckForBETAUpdateToolStripMenuItem
        '
        Me.CheckForBETAUpdateToolStripMenuItem.Name = "CheckForBETAUpdateToolStripMenuItem"
        Me.CheckForBETAUpdateToolStripMenuItem.Size = New System.Drawing.Size(236, 26)
        Me.CheckForBETAUpdateToolStripMenuItem.Text = "Check for BETA update"
        '
        'ViewLogFileToolStripMenuItem
        '
        Me.ViewLogFileToolStripMenuItem.Name = "ViewLogFileToolStripMenuItem"
        Me.ViewLogFileToolStripMenuItem.Size = New System.Drawing.Size(236, 26)
        Me.ViewLogFileToolStripMenuItem.Text = "View Log File"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem, Me.RegisterToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(54, 25)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(137, 26)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'RegisterToolStripMenuItem
        '
        Me.RegisterToolStripMenuItem.Name = "RegisterToolStripMenuItem"
        Me.RegisterToolStripMenuItem.Size = New System.Drawing.Size(137, 26)
        Me.RegisterToolStripMenuItem.Text = "Register"
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.Controls.Add(Me.ListTasks)
        Me.Panel1.Controls.Add(Me.cmdStop)
        Me.Panel1.Controls.Add(Me.cmdStart)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1070, 160)
        Me.Panel1.TabIndex = 7
        '
        'ListTasks
        '
        Me.ListTasks.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListTasks.BackColor = System.Drawing.SystemColors.Window
        Me.ListTasks.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ListTasks.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._ListTasks_ColumnHeader_1, Me._ListTasks_ColumnHeader_2, Me._ListTasks_ColumnHeader_3})
        Me.ListTasks.ContextMenuStrip = Me.ctxTask
        Me.ListTasks.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListTasks.FullRowSelect = True
        Me.ListTasks.HideSelection = False
        Me.ListTasks.Location = New System.Drawing.Point(3, 3)
        Me.ListTasks.Name = "ListTasks"
        Me.ListTasks.Size = New System.Drawing.Size(934, 154)
        Me.ListTasks.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ListTasks.TabIndex = 6
        Me.ListTasks.UseCompatibleStateImageBehavior = False
        Me.ListTasks.View = System.Windows.Forms.View.Details
        '
        '_ListTasks_ColumnHeader_1
        '
        Me._ListTasks_ColumnHeader_1.Text = "TaskNum"
        Me._ListTasks_ColumnHeader_1.Width = 117
        '
        '_ListTasks_ColumnHeader_2
        '
        Me._ListTasks_ColumnHeader_2.Text = "Description"
        Me._ListTasks_ColumnHeader_2.Width = 247
        '
        '_ListTasks_ColumnHeader_3
        '
        Me._ListTasks_ColumnHeader_3.Text = "Elapsed"
        Me._ListTasks_ColumnHeader_3.Width = 145
        '
        'ListStaff
        '
        Me.ListStaff.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListStaff.BackColor = System.Drawing.SystemColors.Window
        Me.ListStaff.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ListStaff.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._ListStaff_ColumnHeader_1, Me._ListStaff_ColumnHeader_2})
        Me.ListStaff.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListStaff.FullRowSelect = True
        Me.ListStaff.Location = New System.Drawing.Point(54, 90)
        Me.ListStaff.Name = "ListStaff"
        Me.ListStaff.Size = New System.Drawing.Size(356, 188)
        Me.ListStaff.TabIndex = 9
        Me.ListStaff.UseCompatibleStateImageBehavior = False
        Me.ListStaff.View = System.Windows.Forms.View.Details
        Me.ListStaff.Visible = False
        '
        '_ListStaff_ColumnHeader_1
        '
        Me._ListStaff_ColumnHeader_1.Text = "Name"
        Me._ListStaff_ColumnHeader_1.Width = 294
        '
        '_ListStaff_ColumnHeader_2
        '
        Me._ListStaff_ColumnHeader_2.Text = "Working On"
        Me._ListStaff_ColumnHeader_2.Width = 294
        '
        'TimerUpdate
        '
        Me.TimerUpdate.Interval = 5000
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tssStatus})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 753)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(2, 0, 21, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(1070, 26)
        Me.StatusStrip1.TabIndex = 10
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tssStatus
        '
        Me.tssStatus.Name = "tssStatus"
        Me.tssStatus.Size = New System.Drawing.Size(1047, 21)
        Me.tssStatus.Spring = True
        Me.tssStatus.Text = " "
        Me.tssStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.ListHours)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Panel2.Size = New System.Drawing.Size(1070, 155)
        Me.Panel2.TabIndex = 11
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.ListJobs)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 31)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Panel3.Size = New System.Drawing.Size(1070, 402)
        Me.Panel3.TabIndex = 12
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter1.Location = New System.Drawing.Point(0, 428)
        Me.Splitter1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(1070, 5)
        Me.Splitter1.TabIndex = 13
        Me.Splitter1.TabStop = False
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.ContextMenuStrip = Me.ctxSysTray
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "Track-a-minute 2"
        Me.NotifyIcon1.Visible = True
        '
        'ctxSysTray
        '
        Me.ctxSysTray.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowToolStripMenuItem, Me.ToolStripSeparator6, Me.QuitToolStripMenuItem})
        Me.ctxSysTray.Name = "ctxSysTray"
        Me.ctxSysTray.Size = New System.Drawing.Size(120, 62)
        '
        'ShowToolStripMenuItem
        '
        Me.ShowToolStripMenuItem.Name = "ShowToolStripMenuItem"
        Me.ShowToolStripMenuItem.Size = New System.Drawing.Size(119, 26)
        Me.ShowToolStripMenuItem.Text = "Show"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(116, 6)
        '
        'QuitToolStripMenuItem
        '
        Me.QuitToolStripMenuItem.Name = "QuitToolStripMenuItem"
        Me.QuitToolStripMenuItem.Size = New System.Drawing.Size(119, 26)
        Me.QuitToolStripMenuItem.Text = "Quit"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 433)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel2)
        Me.SplitContainer1.Size = New System.Drawing.Size(1070, 320)
        Me.SplitContainer1.SplitterDistance = 160
        Me.SplitContainer1.SplitterWidth = 5
        Me.SplitContainer1.TabIndex = 9
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 21.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1070, 779)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.ListStaff)
        Me.Controls.Add(Me.MainMenu1)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(11, 34)
        Me.MinimumSize = New System.Drawing.Size(721, 679)
        Me.Name = "frmMain"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Track a Minute"
        Me.ctxTime.ResumeLayout(False)
        Me.ctxJob.ResumeLayout(False)
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.ctxTask.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.ctxSysTray.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents cmdStop As System.Windows.Forms.Button
    Public WithEvents cmdStart As System.Windows.Forms.Button
    Public WithEvents ListTasks As System.Windows.Forms.ListView
    Public WithEvents _ListTasks_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
    Public WithEvents _ListTasks_ColumnHeader_2 As System.Windows.Forms.ColumnHeader
    Public WithEvents _ListTasks_ColumnHeader_3 As System.Windows.Forms.ColumnHeader
    Public WithEvents ListStaff As System.Windows.Forms.ListView
    Public WithEvents _ListStaff_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
    Public WithEvents _ListStaff_ColumnHeader_2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ctxJob As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AddJobToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditJob As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddTaskToJob As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuDeleteSelectedJob As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxTask As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuAddTask As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxTime As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuEditTask As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuDeleteSelected As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddTimeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditSelectedTimeToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MergeSelectedTimesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAggregateTimes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DeleteSelectedTimesToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxStaff As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ExportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TimerUpdate As System.Windows.Forms.Timer
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckForUpdateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportTAM1DataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents tssStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents PrintToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrintJob As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrintTask As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents JobDetailedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckForBETAUpdateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DebugToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewLogFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents ctxSysTray As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ShowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents QuitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AllJobsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitContainer1 As SplitContainer
End Class
