<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXImportDefinitionBuilder_LineFormat
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblFields = New System.Windows.Forms.Label()
        Me.grdField = New BrivaBex.FENSALIXWinDataGrid()
        Me.FieldOrderUpDown = New BrivaBex.FENSALIXUpDown()
        Me.FieldsTooltip = New BrivaBex.FENSALIXTooltip()
        Me.FENSALIX_FileImportDefinition_LineFormatDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.lblLineFormatName = New System.Windows.Forms.Label()
        Me.lblLineFormatExpression = New System.Windows.Forms.Label()
        Me.optIgnoreLine = New Janus.Windows.EditControls.UIRadioButton()
        Me.optImportLine = New Janus.Windows.EditControls.UIRadioButton()
        Me.grpImportLineOptions = New Janus.Windows.EditControls.UIGroupBox()
        Me.ImportDataSourceDestinationPicker = New BrivaBex.FENSALIXImportDataSourceDestinationPicker()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.cfcLineFormatDescription = New BrivaBex.CCCField()
        Me.cfcLineFormatExpression = New BrivaBex.CCCField()
        Me.btnRegEx = New Janus.Windows.EditControls.UIButton()
        Me.btnRefreshFixedWidthFileStartPositions = New BrivaBex.FENSALIXButton()
        Me.grpDevelopmentEnvironmentOnly = New BrivaBex.FENSALIXGroupBox()
        Me.txtCustomParser = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.chkCustomParser = New Janus.Windows.EditControls.UICheckBox()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.FENSALIX_FileImportDefinition_LineFormatDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpImportLineOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpImportLineOptions.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.grpDevelopmentEnvironmentOnly, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDevelopmentEnvironmentOnly.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 34.99999!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 65.00001!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.lblFields, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.grdField, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.FieldOrderUpDown, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.FieldsTooltip, 1, 2)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(8, 242)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(10, 10, 10, 5)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(554, 146)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'lblFields
        '
        Me.lblFields.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblFields.AutoSize = True
        Me.lblFields.Location = New System.Drawing.Point(0, 8)
        Me.lblFields.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.lblFields.Name = "lblFields"
        Me.lblFields.Size = New System.Drawing.Size(37, 13)
        Me.lblFields.TabIndex = 0
        Me.lblFields.Text = "Fields:"
        '
        'grdField
        '
        Me.grdField.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdField.BackColor = System.Drawing.Color.Transparent
        Me.grdField.BulkUpdatesCommand.IsVisible = False
        Me.TableLayoutPanel1.SetColumnSpan(Me.grdField, 2)
        Me.grdField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdField.Location = New System.Drawing.Point(0, 27)
        Me.grdField.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.grdField.Name = "grdField"
        Me.grdField.Size = New System.Drawing.Size(524, 116)
        Me.grdField.SizeColumnstoFitGrid = True
        Me.grdField.TabIndex = 1
        Me.grdField.ViewDetailsCommand.IsVisible = False
        Me.grdField.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdField.ViewSettingsCommand.AllowFiltering = False
        Me.grdField.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdField.ViewSettingsCommand.AllowSorting = False
        '
        'FieldOrderUpDown
        '
        Me.FieldOrderUpDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FieldOrderUpDown.BackColor = System.Drawing.Color.Transparent
        Me.FieldOrderUpDown.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FieldOrderUpDown.Location = New System.Drawing.Point(528, 27)
        Me.FieldOrderUpDown.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.FieldOrderUpDown.MaximumSize = New System.Drawing.Size(26, 52)
        Me.FieldOrderUpDown.MinimumSize = New System.Drawing.Size(26, 52)
        Me.FieldOrderUpDown.Name = "FieldOrderUpDown"
        Me.FieldOrderUpDown.Size = New System.Drawing.Size(26, 52)
        Me.FieldOrderUpDown.TabIndex = 2
        '
        'FieldsTooltip
        '
        Me.FieldsTooltip.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.FieldsTooltip.BackColor = System.Drawing.Color.Transparent
        Me.FieldsTooltip.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FieldsTooltip.Location = New System.Drawing.Point(344, 3)
        Me.FieldsTooltip.MaximumSize = New System.Drawing.Size(18, 18)
        Me.FieldsTooltip.MinimumSize = New System.Drawing.Size(18, 18)
        Me.FieldsTooltip.Name = "FieldsTooltip"
        Me.FieldsTooltip.Size = New System.Drawing.Size(18, 18)
        Me.FieldsTooltip.TabIndex = 8
        Me.FieldsTooltip.TabStop = False
        Me.FieldsTooltip.Tooltip = "The ""Is Unique Field"" flag is used to determine which fields to match on when the " & _
    "Import Behaviour is set to ""Insert And Update"", ""Insert Where Not Exists"" or ""Upd" & _
    "ate Where Exists"""
        '
        'FENSALIX_FileImportDefinition_LineFormatDataTableBindingSource
        '
        Me.FENSALIX_FileImportDefinition_LineFormatDataTableBindingSource.DataSource = GetType(TorbeRel.VallaDor.FENSALIX_FileImportDefinition_LineFormatDataTable)
        '
        'lblLineFormatName
        '
        Me.lblLineFormatName.AutoSize = True
        Me.lblLineFormatName.Location = New System.Drawing.Point(0, 0)
        Me.lblLineFormatName.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.lblLineFormatName.Name = "lblLineFormatName"
        Me.lblLineFormatName.Size = New System.Drawing.Size(126, 13)
        Me.lblLineFormatName.TabIndex = 0
        Me.lblLineFormatName.Text = "Import Destination Name:"
        '
        'lblLineFormatExpression
        '
        Me.lblLineFormatExpression.AutoSize = True
        Me.lblLineFormatExpression.Location = New System.Drawing.Point(185, 0)
        Me.lblLineFormatExpression.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.lblLineFormatExpression.Name = "lblLineFormatExpression"
        Me.lblLineFormatExpression.Size = New System.Drawing.Size(119, 13)
        Me.lblLineFormatExpression.TabIndex = 2
        Me.lblLineFormatExpression.Text = "Line Format Expression:"
        '
        'optIgnoreLine
        '
        Me.optIgnoreLine.Location = New System.Drawing.Point(207, 15)
        Me.optIgnoreLine.Name = "optIgnoreLine"
        Me.optIgnoreLine.Size = New System.Drawing.Size(92, 23)
        Me.optIgnoreLine.TabIndex = 1
        Me.optIgnoreLine.Tag = "1"
        Me.optIgnoreLine.Text = "Ignore line"
        '
        'optImportLine
        '
        Me.optImportLine.Checked = True
        Me.optImportLine.Location = New System.Drawing.Point(6, 15)
        Me.optImportLine.Name = "optImportLine"
        Me.optImportLine.Size = New System.Drawing.Size(195, 23)
        Me.optImportLine.TabIndex = 0
        Me.optImportLine.TabStop = True
        Me.optImportLine.Tag = "0"
        Me.optImportLine.Text = "Import line into selected data source"
        '
        'grpImportLineOptions
        '
        Me.grpImportLineOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpImportLineOptions.Controls.Add(Me.ImportDataSourceDestinationPicker)
        Me.grpImportLineOptions.Controls.Add(Me.optIgnoreLine)
        Me.grpImportLineOptions.Controls.Add(Me.optImportLine)
        Me.grpImportLineOptions.Location = New System.Drawing.Point(8, 48)
        Me.grpImportLineOptions.Name = "grpImportLineOptions"
        Me.grpImportLineOptions.Size = New System.Drawing.Size(554, 125)
        Me.grpImportLineOptions.TabIndex = 1
        Me.grpImportLineOptions.Text = "Import Destination"
        '
        'ImportDataSourceDestinationPicker
        '
        Me.ImportDataSourceDestinationPicker.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ImportDataSourceDestinationPicker.Location = New System.Drawing.Point(6, 44)
        Me.ImportDataSourceDestinationPicker.Name = "ImportDataSourceDestinationPicker"
        Me.ImportDataSourceDestinationPicker.Size = New System.Drawing.Size(542, 75)
        Me.ImportDataSourceDestinationPicker.TabIndex = 0
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 35.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 65.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.Controls.Add(Me.cfcLineFormatDescription, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.cfcLineFormatExpression, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.btnRegEx, 2, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.lblLineFormatExpression, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lblLineFormatName, 0, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(8, 3)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(554, 39)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'cfcLineFormatDescription
        '
        Me.cfcLineFormatDescription.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cfcLineFormatDescription.AutoWidth = False
        Me.cfcLineFormatDescription.CaptionOverride = Nothing
        Me.cfcLineFormatDescription.ControlTypeOverride = TorbeRel.VallaDor.FENSALIXFieldType.Text
        Me.cfcLineFormatDescription.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_FileImportDefinition_LineFormatDataTableBindingSource, "Description", True))
        Me.cfcLineFormatDescription.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cfcLineFormatDescription.Location = New System.Drawing.Point(0, 16)
        Me.cfcLineFormatDescription.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.cfcLineFormatDescription.Name = "cfcLineFormatDescription"
        Me.cfcLineFormatDescription.ShowLabel = False
        Me.cfcLineFormatDescription.Size = New System.Drawing.Size(182, 20)
        Me.cfcLineFormatDescription.TabIndex = 1
        '
        'cfcLineFormatExpression
        '
        Me.cfcLineFormatExpression.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cfcLineFormatExpression.AutoWidth = False
        Me.cfcLineFormatExpression.CaptionOverride = Nothing
        Me.cfcLineFormatExpression.ControlTypeOverride = TorbeRel.VallaDor.FENSALIXFieldType.Text
        Me.cfcLineFormatExpression.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_FileImportDefinition_LineFormatDataTableBindingSource, "LineFormat", True))
        Me.cfcLineFormatExpression.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cfcLineFormatExpression.Location = New System.Drawing.Point(185, 16)
        Me.cfcLineFormatExpression.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.cfcLineFormatExpression.Name = "cfcLineFormatExpression"
        Me.cfcLineFormatExpression.ShowLabel = False
        Me.cfcLineFormatExpression.Size = New System.Drawing.Size(344, 20)
        Me.cfcLineFormatExpression.TabIndex = 3
        '
        'btnRegEx
        '
        Me.btnRegEx.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnRegEx.Location = New System.Drawing.Point(530, 15)
        Me.btnRegEx.Margin = New System.Windows.Forms.Padding(0)
        Me.btnRegEx.Name = "btnRegEx"
        Me.btnRegEx.Size = New System.Drawing.Size(24, 22)
        Me.btnRegEx.TabIndex = 4
        Me.btnRegEx.Text = "..."
        Me.btnRegEx.ToolTipText = "Maintain Regular Expression"
        '
        'btnRefreshFixedWidthFileStartPositions
        '
        Me.btnRefreshFixedWidthFileStartPositions.Location = New System.Drawing.Point(435, 350)
        Me.btnRefreshFixedWidthFileStartPositions.Name = "btnRefreshFixedWidthFileStartPositions"
        Me.btnRefreshFixedWidthFileStartPositions.Size = New System.Drawing.Size(96, 32)
        Me.btnRefreshFixedWidthFileStartPositions.TabIndex = 2
        Me.btnRefreshFixedWidthFileStartPositions.Text = "Update"
        Me.btnRefreshFixedWidthFileStartPositions.ToolTipText = "Refreshes the Field Start Positions and Lengths"
        '
        'grpDevelopmentEnvironmentOnly
        '
        Me.grpDevelopmentEnvironmentOnly.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpDevelopmentEnvironmentOnly.BindableValue = Nothing
        Me.grpDevelopmentEnvironmentOnly.Controls.Add(Me.txtCustomParser)
        Me.grpDevelopmentEnvironmentOnly.Controls.Add(Me.chkCustomParser)
        Me.grpDevelopmentEnvironmentOnly.Location = New System.Drawing.Point(8, 179)
        Me.grpDevelopmentEnvironmentOnly.Name = "grpDevelopmentEnvironmentOnly"
        Me.grpDevelopmentEnvironmentOnly.Size = New System.Drawing.Size(554, 50)
        Me.grpDevelopmentEnvironmentOnly.TabIndex = 6
        Me.grpDevelopmentEnvironmentOnly.Text = "Development Environment Only"
        '
        'txtCustomParser
        '
        Me.txtCustomParser.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCustomParser.Enabled = False
        Me.txtCustomParser.Location = New System.Drawing.Point(126, 21)
        Me.txtCustomParser.Name = "txtCustomParser"
        Me.txtCustomParser.Size = New System.Drawing.Size(422, 20)
        Me.txtCustomParser.TabIndex = 2
        '
        'chkCustomParser
        '
        Me.chkCustomParser.Location = New System.Drawing.Point(9, 19)
        Me.chkCustomParser.Name = "chkCustomParser"
        Me.chkCustomParser.Size = New System.Drawing.Size(126, 23)
        Me.chkCustomParser.TabIndex = 1
        Me.chkCustomParser.Text = "Use Custom Parser"
        '
        'FENSALIXImportDefinitionBuilder_LineFormat
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.btnRefreshFixedWidthFileStartPositions)
        Me.Controls.Add(Me.grpDevelopmentEnvironmentOnly)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Controls.Add(Me.grpImportLineOptions)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "FENSALIXImportDefinitionBuilder_LineFormat"
        Me.Size = New System.Drawing.Size(565, 393)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.FENSALIX_FileImportDefinition_LineFormatDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpImportLineOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpImportLineOptions.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.grpDevelopmentEnvironmentOnly, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDevelopmentEnvironmentOnly.ResumeLayout(False)
        Me.grpDevelopmentEnvironmentOnly.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblFields As System.Windows.Forms.Label
    Friend WithEvents grdField As BrivaBex.FENSALIXWinDataGrid
    Friend WithEvents ImportDataSourceDestinationPicker As BrivaBex.FENSALIXImportDataSourceDestinationPicker
    Friend WithEvents lblLineFormatName As Label
    Friend WithEvents lblLineFormatExpression As Label
    Friend WithEvents FieldOrderUpDown As BrivaBex.FENSALIXUpDown
    Friend WithEvents cfcLineFormatDescription As BrivaBex.CCCField
    Friend WithEvents FENSALIX_FileImportDefinition_LineFormatDataTableBindingSource As BindingSource
    Friend WithEvents cfcLineFormatExpression As BrivaBex.CCCField
    Friend WithEvents optIgnoreLine As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optImportLine As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents grpImportLineOptions As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents FieldsTooltip As FENSALIXTooltip
    Friend WithEvents grpDevelopmentEnvironmentOnly As BrivaBex.FENSALIXGroupBox
    Friend WithEvents txtCustomParser As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents chkCustomParser As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents btnRegEx As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnRefreshFixedWidthFileStartPositions As BrivaBex.FENSALIXButton
End Class
