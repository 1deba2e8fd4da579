<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXScriptManager_ScriptTaskHistoryDetails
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
        Me.FENSALIX_Task_QueuedScriptHistoryDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.RowDescriptionFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.ScriptTypeFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.ScriptNameFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.QueuedDateFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.StartDateFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.EndDateFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.DurationFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.StatusIDCCCField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.ErrorTextFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.InfoTextFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.tabDetails = New Janus.Windows.UI.Tab.UITab()
        Me.pgInfo = New Janus.Windows.UI.Tab.UITabPage()
        Me.pgScript = New Janus.Windows.UI.Tab.UITabPage()
        Me.ScriptFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        CType(Me.FENSALIX_Task_QueuedScriptHistoryDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabDetails.SuspendLayout()
        Me.pgInfo.SuspendLayout()
        Me.pgScript.SuspendLayout()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 428)
        Me.DetailsToolbar.TabIndex = 9
        '
        'FENSALIX_Task_QueuedScriptHistoryDataTableBindingSource
        '
        Me.FENSALIX_Task_QueuedScriptHistoryDataTableBindingSource.DataSource = GetType(Global.EvlaVan.TorbeRel.VallaDor.FENSALIX_Task_QueuedScriptHistoryDataTable)
        '
        'RowDescriptionFENSALIXField
        '
        Me.RowDescriptionFENSALIXField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_QueuedScriptHistoryDataTableBindingSource, "RowDescription", True))
        Me.RowDescriptionFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RowDescriptionFENSALIXField.IsReadOnlyOverride = True
        Me.RowDescriptionFENSALIXField.Location = New System.Drawing.Point(6, 195)
        Me.RowDescriptionFENSALIXField.Name = "RowDescriptionFENSALIXField"
        Me.RowDescriptionFENSALIXField.Size = New System.Drawing.Size(445, 21)
        Me.RowDescriptionFENSALIXField.TabIndex = 7
        '
        'ScriptTypeFENSALIXField
        '
        Me.ScriptTypeFENSALIXField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_QueuedScriptHistoryDataTableBindingSource, "ScriptTypeID", True))
        Me.ScriptTypeFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ScriptTypeFENSALIXField.IsReadOnlyOverride = True
        Me.ScriptTypeFENSALIXField.Location = New System.Drawing.Point(6, 33)
        Me.ScriptTypeFENSALIXField.Name = "ScriptTypeFENSALIXField"
        Me.ScriptTypeFENSALIXField.Size = New System.Drawing.Size(445, 21)
        Me.ScriptTypeFENSALIXField.TabIndex = 1
        '
        'ScriptNameFENSALIXField
        '
        Me.ScriptNameFENSALIXField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_QueuedScriptHistoryDataTableBindingSource, "ScriptName", True))
        Me.ScriptNameFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ScriptNameFENSALIXField.IsReadOnlyOverride = True
        Me.ScriptNameFENSALIXField.Location = New System.Drawing.Point(6, 6)
        Me.ScriptNameFENSALIXField.Name = "ScriptNameFENSALIXField"
        Me.ScriptNameFENSALIXField.Size = New System.Drawing.Size(445, 21)
        Me.ScriptNameFENSALIXField.TabIndex = 0
        '
        'QueuedDateFENSALIXField
        '
        Me.QueuedDateFENSALIXField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_QueuedScriptHistoryDataTableBindingSource, "QueuedDate", True))
        Me.QueuedDateFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.QueuedDateFENSALIXField.IsReadOnlyOverride = True
        Me.QueuedDateFENSALIXField.Location = New System.Drawing.Point(6, 60)
        Me.QueuedDateFENSALIXField.Name = "QueuedDateFENSALIXField"
        Me.QueuedDateFENSALIXField.Size = New System.Drawing.Size(445, 21)
        Me.QueuedDateFENSALIXField.TabIndex = 2
        '
        'StartDateFENSALIXField
        '
        Me.StartDateFENSALIXField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_QueuedScriptHistoryDataTableBindingSource, "StartDate", True))
        Me.StartDateFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StartDateFENSALIXField.IsReadOnlyOverride = True
        Me.StartDateFENSALIXField.Location = New System.Drawing.Point(6, 87)
        Me.StartDateFENSALIXField.Name = "StartDateFENSALIXField"
        Me.StartDateFENSALIXField.Size = New System.Drawing.Size(445, 21)
        Me.StartDateFENSALIXField.TabIndex = 3
        '
        'EndDateFENSALIXField
        '
        Me.EndDateFENSALIXField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_QueuedScriptHistoryDataTableBindingSource, "EndDate", True))
        Me.EndDateFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EndDateFENSALIXField.IsReadOnlyOverride = True
        Me.EndDateFENSALIXField.Location = New System.Drawing.Point(6, 114)
        Me.EndDateFENSALIXField.Name = "EndDateFENSALIXField"
        Me.EndDateFENSALIXField.Size = New System.Drawing.Size(445, 21)
        Me.EndDateFENSALIXField.TabIndex = 4
        '
        'DurationFENSALIXField
        '
        Me.DurationFENSALIXField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_QueuedScriptHistoryDataTableBindingSource, "Duration", True))
        Me.DurationFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DurationFENSALIXField.IsReadOnlyOverride = True
        Me.DurationFENSALIXField.Location = New System.Drawing.Point(6, 168)
        Me.DurationFENSALIXField.Name = "DurationFENSALIXField"
        Me.DurationFENSALIXField.Size = New System.Drawing.Size(445, 21)
        Me.DurationFENSALIXField.TabIndex = 6
        '
        'StatusIDCCCField
        '
        Me.StatusIDCCCField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_QueuedScriptHistoryDataTableBindingSource, "StatusID", True))
        Me.StatusIDCCCField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusIDCCCField.IsReadOnlyOverride = True
        Me.StatusIDCCCField.Location = New System.Drawing.Point(6, 141)
        Me.StatusIDCCCField.Name = "StatusIDCCCField"
        Me.StatusIDCCCField.Size = New System.Drawing.Size(445, 21)
        Me.StatusIDCCCField.TabIndex = 5
        '
        'ErrorTextFENSALIXField
        '
        Me.ErrorTextFENSALIXField.AllowMultiLine = True
        Me.ErrorTextFENSALIXField.AutoHeight = False
        Me.ErrorTextFENSALIXField.AutoWidth = False
        Me.ErrorTextFENSALIXField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_QueuedScriptHistoryDataTableBindingSource, "ErrorText", True))
        Me.ErrorTextFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ErrorTextFENSALIXField.IsReadOnlyOverride = True
        Me.ErrorTextFENSALIXField.Location = New System.Drawing.Point(2, 3)
        Me.ErrorTextFENSALIXField.Name = "ErrorTextFENSALIXField"
        Me.ErrorTextFENSALIXField.Size = New System.Drawing.Size(635, 80)
        Me.ErrorTextFENSALIXField.TabIndex = 0
        '
        'InfoTextFENSALIXField
        '
        Me.InfoTextFENSALIXField.AllowMultiLine = True
        Me.InfoTextFENSALIXField.AutoHeight = False
        Me.InfoTextFENSALIXField.AutoWidth = False
        Me.InfoTextFENSALIXField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_QueuedScriptHistoryDataTableBindingSource, "InfoText", True))
        Me.InfoTextFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoTextFENSALIXField.IsReadOnlyOverride = True
        Me.InfoTextFENSALIXField.Location = New System.Drawing.Point(2, 89)
        Me.InfoTextFENSALIXField.Name = "InfoTextFENSALIXField"
        Me.InfoTextFENSALIXField.Size = New System.Drawing.Size(635, 80)
        Me.InfoTextFENSALIXField.TabIndex = 1
        '
        'tabDetails
        '
        Me.tabDetails.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabDetails.Location = New System.Drawing.Point(3, 222)
        Me.tabDetails.Name = "tabDetails"
        Me.tabDetails.Size = New System.Drawing.Size(645, 200)
        Me.tabDetails.TabIndex = 8
        Me.tabDetails.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pgInfo, Me.pgScript})
        '
        'pgInfo
        '
        Me.pgInfo.Controls.Add(Me.InfoTextFENSALIXField)
        Me.pgInfo.Controls.Add(Me.ErrorTextFENSALIXField)
        Me.pgInfo.Location = New System.Drawing.Point(1, 21)
        Me.pgInfo.Name = "pgInfo"
        Me.pgInfo.Size = New System.Drawing.Size(641, 176)
        Me.pgInfo.TabStop = True
        Me.pgInfo.Text = "Information"
        '
        'pgScript
        '
        Me.pgScript.Controls.Add(Me.ScriptFENSALIXField)
        Me.pgScript.Location = New System.Drawing.Point(1, 21)
        Me.pgScript.Name = "pgScript"
        Me.pgScript.Size = New System.Drawing.Size(641, 176)
        Me.pgScript.TabStop = True
        Me.pgScript.Text = "Executed Script"
        '
        'ScriptFENSALIXField
        '
        Me.ScriptFENSALIXField.AllowMultiLine = True
        Me.ScriptFENSALIXField.AutoHeight = False
        Me.ScriptFENSALIXField.AutoWidth = False
        Me.ScriptFENSALIXField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_QueuedScriptHistoryDataTableBindingSource, "Script", True))
        Me.ScriptFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ScriptFENSALIXField.IsReadOnlyOverride = True
        Me.ScriptFENSALIXField.Location = New System.Drawing.Point(2, 3)
        Me.ScriptFENSALIXField.Name = "ScriptFENSALIXField"
        Me.ScriptFENSALIXField.Size = New System.Drawing.Size(636, 166)
        Me.ScriptFENSALIXField.TabIndex = 1
        '
        'AuditDetailsCommand
        '
        Me.AuditDetailsCommand.IsEnabled = False
        Me.AuditDetailsCommand.IsVisible = False
        '
        'FENSALIXScriptManager_ScriptTaskHistoryDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(651, 469)
        Me.Controls.Add(Me.tabDetails)
        Me.Controls.Add(Me.StatusIDCCCField)
        Me.Controls.Add(Me.DurationFENSALIXField)
        Me.Controls.Add(Me.EndDateFENSALIXField)
        Me.Controls.Add(Me.StartDateFENSALIXField)
        Me.Controls.Add(Me.QueuedDateFENSALIXField)
        Me.Controls.Add(Me.ScriptNameFENSALIXField)
        Me.Controls.Add(Me.ScriptTypeFENSALIXField)
        Me.Controls.Add(Me.RowDescriptionFENSALIXField)
        Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.Yes
        Me.Name = "FENSALIXScriptManager_ScriptTaskHistoryDetails"
        Me.ShowDetailsToolbar = True
        Me.Text = "FENSALIXScriptManager_ScriptTaskHistoryDetails"
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.RowDescriptionFENSALIXField, 0)
        Me.Controls.SetChildIndex(Me.ScriptTypeFENSALIXField, 0)
        Me.Controls.SetChildIndex(Me.ScriptNameFENSALIXField, 0)
        Me.Controls.SetChildIndex(Me.QueuedDateFENSALIXField, 0)
        Me.Controls.SetChildIndex(Me.StartDateFENSALIXField, 0)
        Me.Controls.SetChildIndex(Me.EndDateFENSALIXField, 0)
        Me.Controls.SetChildIndex(Me.DurationFENSALIXField, 0)
        Me.Controls.SetChildIndex(Me.StatusIDCCCField, 0)
        Me.Controls.SetChildIndex(Me.tabDetails, 0)
        CType(Me.FENSALIX_Task_QueuedScriptHistoryDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabDetails.ResumeLayout(False)
        Me.pgInfo.ResumeLayout(False)
        Me.pgScript.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FENSALIX_Task_QueuedScriptHistoryDataTableBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents RowDescriptionFENSALIXField As BrivaBex.CCCField
    Friend WithEvents ScriptTypeFENSALIXField As BrivaBex.CCCField
    Friend WithEvents ScriptNameFENSALIXField As BrivaBex.CCCField
    Friend WithEvents QueuedDateFENSALIXField As BrivaBex.CCCField
    Friend WithEvents StartDateFENSALIXField As BrivaBex.CCCField
    Friend WithEvents EndDateFENSALIXField As BrivaBex.CCCField
    Friend WithEvents DurationFENSALIXField As BrivaBex.CCCField
    Friend WithEvents StatusIDCCCField As BrivaBex.CCCField
    Friend WithEvents ErrorTextFENSALIXField As BrivaBex.CCCField
    Friend WithEvents InfoTextFENSALIXField As BrivaBex.CCCField
    Friend WithEvents tabDetails As Janus.Windows.UI.Tab.UITab
    Friend WithEvents pgInfo As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents pgScript As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents ScriptFENSALIXField As BrivaBex.CCCField
End Class
