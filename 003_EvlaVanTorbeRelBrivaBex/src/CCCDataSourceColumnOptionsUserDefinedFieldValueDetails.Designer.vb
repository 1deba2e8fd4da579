Imports EvlaVan.TorbeRel.VallaDor
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCDataSourceColumnOptionsUserDefinedFieldValueDetails
    Inherits CCCbaseDetailsForm(Of CCC_UserDefinedFieldLookupValuesRow, CCCDataSourceDataSetEditable)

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
        Me.CCC_UserDefinedFieldLookupValuesDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ValueCCCField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.DescriptionCCCField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.DataSourceColumnNameCCCField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.fldIsEnabled = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        CType(Me.CCC_UserDefinedFieldLookupValuesDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 131)
        Me.DetailsToolbar.Size = New System.Drawing.Size(495, 38)
        Me.DetailsToolbar.TabIndex = 3
        '
        'CCC_UserDefinedFieldLookupValuesDataTableBindingSource
        '
        Me.CCC_UserDefinedFieldLookupValuesDataTableBindingSource.DataSource = GetType(EvlaVan.TorbeRel.VallaDor.FENSALIX_UserDefinedFieldLookupValuesDataTable)
        '
        'ValueCCCField
        '
        Me.ValueCCCField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_UserDefinedFieldLookupValuesDataTableBindingSource, "Value", True))
        Me.ValueCCCField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ValueCCCField.IsRequiredFieldOverride = True
        Me.ValueCCCField.Location = New System.Drawing.Point(6, 42)
        Me.ValueCCCField.Name = "ValueCCCField"
        Me.ValueCCCField.Size = New System.Drawing.Size(445, 21)
        Me.ValueCCCField.TabIndex = 1
        '
        'DescriptionCCCField
        '
        Me.DescriptionCCCField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_UserDefinedFieldLookupValuesDataTableBindingSource, "Description", True))
        Me.DescriptionCCCField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DescriptionCCCField.IsRequiredFieldOverride = True
        Me.DescriptionCCCField.Location = New System.Drawing.Point(6, 69)
        Me.DescriptionCCCField.Name = "DescriptionCCCField"
        Me.DescriptionCCCField.Size = New System.Drawing.Size(445, 21)
        Me.DescriptionCCCField.TabIndex = 2
        '
        'DataSourceColumnNameCCCField
        '
        Me.DataSourceColumnNameCCCField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_UserDefinedFieldLookupValuesDataTableBindingSource, "DataSourceColumnName", True))
        Me.DataSourceColumnNameCCCField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataSourceColumnNameCCCField.IsReadOnlyOverride = True
        Me.DataSourceColumnNameCCCField.Location = New System.Drawing.Point(6, 15)
        Me.DataSourceColumnNameCCCField.Name = "DataSourceColumnNameCCCField"
        Me.DataSourceColumnNameCCCField.Size = New System.Drawing.Size(445, 21)
        Me.DataSourceColumnNameCCCField.TabIndex = 0
        '
        'fldIsEnabled
        '
        Me.fldIsEnabled.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_UserDefinedFieldLookupValuesDataTableBindingSource, "IsEnabled", True))
        Me.fldIsEnabled.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldIsEnabled.IsRequiredFieldOverride = True
        Me.fldIsEnabled.Location = New System.Drawing.Point(6, 96)
        Me.fldIsEnabled.Name = "fldIsEnabled"
        Me.fldIsEnabled.Size = New System.Drawing.Size(445, 21)
        Me.fldIsEnabled.TabIndex = 4
        '
        'CCCDataSourceColumnOptionsUserDefinedFieldValueDetails
        '
        Me.AllowFeatureUsageLogging = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(501, 172)
        Me.ContextType = EvlaVan.TorbeRel.BrivaBex.ContextType.NoContext
        Me.Controls.Add(Me.fldIsEnabled)
        Me.Controls.Add(Me.DataSourceColumnNameCCCField)
        Me.Controls.Add(Me.DescriptionCCCField)
        Me.Controls.Add(Me.ValueCCCField)
        Me.Name = "CCCDataSourceColumnOptionsUserDefinedFieldValueDetails"
        Me.ShowDetailsToolbar = True
        Me.Text = "CCCDataSourceOptionDetails_UserDefinedMaintenanceDetails"
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.ValueCCCField, 0)
        Me.Controls.SetChildIndex(Me.DescriptionCCCField, 0)
        Me.Controls.SetChildIndex(Me.DataSourceColumnNameCCCField, 0)
        Me.Controls.SetChildIndex(Me.fldIsEnabled, 0)
        CType(Me.CCC_UserDefinedFieldLookupValuesDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CCC_UserDefinedFieldLookupValuesDataTableBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ValueCCCField As CCCField
    Friend WithEvents DescriptionCCCField As CCCField
    Friend WithEvents DataSourceColumnNameCCCField As CCCField
    Friend WithEvents fldIsEnabled As CCCField
End Class
