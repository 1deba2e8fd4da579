<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXImportDefinitionBuilder_OLEDBLineFormat
    Inherits CCCbaseUserControl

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
        Me.FensalixTooltip1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip()
        Me.lblFieldMappings = New System.Windows.Forms.Label()
        Me.grdField = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.grpImportLineOptions = New Janus.Windows.EditControls.UIGroupBox()
        Me.ImportDataSourceDestinationPicker = New EvlaVan.TorbeRel.BrivaBex.FENSALIXImportDataSourceDestinationPicker()
        Me.FENSALIX_FileImportDefinition_LineFormatDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.cfcTableFormatDescription = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.lblTableFormatName = New System.Windows.Forms.Label()
        Me.grpOLEDBSource = New Janus.Windows.EditControls.UIGroupBox()
        Me.OLEDBTableSource1 = New EvlaVan.TorbeRel.BrivaBex.CCCOLEDBTableSource()
        Me.btnEditQuery = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.btnBrowseOLEDBData = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.txtOLEDBSourceQuery = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.optQuery = New Janus.Windows.EditControls.UIRadioButton()
        Me.optTable = New Janus.Windows.EditControls.UIRadioButton()
        Me.grpDevelopmentEnvironmentOnly = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.txtCustomParser = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.chkCustomParser = New Janus.Windows.EditControls.UICheckBox()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.grpImportLineOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpImportLineOptions.SuspendLayout()
        CType(Me.FENSALIX_FileImportDefinition_LineFormatDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.grpOLEDBSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOLEDBSource.SuspendLayout()
        CType(Me.grpDevelopmentEnvironmentOnly, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDevelopmentEnvironmentOnly.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 34.99999!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 65.00001!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.FensalixTooltip1, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblFieldMappings, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.grdField, 0, 3)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(8, 277)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(10, 10, 10, 5)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(554, 173)
        Me.TableLayoutPanel1.TabIndex = 3
        '
        'FensalixTooltip1
        '
        Me.FensalixTooltip1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.FensalixTooltip1.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTooltip1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FensalixTooltip1.Location = New System.Drawing.Point(364, 3)
        Me.FensalixTooltip1.MaximumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.MinimumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.Name = "FensalixTooltip1"
        Me.FensalixTooltip1.Size = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.TabIndex = 6
        Me.FensalixTooltip1.Tooltip = "The ""Is Unique Field"" flag is used to determine which fields to match on when the" & _
    " Import Behaviour is set to ""Insert And Update"", ""Insert Where Not Exists"" or ""Up" & _
    "date Where Exists"""
        '
        'lblFieldMappings
        '
        Me.lblFieldMappings.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblFieldMappings.AutoSize = True
        Me.lblFieldMappings.Location = New System.Drawing.Point(0, 8)
        Me.lblFieldMappings.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.lblFieldMappings.Name = "lblFieldMappings"
        Me.lblFieldMappings.Size = New System.Drawing.Size(81, 13)
        Me.lblFieldMappings.TabIndex = 0
        Me.lblFieldMappings.Text = "Field Mappings:"
        '
        'grdField
        '
        Me.grdField.AllowUserToShowOrHideFindPanel = False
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
        Me.grdField.Size = New System.Drawing.Size(553, 143)
        Me.grdField.SizeColumnstoFitGrid = True
        Me.grdField.TabIndex = 1
        Me.grdField.ViewDetailsCommand.IsVisible = False
        Me.grdField.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdField.ViewSettingsCommand.AllowFiltering = False
        Me.grdField.ViewSettingsCommand.AllowSavingLoadingViews = False
        '
        'grpImportLineOptions
        '
        Me.grpImportLineOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpImportLineOptions.Controls.Add(Me.ImportDataSourceDestinationPicker)
        Me.grpImportLineOptions.Location = New System.Drawing.Point(7, 105)
        Me.grpImportLineOptions.Name = "grpImportLineOptions"
        Me.grpImportLineOptions.Size = New System.Drawing.Size(554, 111)
        Me.grpImportLineOptions.TabIndex = 2
        Me.grpImportLineOptions.Text = "Import Destination"
        '
        'ImportDataSourceDestinationPicker
        '
        Me.ImportDataSourceDestinationPicker.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ImportDataSourceDestinationPicker.Location = New System.Drawing.Point(6, 18)
        Me.ImportDataSourceDestinationPicker.Name = "ImportDataSourceDestinationPicker"
        Me.ImportDataSourceDestinationPicker.Size = New System.Drawing.Size(542, 87)
        Me.ImportDataSourceDestinationPicker.TabIndex = 1
        '
        'FENSALIX_FileImportDefinition_LineFormatDataTableBindingSource
        '
        Me.FENSALIX_FileImportDefinition_LineFormatDataTableBindingSource.DataSource = GetType(EvlaVan.TorbeRel.VallaDor.FENSALIX_FileImportDefinition_LineFormatDataTable)
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 95.11754!))
        Me.TableLayoutPanel2.Controls.Add(Me.cfcTableFormatDescription, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.lblTableFormatName, 0, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(8, 3)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(554, 39)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'cfcTableFormatDescription
        '
        Me.cfcTableFormatDescription.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cfcTableFormatDescription.AutoWidth = False
        Me.cfcTableFormatDescription.CaptionOverride = Nothing
        Me.cfcTableFormatDescription.ControlTypeOverride = EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType.TextBox
        Me.cfcTableFormatDescription.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_FileImportDefinition_LineFormatDataTableBindingSource, "Description", True))
        Me.cfcTableFormatDescription.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cfcTableFormatDescription.Location = New System.Drawing.Point(0, 16)
        Me.cfcTableFormatDescription.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.cfcTableFormatDescription.Name = "cfcTableFormatDescription"
        Me.cfcTableFormatDescription.ShowLabel = False
        Me.cfcTableFormatDescription.Size = New System.Drawing.Size(551, 20)
        Me.cfcTableFormatDescription.TabIndex = 1
        '
        'lblTableFormatName
        '
        Me.lblTableFormatName.AutoSize = True
        Me.lblTableFormatName.Location = New System.Drawing.Point(0, 0)
        Me.lblTableFormatName.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.lblTableFormatName.Name = "lblTableFormatName"
        Me.lblTableFormatName.Size = New System.Drawing.Size(126, 13)
        Me.lblTableFormatName.TabIndex = 0
        Me.lblTableFormatName.Text = "Import Destination Name:"
        '
        'grpOLEDBSource
        '
        Me.grpOLEDBSource.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpOLEDBSource.Controls.Add(Me.btnEditQuery)
        Me.grpOLEDBSource.Controls.Add(Me.btnBrowseOLEDBData)
        Me.grpOLEDBSource.Controls.Add(Me.txtOLEDBSourceQuery)
        Me.grpOLEDBSource.Controls.Add(Me.optQuery)
        Me.grpOLEDBSource.Controls.Add(Me.optTable)
        Me.grpOLEDBSource.Controls.Add(Me.OLEDBTableSource1)
        Me.grpOLEDBSource.Location = New System.Drawing.Point(8, 45)
        Me.grpOLEDBSource.Name = "grpOLEDBSource"
        Me.grpOLEDBSource.Size = New System.Drawing.Size(554, 51)
        Me.grpOLEDBSource.TabIndex = 1
        Me.grpOLEDBSource.Text = "Import Source"
        '
        'OLEDBTableSource1
        '
        Me.OLEDBTableSource1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OLEDBTableSource1.IsReadOnly = False
        Me.OLEDBTableSource1.Location = New System.Drawing.Point(140, 18)
        Me.OLEDBTableSource1.Name = "OLEDBTableSource1"
        Me.OLEDBTableSource1.Size = New System.Drawing.Size(307, 21)
        Me.OLEDBTableSource1.TabIndex = 5
        Me.OLEDBTableSource1.TableName = ""
        '
        'btnEditQuery
        '
        Me.btnEditQuery.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEditQuery.Location = New System.Drawing.Point(421, 16)
        Me.btnEditQuery.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnEditQuery.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnEditQuery.Name = "btnEditQuery"
        Me.btnEditQuery.Size = New System.Drawing.Size(26, 26)
        Me.btnEditQuery.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.SmallSquare
        Me.btnEditQuery.TabIndex = 3
        Me.btnEditQuery.Text = "..."
        Me.btnEditQuery.ToolTipText = "Edit/View Query"
        '
        'btnBrowseOLEDBData
        '
        Me.btnBrowseOLEDBData.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowseOLEDBData.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowseOLEDBData.Location = New System.Drawing.Point(451, 13)
        Me.btnBrowseOLEDBData.Name = "btnBrowseOLEDBData"
        Me.btnBrowseOLEDBData.Size = New System.Drawing.Size(96, 32)
        Me.btnBrowseOLEDBData.TabIndex = 4
        Me.btnBrowseOLEDBData.Text = "B&rowse Data..."
        Me.btnBrowseOLEDBData.ToolTipText = "Browse Selected Data Source"
        '
        'txtOLEDBSourceQuery
        '
        Me.txtOLEDBSourceQuery.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOLEDBSourceQuery.Location = New System.Drawing.Point(140, 18)
        Me.txtOLEDBSourceQuery.Name = "txtOLEDBSourceQuery"
        Me.txtOLEDBSourceQuery.Size = New System.Drawing.Size(277, 20)
        Me.txtOLEDBSourceQuery.TabIndex = 2
        '
        'optQuery
        '
        Me.optQuery.Location = New System.Drawing.Point(83, 16)
        Me.optQuery.Name = "optQuery"
        Me.optQuery.Size = New System.Drawing.Size(51, 23)
        Me.optQuery.TabIndex = 1
        Me.optQuery.Text = "Query"
        '
        'optTable
        '
        Me.optTable.Location = New System.Drawing.Point(6, 16)
        Me.optTable.Name = "optTable"
        Me.optTable.Size = New System.Drawing.Size(76, 23)
        Me.optTable.TabIndex = 0
        Me.optTable.Text = "Table"
        '
        'grpDevelopmentEnvironmentOnly
        '
        Me.grpDevelopmentEnvironmentOnly.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpDevelopmentEnvironmentOnly.BindableValue = Nothing
        Me.grpDevelopmentEnvironmentOnly.Controls.Add(Me.txtCustomParser)
        Me.grpDevelopmentEnvironmentOnly.Controls.Add(Me.chkCustomParser)
        Me.grpDevelopmentEnvironmentOnly.Location = New System.Drawing.Point(7, 222)
        Me.grpDevelopmentEnvironmentOnly.Name = "grpDevelopmentEnvironmentOnly"
        Me.grpDevelopmentEnvironmentOnly.Size = New System.Drawing.Size(554, 50)
        Me.grpDevelopmentEnvironmentOnly.TabIndex = 5
        Me.grpDevelopmentEnvironmentOnly.Text = "Development Environment Only"
        '
        'txtCustomParser
        '
        Me.txtCustomParser.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCustomParser.Enabled = False
        Me.txtCustomParser.Location = New System.Drawing.Point(141, 21)
        Me.txtCustomParser.Name = "txtCustomParser"
        Me.txtCustomParser.Size = New System.Drawing.Size(401, 20)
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
        'FENSALIXImportDefinitionBuilder_OLEDBLineFormat
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.grpDevelopmentEnvironmentOnly)
        Me.Controls.Add(Me.grpOLEDBSource)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.grpImportLineOptions)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Name = "FENSALIXImportDefinitionBuilder_OLEDBLineFormat"
        Me.Size = New System.Drawing.Size(565, 455)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.grpImportLineOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpImportLineOptions.ResumeLayout(False)
        CType(Me.FENSALIX_FileImportDefinition_LineFormatDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.grpOLEDBSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOLEDBSource.ResumeLayout(False)
        Me.grpOLEDBSource.PerformLayout()
        CType(Me.grpDevelopmentEnvironmentOnly, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDevelopmentEnvironmentOnly.ResumeLayout(False)
        Me.grpDevelopmentEnvironmentOnly.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FENSALIX_FileImportDefinition_LineFormatDataTableBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblFieldMappings As System.Windows.Forms.Label
    Friend WithEvents grdField As EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid
    Friend WithEvents grpImportLineOptions As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cfcTableFormatDescription As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents lblTableFormatName As System.Windows.Forms.Label
    Friend WithEvents grpOLEDBSource As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents optQuery As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optTable As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents txtOLEDBSourceQuery As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents btnBrowseOLEDBData As EvlaVan.TorbeRel.BrivaBex.FENSALIXButton
    Friend WithEvents btnEditQuery As EvlaVan.TorbeRel.BrivaBex.FENSALIXButton
    Friend WithEvents grpDevelopmentEnvironmentOnly As EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox
    Friend WithEvents txtCustomParser As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents chkCustomParser As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents OLEDBTableSource1 As EvlaVan.TorbeRel.BrivaBex.CCCOLEDBTableSource
    Friend WithEvents ImportDataSourceDestinationPicker As EvlaVan.TorbeRel.BrivaBex.FENSALIXImportDataSourceDestinationPicker
    Friend WithEvents FensalixTooltip1 As FENSALIXTooltip
End Class
