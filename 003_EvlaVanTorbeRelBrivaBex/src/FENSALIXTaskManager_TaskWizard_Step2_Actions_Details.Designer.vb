<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXTaskManager_TaskWizard_Step2_Actions_Details
    Inherits CCCbaseDetailsForm(Of EvlaVan.TorbeRel.VallaDor.FENSALIX_Task_ConfiguredTask_StepRow, EvlaVan.TorbeRel.VallaDor.FENSALIXConfiguredTaskDataSet)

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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXTaskManager_TaskWizard_Step2_Actions_Details))
        Me.FENSALIX_Task_ConfiguredTask_StepDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.fldActionTypeID = New FENSALIXField()
        Me.IsEnabledFENSALIXField = New FENSALIXField()
        Me.fldActionID = New FENSALIXField()
        Me.ActionConfigPanel = New System.Windows.Forms.Panel()
        Me.TabConfigPanel = New FENSALIXTab()
        Me.pagActionDetails = New Janus.Windows.UI.Tab.UITabPage()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.optImmediately = New Janus.Windows.EditControls.UIRadioButton()
        Me.optCompleteWithNoErrors = New Janus.Windows.EditControls.UIRadioButton()
        Me.grpProceedToNextStep = New Janus.Windows.EditControls.UIGroupBox()
        Me.FensalixDescription = New FENSALIXField()
        CType(Me.FENSALIX_Task_ConfiguredTask_StepDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabConfigPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabConfigPanel.SuspendLayout()
        Me.pagActionDetails.SuspendLayout()
        CType(Me.grpProceedToNextStep, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpProceedToNextStep.SuspendLayout()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 552)
        Me.DetailsToolbar.Size = New System.Drawing.Size(703, 38)
        Me.DetailsToolbar.TabIndex = 7
        '
        'FENSALIX_Task_ConfiguredTask_StepDataTableBindingSource
        '
        Me.FENSALIX_Task_ConfiguredTask_StepDataTableBindingSource.DataSource = GetType(EvlaVan.TorbeRel.VallaDor.FENSALIX_Task_ConfiguredTask_StepDataTable)
        '
        'fldActionTypeID
        '
        Me.fldActionTypeID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldActionTypeID.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_ConfiguredTask_StepDataTableBindingSource, "ActionTypeID", True))
        Me.fldActionTypeID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldActionTypeID.LabelWidth = 190
        Me.fldActionTypeID.Location = New System.Drawing.Point(6, 6)
        Me.fldActionTypeID.Name = "fldActionTypeID"
        Me.fldActionTypeID.Size = New System.Drawing.Size(576, 21)
        Me.fldActionTypeID.TabIndex = 0
        '
        'IsEnabledFENSALIXField
        '
        Me.IsEnabledFENSALIXField.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IsEnabledFENSALIXField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_ConfiguredTask_StepDataTableBindingSource, "IsEnabled", True))
        Me.IsEnabledFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IsEnabledFENSALIXField.LabelWidth = 90
        Me.IsEnabledFENSALIXField.Location = New System.Drawing.Point(588, 6)
        Me.IsEnabledFENSALIXField.Name = "IsEnabledFENSALIXField"
        Me.IsEnabledFENSALIXField.Size = New System.Drawing.Size(115, 21)
        Me.IsEnabledFENSALIXField.TabIndex = 1
        '
        'fldActionID
        '
        Me.fldActionID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldActionID.AutoWidth = False
        Me.fldActionID.ControlTypeOverride = EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType.ComboDropdownlist
        Me.fldActionID.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_ConfiguredTask_StepDataTableBindingSource, "ActionID", True))
        Me.fldActionID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldActionID.IsRequiredFieldOverride = True
        Me.fldActionID.LabelWidth = 190
        Me.fldActionID.Location = New System.Drawing.Point(6, 33)
        Me.fldActionID.Name = "fldActionID"
        Me.fldActionID.Size = New System.Drawing.Size(697, 21)
        Me.fldActionID.TabIndex = 2
        '
        'ActionConfigPanel
        '
        Me.ActionConfigPanel.BackColor = System.Drawing.Color.Transparent
        Me.ActionConfigPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ActionConfigPanel.Location = New System.Drawing.Point(3, 3)
        Me.ActionConfigPanel.Name = "ActionConfigPanel"
        Me.ActionConfigPanel.Size = New System.Drawing.Size(686, 379)
        Me.ActionConfigPanel.TabIndex = 7
        '
        'TabConfigPanel
        '
        Me.TabConfigPanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabConfigPanel.BackColor = System.Drawing.Color.Transparent
        Me.TabConfigPanel.Location = New System.Drawing.Point(9, 140)
        Me.TabConfigPanel.Name = "TabConfigPanel"
        Me.TabConfigPanel.Size = New System.Drawing.Size(694, 407)
        Me.TabConfigPanel.TabIndex = 6
        Me.TabConfigPanel.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pagActionDetails})
        Me.TabConfigPanel.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'pagActionDetails
        '
        Me.pagActionDetails.Controls.Add(Me.ActionConfigPanel)
        Me.pagActionDetails.Location = New System.Drawing.Point(1, 21)
        Me.pagActionDetails.Name = "pagActionDetails"
        Me.pagActionDetails.Padding = New System.Windows.Forms.Padding(3)
        Me.pagActionDetails.Size = New System.Drawing.Size(692, 385)
        Me.pagActionDetails.TabStop = True
        Me.pagActionDetails.Text = "Action Details"
        '
        'optImmediately
        '
        Me.optImmediately.Location = New System.Drawing.Point(6, 20)
        Me.optImmediately.Name = "optImmediately"
        Me.optImmediately.Size = New System.Drawing.Size(190, 23)
        Me.optImmediately.TabIndex = 0
        Me.optImmediately.Text = "Immediately (Ignoring any errors)"
        Me.ToolTip1.SetToolTip(Me.optImmediately, resources.GetString("optImmediately.ToolTip"))
        '
        'optCompleteWithNoErrors
        '
        Me.optCompleteWithNoErrors.Location = New System.Drawing.Point(202, 20)
        Me.optCompleteWithNoErrors.Name = "optCompleteWithNoErrors"
        Me.optCompleteWithNoErrors.Size = New System.Drawing.Size(221, 23)
        Me.optCompleteWithNoErrors.TabIndex = 1
        Me.optCompleteWithNoErrors.Text = "When step is completed with no errors"
        Me.ToolTip1.SetToolTip(Me.optCompleteWithNoErrors, "Only moves to the next step when this step is complete. Any items added to separa" & _
                "te queues must have been processed and any errors will stop the task proceeding " & _
                "to the next step")
        '
        'grpProceedToNextStep
        '
        Me.grpProceedToNextStep.Controls.Add(Me.optCompleteWithNoErrors)
        Me.grpProceedToNextStep.Controls.Add(Me.optImmediately)
        Me.grpProceedToNextStep.Location = New System.Drawing.Point(9, 86)
        Me.grpProceedToNextStep.Name = "grpProceedToNextStep"
        Me.grpProceedToNextStep.Size = New System.Drawing.Size(431, 48)
        Me.grpProceedToNextStep.TabIndex = 10
        Me.grpProceedToNextStep.Text = "Proceed to Next Step"
        '
        'FensalixDescription
        '
        Me.FensalixDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FensalixDescription.AutoWidth = False
        Me.FensalixDescription.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_ConfiguredTask_StepDataTableBindingSource, "Description", True))
        Me.FensalixDescription.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FensalixDescription.LabelWidth = 190
        Me.FensalixDescription.Location = New System.Drawing.Point(6, 59)
        Me.FensalixDescription.Name = "FensalixDescription"
        Me.FensalixDescription.Size = New System.Drawing.Size(697, 21)
        Me.FensalixDescription.TabIndex = 11
        '
        'FENSALIXTaskManager_TaskWizard_Step2_Actions_Details
        '
        Me.AllowFeatureUsageLogging = False
        Me.AuditDetailsCommand.IsEnabled = False
        Me.AuditDetailsCommand.IsVisible = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(709, 593)
        Me.Controls.Add(Me.FensalixDescription)
        Me.Controls.Add(Me.grpProceedToNextStep)
        Me.Controls.Add(Me.TabConfigPanel)
        Me.Controls.Add(Me.fldActionID)
        Me.Controls.Add(Me.IsEnabledFENSALIXField)
        Me.Controls.Add(Me.fldActionTypeID)
        Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.Yes
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.MaximiseWhenOpening = False
        Me.MinimumSize = New System.Drawing.Size(550, 560)
        Me.Name = "FENSALIXTaskManager_TaskWizard_Step2_Actions_Details"
        Me.ShowDetailsToolbar = True
        Me.Text = "Task Step"
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.fldActionTypeID, 0)
        Me.Controls.SetChildIndex(Me.IsEnabledFENSALIXField, 0)
        Me.Controls.SetChildIndex(Me.fldActionID, 0)
        Me.Controls.SetChildIndex(Me.TabConfigPanel, 0)
        Me.Controls.SetChildIndex(Me.grpProceedToNextStep, 0)
        Me.Controls.SetChildIndex(Me.FensalixDescription, 0)
        CType(Me.FENSALIX_Task_ConfiguredTask_StepDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabConfigPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabConfigPanel.ResumeLayout(False)
        Me.pagActionDetails.ResumeLayout(False)
        CType(Me.grpProceedToNextStep, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpProceedToNextStep.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents FENSALIX_Task_ConfiguredTask_StepDataTableBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents fldActionTypeID As FENSALIXField
    Friend WithEvents IsEnabledFENSALIXField As FENSALIXField
    Friend WithEvents fldActionID As FENSALIXField
    Friend WithEvents ActionConfigPanel As System.Windows.Forms.Panel
    Friend WithEvents TabConfigPanel As FENSALIXTab
    Friend WithEvents pagActionDetails As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents grpProceedToNextStep As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents optCompleteWithNoErrors As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optImmediately As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents FensalixDescription As FENSALIXField
End Class
