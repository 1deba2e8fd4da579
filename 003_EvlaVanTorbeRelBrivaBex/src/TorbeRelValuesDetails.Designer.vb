<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TorbeRelValuesDetails
    Inherits CCCbaseDetailsForm(Of EvlaVan.TorbeRel.VallaDor.CCC_Reference_SystemValueRow, EvlaVan.TorbeRel.VallaDor.FENSALIXDataSet)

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
        Dim UIComboBoxItem1 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem2 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem3 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem4 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem5 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem6 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem7 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem8 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem9 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem10 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem11 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem12 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Me.FENSALIX_Reference_SystemValueDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.fldSystemValueID = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.fldSystemValue = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.fldSystemValueName = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.fldIsEditable = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.CodeDataTypeLabel = New System.Windows.Forms.Label()
        Me.cboCodeDataType = New Janus.Windows.EditControls.UIComboBox()
        CType(Me.FENSALIX_Reference_SystemValueDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 268)
        Me.DetailsToolbar.Size = New System.Drawing.Size(571, 38)
        Me.DetailsToolbar.TabIndex = 6
        '
        'FENSALIX_Reference_SystemValueDataTableBindingSource
        '
        Me.FENSALIX_Reference_SystemValueDataTableBindingSource.DataSource = GetType(EvlaVan.TorbeRel.VallaDor.CCC_Reference_SystemValueDataTable)
        '
        'fldSystemValueID
        '
        Me.fldSystemValueID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldSystemValueID.CaptionOverride = Nothing
        Me.fldSystemValueID.ColumnNameForBinding = "SystemValueID"
        Me.fldSystemValueID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldSystemValueID.Location = New System.Drawing.Point(6, 6)
        Me.fldSystemValueID.Name = "fldSystemValueID"
        Me.fldSystemValueID.Size = New System.Drawing.Size(565, 21)
        Me.fldSystemValueID.TabIndex = 0
        '
        'fldSystemValue
        '
        Me.fldSystemValue.AllowMultiLine = True
        Me.fldSystemValue.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldSystemValue.AutoHeight = False
        Me.fldSystemValue.AutoWidth = False
        Me.fldSystemValue.CaptionOverride = Nothing
        Me.fldSystemValue.ColumnNameForBinding = "SystemValue"
        Me.fldSystemValue.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldSystemValue.Location = New System.Drawing.Point(6, 121)
        Me.fldSystemValue.Name = "fldSystemValue"
        Me.fldSystemValue.Size = New System.Drawing.Size(565, 114)
        Me.fldSystemValue.TabIndex = 4
        '
        'fldSystemValueName
        '
        Me.fldSystemValueName.AllowMultiLine = True
        Me.fldSystemValueName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldSystemValueName.AutoHeight = False
        Me.fldSystemValueName.AutoWidth = False
        Me.fldSystemValueName.CaptionOverride = Nothing
        Me.fldSystemValueName.ColumnNameForBinding = "SystemValueName"
        Me.fldSystemValueName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldSystemValueName.Location = New System.Drawing.Point(6, 33)
        Me.fldSystemValueName.Name = "fldSystemValueName"
        Me.fldSystemValueName.Size = New System.Drawing.Size(565, 55)
        Me.fldSystemValueName.TabIndex = 1
        '
        'fldIsEditable
        '
        Me.fldIsEditable.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldIsEditable.CaptionOverride = Nothing
        Me.fldIsEditable.ColumnNameForBinding = "IsEditable"
        Me.fldIsEditable.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldIsEditable.Location = New System.Drawing.Point(6, 241)
        Me.fldIsEditable.Name = "fldIsEditable"
        Me.fldIsEditable.Size = New System.Drawing.Size(565, 21)
        Me.fldIsEditable.TabIndex = 5
        '
        'CodeDataTypeLabel
        '
        Me.CodeDataTypeLabel.AutoSize = True
        Me.CodeDataTypeLabel.BackColor = System.Drawing.Color.Transparent
        Me.CodeDataTypeLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CodeDataTypeLabel.Location = New System.Drawing.Point(6, 98)
        Me.CodeDataTypeLabel.Name = "CodeDataTypeLabel"
        Me.CodeDataTypeLabel.Size = New System.Drawing.Size(68, 13)
        Me.CodeDataTypeLabel.TabIndex = 2
        Me.CodeDataTypeLabel.Text = "Data Type:"
        '
        'cboCodeDataType
        '
        Me.cboCodeDataType.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboCodeDataType.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.FENSALIX_Reference_SystemValueDataTableBindingSource, "CodeDataType", True))
        UIComboBoxItem1.FormatStyle.Alpha = 0
        UIComboBoxItem1.IsSeparator = False
        UIComboBoxItem1.Text = "System.String"
        UIComboBoxItem1.Value = "System.String"
        UIComboBoxItem2.FormatStyle.Alpha = 0
        UIComboBoxItem2.IsSeparator = False
        UIComboBoxItem2.Text = "System.Byte"
        UIComboBoxItem2.Value = "System.Byte"
        UIComboBoxItem3.FormatStyle.Alpha = 0
        UIComboBoxItem3.IsSeparator = False
        UIComboBoxItem3.Text = "System.Int16 (Short)"
        UIComboBoxItem3.Value = "System.Int16"
        UIComboBoxItem4.FormatStyle.Alpha = 0
        UIComboBoxItem4.IsSeparator = False
        UIComboBoxItem4.Text = "System.Int32 (Integer)"
        UIComboBoxItem4.Value = "System.Int32"
        UIComboBoxItem5.FormatStyle.Alpha = 0
        UIComboBoxItem5.IsSeparator = False
        UIComboBoxItem5.Text = "System.Int64 (Long)"
        UIComboBoxItem5.Value = "System.Int64"
        UIComboBoxItem6.FormatStyle.Alpha = 0
        UIComboBoxItem6.IsSeparator = False
        UIComboBoxItem6.Text = "System.Guid"
        UIComboBoxItem6.Value = "System.Guid"
        UIComboBoxItem7.FormatStyle.Alpha = 0
        UIComboBoxItem7.IsSeparator = False
        UIComboBoxItem7.Text = "System.DateTime"
        UIComboBoxItem7.Value = "System.DateTime"
        UIComboBoxItem8.FormatStyle.Alpha = 0
        UIComboBoxItem8.IsSeparator = False
        UIComboBoxItem8.Text = "System.Decimal"
        UIComboBoxItem8.Value = "System.Decimal"
        UIComboBoxItem9.FormatStyle.Alpha = 0
        UIComboBoxItem9.IsSeparator = False
        UIComboBoxItem9.Text = "System.Boolean"
        UIComboBoxItem9.Value = "System.Boolean"
        UIComboBoxItem10.FormatStyle.Alpha = 0
        UIComboBoxItem10.IsSeparator = False
        UIComboBoxItem10.Text = "System.Single"
        UIComboBoxItem10.Value = "System.Single"
        UIComboBoxItem11.FormatStyle.Alpha = 0
        UIComboBoxItem11.IsSeparator = False
        UIComboBoxItem11.Text = "System.Double"
        UIComboBoxItem11.Value = "System.Double"
        UIComboBoxItem12.FormatStyle.Alpha = 0
        UIComboBoxItem12.IsSeparator = False
        UIComboBoxItem12.Text = "System.Byte() (Binary data)"
        UIComboBoxItem12.Value = "System.Byte()"
        Me.cboCodeDataType.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UIComboBoxItem1, UIComboBoxItem2, UIComboBoxItem3, UIComboBoxItem4, UIComboBoxItem5, UIComboBoxItem6, UIComboBoxItem7, UIComboBoxItem8, UIComboBoxItem9, UIComboBoxItem10, UIComboBoxItem11, UIComboBoxItem12})
        Me.cboCodeDataType.Location = New System.Drawing.Point(165, 94)
        Me.cboCodeDataType.Name = "cboCodeDataType"
        Me.cboCodeDataType.Size = New System.Drawing.Size(163, 21)
        Me.cboCodeDataType.TabIndex = 3
        '
        'TorbeRelValuesDetails
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(577, 309)
        Me.Controls.Add(Me.CodeDataTypeLabel)
        Me.Controls.Add(Me.cboCodeDataType)
        Me.Controls.Add(Me.fldIsEditable)
        Me.Controls.Add(Me.fldSystemValueName)
        Me.Controls.Add(Me.fldSystemValue)
        Me.Controls.Add(Me.fldSystemValueID)
        Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.Yes
        Me.Name = "TorbeRelValuesDetails"
        Me.ShowDetailsToolbar = True
        Me.Text = "System Value"
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.fldSystemValueID, 0)
        Me.Controls.SetChildIndex(Me.fldSystemValue, 0)
        Me.Controls.SetChildIndex(Me.fldSystemValueName, 0)
        Me.Controls.SetChildIndex(Me.fldIsEditable, 0)
        Me.Controls.SetChildIndex(Me.cboCodeDataType, 0)
        Me.Controls.SetChildIndex(Me.CodeDataTypeLabel, 0)
        CType(Me.FENSALIX_Reference_SystemValueDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FENSALIX_Reference_SystemValueDataTableBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents fldSystemValueID As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents fldSystemValue As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents fldSystemValueName As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents fldIsEditable As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents CodeDataTypeLabel As System.Windows.Forms.Label
    Friend WithEvents cboCodeDataType As Janus.Windows.EditControls.UIComboBox
End Class
