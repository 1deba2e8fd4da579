Imports System.Windows.Forms
Imports EvlaVan.TorbeRel.VallaDor
Imports Janus.Windows.UI.Tab

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCTaskManagerList
    Inherits CCCbaseForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CCCTaskManagerList))
        Me.tabTask = New CCCTab()
        Me.pgConfiguredTasks = New UITabPage()
        Me.btnOtherTaskCmds = New CCCMultiCommandButton()
        Me.grdConfiguredTasks = New CCCWinDataGrid()
        Me.pgQueuedTask = New UITabPage()
        Me.btnPauseResumeProcessingTasks = New CCCCommandButton()
        Me.btnRefreshCommand = New CCCCommandButton()
        Me.grdQueuedTasks = New CCCWinDataGrid()
        Me.pgTaskHistory = New UITabPage()
        Me.btnRefreshHistory = New CCCCommandButton()
        Me.grdQueuedTaskHistory = New CCCWinDataGrid()
        Me.pgDatabases = New UITabPage()
        Me.grdDatabase = New CCCWinDataGrid()
        Me.lblProcessingPaused = New System.Windows.Forms.Label()
        CType(Me.tabTask, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabTask.SuspendLayout()
        Me.pgConfiguredTasks.SuspendLayout()
        Me.pgQueuedTask.SuspendLayout()
        Me.pgTaskHistory.SuspendLayout()
        Me.pgDatabases.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabTask
        '
        Me.tabTask.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tabTask.BackColor = System.Drawing.Color.Transparent
        Me.tabTask.FirstTabOffset = 3
        Me.tabTask.Location = New System.Drawing.Point(6, 6)
        Me.tabTask.Name = "tabTask"
        Me.tabTask.Size = New System.Drawing.Size(692, 389)
        Me.tabTask.TabIndex = 0
        Me.tabTask.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pgConfiguredTasks, Me.pgQueuedTask, Me.pgTaskHistory, Me.pgDatabases})
        Me.tabTask.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.VisualStudio2005
        '
        'pgConfiguredTasks
        '
        Me.pgConfiguredTasks.Controls.Add(Me.btnOtherTaskCmds)
        Me.pgConfiguredTasks.Controls.Add(Me.grdConfiguredTasks)
        Me.pgConfiguredTasks.Location = New System.Drawing.Point(1, 21)
        Me.pgConfiguredTasks.Name = "pgConfiguredTasks"
        Me.pgConfiguredTasks.Padding = New System.Windows.Forms.Padding(3)
        Me.pgConfiguredTasks.Size = New System.Drawing.Size(690, 367)
        Me.pgConfiguredTasks.TabStop = True
        Me.pgConfiguredTasks.Text = "Configured Tasks"
        '
        'btnOtherTaskCmds
        '
        Me.btnOtherTaskCmds.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOtherTaskCmds.ButtonStyle = Janus.Windows.EditControls.ButtonStyle.ToolBarDropDown
        Me.btnOtherTaskCmds.Image = CType(resources.GetObject("btnOtherTaskCmds.Image"), System.Drawing.Image)
        Me.btnOtherTaskCmds.Location = New System.Drawing.Point(411, 326)
        Me.btnOtherTaskCmds.MaximumSize = New System.Drawing.Size(40, 32)
        Me.btnOtherTaskCmds.MinimumSize = New System.Drawing.Size(40, 32)
        Me.btnOtherTaskCmds.Name = "btnOtherTaskCmds"
        Me.btnOtherTaskCmds.Size = New System.Drawing.Size(40, 32)
        Me.btnOtherTaskCmds.StandardButtonSize = StandardButtonSize.RegularNarrow
        Me.btnOtherTaskCmds.TabIndex = 5
        Me.btnOtherTaskCmds.ToolTipText = "Use Drop down command list to execute commands"
        '
        'grdConfiguredTasks
        '
        Me.grdConfiguredTasks.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdConfiguredTasks.BackColor = System.Drawing.Color.Transparent
        Me.grdConfiguredTasks.BulkUpdatesCommand.IsEnabled = False
        Me.grdConfiguredTasks.BulkUpdatesCommand.IsVisible = False
        Me.grdConfiguredTasks.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdConfiguredTasks.HeaderLines = 2
        Me.grdConfiguredTasks.Location = New System.Drawing.Point(6, 6)
        Me.grdConfiguredTasks.Name = "grdConfiguredTasks"
        Me.grdConfiguredTasks.NewRecordCommand.DataEntryFormName = "FENSALIXTaskManager_TaskWizard"
        Me.grdConfiguredTasks.Size = New System.Drawing.Size(678, 355)
        Me.grdConfiguredTasks.SizeColumnstoFitGrid = True
        Me.grdConfiguredTasks.TabIndex = 0
        Me.grdConfiguredTasks.ViewDetailsCommand.DataEntryFormName = "FENSALIXTaskManager_TaskWizard"
        '
        'pgQueuedTask
        '
        Me.pgQueuedTask.Controls.Add(Me.btnPauseResumeProcessingTasks)
        Me.pgQueuedTask.Controls.Add(Me.btnRefreshCommand)
        Me.pgQueuedTask.Controls.Add(Me.grdQueuedTasks)
        Me.pgQueuedTask.Location = New System.Drawing.Point(1, 21)
        Me.pgQueuedTask.Name = "pgQueuedTask"
        Me.pgQueuedTask.Padding = New System.Windows.Forms.Padding(3)
        Me.pgQueuedTask.Size = New System.Drawing.Size(690, 367)
        Me.pgQueuedTask.TabStop = True
        Me.pgQueuedTask.Text = "Queued Tasks"
        '
        'btnPauseResumeProcessingTasks
        '
        Me.btnPauseResumeProcessingTasks.Location = New System.Drawing.Point(410, 326)
        Me.btnPauseResumeProcessingTasks.Name = "btnPauseResumeProcessingTasks"
        Me.btnPauseResumeProcessingTasks.Size = New System.Drawing.Size(96, 32)
        Me.btnPauseResumeProcessingTasks.TabIndex = 5
        Me.btnPauseResumeProcessingTasks.Text = ""
        '
        'btnRefreshCommand
        '
        Me.btnRefreshCommand.Location = New System.Drawing.Point(308, 326)
        Me.btnRefreshCommand.Name = "btnRefreshCommand"
        Me.btnRefreshCommand.Size = New System.Drawing.Size(96, 32)
        Me.btnRefreshCommand.TabIndex = 1
        Me.btnRefreshCommand.Text = "Refresh"
        '
        'grdQueuedTasks
        '
        Me.grdQueuedTasks.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdQueuedTasks.BackColor = System.Drawing.Color.Transparent
        Me.grdQueuedTasks.BulkUpdatesCommand.IsEnabled = False
        Me.grdQueuedTasks.BulkUpdatesCommand.IsVisible = False
        Me.grdQueuedTasks.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdQueuedTasks.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdQueuedTasks.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdQueuedTasks.Location = New System.Drawing.Point(6, 6)
        Me.grdQueuedTasks.Name = "grdQueuedTasks"
        Me.grdQueuedTasks.NewRecordCommand.IsEnabled = False
        Me.grdQueuedTasks.NewRecordCommand.IsVisible = False
        Me.grdQueuedTasks.Size = New System.Drawing.Size(678, 355)
        Me.grdQueuedTasks.SizeColumnstoFitGrid = True
        Me.grdQueuedTasks.TabIndex = 0
        Me.grdQueuedTasks.ViewDetailsCommand.IsEnabled = False
        Me.grdQueuedTasks.ViewDetailsCommand.IsVisible = False
        '
        'pgTaskHistory
        '
        Me.pgTaskHistory.Controls.Add(Me.btnRefreshHistory)
        Me.pgTaskHistory.Controls.Add(Me.grdQueuedTaskHistory)
        Me.pgTaskHistory.Location = New System.Drawing.Point(1, 21)
        Me.pgTaskHistory.Name = "pgTaskHistory"
        Me.pgTaskHistory.Padding = New System.Windows.Forms.Padding(3)
        Me.pgTaskHistory.Size = New System.Drawing.Size(690, 367)
        Me.pgTaskHistory.TabStop = True
        Me.pgTaskHistory.Text = "Task History"
        '
        'btnRefreshHistory
        '
        Me.btnRefreshHistory.Location = New System.Drawing.Point(211, 326)
        Me.btnRefreshHistory.Name = "btnRefreshHistory"
        Me.btnRefreshHistory.Size = New System.Drawing.Size(96, 32)
        Me.btnRefreshHistory.TabIndex = 2
        Me.btnRefreshHistory.Text = "Refresh"
        '
        'grdQueuedTaskHistory
        '
        Me.grdQueuedTaskHistory.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdQueuedTaskHistory.BackColor = System.Drawing.Color.Transparent
        Me.grdQueuedTaskHistory.BulkUpdatesCommand.IsEnabled = False
        Me.grdQueuedTaskHistory.BulkUpdatesCommand.IsVisible = False
        Me.grdQueuedTaskHistory.DeleteCommand.IsEnabled = False
        Me.grdQueuedTaskHistory.DeleteCommand.IsVisible = False
        Me.grdQueuedTaskHistory.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdQueuedTaskHistory.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdQueuedTaskHistory.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdQueuedTaskHistory.Location = New System.Drawing.Point(6, 6)
        Me.grdQueuedTaskHistory.Name = "grdQueuedTaskHistory"
        Me.grdQueuedTaskHistory.NewRecordCommand.IsEnabled = False
        Me.grdQueuedTaskHistory.NewRecordCommand.IsVisible = False
        Me.grdQueuedTaskHistory.Size = New System.Drawing.Size(678, 355)
        Me.grdQueuedTaskHistory.SizeColumnstoFitGrid = True
        Me.grdQueuedTaskHistory.TabIndex = 0
        Me.grdQueuedTaskHistory.ViewDetailsCommand.DataEntryFormName = "FENSALIXTaskManager_QueuedTaskHistoryDetails"
        '
        'pgDatabases
        '
        Me.pgDatabases.Controls.Add(Me.grdDatabase)
        Me.pgDatabases.Location = New System.Drawing.Point(1, 21)
        Me.pgDatabases.Name = "pgDatabases"
        Me.pgDatabases.Padding = New System.Windows.Forms.Padding(3)
        Me.pgDatabases.Size = New System.Drawing.Size(690, 367)
        Me.pgDatabases.TabStop = True
        Me.pgDatabases.Text = "Databases"
        '
        'grdDatabase
        '
        Me.grdDatabase.AllowDefaultViews = EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions.False
        Me.grdDatabase.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdDatabase.BackColor = System.Drawing.Color.Transparent
        Me.grdDatabase.BulkUpdatesCommand.IsEnabled = False
        Me.grdDatabase.BulkUpdatesCommand.IsVisible = False
        Me.grdDatabase.DeleteCommand.IsVisible = False
        Me.grdDatabase.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdDatabase.Location = New System.Drawing.Point(6, 6)
        Me.grdDatabase.Name = "grdDatabase"
        Me.grdDatabase.NewRecordCommand.DataEntryFormName = "CCCDatabaseDetailsForm"
        Me.grdDatabase.NewRecordCommand.IsVisible = False
        Me.grdDatabase.Size = New System.Drawing.Size(678, 355)
        Me.grdDatabase.SizeColumnstoFitGrid = True
        Me.grdDatabase.TabIndex = 3
        Me.grdDatabase.ViewDetailsCommand.DataEntryFormName = "CCCDatabaseDetailsForm"
        '
        'lblProcessingPaused
        '
        Me.lblProcessingPaused.AutoSize = True
        Me.lblProcessingPaused.ForeColor = System.Drawing.Color.Red
        Me.lblProcessingPaused.Location = New System.Drawing.Point(373, 11)
        Me.lblProcessingPaused.Name = "lblProcessingPaused"
        Me.lblProcessingPaused.Size = New System.Drawing.Size(38, 13)
        Me.lblProcessingPaused.TabIndex = 13
        Me.lblProcessingPaused.Text = "Label1"
        '
        'CCCTaskManagerList
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(704, 401)
        Me.Controls.Add(Me.lblProcessingPaused)
        Me.Controls.Add(Me.tabTask)
        Me.Name = "CCCTaskManagerList"
        Me.Text = "Task Builder"
        CType(Me.tabTask, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabTask.ResumeLayout(False)
        Me.pgConfiguredTasks.ResumeLayout(False)
        Me.pgQueuedTask.ResumeLayout(False)
        Me.pgTaskHistory.ResumeLayout(False)
        Me.pgDatabases.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tabTask As CCCTab
    Friend WithEvents pgConfiguredTasks As UITabPage
    Friend WithEvents pgQueuedTask As UITabPage
    Friend WithEvents pgTaskHistory As UITabPage
    Friend WithEvents grdConfiguredTasks As CCCWinDataGrid
    Friend WithEvents grdQueuedTasks As CCCWinDataGrid
    Friend WithEvents grdQueuedTaskHistory As CCCWinDataGrid
    Friend WithEvents btnRefreshCommand As CCCCommandButton
    Friend WithEvents btnOtherTaskCmds As CCCMultiCommandButton
    Friend WithEvents btnRefreshHistory As CCCCommandButton
    Friend WithEvents pgDatabases As UITabPage
    Public WithEvents grdDatabase As CCCWinDataGrid
    Friend WithEvents btnPauseResumeProcessingTasks As CCCCommandButton
    Friend WithEvents lblProcessingPaused As Label
End Class
