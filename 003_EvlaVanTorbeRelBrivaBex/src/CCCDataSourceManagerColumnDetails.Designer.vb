<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCDataSourceManagerColumnDetails
  Inherits CCCDataSourceManagerColumnDetailsInner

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
    Dim UiComboBoxItem1 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
    Dim UiComboBoxItem2 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
    Dim UiComboBoxItem3 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
    Dim UiComboBoxItem4 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
    Dim UiComboBoxItem5 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
    Dim UiComboBoxItem6 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
    Dim UiComboBoxItem7 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
    Dim UiComboBoxItem8 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
    Dim UiComboBoxItem9 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
    Dim UiComboBoxItem10 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
    Dim UiComboBoxItem11 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
    Dim UiComboBoxItem12 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
    Me.CCC_DataSource_ColumnDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
    Me.UiTab1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab()
    Me.UiTabPage1 = New Janus.Windows.UI.Tab.UITabPage()
    Me.DefaultValueCCCField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
    Me.DefaultFieldOrderCCCField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
    Me.CccColumnLookupControls1 = New EvlaVan.TorbeRel.BrivaBex.CCCColumnLookupControls()
    Me.IsDescriptionColumnCccField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
    Me.CccColumnTypeControls1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXColumnTypeControls()
    Me.MaxTextLengthCCCField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
    Me.DateTimeOptionsCCCField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
    Me.CodeDataTypeLabel = New System.Windows.Forms.Label()
    Me.cboCodeDataType = New Janus.Windows.EditControls.UIComboBox()
    Me.CccField6 = New EvlaVan.TorbeRel.BrivaBex.CCCField()
    Me.fldCaption = New EvlaVan.TorbeRel.BrivaBex.CCCField()
    Me.fldDataSourceColumnName = New EvlaVan.TorbeRel.BrivaBex.CCCField()
    Me.DataSourceCCCField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
    Me.UiTabPage2 = New Janus.Windows.UI.Tab.UITabPage()
    Me.CccColumnFormatControls1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXColumnFormatControls()
    Me.CccField1 = New EvlaVan.TorbeRel.BrivaBex.CCCField()
    Me.Label11 = New System.Windows.Forms.Label()
    Me.DescriptiveTextCCCField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
    CType(Me.CCC_DataSource_ColumnDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.UiTab1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.UiTab1.SuspendLayout()
    Me.UiTabPage1.SuspendLayout()
    Me.UiTabPage2.SuspendLayout()
    Me.SuspendLayout()
    '
    'DetailsToolbar
    '
    Me.DetailsToolbar.Location = New System.Drawing.Point(3, 600)
    Me.DetailsToolbar.Size = New System.Drawing.Size(522, 38)
    Me.DetailsToolbar.TabIndex = 0
    '
    'CCC_DataSource_ColumnDataTableBindingSource
    '
    Me.CCC_DataSource_ColumnDataTableBindingSource.DataSource = GetType(EvlaVan.TorbeRel.VallaDor.CCC_DataSource_ColumnDataTable)
    '
    'UiTab1
    '
    Me.UiTab1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
    Me.UiTab1.BackColor = System.Drawing.Color.Transparent
    Me.UiTab1.Location = New System.Drawing.Point(5, 6)
    Me.UiTab1.Name = "UiTab1"
    Me.UiTab1.Size = New System.Drawing.Size(518, 588)
    Me.UiTab1.TabIndex = 0
    Me.UiTab1.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.UiTabPage1, Me.UiTabPage2})
    Me.UiTab1.VisualStyle = CType(2, Janus.Windows.UI.Tab.TabVisualStyle)
    '
    'UiTabPage1
    '
    Me.UiTabPage1.Controls.Add(Me.DefaultValueCCCField)
    Me.UiTabPage1.Controls.Add(Me.DefaultFieldOrderCCCField)
    Me.UiTabPage1.Controls.Add(Me.CccColumnLookupControls1)
    Me.UiTabPage1.Controls.Add(Me.IsDescriptionColumnCccField)
    Me.UiTabPage1.Controls.Add(Me.CccColumnTypeControls1)
    Me.UiTabPage1.Controls.Add(Me.MaxTextLengthCCCField)
    Me.UiTabPage1.Controls.Add(Me.DateTimeOptionsCCCField)
    Me.UiTabPage1.Controls.Add(Me.CodeDataTypeLabel)
    Me.UiTabPage1.Controls.Add(Me.cboCodeDataType)
    Me.UiTabPage1.Controls.Add(Me.CccField6)
    Me.UiTabPage1.Controls.Add(Me.fldCaption)
    Me.UiTabPage1.Controls.Add(Me.fldDataSourceColumnName)
    Me.UiTabPage1.Controls.Add(Me.DataSourceCCCField)
    Me.UiTabPage1.Location = New System.Drawing.Point(1, 21)
    Me.UiTabPage1.Name = "UiTabPage1"
    Me.UiTabPage1.Padding = New System.Windows.Forms.Padding(3)
    Me.UiTabPage1.Size = New System.Drawing.Size(516, 566)
    Me.UiTabPage1.TabStop = True
    Me.UiTabPage1.Text = "Column Details"
    '
    'DefaultValueCCCField
    '
    Me.DefaultValueCCCField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.DefaultValueCCCField.AutoWidth = False
    Me.DefaultValueCCCField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_DataSource_ColumnDataTableBindingSource, "DefaultValue", True))
    Me.DefaultValueCCCField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.DefaultValueCCCField.LabelWidth = 120
    Me.DefaultValueCCCField.Location = New System.Drawing.Point(6, 357)
    Me.DefaultValueCCCField.Name = "DefaultValueCCCField"
    Me.DefaultValueCCCField.Size = New System.Drawing.Size(308, 21)
    Me.DefaultValueCCCField.TabIndex = 15
    '
    'DefaultFieldOrderCCCField
    '
    Me.DefaultFieldOrderCCCField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_DataSource_ColumnDataTableBindingSource, "DefaultFieldOrder", True))
    Me.DefaultFieldOrderCCCField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.DefaultFieldOrderCCCField.LabelWidth = 110
    Me.DefaultFieldOrderCCCField.Location = New System.Drawing.Point(354, 88)
    Me.DefaultFieldOrderCCCField.Name = "DefaultFieldOrderCCCField"
    Me.DefaultFieldOrderCCCField.Size = New System.Drawing.Size(145, 21)
    Me.DefaultFieldOrderCCCField.TabIndex = 14
    '
    'CccColumnLookupControls1
    '
    Me.CccColumnLookupControls1.BackColor = System.Drawing.Color.Transparent
    Me.CccColumnLookupControls1.Location = New System.Drawing.Point(2, 438)
    Me.CccColumnLookupControls1.Name = "CccColumnLookupControls1"
    Me.CccColumnLookupControls1.Size = New System.Drawing.Size(378, 109)
    Me.CccColumnLookupControls1.TabIndex = 11
    '
    'IsDescriptionColumnCccField
    '
    Me.IsDescriptionColumnCccField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_DataSource_ColumnDataTableBindingSource, "IsDescriptionColumn", True))
    Me.IsDescriptionColumnCccField.LabelWidth = 120
    Me.IsDescriptionColumnCccField.Location = New System.Drawing.Point(205, 88)
    Me.IsDescriptionColumnCccField.Name = "IsDescriptionColumnCccField"
    Me.IsDescriptionColumnCccField.Size = New System.Drawing.Size(143, 21)
    Me.IsDescriptionColumnCccField.TabIndex = 5
    '
    'CccColumnTypeControls1
    '
    Me.CccColumnTypeControls1.AllowCustomSQLLinks = False
    Me.CccColumnTypeControls1.BackColor = System.Drawing.Color.Transparent
    Me.CccColumnTypeControls1.Location = New System.Drawing.Point(5, 121)
    Me.CccColumnTypeControls1.Name = "CccColumnTypeControls1"
    Me.CccColumnTypeControls1.Size = New System.Drawing.Size(507, 198)
    Me.CccColumnTypeControls1.TabIndex = 6
    '
    'MaxTextLengthCCCField
    '
    Me.MaxTextLengthCCCField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_DataSource_ColumnDataTableBindingSource, "MaxTextLength", True))
    Me.MaxTextLengthCCCField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.MaxTextLengthCCCField.LabelWidth = 120
    Me.MaxTextLengthCCCField.Location = New System.Drawing.Point(6, 411)
    Me.MaxTextLengthCCCField.Name = "MaxTextLengthCCCField"
    Me.MaxTextLengthCCCField.Size = New System.Drawing.Size(203, 21)
    Me.MaxTextLengthCCCField.TabIndex = 10
    '
    'DateTimeOptionsCCCField
    '
    Me.DateTimeOptionsCCCField.ControlTypeOverride = EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType.UICombo
    Me.DateTimeOptionsCCCField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_DataSource_ColumnDataTableBindingSource, "DateTimeOptions", True))
    Me.DateTimeOptionsCCCField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.DateTimeOptionsCCCField.LabelWidth = 120
    Me.DateTimeOptionsCCCField.Location = New System.Drawing.Point(6, 384)
    Me.DateTimeOptionsCCCField.Name = "DateTimeOptionsCCCField"
    Me.DateTimeOptionsCCCField.Size = New System.Drawing.Size(308, 21)
    Me.DateTimeOptionsCCCField.TabIndex = 9
    '
    'CodeDataTypeLabel
    '
    Me.CodeDataTypeLabel.AutoSize = True
    Me.CodeDataTypeLabel.BackColor = System.Drawing.Color.Transparent
    Me.CodeDataTypeLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.CodeDataTypeLabel.Location = New System.Drawing.Point(5, 335)
    Me.CodeDataTypeLabel.Name = "CodeDataTypeLabel"
    Me.CodeDataTypeLabel.Size = New System.Drawing.Size(68, 13)
    Me.CodeDataTypeLabel.TabIndex = 7
    Me.CodeDataTypeLabel.Text = "Data Type:"
    '
    'cboCodeDataType
    '
    Me.cboCodeDataType.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
    Me.cboCodeDataType.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.CCC_DataSource_ColumnDataTableBindingSource, "CodeDataType", True))
    UiComboBoxItem1.FormatStyle.Alpha = 0
    UiComboBoxItem1.IsSeparator = False
    UiComboBoxItem1.Text = "System.String"
    UiComboBoxItem1.Value = "System.String"
    UiComboBoxItem2.FormatStyle.Alpha = 0
    UiComboBoxItem2.IsSeparator = False
    UiComboBoxItem2.Text = "System.Byte"
    UiComboBoxItem2.Value = "System.Byte"
    UiComboBoxItem3.FormatStyle.Alpha = 0
    UiComboBoxItem3.IsSeparator = False
    UiComboBoxItem3.Text = "System.Int16 (Short)"
    UiComboBoxItem3.Value = "System.Int16"
    UiComboBoxItem4.FormatStyle.Alpha = 0
    UiComboBoxItem4.IsSeparator = False
    UiComboBoxItem4.Text = "System.Int32 (Integer)"
    UiComboBoxItem4.Value = "System.Int32"
    UiComboBoxItem5.FormatStyle.Alpha = 0
    UiComboBoxItem5.IsSeparator = False
    UiComboBoxItem5.Text = "System.Int64 (Long)"
    UiComboBoxItem5.Value = "System.Int64"
    UiComboBoxItem6.FormatStyle.Alpha = 0
    UiComboBoxItem6.IsSeparator = False
    UiComboBoxItem6.Text = "System.Guid"
    UiComboBoxItem6.Value = "System.Guid"
    UiComboBoxItem7.FormatStyle.Alpha = 0
    UiComboBoxItem7.IsSeparator = False
    UiComboBoxItem7.Text = "System.DateTime"
    UiComboBoxItem7.Value = "System.DateTime"
    UiComboBoxItem8.FormatStyle.Alpha = 0
    UiComboBoxItem8.IsSeparator = False
    UiComboBoxItem8.Text = "System.Decimal"
    UiComboBoxItem8.Value = "System.Decimal"
    UiComboBoxItem9.FormatStyle.Alpha = 0
    UiComboBoxItem9.IsSeparator = False
    UiComboBoxItem9.Text = "System.Boolean"
    UiComboBoxItem9.Value = "System.Boolean"
    UiComboBoxItem10.FormatStyle.Alpha = 0
    UiComboBoxItem10.IsSeparator = False
    UiComboBoxItem10.Text = "System.Single"
    UiComboBoxItem10.Value = "System.Single"
    UiComboBoxItem11.FormatStyle.Alpha = 0
    UiComboBoxItem11.IsSeparator = False
    UiComboBoxItem11.Text = "System.Double"
    UiComboBoxItem11.Value = "System.Double"
    UiComboBoxItem12.FormatStyle.Alpha = 0
    UiComboBoxItem12.IsSeparator = False
    UiComboBoxItem12.Text = "System.Byte() (Binary data)"
    UiComboBoxItem12.Value = "System.Byte()"
    Me.cboCodeDataType.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UiComboBoxItem1, UiComboBoxItem2, UiComboBoxItem3, UiComboBoxItem4, UiComboBoxItem5, UiComboBoxItem6, UiComboBoxItem7, UiComboBoxItem8, UiComboBoxItem9, UiComboBoxItem10, UiComboBoxItem11, UiComboBoxItem12})
    Me.cboCodeDataType.Location = New System.Drawing.Point(126, 330)
    Me.cboCodeDataType.Name = "cboCodeDataType"
    Me.cboCodeDataType.Size = New System.Drawing.Size(163, 21)
    Me.cboCodeDataType.TabIndex = 8
    '
    'CccField6
    '
    Me.CccField6.CustomDataControlTooltipTextShowIcon = True
    Me.CccField6.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_DataSource_ColumnDataTableBindingSource, "FieldWidth", True))
    Me.CccField6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.CccField6.LabelWidth = 120
    Me.CccField6.Location = New System.Drawing.Point(6, 88)
    Me.CccField6.Name = "CccField6"
    Me.CccField6.Size = New System.Drawing.Size(193, 21)
    Me.CccField6.TabIndex = 3
    '
    'fldCaption
    '
    Me.fldCaption.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.fldCaption.AutoWidth = False
    Me.fldCaption.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_DataSource_ColumnDataTableBindingSource, "Caption", True))
    Me.fldCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.fldCaption.IsRequiredFieldOverride = True
    Me.fldCaption.LabelWidth = 120
    Me.fldCaption.Location = New System.Drawing.Point(6, 62)
    Me.fldCaption.Name = "fldCaption"
    Me.fldCaption.Size = New System.Drawing.Size(501, 20)
    Me.fldCaption.TabIndex = 2
    '
    'fldDataSourceColumnName
    '
    Me.fldDataSourceColumnName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.fldDataSourceColumnName.AutoWidth = False
    Me.fldDataSourceColumnName.CaptionOverride = "Column Name"
    Me.fldDataSourceColumnName.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_DataSource_ColumnDataTableBindingSource, "DataSourceColumnName", True))
    Me.fldDataSourceColumnName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.fldDataSourceColumnName.LabelWidth = 120
    Me.fldDataSourceColumnName.Location = New System.Drawing.Point(6, 36)
    Me.fldDataSourceColumnName.Name = "fldDataSourceColumnName"
    Me.fldDataSourceColumnName.Size = New System.Drawing.Size(501, 20)
    Me.fldDataSourceColumnName.TabIndex = 1
    '
    'DataSourceCCCField
    '
    Me.DataSourceCCCField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.DataSourceCCCField.AutoWidth = False
    Me.DataSourceCCCField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_DataSource_ColumnDataTableBindingSource, "DataSource", True))
    Me.DataSourceCCCField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.DataSourceCCCField.LabelWidth = 120
    Me.DataSourceCCCField.Location = New System.Drawing.Point(6, 10)
    Me.DataSourceCCCField.Name = "DataSourceCCCField"
    Me.DataSourceCCCField.Size = New System.Drawing.Size(501, 20)
    Me.DataSourceCCCField.TabIndex = 0
    '
    'UiTabPage2
    '
    Me.UiTabPage2.Controls.Add(Me.CccColumnFormatControls1)
    Me.UiTabPage2.Location = New System.Drawing.Point(1, 21)
    Me.UiTabPage2.Name = "UiTabPage2"
    Me.UiTabPage2.Padding = New System.Windows.Forms.Padding(3)
    Me.UiTabPage2.Size = New System.Drawing.Size(516, 526)
    Me.UiTabPage2.TabStop = True
    Me.UiTabPage2.Text = "Column Format"
    '
    'CccColumnFormatControls1
    '
    Me.CccColumnFormatControls1.BackColor = System.Drawing.Color.Transparent
    Me.CccColumnFormatControls1.Location = New System.Drawing.Point(6, 6)
    Me.CccColumnFormatControls1.Name = "CccColumnFormatControls1"
    Me.CccColumnFormatControls1.Size = New System.Drawing.Size(481, 445)
    Me.CccColumnFormatControls1.TabIndex = 0
    '
    'CccField1
    '
    Me.CccField1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.CccField1.AutoWidth = False
    Me.CccField1.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_DataSource_ColumnDataTableBindingSource, "ColumnCategoryText", True))
    Me.CccField1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.CccField1.LabelWidth = 140
    Me.CccField1.Location = New System.Drawing.Point(3, 6)
    Me.CccField1.Name = "CccField1"
    Me.CccField1.Size = New System.Drawing.Size(496, 20)
    Me.CccField1.TabIndex = 0
    '
    'Label11
    '
    Me.Label11.AutoSize = True
    Me.Label11.BackColor = System.Drawing.Color.Transparent
    Me.Label11.Location = New System.Drawing.Point(3, 34)
    Me.Label11.Name = "Label11"
    Me.Label11.Size = New System.Drawing.Size(90, 13)
    Me.Label11.TabIndex = 1
    Me.Label11.Text = "Descriptive Text: "
    '
    'DescriptiveTextCCCField
    '
    Me.DescriptiveTextCCCField.AllowMultiLine = True
    Me.DescriptiveTextCCCField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.DescriptiveTextCCCField.AutoHeight = False
    Me.DescriptiveTextCCCField.AutoWidth = False
    Me.DescriptiveTextCCCField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_DataSource_ColumnDataTableBindingSource, "DescriptiveText", True))
    Me.DescriptiveTextCCCField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.DescriptiveTextCCCField.LabelWidth = 0
    Me.DescriptiveTextCCCField.Location = New System.Drawing.Point(6, 50)
    Me.DescriptiveTextCCCField.Name = "DescriptiveTextCCCField"
    Me.DescriptiveTextCCCField.Size = New System.Drawing.Size(493, 209)
    Me.DescriptiveTextCCCField.TabIndex = 2
    '
    'CCCDataSourceManagerColumnDetails
    '
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
    Me.ClientSize = New System.Drawing.Size(528, 630)
    Me.Controls.Add(Me.UiTab1)
    Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.Yes
    Me.Name = "CCCDataSourceManagerColumnDetails"
    Me.ShowDetailsToolbar = True
    Me.Text = "CCCDataSourceManagerColumnDetails"
    Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
    Me.Controls.SetChildIndex(Me.UiTab1, 0)
    CType(Me.CCC_DataSource_ColumnDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.UiTab1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.UiTab1.ResumeLayout(False)
    Me.UiTabPage1.ResumeLayout(False)
    Me.UiTabPage1.PerformLayout()
    Me.UiTabPage2.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub

  Friend WithEvents CCC_DataSource_ColumnDataTableBindingSource As System.Windows.Forms.BindingSource
  Friend WithEvents UiTab1 As EvlaVan.TorbeRel.BrivaBex.FENSALIXTab
  Friend WithEvents UiTabPage1 As Janus.Windows.UI.Tab.UITabPage
  Friend WithEvents MaxTextLengthCCCField As EvlaVan.TorbeRel.BrivaBex.CCCField
  Friend WithEvents DateTimeOptionsCCCField As EvlaVan.TorbeRel.BrivaBex.CCCField
  Friend WithEvents CodeDataTypeLabel As System.Windows.Forms.Label
  Friend WithEvents cboCodeDataType As Janus.Windows.EditControls.UIComboBox
  Friend WithEvents CccField6 As EvlaVan.TorbeRel.BrivaBex.CCCField
  Friend WithEvents fldCaption As EvlaVan.TorbeRel.BrivaBex.CCCField
  Friend WithEvents fldDataSourceColumnName As EvlaVan.TorbeRel.BrivaBex.CCCField
  Friend WithEvents DataSourceCCCField As EvlaVan.TorbeRel.BrivaBex.CCCField
  Friend WithEvents UiTabPage2 As Janus.Windows.UI.Tab.UITabPage
  Friend WithEvents CccField1 As EvlaVan.TorbeRel.BrivaBex.CCCField
  Friend WithEvents Label11 As System.Windows.Forms.Label
  Friend WithEvents DescriptiveTextCCCField As EvlaVan.TorbeRel.BrivaBex.CCCField
  Friend WithEvents CccColumnFormatControls1 As EvlaVan.TorbeRel.BrivaBex.FENSALIXColumnFormatControls
  Friend WithEvents CccColumnTypeControls1 As EvlaVan.TorbeRel.BrivaBex.FENSALIXColumnTypeControls
  Friend WithEvents IsDescriptionColumnCccField As EvlaVan.TorbeRel.BrivaBex.CCCField
  Friend WithEvents CccColumnLookupControls1 As EvlaVan.TorbeRel.BrivaBex.CCCColumnLookupControls
  Friend WithEvents DefaultFieldOrderCCCField As CCCField
  Friend WithEvents DefaultValueCCCField As CCCField
End Class
