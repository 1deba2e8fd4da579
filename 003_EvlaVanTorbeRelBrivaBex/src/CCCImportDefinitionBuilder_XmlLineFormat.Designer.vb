<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCImportDefinitionBuilder_XmlLineFormat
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
        Me.lblFieldMappings = New System.Windows.Forms.Label()
        Me.grdField = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.CccTooltip1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip()
        Me.grpImportLineOptions = New Janus.Windows.EditControls.UIGroupBox()
        Me.ImportDataSourceDestinationPicker = New EvlaVan.TorbeRel.BrivaBex.FENSALIXImportDataSourceDestinationPicker()
        Me.CCC_FileImportDefinition_LineFormatDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.cfcTableFormatDescription = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.lblTableFormatName = New System.Windows.Forms.Label()
        Me.grpOLEDBSource = New Janus.Windows.EditControls.UIGroupBox()
        Me.CccGroupBox1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.XmlTopParentElementCccField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.XmlXpathForRecordCccField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.grpDevelopmentEnvironmentOnly = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.txtCustomParser = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.chkCustomParser = New Janus.Windows.EditControls.UICheckBox()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.grpImportLineOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpImportLineOptions.SuspendLayout()
        CType(Me.CCC_FileImportDefinition_LineFormatDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.grpOLEDBSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOLEDBSource.SuspendLayout()
        CType(Me.CccGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CccGroupBox1.SuspendLayout()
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
        Me.TableLayoutPanel1.Controls.Add(Me.lblFieldMappings, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.grdField, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.CccTooltip1, 1, 2)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(8, 313)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(10, 10, 10, 5)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(554, 207)
        Me.TableLayoutPanel1.TabIndex = 3
        '
        'lblFieldMappings
        '
        Me.lblFieldMappings.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblFieldMappings.AutoSize = True
        Me.lblFieldMappings.Location = New System.Drawing.Point(0, 8)
        Me.lblFieldMappings.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.lblFieldMappings.Name = "lblFieldMappings"
        Me.lblFieldMappings.Size = New System.Drawing.Size(187, 13)
        Me.lblFieldMappings.TabIndex = 0
        Me.lblFieldMappings.Text = "Mappings from Xml Elements to Fields:"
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
        Me.grdField.Size = New System.Drawing.Size(553, 177)
        Me.grdField.SizeColumnstoFitGrid = True
        Me.grdField.TabIndex = 1
        Me.grdField.ViewDetailsCommand.IsVisible = False
        Me.grdField.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdField.ViewSettingsCommand.AllowFiltering = False
        Me.grdField.ViewSettingsCommand.AllowSavingLoadingViews = False
        '
        'CccTooltip1
        '
        Me.CccTooltip1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.CccTooltip1.BackColor = System.Drawing.Color.Transparent
        Me.CccTooltip1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.CccTooltip1.Location = New System.Drawing.Point(364, 3)
        Me.CccTooltip1.MaximumSize = New System.Drawing.Size(18, 18)
        Me.CccTooltip1.MinimumSize = New System.Drawing.Size(18, 18)
        Me.CccTooltip1.Name = "CccTooltip1"
        Me.CccTooltip1.Size = New System.Drawing.Size(18, 18)
        Me.CccTooltip1.TabIndex = 2
        Me.CccTooltip1.Tooltip = "The ""Is Unique Field"" flag is used to determine which fields to match on when the " & _
    "Import Behaviour is set to ""Insert And Update"", ""Insert Where Not Exists"" or ""Upd" & _
    "ate Where Exists"""
        '
        'grpImportLineOptions
        '
        Me.grpImportLineOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpImportLineOptions.Controls.Add(Me.ImportDataSourceDestinationPicker)
        Me.grpImportLineOptions.Location = New System.Drawing.Point(7, 139)
        Me.grpImportLineOptions.Name = "grpImportLineOptions"
        Me.grpImportLineOptions.Size = New System.Drawing.Size(554, 106)
        Me.grpImportLineOptions.TabIndex = 2
        Me.grpImportLineOptions.Text = "Import Destination"
        '
        'ImportDataSourceDestinationPicker
        '
        Me.ImportDataSourceDestinationPicker.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ImportDataSourceDestinationPicker.Location = New System.Drawing.Point(6, 16)
        Me.ImportDataSourceDestinationPicker.Name = "ImportDataSourceDestinationPicker"
        Me.ImportDataSourceDestinationPicker.Size = New System.Drawing.Size(542, 84)
        Me.ImportDataSourceDestinationPicker.TabIndex = 1
        '
        'CCC_FileImportDefinition_LineFormatDataTableBindingSource
        '
        Me.CCC_FileImportDefinition_LineFormatDataTableBindingSource.DataSource = GetType(EvlaVan.TorbeRel.VallaDor.FENSALIX_FileImportDefinition_LineFormatDataTable)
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
        Me.cfcTableFormatDescription.ControlTypeOverride = EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType._String
        Me.cfcTableFormatDescription.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_FileImportDefinition_LineFormatDataTableBindingSource, "Description", True))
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
        Me.grpOLEDBSource.Controls.Add(Me.CccGroupBox1)
        Me.grpOLEDBSource.Controls.Add(Me.XmlXpathForRecordCccField)
        Me.grpOLEDBSource.Location = New System.Drawing.Point(8, 45)
        Me.grpOLEDBSource.Name = "grpOLEDBSource"
        Me.grpOLEDBSource.Size = New System.Drawing.Size(554, 87)
        Me.grpOLEDBSource.TabIndex = 1
        Me.grpOLEDBSource.Text = "Import Source"
        '
        'CccGroupBox1
        '
        Me.CccGroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CccGroupBox1.BindableValue = Nothing
        Me.CccGroupBox1.Controls.Add(Me.XmlTopParentElementCccField)
        Me.CccGroupBox1.Location = New System.Drawing.Point(8, 40)
        Me.CccGroupBox1.Name = "CccGroupBox1"
        Me.CccGroupBox1.Size = New System.Drawing.Size(538, 40)
        Me.CccGroupBox1.TabIndex = 7
        Me.CccGroupBox1.Text = "Advanced"
        '
        'XmlTopParentElementCccField
        '
        Me.XmlTopParentElementCccField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.XmlTopParentElementCccField.AutoWidth = False
        Me.XmlTopParentElementCccField.CaptionOverride = Nothing
        Me.XmlTopParentElementCccField.ControlTypeOverride = EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType._String
        Me.XmlTopParentElementCccField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_FileImportDefinition_LineFormatDataTableBindingSource, "XmlTopParentElement", True))
        Me.XmlTopParentElementCccField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XmlTopParentElementCccField.LabelWidth = 169
        Me.XmlTopParentElementCccField.Location = New System.Drawing.Point(6, 14)
        Me.XmlTopParentElementCccField.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.XmlTopParentElementCccField.Name = "XmlTopParentElementCccField"
        Me.XmlTopParentElementCccField.Size = New System.Drawing.Size(526, 21)
        Me.XmlTopParentElementCccField.TabIndex = 6
        '
        'XmlXpathForRecordCccField
        '
        Me.XmlXpathForRecordCccField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.XmlXpathForRecordCccField.AutoWidth = False
        Me.XmlXpathForRecordCccField.CaptionOverride = Nothing
        Me.XmlXpathForRecordCccField.ControlTypeOverride = EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType._String
        Me.XmlXpathForRecordCccField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_FileImportDefinition_LineFormatDataTableBindingSource, "XmlXpathForRecord", True))
        Me.XmlXpathForRecordCccField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XmlXpathForRecordCccField.IsRequiredFieldOverride = True
        Me.XmlXpathForRecordCccField.LabelWidth = 175
        Me.XmlXpathForRecordCccField.Location = New System.Drawing.Point(8, 16)
        Me.XmlXpathForRecordCccField.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.XmlXpathForRecordCccField.Name = "XmlXpathForRecordCccField"
        Me.XmlXpathForRecordCccField.Size = New System.Drawing.Size(538, 21)
        Me.XmlXpathForRecordCccField.TabIndex = 5
        '
        'grpDevelopmentEnvironmentOnly
        '
        Me.grpDevelopmentEnvironmentOnly.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpDevelopmentEnvironmentOnly.BindableValue = Nothing
        Me.grpDevelopmentEnvironmentOnly.Controls.Add(Me.txtCustomParser)
        Me.grpDevelopmentEnvironmentOnly.Controls.Add(Me.chkCustomParser)
        Me.grpDevelopmentEnvironmentOnly.Location = New System.Drawing.Point(7, 251)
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
        Me.txtCustomParser.Location = New System.Drawing.Point(184, 21)
        Me.txtCustomParser.Name = "txtCustomParser"
        Me.txtCustomParser.Size = New System.Drawing.Size(368, 20)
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
        'CCCImportDefinitionBuilder_XmlLineFormat
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.grpDevelopmentEnvironmentOnly)
        Me.Controls.Add(Me.grpOLEDBSource)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.grpImportLineOptions)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Name = "CCCImportDefinitionBuilder_XmlLineFormat"
        Me.Size = New System.Drawing.Size(565, 525)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.grpImportLineOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpImportLineOptions.ResumeLayout(False)
        CType(Me.CCC_FileImportDefinition_LineFormatDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.grpOLEDBSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOLEDBSource.ResumeLayout(False)
        CType(Me.CccGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CccGroupBox1.ResumeLayout(False)
        CType(Me.grpDevelopmentEnvironmentOnly, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDevelopmentEnvironmentOnly.ResumeLayout(False)
        Me.grpDevelopmentEnvironmentOnly.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CCC_FileImportDefinition_LineFormatDataTableBindingSource As BindingSource
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents lblFieldMappings As Label
    Friend WithEvents grdField As CCCWinDataGrid
    Friend WithEvents grpImportLineOptions As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents cfcTableFormatDescription As CCCField
    Friend WithEvents lblTableFormatName As Label
    Friend WithEvents grpOLEDBSource As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents grpDevelopmentEnvironmentOnly As CCCGroupBox
    Friend WithEvents txtCustomParser As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents chkCustomParser As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents XmlTopParentElementCccField As CCCField
    Friend WithEvents XmlXpathForRecordCccField As CCCField
    Friend WithEvents CccGroupBox1 As CCCGroupBox
    Friend WithEvents ImportDataSourceDestinationPicker As CCCImportDataSourceDestinationPicker
    Friend WithEvents CccTooltip1 As CCCTooltip
End Class
