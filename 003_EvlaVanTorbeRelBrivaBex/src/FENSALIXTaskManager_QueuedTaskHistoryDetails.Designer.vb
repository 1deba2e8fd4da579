<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXTaskManager_QueuedTaskHistoryDetails
    Inherits CCCbaseDetailsForm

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
        Me.FENSALIX_Task_QueuedTaskHistoryDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DescriptionFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.TriggerTypeIDCCCField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.StartedDateFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.EndedDateFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.QueuedDateFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.StatusIDCCCField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.ErrorMessageFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.TraceMessageFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.StatusSummaryTextFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.lblDuration = New System.Windows.Forms.Label()
        Me.txtDuration = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.FensalixTab1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab()
        Me.pagDetails = New Janus.Windows.UI.Tab.UITabPage()
        Me.RowDescriptionFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.RowPrimaryKeyValuesFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.pagTrace = New Janus.Windows.UI.Tab.UITabPage()
        Me.pagRelatedData_Scripts = New Janus.Windows.UI.Tab.UITabPage()
        Me.grdScripts = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.FENSALIX_Task_QueuedScriptHistoryDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.pagRelatedData_Emails = New Janus.Windows.UI.Tab.UITabPage()
        Me.grdEmails = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.FENSALIX_EmailDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.pagRelatedData_SMS = New Janus.Windows.UI.Tab.UITabPage()
        Me.grdSMS = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.FENSALIX_SMSDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        CType(Me.FENSALIX_Task_QueuedTaskHistoryDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FensalixTab1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FensalixTab1.SuspendLayout()
        Me.pagDetails.SuspendLayout()
        Me.pagTrace.SuspendLayout()
        Me.pagRelatedData_Scripts.SuspendLayout()
        CType(Me.FENSALIX_Task_QueuedScriptHistoryDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pagRelatedData_Emails.SuspendLayout()
        CType(Me.FENSALIX_EmailDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pagRelatedData_SMS.SuspendLayout()
        CType(Me.FENSALIX_SMSDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 426)
        Me.DetailsToolbar.Size = New System.Drawing.Size(664, 38)
        Me.DetailsToolbar.TabIndex = 11
        '
        'FENSALIX_Task_QueuedTaskHistoryDataTableBindingSource
        '
        Me.FENSALIX_Task_QueuedTaskHistoryDataTableBindingSource.DataSource = GetType(EvlaVan.TorbeRel.VallaDor.CCC_Task_QueuedTaskHistoryDataTable)
        '
        'DescriptionFENSALIXField
        '
        Me.DescriptionFENSALIXField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DescriptionFENSALIXField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_QueuedTaskHistoryDataTableBindingSource, "Description", True))
        Me.DescriptionFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DescriptionFENSALIXField.IsReadOnlyOverride = True
        Me.DescriptionFENSALIXField.Location = New System.Drawing.Point(6, 6)
        Me.DescriptionFENSALIXField.Name = "DescriptionFENSALIXField"
        Me.DescriptionFENSALIXField.Size = New System.Drawing.Size(644, 21)
        Me.DescriptionFENSALIXField.TabIndex = 0
        '
        'TriggerTypeIDCCCField
        '
        Me.TriggerTypeIDCCCField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TriggerTypeIDCCCField.ControlTypeOverride = EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType.ComboBox
        Me.TriggerTypeIDCCCField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_QueuedTaskHistoryDataTableBindingSource, "TriggerTypeID", True))
        Me.TriggerTypeIDCCCField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TriggerTypeIDCCCField.IsReadOnlyOverride = True
        Me.TriggerTypeIDCCCField.Location = New System.Drawing.Point(6, 33)
        Me.TriggerTypeIDCCCField.Name = "TriggerTypeIDCCCField"
        Me.TriggerTypeIDCCCField.Size = New System.Drawing.Size(644, 21)
        Me.TriggerTypeIDCCCField.TabIndex = 1
        '
        'StartedDateFENSALIXField
        '
        Me.StartedDateFENSALIXField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StartedDateFENSALIXField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_QueuedTaskHistoryDataTableBindingSource, "StartedDate", True))
        Me.StartedDateFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StartedDateFENSALIXField.IsReadOnlyOverride = True
        Me.StartedDateFENSALIXField.Location = New System.Drawing.Point(6, 87)
        Me.StartedDateFENSALIXField.Name = "StartedDateFENSALIXField"
        Me.StartedDateFENSALIXField.Size = New System.Drawing.Size(644, 21)
        Me.StartedDateFENSALIXField.TabIndex = 3
        '
        'EndedDateFENSALIXField
        '
        Me.EndedDateFENSALIXField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EndedDateFENSALIXField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_QueuedTaskHistoryDataTableBindingSource, "EndedDate", True))
        Me.EndedDateFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EndedDateFENSALIXField.IsReadOnlyOverride = True
        Me.EndedDateFENSALIXField.Location = New System.Drawing.Point(6, 114)
        Me.EndedDateFENSALIXField.Name = "EndedDateFENSALIXField"
        Me.EndedDateFENSALIXField.Size = New System.Drawing.Size(644, 21)
        Me.EndedDateFENSALIXField.TabIndex = 4
        '
        'QueuedDateFENSALIXField
        '
        Me.QueuedDateFENSALIXField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.QueuedDateFENSALIXField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_QueuedTaskHistoryDataTableBindingSource, "QueuedDate", True))
        Me.QueuedDateFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.QueuedDateFENSALIXField.IsReadOnlyOverride = True
        Me.QueuedDateFENSALIXField.Location = New System.Drawing.Point(6, 60)
        Me.QueuedDateFENSALIXField.Name = "QueuedDateFENSALIXField"
        Me.QueuedDateFENSALIXField.Size = New System.Drawing.Size(644, 21)
        Me.QueuedDateFENSALIXField.TabIndex = 2
        '
        'StatusIDCCCField
        '
        Me.StatusIDCCCField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StatusIDCCCField.ControlTypeOverride = EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType.ComboBox
        Me.StatusIDCCCField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_QueuedTaskHistoryDataTableBindingSource, "StatusID", True))
        Me.StatusIDCCCField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusIDCCCField.IsReadOnlyOverride = True
        Me.StatusIDCCCField.Location = New System.Drawing.Point(6, 141)
        Me.StatusIDCCCField.Name = "StatusIDCCCField"
        Me.StatusIDCCCField.Size = New System.Drawing.Size(644, 21)
        Me.StatusIDCCCField.TabIndex = 5
        '
        'ErrorMessageFENSALIXField
        '
        Me.ErrorMessageFENSALIXField.AllowMultiLine = True
        Me.ErrorMessageFENSALIXField.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ErrorMessageFENSALIXField.AutoHeight = False
        Me.ErrorMessageFENSALIXField.AutoWidth = False
        Me.ErrorMessageFENSALIXField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_QueuedTaskHistoryDataTableBindingSource, "ErrorMessage", True))
        Me.ErrorMessageFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ErrorMessageFENSALIXField.IsReadOnlyOverride = True
        Me.ErrorMessageFENSALIXField.Location = New System.Drawing.Point(6, 301)
        Me.ErrorMessageFENSALIXField.Name = "ErrorMessageFENSALIXField"
        Me.ErrorMessageFENSALIXField.Size = New System.Drawing.Size(644, 85)
        Me.ErrorMessageFENSALIXField.TabIndex = 11
        '
        'TraceMessageFENSALIXField
        '
        Me.TraceMessageFENSALIXField.AllowMultiLine = True
        Me.TraceMessageFENSALIXField.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TraceMessageFENSALIXField.AutoHeight = False
        Me.TraceMessageFENSALIXField.AutoWidth = False
        Me.TraceMessageFENSALIXField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_QueuedTaskHistoryDataTableBindingSource, "TraceMessage", True))
        Me.TraceMessageFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TraceMessageFENSALIXField.IsReadOnlyOverride = True
        Me.TraceMessageFENSALIXField.LabelWidth = 100
        Me.TraceMessageFENSALIXField.Location = New System.Drawing.Point(6, 6)
        Me.TraceMessageFENSALIXField.Name = "TraceMessageFENSALIXField"
        Me.TraceMessageFENSALIXField.Size = New System.Drawing.Size(644, 380)
        Me.TraceMessageFENSALIXField.TabIndex = 10
        '
        'StatusSummaryTextFENSALIXField
        '
        Me.StatusSummaryTextFENSALIXField.AllowMultiLine = True
        Me.StatusSummaryTextFENSALIXField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StatusSummaryTextFENSALIXField.AutoHeight = False
        Me.StatusSummaryTextFENSALIXField.AutoWidth = False
        Me.StatusSummaryTextFENSALIXField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_QueuedTaskHistoryDataTableBindingSource, "StatusSummaryText", True))
        Me.StatusSummaryTextFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusSummaryTextFENSALIXField.IsReadOnlyOverride = True
        Me.StatusSummaryTextFENSALIXField.Location = New System.Drawing.Point(6, 249)
        Me.StatusSummaryTextFENSALIXField.Name = "StatusSummaryTextFENSALIXField"
        Me.StatusSummaryTextFENSALIXField.Size = New System.Drawing.Size(644, 46)
        Me.StatusSummaryTextFENSALIXField.TabIndex = 10
        '
        'lblDuration
        '
        Me.lblDuration.AutoSize = True
        Me.lblDuration.BackColor = System.Drawing.Color.Transparent
        Me.lblDuration.Location = New System.Drawing.Point(6, 172)
        Me.lblDuration.Name = "lblDuration"
        Me.lblDuration.Size = New System.Drawing.Size(52, 13)
        Me.lblDuration.TabIndex = 6
        Me.lblDuration.Text = "Duration:"
        '
        'txtDuration
        '
        Me.txtDuration.Location = New System.Drawing.Point(166, 168)
        Me.txtDuration.Name = "txtDuration"
        Me.txtDuration.ReadOnly = True
        Me.txtDuration.Size = New System.Drawing.Size(285, 21)
        Me.txtDuration.TabIndex = 7
        '
        'FensalixTab1
        '
        Me.FensalixTab1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FensalixTab1.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTab1.FirstTabOffset = 3
        Me.FensalixTab1.Location = New System.Drawing.Point(6, 6)
        Me.FensalixTab1.Name = "FensalixTab1"
        Me.FensalixTab1.Size = New System.Drawing.Size(658, 414)
        Me.FensalixTab1.TabIndex = 0
        Me.FensalixTab1.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pagDetails, Me.pagTrace, Me.pagRelatedData_Scripts, Me.pagRelatedData_Emails, Me.pagRelatedData_SMS})
        Me.FensalixTab1.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'pagDetails
        '
        Me.pagDetails.Controls.Add(Me.RowDescriptionFensalixField)
        Me.pagDetails.Controls.Add(Me.RowPrimaryKeyValuesFensalixField)
        Me.pagDetails.Controls.Add(Me.DescriptionFENSALIXField)
        Me.pagDetails.Controls.Add(Me.txtDuration)
        Me.pagDetails.Controls.Add(Me.TriggerTypeIDCCCField)
        Me.pagDetails.Controls.Add(Me.lblDuration)
        Me.pagDetails.Controls.Add(Me.StartedDateFENSALIXField)
        Me.pagDetails.Controls.Add(Me.StatusSummaryTextFENSALIXField)
        Me.pagDetails.Controls.Add(Me.EndedDateFENSALIXField)
        Me.pagDetails.Controls.Add(Me.QueuedDateFENSALIXField)
        Me.pagDetails.Controls.Add(Me.ErrorMessageFENSALIXField)
        Me.pagDetails.Controls.Add(Me.StatusIDCCCField)
        Me.pagDetails.Location = New System.Drawing.Point(1, 21)
        Me.pagDetails.Name = "pagDetails"
        Me.pagDetails.Padding = New System.Windows.Forms.Padding(3)
        Me.pagDetails.Size = New System.Drawing.Size(656, 392)
        Me.pagDetails.TabStop = True
        Me.pagDetails.Text = "Task History Details"
        '
        'RowDescriptionFensalixField
        '
        Me.RowDescriptionFensalixField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RowDescriptionFensalixField.AutoWidth = False
        Me.RowDescriptionFensalixField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_QueuedTaskHistoryDataTableBindingSource, "RowDescription", True))
        Me.RowDescriptionFensalixField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RowDescriptionFensalixField.IsReadOnlyOverride = True
        Me.RowDescriptionFensalixField.Location = New System.Drawing.Point(6, 222)
        Me.RowDescriptionFensalixField.Name = "RowDescriptionFensalixField"
        Me.RowDescriptionFensalixField.Size = New System.Drawing.Size(644, 21)
        Me.RowDescriptionFensalixField.TabIndex = 9
        '
        'RowPrimaryKeyValuesFensalixField
        '
        Me.RowPrimaryKeyValuesFensalixField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RowPrimaryKeyValuesFensalixField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_QueuedTaskHistoryDataTableBindingSource, "RowPrimaryKeyValue", True))
        Me.RowPrimaryKeyValuesFensalixField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RowPrimaryKeyValuesFensalixField.IsReadOnlyOverride = True
        Me.RowPrimaryKeyValuesFensalixField.Location = New System.Drawing.Point(6, 195)
        Me.RowPrimaryKeyValuesFensalixField.Name = "RowPrimaryKeyValuesFensalixField"
        Me.RowPrimaryKeyValuesFensalixField.Size = New System.Drawing.Size(644, 21)
        Me.RowPrimaryKeyValuesFensalixField.TabIndex = 8
        '
        'pagTrace
        '
        Me.pagTrace.Controls.Add(Me.TraceMessageFENSALIXField)
        Me.pagTrace.Location = New System.Drawing.Point(1, 21)
        Me.pagTrace.Name = "pagTrace"
        Me.pagTrace.Padding = New System.Windows.Forms.Padding(3)
        Me.pagTrace.Size = New System.Drawing.Size(656, 392)
        Me.pagTrace.TabStop = True
        Me.pagTrace.Text = "Trace Messages"
        '
        'pagRelatedData_Scripts
        '
        Me.pagRelatedData_Scripts.Controls.Add(Me.grdScripts)
        Me.pagRelatedData_Scripts.Location = New System.Drawing.Point(1, 21)
        Me.pagRelatedData_Scripts.Name = "pagRelatedData_Scripts"
        Me.pagRelatedData_Scripts.Padding = New System.Windows.Forms.Padding(3)
        Me.pagRelatedData_Scripts.Size = New System.Drawing.Size(656, 392)
        Me.pagRelatedData_Scripts.TabStop = True
        Me.pagRelatedData_Scripts.Text = "Scripts"
        '
        'grdScripts
        '
        Me.grdScripts.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdScripts.BackColor = System.Drawing.Color.Transparent
        Me.grdScripts.BulkUpdatesCommand.IsVisible = False
        Me.grdScripts.ChildLinkBoundColumnName = "QueuedTaskID"
        Me.grdScripts.DataBindings.Add(New System.Windows.Forms.Binding("MasterLinkColumnValue", Me.FENSALIX_Task_QueuedTaskHistoryDataTableBindingSource, "QueuedTaskHistoryID", True))
        Me.grdScripts.DataSource = Me.FENSALIX_Task_QueuedScriptHistoryDataTableBindingSource
        Me.grdScripts.DeleteCommand.IsVisible = False
        Me.grdScripts.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdScripts.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdScripts.Location = New System.Drawing.Point(6, 6)
        Me.grdScripts.Name = "grdScripts"
        Me.grdScripts.NewRecordCommand.IsVisible = False
        Me.grdScripts.Size = New System.Drawing.Size(644, 380)
        Me.grdScripts.TabIndex = 0
        Me.grdScripts.ViewDetailsCommand.DataEntryFormName = "FENSALIXScriptManager_ScriptTaskHistoryDetails"
        '
        'FENSALIX_Task_QueuedScriptHistoryDataTableBindingSource
        '
        Me.FENSALIX_Task_QueuedScriptHistoryDataTableBindingSource.DataSource = GetType(EvlaVan.TorbeRel.VallaDor.FENSALIX_Task_QueuedScriptHistoryDataTable)
        '
        'pagRelatedData_Emails
        '
        Me.pagRelatedData_Emails.Controls.Add(Me.grdEmails)
        Me.pagRelatedData_Emails.Location = New System.Drawing.Point(1, 21)
        Me.pagRelatedData_Emails.Name = "pagRelatedData_Emails"
        Me.pagRelatedData_Emails.Padding = New System.Windows.Forms.Padding(3)
        Me.pagRelatedData_Emails.Size = New System.Drawing.Size(656, 392)
        Me.pagRelatedData_Emails.TabStop = True
        Me.pagRelatedData_Emails.Text = "Emails"
        '
        'grdEmails
        '
        Me.grdEmails.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdEmails.BackColor = System.Drawing.Color.Transparent
        Me.grdEmails.BulkUpdatesCommand.IsVisible = False
        Me.grdEmails.ChildLinkBoundColumnName = "QueuedTaskID"
        Me.grdEmails.DataBindings.Add(New System.Windows.Forms.Binding("MasterLinkColumnValue", Me.FENSALIX_Task_QueuedTaskHistoryDataTableBindingSource, "QueuedTaskHistoryID", True))
        Me.grdEmails.DataSource = Me.FENSALIX_EmailDataTableBindingSource
        Me.grdEmails.DeleteCommand.IsVisible = False
        Me.grdEmails.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdEmails.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdEmails.Location = New System.Drawing.Point(6, 6)
        Me.grdEmails.Name = "grdEmails"
        Me.grdEmails.NewRecordCommand.IsVisible = False
        Me.grdEmails.Size = New System.Drawing.Size(644, 380)
        Me.grdEmails.TabIndex = 1
        Me.grdEmails.ViewDetailsCommand.DataEntryFormName = ""
        '
        'FENSALIX_EmailDataTableBindingSource
        '
        Me.FENSALIX_EmailDataTableBindingSource.DataSource = GetType(EvlaVan.TorbeRel.VallaDor.CCC_EmailDataTable)
        '
        'pagRelatedData_SMS
        '
        Me.pagRelatedData_SMS.Controls.Add(Me.grdSMS)
        Me.pagRelatedData_SMS.Location = New System.Drawing.Point(1, 21)
        Me.pagRelatedData_SMS.Name = "pagRelatedData_SMS"
        Me.pagRelatedData_SMS.Padding = New System.Windows.Forms.Padding(3)
        Me.pagRelatedData_SMS.Size = New System.Drawing.Size(656, 392)
        Me.pagRelatedData_SMS.TabStop = True
        Me.pagRelatedData_SMS.Text = "SMS"
        '
        'grdSMS
        '
        Me.grdSMS.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdSMS.BackColor = System.Drawing.Color.Transparent
        Me.grdSMS.BulkUpdatesCommand.IsVisible = False
        Me.grdSMS.ChildLinkBoundColumnName = "QueuedTaskID"
        Me.grdSMS.DataBindings.Add(New System.Windows.Forms.Binding("MasterLinkColumnValue", Me.FENSALIX_Task_QueuedTaskHistoryDataTableBindingSource, "QueuedTaskHistoryID", True))
        Me.grdSMS.DataSource = Me.FENSALIX_SMSDataTableBindingSource
        Me.grdSMS.DeleteCommand.IsVisible = False
        Me.grdSMS.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdSMS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdSMS.Location = New System.Drawing.Point(6, 6)
        Me.grdSMS.Name = "grdSMS"
        Me.grdSMS.NewRecordCommand.IsVisible = False
        Me.grdSMS.Size = New System.Drawing.Size(644, 380)
        Me.grdSMS.TabIndex = 1
        Me.grdSMS.ViewDetailsCommand.DataEntryFormName = "CCCSMSDetails"
        '
        'FENSALIX_SMSDataTableBindingSource
        '
        Me.FENSALIX_SMSDataTableBindingSource.DataSource = GetType(EvlaVan.TorbeRel.VallaDor.FENSALIX_SMSDataTable)
        '
        'AuditDetailsCommand
        '
        Me.AuditDetailsCommand.IsEnabled = False
        Me.AuditDetailsCommand.IsVisible = False
        '
        'FENSALIXTaskManager_QueuedTaskHistoryDetails
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(670, 467)
        Me.Controls.Add(Me.FensalixTab1)
        Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.No
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.Name = "FENSALIXTaskManager_QueuedTaskHistoryDetails"
        Me.ShowDetailsToolbar = True
        Me.Text = "FENSALIXTaskManager_QueuedTaskHistoryDetails"
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.FensalixTab1, 0)
        CType(Me.FENSALIX_Task_QueuedTaskHistoryDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FensalixTab1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FensalixTab1.ResumeLayout(False)
        Me.pagDetails.ResumeLayout(False)
        Me.pagDetails.PerformLayout()
        Me.pagTrace.ResumeLayout(False)
        Me.pagRelatedData_Scripts.ResumeLayout(False)
        CType(Me.FENSALIX_Task_QueuedScriptHistoryDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pagRelatedData_Emails.ResumeLayout(False)
        CType(Me.FENSALIX_EmailDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pagRelatedData_SMS.ResumeLayout(False)
        CType(Me.FENSALIX_SMSDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents FENSALIX_Task_QueuedTaskHistoryDataTableBindingSource As BindingSource
    Friend WithEvents DescriptionFENSALIXField As FENSALIXField
    Friend WithEvents TriggerTypeIDCCCField As FENSALIXField
    Friend WithEvents StartedDateFENSALIXField As FENSALIXField
    Friend WithEvents EndedDateFENSALIXField As FENSALIXField
    Friend WithEvents QueuedDateFENSALIXField As FENSALIXField
    Friend WithEvents StatusIDCCCField As FENSALIXField
    Friend WithEvents ErrorMessageFENSALIXField As FENSALIXField
    Friend WithEvents TraceMessageFENSALIXField As FENSALIXField
    Friend WithEvents StatusSummaryTextFENSALIXField As FENSALIXField
    Friend WithEvents lblDuration As Label
    Friend WithEvents txtDuration As FENSALIXEditBox
    Friend WithEvents FensalixTab1 As FENSALIXTab
    Friend WithEvents pagDetails As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents pagTrace As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents pagRelatedData_Scripts As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents grdScripts As FENSALIXWinDataGrid
    Friend WithEvents pagRelatedData_Emails As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents pagRelatedData_SMS As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents FENSALIX_Task_QueuedScriptHistoryDataTableBindingSource As BindingSource
    Friend WithEvents grdEmails As FENSALIXWinDataGrid
    Friend WithEvents FENSALIX_EmailDataTableBindingSource As BindingSource
    Friend WithEvents grdSMS As FENSALIXWinDataGrid
    Friend WithEvents FENSALIX_SMSDataTableBindingSource As BindingSource
    Friend WithEvents RowDescriptionFensalixField As FENSALIXField
    Friend WithEvents RowPrimaryKeyValuesFensalixField As FENSALIXField
End Class
