<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXScriptManager_ScriptDetails
    Inherits EvlaVan.TorbeRel.BrivaBex.CCCbaseDetailsForm(Of EvlaVan.TorbeRel.VallaDor.FENSALIX_Task_ScriptDefinitionRow, EvlaVan.TorbeRel.VallaDor.FENSALIXScriptDataSet)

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
        Me.FENSALIX_Task_ScriptDefinitionDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ScriptNameFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.fldScriptTypeID = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.grpScriptMethod = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.pnlDataSourceFilter = New EvlaVan.TorbeRel.BrivaBex.FENSALIXDataSourceFilter()
        Me.fldDataSourceID = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.optTemplate = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optStandAlong = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.btnParse = New Janus.Windows.EditControls.UIButton()
        Me.btnAddDataField = New Janus.Windows.EditControls.UIButton()
        Me.cboDataField = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnComboSearchable()
        Me.lblField = New System.Windows.Forms.Label()
        Me.lblTemplate = New System.Windows.Forms.Label()
        Me.btnTaskInfo = New Janus.Windows.EditControls.UIButton()
        Me.txtScript = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.fldIsFixed = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        CType(Me.FENSALIX_Task_ScriptDefinitionDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpScriptMethod, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpScriptMethod.SuspendLayout()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 488)
        Me.DetailsToolbar.Size = New System.Drawing.Size(638, 38)
        Me.DetailsToolbar.TabIndex = 11
        '
        'FENSALIX_Task_ScriptDefinitionDataTableBindingSource
        '
        Me.FENSALIX_Task_ScriptDefinitionDataTableBindingSource.DataSource = GetType(EvlaVan.TorbeRel.VallaDor.FENSALIX_Task_ScriptDefinitionDataTable)
        '
        'ScriptNameFENSALIXField
        '
        Me.ScriptNameFENSALIXField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ScriptNameFENSALIXField.AutoWidth = False
        Me.ScriptNameFENSALIXField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_ScriptDefinitionDataTableBindingSource, "ScriptName", True))
        Me.ScriptNameFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ScriptNameFENSALIXField.Location = New System.Drawing.Point(6, 6)
        Me.ScriptNameFENSALIXField.Name = "ScriptNameFENSALIXField"
        Me.ScriptNameFENSALIXField.Size = New System.Drawing.Size(603, 21)
        Me.ScriptNameFENSALIXField.TabIndex = 0
        '
        'fldScriptTypeID
        '
        Me.fldScriptTypeID.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_ScriptDefinitionDataTableBindingSource, "ScriptTypeID", True))
        Me.fldScriptTypeID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldScriptTypeID.Location = New System.Drawing.Point(6, 33)
        Me.fldScriptTypeID.Name = "fldScriptTypeID"
        Me.fldScriptTypeID.Size = New System.Drawing.Size(325, 21)
        Me.fldScriptTypeID.TabIndex = 2
        '
        'grpScriptMethod
        '
        Me.grpScriptMethod.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpScriptMethod.BindableValue = Nothing
        Me.grpScriptMethod.Controls.Add(Me.pnlDataSourceFilter)
        Me.grpScriptMethod.Controls.Add(Me.fldDataSourceID)
        Me.grpScriptMethod.Controls.Add(Me.optTemplate)
        Me.grpScriptMethod.Controls.Add(Me.optStandAlong)
        Me.grpScriptMethod.Location = New System.Drawing.Point(6, 60)
        Me.grpScriptMethod.Name = "grpScriptMethod"
        Me.grpScriptMethod.Size = New System.Drawing.Size(632, 234)
        Me.grpScriptMethod.TabIndex = 4
        Me.grpScriptMethod.Text = "Script Generation Method"
        '
        'pnlDataSourceFilter
        '
        Me.pnlDataSourceFilter.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlDataSourceFilter.BackColor = System.Drawing.Color.Transparent
        Me.pnlDataSourceFilter.CaptionOverride = Nothing
        Me.pnlDataSourceFilter.Location = New System.Drawing.Point(6, 105)
        Me.pnlDataSourceFilter.Name = "pnlDataSourceFilter"
        Me.pnlDataSourceFilter.Size = New System.Drawing.Size(620, 123)
        Me.pnlDataSourceFilter.TabIndex = 3
        '
        'fldDataSourceID
        '
        Me.fldDataSourceID.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_ScriptDefinitionDataTableBindingSource, "DataSourceID", True))
        Me.fldDataSourceID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldDataSourceID.LabelWidth = 80
        Me.fldDataSourceID.Location = New System.Drawing.Point(21, 78)
        Me.fldDataSourceID.Name = "fldDataSourceID"
        Me.fldDataSourceID.Size = New System.Drawing.Size(306, 21)
        Me.fldDataSourceID.TabIndex = 2
        '
        'optTemplate
        '
        Me.optTemplate.Location = New System.Drawing.Point(6, 49)
        Me.optTemplate.Name = "optTemplate"
        Me.optTemplate.Size = New System.Drawing.Size(296, 23)
        Me.optTemplate.TabIndex = 1
        Me.optTemplate.Text = "Generated from data using Script Template"
        '
        'optStandAlong
        '
        Me.optStandAlong.Location = New System.Drawing.Point(6, 20)
        Me.optStandAlong.Name = "optStandAlong"
        Me.optStandAlong.Size = New System.Drawing.Size(118, 23)
        Me.optStandAlong.TabIndex = 0
        Me.optStandAlong.Text = "Stand-alone Script"
        '
        'btnParse
        '
        Me.btnParse.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnParse.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnParse.Location = New System.Drawing.Point(6, 450)
        Me.btnParse.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.btnParse.Name = "btnParse"
        Me.btnParse.Size = New System.Drawing.Size(96, 32)
        Me.btnParse.TabIndex = 10
        Me.btnParse.Text = "Validate"
        Me.btnParse.ToolTipText = "Validate the syntax of the Script Text"
        '
        'btnAddDataField
        '
        Me.btnAddDataField.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddDataField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddDataField.Location = New System.Drawing.Point(598, 297)
        Me.btnAddDataField.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.btnAddDataField.Name = "btnAddDataField"
        Me.btnAddDataField.Size = New System.Drawing.Size(40, 32)
        Me.btnAddDataField.TabIndex = 7
        Me.btnAddDataField.Text = "Add"
        Me.btnAddDataField.ToolTipText = "Add selected data field to script text"
        '
        'cboDataField
        '
        Me.cboDataField.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDataField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDataField.Location = New System.Drawing.Point(438, 302)
        Me.cboDataField.Name = "cboDataField"
        Me.cboDataField.Size = New System.Drawing.Size(154, 21)
        Me.cboDataField.TabIndex = 6
        '
        'lblField
        '
        Me.lblField.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblField.AutoSize = True
        Me.lblField.Location = New System.Drawing.Point(373, 307)
        Me.lblField.Name = "lblField"
        Me.lblField.Size = New System.Drawing.Size(59, 13)
        Me.lblField.TabIndex = 5
        Me.lblField.Text = "Data Field:"
        '
        'lblTemplate
        '
        Me.lblTemplate.AutoSize = True
        Me.lblTemplate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTemplate.Location = New System.Drawing.Point(3, 316)
        Me.lblTemplate.Name = "lblTemplate"
        Me.lblTemplate.Size = New System.Drawing.Size(100, 13)
        Me.lblTemplate.TabIndex = 8
        Me.lblTemplate.Text = "Script Template:"
        '
        'btnTaskInfo
        '
        Me.btnTaskInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTaskInfo.Location = New System.Drawing.Point(615, 4)
        Me.btnTaskInfo.Name = "btnTaskInfo"
        Me.btnTaskInfo.Size = New System.Drawing.Size(23, 23)
        Me.btnTaskInfo.TabIndex = 1
        Me.btnTaskInfo.ToolTipText = "Show the scheduling ot triggering information of the script"
        '
        'txtScript
        '
        Me.txtScript.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtScript.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.FENSALIX_Task_ScriptDefinitionDataTableBindingSource, "ScriptTemplate", True))
        Me.txtScript.Location = New System.Drawing.Point(6, 335)
        Me.txtScript.Multiline = True
        Me.txtScript.Name = "txtScript"
        Me.txtScript.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtScript.Size = New System.Drawing.Size(632, 108)
        Me.txtScript.TabIndex = 9
        '
        'fldIsFixed
        '
        Me.fldIsFixed.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_Task_ScriptDefinitionDataTableBindingSource, "IsFixed", True))
        Me.fldIsFixed.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldIsFixed.LabelWidth = 80
        Me.fldIsFixed.Location = New System.Drawing.Point(337, 33)
        Me.fldIsFixed.Name = "fldIsFixed"
        Me.fldIsFixed.Size = New System.Drawing.Size(111, 21)
        Me.fldIsFixed.TabIndex = 3
        '
        'FENSALIXScriptManager_ScriptDetails
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(644, 529)
        Me.Controls.Add(Me.fldIsFixed)
        Me.Controls.Add(Me.txtScript)
        Me.Controls.Add(Me.btnTaskInfo)
        Me.Controls.Add(Me.btnParse)
        Me.Controls.Add(Me.btnAddDataField)
        Me.Controls.Add(Me.cboDataField)
        Me.Controls.Add(Me.lblField)
        Me.Controls.Add(Me.lblTemplate)
        Me.Controls.Add(Me.grpScriptMethod)
        Me.Controls.Add(Me.fldScriptTypeID)
        Me.Controls.Add(Me.ScriptNameFENSALIXField)
        Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.No
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.MinimumSize = New System.Drawing.Size(450, 500)
        Me.Name = "FENSALIXScriptManager_ScriptDetails"
        Me.ShowDetailsToolbar = True
        Me.Text = "FENSALIXScriptManager_ScriptDetails"
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.ScriptNameFENSALIXField, 0)
        Me.Controls.SetChildIndex(Me.fldScriptTypeID, 0)
        Me.Controls.SetChildIndex(Me.grpScriptMethod, 0)
        Me.Controls.SetChildIndex(Me.lblTemplate, 0)
        Me.Controls.SetChildIndex(Me.lblField, 0)
        Me.Controls.SetChildIndex(Me.cboDataField, 0)
        Me.Controls.SetChildIndex(Me.btnAddDataField, 0)
        Me.Controls.SetChildIndex(Me.btnParse, 0)
        Me.Controls.SetChildIndex(Me.btnTaskInfo, 0)
        Me.Controls.SetChildIndex(Me.txtScript, 0)
        Me.Controls.SetChildIndex(Me.fldIsFixed, 0)
        CType(Me.FENSALIX_Task_ScriptDefinitionDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpScriptMethod, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpScriptMethod.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FENSALIX_Task_ScriptDefinitionDataTableBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ScriptNameFENSALIXField As FENSALIXField
    Friend WithEvents fldScriptTypeID As FENSALIXField
    Friend WithEvents grpScriptMethod As FENSALIXGroupBox
    Friend WithEvents optStandAlong As FENSALIXRadioButton
    Friend WithEvents optTemplate As FENSALIXRadioButton
    Friend WithEvents fldDataSourceID As FENSALIXField
    Friend WithEvents pnlDataSourceFilter As FENSALIXDataSourceFilter
    Friend WithEvents btnParse As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnAddDataField As Janus.Windows.EditControls.UIButton
    Friend WithEvents cboDataField As FENSALIXMultiColumnComboSearchable
    Friend WithEvents lblField As System.Windows.Forms.Label
    Friend WithEvents lblTemplate As System.Windows.Forms.Label
    Friend WithEvents btnTaskInfo As Janus.Windows.EditControls.UIButton
    Friend WithEvents txtScript As FENSALIXEditBox
    Friend WithEvents fldIsFixed As FENSALIXField
End Class
