<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXTaskManager_TaskWizard_Step1_TaskDetails
    Inherits FENSALIXBaseWizardStep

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
        Me.components = New System.ComponentModel.Container
        Me.FENSALIX_Task_ConfiguredTaskDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.fldTriggerTypeID = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.DescriptionFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.PriorityIDCCCField = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.AlertLevelIDCCCField = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.fldIsFixed = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.fldIsEnabled = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.fldDisplayMessageToUseWhenTriggered = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.fldAdditionalMessageText = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.tabTask = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab
        Me.pgDataSource = New Janus.Windows.UI.Tab.UITabPage
        Me.grpScreenContext = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox
        Me.FensalixContextStringPicker1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXContextStringPicker
        Me.grpTriggeredTime = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtDelayMinute = New EvlaVan.TorbeRel.BrivaBex.FENSALIXIntegerUpDown
        Me.txtDelayHour = New EvlaVan.TorbeRel.BrivaBex.FENSALIXIntegerUpDown
        Me.optTriggerImmediately = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
        Me.optTriggeringByDelay = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
        Me.grpDataSource = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox
        Me.DataSourceNewFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.fldDataSourceColumnNameToCheckForChange = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.DataSourceEditFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.fldTriggerDataSourceID = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.fldDataSourceColumnChanged = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.pnlDataSourceFilterAfter = New EvlaVan.TorbeRel.BrivaBex.FENSALIXDataSourceFilter
        Me.pnlDataSourceFilterBefore = New EvlaVan.TorbeRel.BrivaBex.FENSALIXDataSourceFilter
        Me.DataSourceDeleteFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.pgSchedule = New Janus.Windows.UI.Tab.UITabPage
        Me.grpScheduleSummary = New Janus.Windows.EditControls.UIGroupBox
        Me.fldScheduleDescription = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.grpDailyFrequency = New Janus.Windows.EditControls.UIGroupBox
        Me.fldScheduleEndTime = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.fldScheduleFrequencyUnitsID = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.fldScheduleFrequency = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.optMultipleTimes = New Janus.Windows.EditControls.UIRadioButton
        Me.optOnce = New Janus.Windows.EditControls.UIRadioButton
        Me.fldScheduleStartTime = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.grpFrequency = New Janus.Windows.EditControls.UIGroupBox
        Me.fldScheduleTypeID = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.tabScheduleType = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab
        Me.pgWeekly = New Janus.Windows.UI.Tab.UITabPage
        Me.fldScheduleDayOfWeekTue = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.fldScheduleDayOfWeekMon = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.fldScheduleDayOfWeekWed = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.fldScheduleDayOfWeekSun = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.fldScheduleDayOfWeekThu = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.fldScheduleDayOfWeekSat = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.fldScheduleDayOfWeekFri = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.pgMonthly = New Janus.Windows.UI.Tab.UITabPage
        Me.fldScheduleDayOfMonth = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.pgApplication = New Janus.Windows.UI.Tab.UITabPage
        Me.grpApplicationTrigger = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox
        Me.lblMustEnableDatabase = New System.Windows.Forms.Label
        Me.fldApplicationTriggerDatabase = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.lblApplicationTriggerMessage = New System.Windows.Forms.Label
        Me.optTriggerFromAnotherApplication = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
        Me.optTriggerFromThisApplication = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
        Me.fldApplicationTriggerID = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.pnlApplicationFilter = New EvlaVan.TorbeRel.BrivaBex.FENSALIXDataSourceFilter
        Me.pgManual = New Janus.Windows.UI.Tab.UITabPage
        Me.fldTaskOwnerUserID = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.fldCategories = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.fldTaskExpires = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.fldMaxExpectedDuration = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.fldMaxAllowedDuration = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.FENSALIX_Task_ConfiguredTaskDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabTask, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabTask.SuspendLayout()
        Me.pgDataSource.SuspendLayout()
        CType(Me.grpScreenContext, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpScreenContext.SuspendLayout()
        CType(Me.grpTriggeredTime, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpTriggeredTime.SuspendLayout()
        CType(Me.grpDataSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDataSource.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.pgSchedule.SuspendLayout()
        CType(Me.grpScheduleSummary, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpScheduleSummary.SuspendLayout()
        CType(Me.grpDailyFrequency, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDailyFrequency.SuspendLayout()
        CType(Me.grpFrequency, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFrequency.SuspendLayout()
        CType(Me.tabScheduleType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabScheduleType.SuspendLayout()
        Me.pgWeekly.SuspendLayout()
        Me.pgMonthly.SuspendLayout()
        Me.pgApplication.SuspendLayout()
        CType(Me.grpApplicationTrigger, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpApplicationTrigger.SuspendLayout()
        Me.SuspendLayout()
        '
        'FENSALIX_Task_ConfiguredTaskDataTableBindingSource
        '
        Me.FENSALIX_Task_ConfiguredTaskDataTableBindingSource.DataSource = GetType(EvlaVan.TorbeRel.VallaDor.FENSALIX_Task_ConfiguredTaskDataTable)
        '
        'fldTriggerTypeID
        '
        Me.fldTriggerTypeID.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_ConfiguredTaskDataTableBindingSource, "TriggerTypeID", True))
        Me.fldTriggerTypeID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldTriggerTypeID.LabelWidth = 155
        Me.fldTriggerTypeID.Location = New System.Drawing.Point(9, 112)
        Me.fldTriggerTypeID.Name = "fldTriggerTypeID"
        Me.fldTriggerTypeID.Size = New System.Drawing.Size(301, 21)
        Me.fldTriggerTypeID.TabIndex = 9
        '
        'DescriptionFENSALIXField
        '
        Me.DescriptionFENSALIXField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DescriptionFENSALIXField.AutoWidth = False
        Me.DescriptionFENSALIXField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_ConfiguredTaskDataTableBindingSource, "Description", True))
        Me.DescriptionFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DescriptionFENSALIXField.LabelWidth = 155
        Me.DescriptionFENSALIXField.Location = New System.Drawing.Point(9, 4)
        Me.DescriptionFENSALIXField.Name = "DescriptionFENSALIXField"
        Me.DescriptionFENSALIXField.Size = New System.Drawing.Size(780, 21)
        Me.DescriptionFENSALIXField.TabIndex = 0
        '
        'PriorityIDCCCField
        '
        Me.PriorityIDCCCField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PriorityIDCCCField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_ConfiguredTaskDataTableBindingSource, "PriorityID", True))
        Me.PriorityIDCCCField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PriorityIDCCCField.LabelWidth = 74
        Me.PriorityIDCCCField.Location = New System.Drawing.Point(455, 31)
        Me.PriorityIDCCCField.Name = "PriorityIDCCCField"
        Me.PriorityIDCCCField.Size = New System.Drawing.Size(334, 21)
        Me.PriorityIDCCCField.TabIndex = 3
        '
        'AlertLevelIDCCCField
        '
        Me.AlertLevelIDCCCField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AlertLevelIDCCCField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_ConfiguredTaskDataTableBindingSource, "AlertLevelID", True))
        Me.AlertLevelIDCCCField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AlertLevelIDCCCField.LabelWidth = 127
        Me.AlertLevelIDCCCField.Location = New System.Drawing.Point(403, 85)
        Me.AlertLevelIDCCCField.Name = "AlertLevelIDCCCField"
        Me.AlertLevelIDCCCField.Size = New System.Drawing.Size(386, 21)
        Me.AlertLevelIDCCCField.TabIndex = 8
        '
        'fldIsFixed
        '
        Me.fldIsFixed.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_ConfiguredTaskDataTableBindingSource, "IsFixed", True))
        Me.fldIsFixed.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldIsFixed.LabelWidth = 55
        Me.fldIsFixed.Location = New System.Drawing.Point(313, 85)
        Me.fldIsFixed.Name = "fldIsFixed"
        Me.fldIsFixed.Size = New System.Drawing.Size(81, 21)
        Me.fldIsFixed.TabIndex = 7
        '
        'fldIsEnabled
        '
        Me.fldIsEnabled.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_ConfiguredTaskDataTableBindingSource, "IsEnabled", True))
        Me.fldIsEnabled.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldIsEnabled.LabelWidth = 155
        Me.fldIsEnabled.Location = New System.Drawing.Point(9, 31)
        Me.fldIsEnabled.Name = "fldIsEnabled"
        Me.fldIsEnabled.Size = New System.Drawing.Size(211, 21)
        Me.fldIsEnabled.TabIndex = 1
        '
        'fldDisplayMessageToUseWhenTriggered
        '
        Me.fldDisplayMessageToUseWhenTriggered.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_ConfiguredTaskDataTableBindingSource, "DisplayMessageToUseWhenTriggered", True))
        Me.fldDisplayMessageToUseWhenTriggered.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldDisplayMessageToUseWhenTriggered.LabelWidth = 155
        Me.fldDisplayMessageToUseWhenTriggered.Location = New System.Drawing.Point(9, 58)
        Me.fldDisplayMessageToUseWhenTriggered.Name = "fldDisplayMessageToUseWhenTriggered"
        Me.fldDisplayMessageToUseWhenTriggered.Size = New System.Drawing.Size(211, 21)
        Me.fldDisplayMessageToUseWhenTriggered.TabIndex = 4
        '
        'fldAdditionalMessageText
        '
        Me.fldAdditionalMessageText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldAdditionalMessageText.AutoWidth = False
        Me.fldAdditionalMessageText.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_ConfiguredTaskDataTableBindingSource, "AdditionalMessageText", True))
        Me.fldAdditionalMessageText.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldAdditionalMessageText.Location = New System.Drawing.Point(226, 58)
        Me.fldAdditionalMessageText.Name = "fldAdditionalMessageText"
        Me.fldAdditionalMessageText.ShowLabel = False
        Me.fldAdditionalMessageText.Size = New System.Drawing.Size(563, 21)
        Me.fldAdditionalMessageText.TabIndex = 5
        '
        'tabTask
        '
        Me.tabTask.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabTask.BackColor = System.Drawing.Color.Transparent
        Me.tabTask.FlatBorderColor = System.Drawing.Color.Transparent
        Me.tabTask.Location = New System.Drawing.Point(3, 171)
        Me.tabTask.Name = "tabTask"
        Me.tabTask.PageBorder = CType(2, Janus.Windows.UI.Tab.PageBorder)
        Me.tabTask.Size = New System.Drawing.Size(794, 388)
        Me.tabTask.TabIndex = 11
        Me.tabTask.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pgDataSource, Me.pgSchedule, Me.pgApplication, Me.pgManual})
        Me.tabTask.TabStripFormatStyle.ForeColor = System.Drawing.Color.Transparent
        Me.tabTask.VisualStyle = CType(2, Janus.Windows.UI.Tab.TabVisualStyle)
        '
        'pgDataSource
        '
        Me.pgDataSource.Controls.Add(Me.grpScreenContext)
        Me.pgDataSource.Controls.Add(Me.grpTriggeredTime)
        Me.pgDataSource.Controls.Add(Me.grpDataSource)
        Me.pgDataSource.Location = New System.Drawing.Point(0, 20)
        Me.pgDataSource.Name = "pgDataSource"
        Me.pgDataSource.Padding = New System.Windows.Forms.Padding(3)
        Me.pgDataSource.Size = New System.Drawing.Size(794, 368)
        Me.pgDataSource.TabStop = True
        Me.pgDataSource.Text = "Data Source"
        '
        'grpScreenContext
        '
        Me.grpScreenContext.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpScreenContext.BackColor = System.Drawing.Color.Transparent
        Me.grpScreenContext.BindableValue = CType(Nothing, System.Nullable(Of Integer))
        Me.grpScreenContext.Controls.Add(Me.FensalixContextStringPicker1)
        Me.grpScreenContext.Location = New System.Drawing.Point(6, 261)
        Me.grpScreenContext.Name = "grpScreenContext"
        Me.grpScreenContext.Size = New System.Drawing.Size(780, 51)
        Me.grpScreenContext.TabIndex = 1
        Me.grpScreenContext.Text = "Context the trigger applies to:"
        '
        'FensalixContextStringPicker1
        '
        Me.FensalixContextStringPicker1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FensalixContextStringPicker1.Location = New System.Drawing.Point(6, 17)
        Me.FensalixContextStringPicker1.m_strAvailableContexts = Nothing
        Me.FensalixContextStringPicker1.Name = "FensalixContextStringPicker1"
        Me.FensalixContextStringPicker1.Size = New System.Drawing.Size(769, 28)
        Me.FensalixContextStringPicker1.TabIndex = 0
        '
        'grpTriggeredTime
        '
        Me.grpTriggeredTime.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpTriggeredTime.BackColor = System.Drawing.Color.Transparent
        Me.grpTriggeredTime.BindableValue = CType(Nothing, System.Nullable(Of Integer))
        Me.grpTriggeredTime.Controls.Add(Me.Label3)
        Me.grpTriggeredTime.Controls.Add(Me.Label2)
        Me.grpTriggeredTime.Controls.Add(Me.txtDelayMinute)
        Me.grpTriggeredTime.Controls.Add(Me.txtDelayHour)
        Me.grpTriggeredTime.Controls.Add(Me.optTriggerImmediately)
        Me.grpTriggeredTime.Controls.Add(Me.optTriggeringByDelay)
        Me.grpTriggeredTime.Location = New System.Drawing.Point(6, 314)
        Me.grpTriggeredTime.Name = "grpTriggeredTime"
        Me.grpTriggeredTime.Size = New System.Drawing.Size(780, 48)
        Me.grpTriggeredTime.TabIndex = 2
        Me.grpTriggeredTime.Text = "Run the task:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(373, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Minute(s)"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(278, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(43, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Hour(s)"
        '
        'txtDelayMinute
        '
        Me.txtDelayMinute.Enabled = False
        Me.txtDelayMinute.Location = New System.Drawing.Point(327, 18)
        Me.txtDelayMinute.Maximum = 60
        Me.txtDelayMinute.Minimum = Integer.MinValue
        Me.txtDelayMinute.Name = "txtDelayMinute"
        Me.txtDelayMinute.Size = New System.Drawing.Size(40, 21)
        Me.txtDelayMinute.TabIndex = 4
        '
        'txtDelayHour
        '
        Me.txtDelayHour.Enabled = False
        Me.txtDelayHour.Location = New System.Drawing.Point(232, 18)
        Me.txtDelayHour.Maximum = Integer.MaxValue
        Me.txtDelayHour.Minimum = Integer.MinValue
        Me.txtDelayHour.Name = "txtDelayHour"
        Me.txtDelayHour.Size = New System.Drawing.Size(40, 21)
        Me.txtDelayHour.TabIndex = 2
        '
        'optTriggerImmediately
        '
        Me.optTriggerImmediately.Checked = True
        Me.optTriggerImmediately.Location = New System.Drawing.Point(10, 16)
        Me.optTriggerImmediately.Name = "optTriggerImmediately"
        Me.optTriggerImmediately.Size = New System.Drawing.Size(91, 23)
        Me.optTriggerImmediately.TabIndex = 0
        Me.optTriggerImmediately.TabStop = True
        Me.optTriggerImmediately.Text = "Immediately"
        '
        'optTriggeringByDelay
        '
        Me.optTriggeringByDelay.Location = New System.Drawing.Point(124, 16)
        Me.optTriggeringByDelay.Name = "optTriggeringByDelay"
        Me.optTriggeringByDelay.Size = New System.Drawing.Size(104, 23)
        Me.optTriggeringByDelay.TabIndex = 1
        Me.optTriggeringByDelay.Text = "After a delay of"
        '
        'grpDataSource
        '
        Me.grpDataSource.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpDataSource.BackColor = System.Drawing.Color.Transparent
        Me.grpDataSource.BindableValue = CType(Nothing, System.Nullable(Of Integer))
        Me.grpDataSource.Controls.Add(Me.DataSourceNewFENSALIXField)
        Me.grpDataSource.Controls.Add(Me.fldDataSourceColumnNameToCheckForChange)
        Me.grpDataSource.Controls.Add(Me.DataSourceEditFENSALIXField)
        Me.grpDataSource.Controls.Add(Me.fldTriggerDataSourceID)
        Me.grpDataSource.Controls.Add(Me.fldDataSourceColumnChanged)
        Me.grpDataSource.Controls.Add(Me.TableLayoutPanel1)
        Me.grpDataSource.Controls.Add(Me.DataSourceDeleteFENSALIXField)
        Me.grpDataSource.Location = New System.Drawing.Point(6, 6)
        Me.grpDataSource.Name = "grpDataSource"
        Me.grpDataSource.Size = New System.Drawing.Size(779, 251)
        Me.grpDataSource.TabIndex = 0
        Me.grpDataSource.Text = "Data Source Details"
        '
        'DataSourceNewFENSALIXField
        '
        Me.DataSourceNewFENSALIXField.CaptionOverride = "New"
        Me.DataSourceNewFENSALIXField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_ConfiguredTaskDataTableBindingSource, "DataSourceNew", True))
        Me.DataSourceNewFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataSourceNewFENSALIXField.LabelWidth = 50
        Me.DataSourceNewFENSALIXField.Location = New System.Drawing.Point(10, 44)
        Me.DataSourceNewFENSALIXField.Name = "DataSourceNewFENSALIXField"
        Me.DataSourceNewFENSALIXField.Size = New System.Drawing.Size(70, 21)
        Me.DataSourceNewFENSALIXField.TabIndex = 1
        '
        'fldDataSourceColumnNameToCheckForChange
        '
        Me.fldDataSourceColumnNameToCheckForChange.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldDataSourceColumnNameToCheckForChange.CaptionOverride = "Columns"
        Me.fldDataSourceColumnNameToCheckForChange.ControlTypeOverride = CType(12, EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType)
        Me.fldDataSourceColumnNameToCheckForChange.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_ConfiguredTaskDataTableBindingSource, "DataSourceColumnNameToCheckForChange", True))
        Me.fldDataSourceColumnNameToCheckForChange.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldDataSourceColumnNameToCheckForChange.LabelWidth = 65
        Me.fldDataSourceColumnNameToCheckForChange.Location = New System.Drawing.Point(393, 44)
        Me.fldDataSourceColumnNameToCheckForChange.Name = "fldDataSourceColumnNameToCheckForChange"
        Me.fldDataSourceColumnNameToCheckForChange.Size = New System.Drawing.Size(387, 21)
        Me.fldDataSourceColumnNameToCheckForChange.TabIndex = 5
        '
        'DataSourceEditFENSALIXField
        '
        Me.DataSourceEditFENSALIXField.CaptionOverride = "Edit"
        Me.DataSourceEditFENSALIXField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_ConfiguredTaskDataTableBindingSource, "DataSourceEdit", True))
        Me.DataSourceEditFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataSourceEditFENSALIXField.LabelWidth = 50
        Me.DataSourceEditFENSALIXField.Location = New System.Drawing.Point(200, 44)
        Me.DataSourceEditFENSALIXField.Name = "DataSourceEditFENSALIXField"
        Me.DataSourceEditFENSALIXField.Size = New System.Drawing.Size(70, 21)
        Me.DataSourceEditFENSALIXField.TabIndex = 2
        '
        'fldTriggerDataSourceID
        '
        Me.fldTriggerDataSourceID.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_ConfiguredTaskDataTableBindingSource, "TriggerDataSourceID", True))
        Me.fldTriggerDataSourceID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldTriggerDataSourceID.LabelWidth = 145
        Me.fldTriggerDataSourceID.Location = New System.Drawing.Point(10, 17)
        Me.fldTriggerDataSourceID.Name = "fldTriggerDataSourceID"
        Me.fldTriggerDataSourceID.Size = New System.Drawing.Size(393, 21)
        Me.fldTriggerDataSourceID.TabIndex = 0
        '
        'fldDataSourceColumnChanged
        '
        Me.fldDataSourceColumnChanged.CaptionOverride = "Column Changed"
        Me.fldDataSourceColumnChanged.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_ConfiguredTaskDataTableBindingSource, "DataSourceColumnChanged", True))
        Me.fldDataSourceColumnChanged.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldDataSourceColumnChanged.LabelWidth = 94
        Me.fldDataSourceColumnChanged.Location = New System.Drawing.Point(273, 44)
        Me.fldDataSourceColumnChanged.Name = "fldDataSourceColumnChanged"
        Me.fldDataSourceColumnChanged.Size = New System.Drawing.Size(114, 21)
        Me.fldDataSourceColumnChanged.TabIndex = 4
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.pnlDataSourceFilterAfter, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlDataSourceFilterBefore, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(10, 66)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(763, 179)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'pnlDataSourceFilterAfter
        '
        Me.pnlDataSourceFilterAfter.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlDataSourceFilterAfter.CaptionOverride = "After Filter (New and Edit)"
        Me.pnlDataSourceFilterAfter.Location = New System.Drawing.Point(3, 92)
        Me.pnlDataSourceFilterAfter.Name = "pnlDataSourceFilterAfter"
        Me.pnlDataSourceFilterAfter.Size = New System.Drawing.Size(757, 84)
        Me.pnlDataSourceFilterAfter.TabIndex = 1
        Me.pnlDataSourceFilterAfter.UseADONETFiltering = True
        '
        'pnlDataSourceFilterBefore
        '
        Me.pnlDataSourceFilterBefore.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlDataSourceFilterBefore.CaptionOverride = "Before Filter (Edit and Delete)"
        Me.pnlDataSourceFilterBefore.Location = New System.Drawing.Point(3, 3)
        Me.pnlDataSourceFilterBefore.Name = "pnlDataSourceFilterBefore"
        Me.pnlDataSourceFilterBefore.Size = New System.Drawing.Size(757, 83)
        Me.pnlDataSourceFilterBefore.TabIndex = 0
        Me.pnlDataSourceFilterBefore.UseADONETFiltering = True
        '
        'DataSourceDeleteFENSALIXField
        '
        Me.DataSourceDeleteFENSALIXField.CaptionOverride = "Delete"
        Me.DataSourceDeleteFENSALIXField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_ConfiguredTaskDataTableBindingSource, "DataSourceDelete", True))
        Me.DataSourceDeleteFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataSourceDeleteFENSALIXField.LabelWidth = 50
        Me.DataSourceDeleteFENSALIXField.Location = New System.Drawing.Point(105, 44)
        Me.DataSourceDeleteFENSALIXField.Name = "DataSourceDeleteFENSALIXField"
        Me.DataSourceDeleteFENSALIXField.Size = New System.Drawing.Size(70, 21)
        Me.DataSourceDeleteFENSALIXField.TabIndex = 3
        '
        'pgSchedule
        '
        Me.pgSchedule.Controls.Add(Me.grpScheduleSummary)
        Me.pgSchedule.Controls.Add(Me.grpDailyFrequency)
        Me.pgSchedule.Controls.Add(Me.grpFrequency)
        Me.pgSchedule.Location = New System.Drawing.Point(0, 20)
        Me.pgSchedule.Name = "pgSchedule"
        Me.pgSchedule.Padding = New System.Windows.Forms.Padding(3)
        Me.pgSchedule.Size = New System.Drawing.Size(794, 368)
        Me.pgSchedule.TabStop = True
        Me.pgSchedule.Text = "Schedule"
        '
        'grpScheduleSummary
        '
        Me.grpScheduleSummary.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpScheduleSummary.BackColor = System.Drawing.Color.Transparent
        Me.grpScheduleSummary.Controls.Add(Me.fldScheduleDescription)
        Me.grpScheduleSummary.Location = New System.Drawing.Point(6, 219)
        Me.grpScheduleSummary.Name = "grpScheduleSummary"
        Me.grpScheduleSummary.Size = New System.Drawing.Size(782, 143)
        Me.grpScheduleSummary.TabIndex = 2
        Me.grpScheduleSummary.Text = "Summary"
        '
        'fldScheduleDescription
        '
        Me.fldScheduleDescription.AllowMultiLine = True
        Me.fldScheduleDescription.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldScheduleDescription.AutoHeight = False
        Me.fldScheduleDescription.AutoWidth = False
        Me.fldScheduleDescription.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_ConfiguredTaskDataTableBindingSource, "ScheduleDescription", True))
        Me.fldScheduleDescription.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldScheduleDescription.IsReadOnlyOverride = True
        Me.fldScheduleDescription.LabelWidth = 144
        Me.fldScheduleDescription.Location = New System.Drawing.Point(12, 20)
        Me.fldScheduleDescription.Name = "fldScheduleDescription"
        Me.fldScheduleDescription.Size = New System.Drawing.Size(764, 117)
        Me.fldScheduleDescription.TabIndex = 2
        '
        'grpDailyFrequency
        '
        Me.grpDailyFrequency.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpDailyFrequency.BackColor = System.Drawing.Color.Transparent
        Me.grpDailyFrequency.Controls.Add(Me.fldScheduleEndTime)
        Me.grpDailyFrequency.Controls.Add(Me.fldScheduleFrequencyUnitsID)
        Me.grpDailyFrequency.Controls.Add(Me.fldScheduleFrequency)
        Me.grpDailyFrequency.Controls.Add(Me.optMultipleTimes)
        Me.grpDailyFrequency.Controls.Add(Me.optOnce)
        Me.grpDailyFrequency.Controls.Add(Me.fldScheduleStartTime)
        Me.grpDailyFrequency.Location = New System.Drawing.Point(6, 120)
        Me.grpDailyFrequency.Name = "grpDailyFrequency"
        Me.grpDailyFrequency.Size = New System.Drawing.Size(782, 93)
        Me.grpDailyFrequency.TabIndex = 1
        Me.grpDailyFrequency.Text = "Daily Frequency"
        '
        'fldScheduleEndTime
        '
        Me.fldScheduleEndTime.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_ConfiguredTaskDataTableBindingSource, "ScheduleEndTime", True))
        Me.fldScheduleEndTime.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldScheduleEndTime.LabelWidth = 100
        Me.fldScheduleEndTime.Location = New System.Drawing.Point(334, 65)
        Me.fldScheduleEndTime.Name = "fldScheduleEndTime"
        Me.fldScheduleEndTime.Size = New System.Drawing.Size(202, 21)
        Me.fldScheduleEndTime.TabIndex = 5
        '
        'fldScheduleFrequencyUnitsID
        '
        Me.fldScheduleFrequencyUnitsID.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_ConfiguredTaskDataTableBindingSource, "ScheduleFrequencyUnitsID", True))
        Me.fldScheduleFrequencyUnitsID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldScheduleFrequencyUnitsID.Location = New System.Drawing.Point(243, 65)
        Me.fldScheduleFrequencyUnitsID.Name = "fldScheduleFrequencyUnitsID"
        Me.fldScheduleFrequencyUnitsID.ShowLabel = False
        Me.fldScheduleFrequencyUnitsID.Size = New System.Drawing.Size(85, 21)
        Me.fldScheduleFrequencyUnitsID.TabIndex = 4
        '
        'fldScheduleFrequency
        '
        Me.fldScheduleFrequency.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_ConfiguredTaskDataTableBindingSource, "ScheduleFrequency", True))
        Me.fldScheduleFrequency.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldScheduleFrequency.Location = New System.Drawing.Point(156, 65)
        Me.fldScheduleFrequency.Name = "fldScheduleFrequency"
        Me.fldScheduleFrequency.ShowLabel = False
        Me.fldScheduleFrequency.Size = New System.Drawing.Size(79, 21)
        Me.fldScheduleFrequency.TabIndex = 3
        '
        'optMultipleTimes
        '
        Me.optMultipleTimes.Location = New System.Drawing.Point(12, 63)
        Me.optMultipleTimes.Name = "optMultipleTimes"
        Me.optMultipleTimes.Size = New System.Drawing.Size(104, 23)
        Me.optMultipleTimes.TabIndex = 2
        Me.optMultipleTimes.Text = "Occurs every:"
        '
        'optOnce
        '
        Me.optOnce.Checked = True
        Me.optOnce.Location = New System.Drawing.Point(12, 41)
        Me.optOnce.Name = "optOnce"
        Me.optOnce.Size = New System.Drawing.Size(104, 23)
        Me.optOnce.TabIndex = 1
        Me.optOnce.TabStop = True
        Me.optOnce.Text = "Occurs Once:"
        '
        'fldScheduleStartTime
        '
        Me.fldScheduleStartTime.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_ConfiguredTaskDataTableBindingSource, "ScheduleStartTime", True))
        Me.fldScheduleStartTime.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldScheduleStartTime.LabelWidth = 147
        Me.fldScheduleStartTime.Location = New System.Drawing.Point(9, 20)
        Me.fldScheduleStartTime.Name = "fldScheduleStartTime"
        Me.fldScheduleStartTime.Size = New System.Drawing.Size(418, 21)
        Me.fldScheduleStartTime.TabIndex = 0
        '
        'grpFrequency
        '
        Me.grpFrequency.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpFrequency.BackColor = System.Drawing.Color.Transparent
        Me.grpFrequency.Controls.Add(Me.fldScheduleTypeID)
        Me.grpFrequency.Controls.Add(Me.tabScheduleType)
        Me.grpFrequency.Location = New System.Drawing.Point(6, 6)
        Me.grpFrequency.Name = "grpFrequency"
        Me.grpFrequency.Size = New System.Drawing.Size(782, 108)
        Me.grpFrequency.TabIndex = 0
        Me.grpFrequency.Text = "Frequency"
        '
        'fldScheduleTypeID
        '
        Me.fldScheduleTypeID.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_ConfiguredTaskDataTableBindingSource, "ScheduleTypeID", True))
        Me.fldScheduleTypeID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldScheduleTypeID.LabelWidth = 147
        Me.fldScheduleTypeID.Location = New System.Drawing.Point(9, 20)
        Me.fldScheduleTypeID.Name = "fldScheduleTypeID"
        Me.fldScheduleTypeID.Size = New System.Drawing.Size(382, 21)
        Me.fldScheduleTypeID.TabIndex = 0
        '
        'tabScheduleType
        '
        Me.tabScheduleType.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabScheduleType.BackColor = System.Drawing.Color.Transparent
        Me.tabScheduleType.Location = New System.Drawing.Point(3, 44)
        Me.tabScheduleType.Name = "tabScheduleType"
        Me.tabScheduleType.PageBorder = CType(2, Janus.Windows.UI.Tab.PageBorder)
        Me.tabScheduleType.Size = New System.Drawing.Size(776, 61)
        Me.tabScheduleType.TabIndex = 1
        Me.tabScheduleType.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pgWeekly, Me.pgMonthly})
        Me.tabScheduleType.VisualStyle = CType(2, Janus.Windows.UI.Tab.TabVisualStyle)
        '
        'pgWeekly
        '
        Me.pgWeekly.Controls.Add(Me.fldScheduleDayOfWeekTue)
        Me.pgWeekly.Controls.Add(Me.fldScheduleDayOfWeekMon)
        Me.pgWeekly.Controls.Add(Me.fldScheduleDayOfWeekWed)
        Me.pgWeekly.Controls.Add(Me.fldScheduleDayOfWeekSun)
        Me.pgWeekly.Controls.Add(Me.fldScheduleDayOfWeekThu)
        Me.pgWeekly.Controls.Add(Me.fldScheduleDayOfWeekSat)
        Me.pgWeekly.Controls.Add(Me.fldScheduleDayOfWeekFri)
        Me.pgWeekly.Location = New System.Drawing.Point(0, 20)
        Me.pgWeekly.Name = "pgWeekly"
        Me.pgWeekly.Padding = New System.Windows.Forms.Padding(3)
        Me.pgWeekly.Size = New System.Drawing.Size(776, 41)
        Me.pgWeekly.TabStop = True
        Me.pgWeekly.Text = "Weekly"
        '
        'fldScheduleDayOfWeekTue
        '
        Me.fldScheduleDayOfWeekTue.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_ConfiguredTaskDataTableBindingSource, "ScheduleDayOfWeekTue", True))
        Me.fldScheduleDayOfWeekTue.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldScheduleDayOfWeekTue.LabelWidth = 70
        Me.fldScheduleDayOfWeekTue.Location = New System.Drawing.Point(106, 6)
        Me.fldScheduleDayOfWeekTue.Name = "fldScheduleDayOfWeekTue"
        Me.fldScheduleDayOfWeekTue.Size = New System.Drawing.Size(90, 21)
        Me.fldScheduleDayOfWeekTue.TabIndex = 1
        '
        'fldScheduleDayOfWeekMon
        '
        Me.fldScheduleDayOfWeekMon.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_ConfiguredTaskDataTableBindingSource, "ScheduleDayOfWeekMon", True))
        Me.fldScheduleDayOfWeekMon.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldScheduleDayOfWeekMon.LabelWidth = 70
        Me.fldScheduleDayOfWeekMon.Location = New System.Drawing.Point(6, 6)
        Me.fldScheduleDayOfWeekMon.Name = "fldScheduleDayOfWeekMon"
        Me.fldScheduleDayOfWeekMon.Size = New System.Drawing.Size(90, 21)
        Me.fldScheduleDayOfWeekMon.TabIndex = 0
        '
        'fldScheduleDayOfWeekWed
        '
        Me.fldScheduleDayOfWeekWed.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_ConfiguredTaskDataTableBindingSource, "ScheduleDayOfWeekWed", True))
        Me.fldScheduleDayOfWeekWed.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldScheduleDayOfWeekWed.LabelWidth = 70
        Me.fldScheduleDayOfWeekWed.Location = New System.Drawing.Point(199, 6)
        Me.fldScheduleDayOfWeekWed.Name = "fldScheduleDayOfWeekWed"
        Me.fldScheduleDayOfWeekWed.Size = New System.Drawing.Size(90, 21)
        Me.fldScheduleDayOfWeekWed.TabIndex = 2
        '
        'fldScheduleDayOfWeekSun
        '
        Me.fldScheduleDayOfWeekSun.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_ConfiguredTaskDataTableBindingSource, "ScheduleDayOfWeekSun", True))
        Me.fldScheduleDayOfWeekSun.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldScheduleDayOfWeekSun.LabelWidth = 70
        Me.fldScheduleDayOfWeekSun.Location = New System.Drawing.Point(580, 6)
        Me.fldScheduleDayOfWeekSun.Name = "fldScheduleDayOfWeekSun"
        Me.fldScheduleDayOfWeekSun.Size = New System.Drawing.Size(90, 21)
        Me.fldScheduleDayOfWeekSun.TabIndex = 6
        '
        'fldScheduleDayOfWeekThu
        '
        Me.fldScheduleDayOfWeekThu.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_ConfiguredTaskDataTableBindingSource, "ScheduleDayOfWeekThu", True))
        Me.fldScheduleDayOfWeekThu.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldScheduleDayOfWeekThu.LabelWidth = 70
        Me.fldScheduleDayOfWeekThu.Location = New System.Drawing.Point(295, 6)
        Me.fldScheduleDayOfWeekThu.Name = "fldScheduleDayOfWeekThu"
        Me.fldScheduleDayOfWeekThu.Size = New System.Drawing.Size(90, 21)
        Me.fldScheduleDayOfWeekThu.TabIndex = 3
        '
        'fldScheduleDayOfWeekSat
        '
        Me.fldScheduleDayOfWeekSat.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_ConfiguredTaskDataTableBindingSource, "ScheduleDayOfWeekSat", True))
        Me.fldScheduleDayOfWeekSat.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldScheduleDayOfWeekSat.LabelWidth = 70
        Me.fldScheduleDayOfWeekSat.Location = New System.Drawing.Point(485, 6)
        Me.fldScheduleDayOfWeekSat.Name = "fldScheduleDayOfWeekSat"
        Me.fldScheduleDayOfWeekSat.Size = New System.Drawing.Size(90, 21)
        Me.fldScheduleDayOfWeekSat.TabIndex = 5
        '
        'fldScheduleDayOfWeekFri
        '
        Me.fldScheduleDayOfWeekFri.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_ConfiguredTaskDataTableBindingSource, "ScheduleDayOfWeekFri", True))
        Me.fldScheduleDayOfWeekFri.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldScheduleDayOfWeekFri.LabelWidth = 70
        Me.fldScheduleDayOfWeekFri.Location = New System.Drawing.Point(391, 6)
        Me.fldScheduleDayOfWeekFri.Name = "fldScheduleDayOfWeekFri"
        Me.fldScheduleDayOfWeekFri.Size = New System.Drawing.Size(90, 21)
        Me.fldScheduleDayOfWeekFri.TabIndex = 4
        '
        'pgMonthly
        '
        Me.pgMonthly.Controls.Add(Me.fldScheduleDayOfMonth)
        Me.pgMonthly.Location = New System.Drawing.Point(0, 20)
        Me.pgMonthly.Name = "pgMonthly"
        Me.pgMonthly.Padding = New System.Windows.Forms.Padding(3)
        Me.pgMonthly.Size = New System.Drawing.Size(776, 41)
        Me.pgMonthly.TabStop = True
        Me.pgMonthly.Text = "Monthly"
        '
        'fldScheduleDayOfMonth
        '
        Me.fldScheduleDayOfMonth.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_ConfiguredTaskDataTableBindingSource, "ScheduleDayOfMonth", True))
        Me.fldScheduleDayOfMonth.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldScheduleDayOfMonth.LabelWidth = 147
        Me.fldScheduleDayOfMonth.Location = New System.Drawing.Point(6, 6)
        Me.fldScheduleDayOfMonth.Name = "fldScheduleDayOfMonth"
        Me.fldScheduleDayOfMonth.Size = New System.Drawing.Size(297, 21)
        Me.fldScheduleDayOfMonth.TabIndex = 1
        '
        'pgApplication
        '
        Me.pgApplication.Controls.Add(Me.grpApplicationTrigger)
        Me.pgApplication.Controls.Add(Me.pnlApplicationFilter)
        Me.pgApplication.Location = New System.Drawing.Point(0, 20)
        Me.pgApplication.Name = "pgApplication"
        Me.pgApplication.Padding = New System.Windows.Forms.Padding(3)
        Me.pgApplication.Size = New System.Drawing.Size(794, 368)
        Me.pgApplication.TabStop = True
        Me.pgApplication.Text = "Application"
        '
        'grpApplicationTrigger
        '
        Me.grpApplicationTrigger.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpApplicationTrigger.BackColor = System.Drawing.Color.Transparent
        Me.grpApplicationTrigger.BindableValue = CType(Nothing, System.Nullable(Of Integer))
        Me.grpApplicationTrigger.Controls.Add(Me.lblMustEnableDatabase)
        Me.grpApplicationTrigger.Controls.Add(Me.fldApplicationTriggerDatabase)
        Me.grpApplicationTrigger.Controls.Add(Me.lblApplicationTriggerMessage)
        Me.grpApplicationTrigger.Controls.Add(Me.optTriggerFromAnotherApplication)
        Me.grpApplicationTrigger.Controls.Add(Me.optTriggerFromThisApplication)
        Me.grpApplicationTrigger.Controls.Add(Me.fldApplicationTriggerID)
        Me.grpApplicationTrigger.Location = New System.Drawing.Point(6, 6)
        Me.grpApplicationTrigger.Name = "grpApplicationTrigger"
        Me.grpApplicationTrigger.Size = New System.Drawing.Size(777, 84)
        Me.grpApplicationTrigger.TabIndex = 0
        Me.grpApplicationTrigger.Text = "Application Trigger"
        '
        'lblMustEnableDatabase
        '
        Me.lblMustEnableDatabase.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMustEnableDatabase.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lblMustEnableDatabase.Location = New System.Drawing.Point(407, 49)
        Me.lblMustEnableDatabase.Name = "lblMustEnableDatabase"
        Me.lblMustEnableDatabase.Size = New System.Drawing.Size(364, 28)
        Me.lblMustEnableDatabase.TabIndex = 6
        Me.lblMustEnableDatabase.Text = "NOTE: You must enable this database from the databases tab in task manager in the" & _
            " <app> application."
        Me.lblMustEnableDatabase.Visible = False
        '
        'fldApplicationTriggerDatabase
        '
        Me.fldApplicationTriggerDatabase.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldApplicationTriggerDatabase.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_ConfiguredTaskDataTableBindingSource, "ApplicationTriggerDatabase", True))
        Me.fldApplicationTriggerDatabase.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldApplicationTriggerDatabase.LabelWidth = 151
        Me.fldApplicationTriggerDatabase.Location = New System.Drawing.Point(340, 22)
        Me.fldApplicationTriggerDatabase.Name = "fldApplicationTriggerDatabase"
        Me.fldApplicationTriggerDatabase.ShowLabel = False
        Me.fldApplicationTriggerDatabase.Size = New System.Drawing.Size(421, 21)
        Me.fldApplicationTriggerDatabase.TabIndex = 2
        '
        'lblApplicationTriggerMessage
        '
        Me.lblApplicationTriggerMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblApplicationTriggerMessage.ForeColor = System.Drawing.Color.Red
        Me.lblApplicationTriggerMessage.Location = New System.Drawing.Point(460, 46)
        Me.lblApplicationTriggerMessage.Name = "lblApplicationTriggerMessage"
        Me.lblApplicationTriggerMessage.Size = New System.Drawing.Size(311, 35)
        Me.lblApplicationTriggerMessage.TabIndex = 5
        Me.lblApplicationTriggerMessage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'optTriggerFromAnotherApplication
        '
        Me.optTriggerFromAnotherApplication.Location = New System.Drawing.Point(183, 20)
        Me.optTriggerFromAnotherApplication.Name = "optTriggerFromAnotherApplication"
        Me.optTriggerFromAnotherApplication.Size = New System.Drawing.Size(151, 23)
        Me.optTriggerFromAnotherApplication.TabIndex = 1
        Me.optTriggerFromAnotherApplication.Text = "From another application:"
        '
        'optTriggerFromThisApplication
        '
        Me.optTriggerFromThisApplication.Checked = True
        Me.optTriggerFromThisApplication.Location = New System.Drawing.Point(9, 20)
        Me.optTriggerFromThisApplication.Name = "optTriggerFromThisApplication"
        Me.optTriggerFromThisApplication.Size = New System.Drawing.Size(160, 23)
        Me.optTriggerFromThisApplication.TabIndex = 0
        Me.optTriggerFromThisApplication.TabStop = True
        Me.optTriggerFromThisApplication.Text = "From within this application"
        '
        'fldApplicationTriggerID
        '
        Me.fldApplicationTriggerID.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_ConfiguredTaskDataTableBindingSource, "ApplicationTriggerID", True))
        Me.fldApplicationTriggerID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldApplicationTriggerID.LabelWidth = 147
        Me.fldApplicationTriggerID.Location = New System.Drawing.Point(9, 51)
        Me.fldApplicationTriggerID.Name = "fldApplicationTriggerID"
        Me.fldApplicationTriggerID.Size = New System.Drawing.Size(392, 21)
        Me.fldApplicationTriggerID.TabIndex = 3
        '
        'pnlApplicationFilter
        '
        Me.pnlApplicationFilter.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlApplicationFilter.BackColor = System.Drawing.Color.Transparent
        Me.pnlApplicationFilter.CaptionOverride = Nothing
        Me.pnlApplicationFilter.Location = New System.Drawing.Point(6, 96)
        Me.pnlApplicationFilter.Name = "pnlApplicationFilter"
        Me.pnlApplicationFilter.Size = New System.Drawing.Size(777, 266)
        Me.pnlApplicationFilter.TabIndex = 1
        '
        'pgManual
        '
        Me.pgManual.Location = New System.Drawing.Point(0, 20)
        Me.pgManual.Name = "pgManual"
        Me.pgManual.Padding = New System.Windows.Forms.Padding(3)
        Me.pgManual.Size = New System.Drawing.Size(794, 368)
        Me.pgManual.TabStop = True
        Me.pgManual.Text = "Manual"
        '
        'fldTaskOwnerUserID
        '
        Me.fldTaskOwnerUserID.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_ConfiguredTaskDataTableBindingSource, "TaskOwnerUserID", True))
        Me.fldTaskOwnerUserID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldTaskOwnerUserID.LabelWidth = 155
        Me.fldTaskOwnerUserID.Location = New System.Drawing.Point(9, 85)
        Me.fldTaskOwnerUserID.Name = "fldTaskOwnerUserID"
        Me.fldTaskOwnerUserID.Size = New System.Drawing.Size(301, 21)
        Me.fldTaskOwnerUserID.TabIndex = 6
        '
        'fldCategories
        '
        Me.fldCategories.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldCategories.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_ConfiguredTaskDataTableBindingSource, "Categories", True))
        Me.fldCategories.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldCategories.LabelWidth = 127
        Me.fldCategories.Location = New System.Drawing.Point(403, 112)
        Me.fldCategories.Name = "fldCategories"
        Me.fldCategories.Size = New System.Drawing.Size(386, 21)
        Me.fldCategories.TabIndex = 10
        '
        'fldTaskExpires
        '
        Me.fldTaskExpires.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_ConfiguredTaskDataTableBindingSource, "TaskExpires", True))
        Me.fldTaskExpires.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldTaskExpires.LabelWidth = 90
        Me.fldTaskExpires.Location = New System.Drawing.Point(226, 31)
        Me.fldTaskExpires.Name = "fldTaskExpires"
        Me.fldTaskExpires.Size = New System.Drawing.Size(223, 21)
        Me.fldTaskExpires.TabIndex = 2
        '
        'fldMaxExpectedDuration
        '
        Me.fldMaxExpectedDuration.AutoWidth = False
        Me.fldMaxExpectedDuration.CaptionOverride = "Warn Owner After (Mins)"
        Me.fldMaxExpectedDuration.CustomDataControlTooltipTextShowIcon = True
        Me.fldMaxExpectedDuration.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_ConfiguredTaskDataTableBindingSource, "MaxExpectedDuration", True))
        Me.fldMaxExpectedDuration.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldMaxExpectedDuration.LabelWidth = 155
        Me.fldMaxExpectedDuration.Location = New System.Drawing.Point(9, 139)
        Me.fldMaxExpectedDuration.Name = "fldMaxExpectedDuration"
        Me.fldMaxExpectedDuration.Size = New System.Drawing.Size(211, 21)
        Me.fldMaxExpectedDuration.TabIndex = 12
        '
        'fldMaxAllowedDuration
        '
        Me.fldMaxAllowedDuration.AutoWidth = False
        Me.fldMaxAllowedDuration.CaptionOverride = "Abort Task After (Mins)"
        Me.fldMaxAllowedDuration.CustomDataControlTooltipTextShowIcon = True
        Me.fldMaxAllowedDuration.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_ConfiguredTaskDataTableBindingSource, "MaxAllowedDuration", True))
        Me.fldMaxAllowedDuration.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldMaxAllowedDuration.LabelWidth = 127
        Me.fldMaxAllowedDuration.Location = New System.Drawing.Point(403, 139)
        Me.fldMaxAllowedDuration.Name = "fldMaxAllowedDuration"
        Me.fldMaxAllowedDuration.Size = New System.Drawing.Size(180, 21)
        Me.fldMaxAllowedDuration.TabIndex = 13
        '
        'FENSALIXTaskManager_TaskWizard_Step1_TaskDetails
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.fldMaxAllowedDuration)
        Me.Controls.Add(Me.fldMaxExpectedDuration)
        Me.Controls.Add(Me.fldTaskExpires)
        Me.Controls.Add(Me.fldCategories)
        Me.Controls.Add(Me.fldTaskOwnerUserID)
        Me.Controls.Add(Me.tabTask)
        Me.Controls.Add(Me.fldAdditionalMessageText)
        Me.Controls.Add(Me.fldDisplayMessageToUseWhenTriggered)
        Me.Controls.Add(Me.fldIsEnabled)
        Me.Controls.Add(Me.fldIsFixed)
        Me.Controls.Add(Me.AlertLevelIDCCCField)
        Me.Controls.Add(Me.PriorityIDCCCField)
        Me.Controls.Add(Me.DescriptionFENSALIXField)
        Me.Controls.Add(Me.fldTriggerTypeID)
        Me.Name = "FENSALIXTaskManager_TaskWizard_Step1_TaskDetails"
        Me.Size = New System.Drawing.Size(797, 562)
        Me.StepDescription = "Please specify the basic task details and how the task will be triggered"
        Me.StepName = "Task Details"
        CType(Me.FENSALIX_Task_ConfiguredTaskDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabTask, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabTask.ResumeLayout(False)
        Me.pgDataSource.ResumeLayout(False)
        CType(Me.grpScreenContext, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpScreenContext.ResumeLayout(False)
        CType(Me.grpTriggeredTime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpTriggeredTime.ResumeLayout(False)
        Me.grpTriggeredTime.PerformLayout()
        CType(Me.grpDataSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDataSource.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.pgSchedule.ResumeLayout(False)
        CType(Me.grpScheduleSummary, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpScheduleSummary.ResumeLayout(False)
        CType(Me.grpDailyFrequency, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDailyFrequency.ResumeLayout(False)
        CType(Me.grpFrequency, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFrequency.ResumeLayout(False)
        CType(Me.tabScheduleType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabScheduleType.ResumeLayout(False)
        Me.pgWeekly.ResumeLayout(False)
        Me.pgMonthly.ResumeLayout(False)
        Me.pgApplication.ResumeLayout(False)
        CType(Me.grpApplicationTrigger, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpApplicationTrigger.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FENSALIX_Task_ConfiguredTaskDataTableBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents fldTriggerTypeID As FensalixField
    Friend WithEvents DescriptionFENSALIXField As FensalixField
    Friend WithEvents PriorityIDCCCField As FensalixField
    Friend WithEvents AlertLevelIDCCCField As FensalixField
    Friend WithEvents fldIsFixed As FensalixField
    Friend WithEvents fldIsEnabled As FensalixField
    Friend WithEvents fldDisplayMessageToUseWhenTriggered As FensalixField
    Friend WithEvents fldAdditionalMessageText As FensalixField
    Friend WithEvents tabTask As FensalixTab
    Friend WithEvents pgDataSource As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents pgSchedule As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents pgApplication As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents grpDataSource As FensalixGroupBox
    Friend WithEvents DataSourceDeleteFENSALIXField As FensalixField
    Friend WithEvents DataSourceEditFENSALIXField As FensalixField
    Friend WithEvents DataSourceNewFENSALIXField As FensalixField
    Friend WithEvents fldTriggerDataSourceID As FensalixField
    Friend WithEvents grpFrequency As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents fldScheduleTypeID As FensalixField
    Friend WithEvents fldScheduleDayOfWeekSun As FensalixField
    Friend WithEvents fldScheduleDayOfWeekSat As FensalixField
    Friend WithEvents fldScheduleDayOfWeekFri As FensalixField
    Friend WithEvents fldScheduleDayOfWeekThu As FensalixField
    Friend WithEvents fldScheduleDayOfWeekWed As FensalixField
    Friend WithEvents fldScheduleDayOfWeekTue As FensalixField
    Friend WithEvents fldScheduleDayOfWeekMon As FensalixField
    Friend WithEvents tabScheduleType As FensalixTab
    Friend WithEvents pgWeekly As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents pgMonthly As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents fldScheduleDayOfMonth As FensalixField
    Friend WithEvents grpDailyFrequency As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents fldScheduleStartTime As FensalixField
    Friend WithEvents optOnce As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optMultipleTimes As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents fldScheduleEndTime As FensalixField
    Friend WithEvents fldScheduleFrequencyUnitsID As FensalixField
    Friend WithEvents fldScheduleFrequency As FensalixField
    Friend WithEvents grpScheduleSummary As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents pnlDataSourceFilterBefore As FensalixDataSourceFilter
    Friend WithEvents fldTaskOwnerUserID As FensalixField
    Friend WithEvents fldApplicationTriggerID As FensalixField
    Friend WithEvents pnlApplicationFilter As FensalixDataSourceFilter
    Friend WithEvents grpTriggeredTime As FENSALIXGroupBox
    Friend WithEvents optTriggeringByDelay As FENSALIXRadioButton
    Friend WithEvents optTriggerImmediately As FENSALIXRadioButton
    Friend WithEvents txtDelayHour As FENSALIXIntegerUpDown
    Friend WithEvents txtDelayMinute As FENSALIXIntegerUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents grpScreenContext As FENSALIXGroupBox
    Friend WithEvents FensalixContextStringPicker1 As FENSALIXContextStringPicker
    Friend WithEvents pgManual As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents grpApplicationTrigger As FENSALIXGroupBox
    Friend WithEvents optTriggerFromThisApplication As FENSALIXRadioButton
    Friend WithEvents optTriggerFromAnotherApplication As FENSALIXRadioButton
    Friend WithEvents lblApplicationTriggerMessage As System.Windows.Forms.Label
    Friend WithEvents fldApplicationTriggerDatabase As FensalixField
    Friend WithEvents fldCategories As FensalixField
    Friend WithEvents fldTaskExpires As FensalixField
    Friend WithEvents fldScheduleDescription As FensalixField
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnlDataSourceFilterAfter As FensalixDataSourceFilter
    Friend WithEvents lblMustEnableDatabase As System.Windows.Forms.Label
    Friend WithEvents fldMaxExpectedDuration As FensalixField
    Friend WithEvents fldMaxAllowedDuration As FensalixField
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents fldDataSourceColumnChanged As FensalixField
    Friend WithEvents fldDataSourceColumnNameToCheckForChange As FensalixField
End Class
