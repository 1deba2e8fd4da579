<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<System.ComponentModel.ToolboxItem(True)> _
<System.ComponentModel.DefaultBindingProperty("Text")> _
Partial Class FENSALIXTeamsTemplateBuilderStep_ObjectUserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnAddDataField = New Janus.Windows.EditControls.UIButton()
        Me.cboDataField = New FENSALIXMultiColumnComboSearchable()
        Me.lblField = New System.Windows.Forms.Label()
        Me.FensalixRequiredFieldIcon1 = New FENSALIXRequiredFieldIcon()
        Me.lblObjectNameText = New System.Windows.Forms.Label()
        Me.txtObjectNameText = New FENSALIXEditBox()
        Me.pnlDataSourceFilter = New FENSALIXDataSourceFilter()
        Me.cboDataSource = New FENSALIXMultiColumnComboSearchable()
        Me.lblDataSource = New System.Windows.Forms.Label()
        Me.FensalixRequiredFieldIcon2 = New FENSALIXRequiredFieldIcon()
        Me.SuspendLayout()
        '
        'btnAddDataField
        '
        Me.btnAddDataField.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddDataField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddDataField.Location = New System.Drawing.Point(654, 5)
        Me.btnAddDataField.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.btnAddDataField.Name = "btnAddDataField"
        Me.btnAddDataField.Size = New System.Drawing.Size(40, 32)
        Me.btnAddDataField.TabIndex = 3
        Me.btnAddDataField.Text = "Add"
        Me.btnAddDataField.ToolTipText = "Add selected data field to script text"
        '
        'cboDataField
        '
        Me.cboDataField.AcceptsReturn = True
        Me.cboDataField.AcceptsTab = True
        Me.cboDataField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDataField.ButtonStyle = CType(2, Janus.Windows.GridEX.EditControls.EditButtonStyle)
        Me.cboDataField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDataField.Location = New System.Drawing.Point(400, 10)
        Me.cboDataField.Name = "cboDataField"
        Me.cboDataField.Size = New System.Drawing.Size(248, 21)
        Me.cboDataField.TabIndex = 2
        '
        'lblField
        '
        Me.lblField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblField.AutoSize = True
        Me.lblField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblField.Location = New System.Drawing.Point(335, 14)
        Me.lblField.Name = "lblField"
        Me.lblField.Size = New System.Drawing.Size(59, 13)
        Me.lblField.TabIndex = 1049
        Me.lblField.Text = "Data Field:"
        '
        'FensalixRequiredFieldIcon1
        '
        Me.FensalixRequiredFieldIcon1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FensalixRequiredFieldIcon1.Location = New System.Drawing.Point(118, 49)
        Me.FensalixRequiredFieldIcon1.MaximumSize = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon1.MinimumSize = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon1.Name = "FensalixRequiredFieldIcon1"
        Me.FensalixRequiredFieldIcon1.Size = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon1.TabIndex = 1047
        '
        'lblObjectNameText
        '
        Me.lblObjectNameText.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblObjectNameText.AutoSize = True
        Me.lblObjectNameText.BackColor = System.Drawing.Color.Transparent
        Me.lblObjectNameText.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblObjectNameText.Location = New System.Drawing.Point(5, 46)
        Me.lblObjectNameText.Name = "lblObjectNameText"
        Me.lblObjectNameText.Size = New System.Drawing.Size(71, 13)
        Me.lblObjectNameText.TabIndex = 1045
        Me.lblObjectNameText.Text = "Name Text:"
        Me.lblObjectNameText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtObjectNameText
        '
        Me.txtObjectNameText.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtObjectNameText.Location = New System.Drawing.Point(129, 43)
        Me.txtObjectNameText.Name = "txtObjectNameText"
        Me.txtObjectNameText.Size = New System.Drawing.Size(565, 20)
        Me.txtObjectNameText.TabIndex = 4
        Me.txtObjectNameText.VisualStyle = CType(3, Janus.Windows.GridEX.VisualStyle)
        '
        'pnlDataSourceFilter
        '
        Me.pnlDataSourceFilter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlDataSourceFilter.BackColor = System.Drawing.Color.Transparent
        Me.pnlDataSourceFilter.CaptionOverride = Nothing
        Me.pnlDataSourceFilter.Location = New System.Drawing.Point(4, 73)
        Me.pnlDataSourceFilter.Name = "pnlDataSourceFilter"
        Me.pnlDataSourceFilter.Size = New System.Drawing.Size(690, 162)
        Me.pnlDataSourceFilter.TabIndex = 5
        '
        'cboDataSource
        '
        Me.cboDataSource.AcceptsReturn = True
        Me.cboDataSource.AcceptsTab = True
        Me.cboDataSource.ButtonStyle = CType(2, Janus.Windows.GridEX.EditControls.EditButtonStyle)
        Me.cboDataSource.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDataSource.Location = New System.Drawing.Point(129, 10)
        Me.cboDataSource.Name = "cboDataSource"
        Me.cboDataSource.Size = New System.Drawing.Size(200, 21)
        Me.cboDataSource.TabIndex = 1
        '
        'lblDataSource
        '
        Me.lblDataSource.AutoSize = True
        Me.lblDataSource.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataSource.Location = New System.Drawing.Point(5, 14)
        Me.lblDataSource.Name = "lblDataSource"
        Me.lblDataSource.Size = New System.Drawing.Size(105, 13)
        Me.lblDataSource.TabIndex = 1052
        Me.lblDataSource.Text = "Data Source Link:"
        '
        'FensalixRequiredFieldIcon2
        '
        Me.FensalixRequiredFieldIcon2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FensalixRequiredFieldIcon2.Location = New System.Drawing.Point(118, 16)
        Me.FensalixRequiredFieldIcon2.MaximumSize = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon2.MinimumSize = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon2.Name = "FensalixRequiredFieldIcon2"
        Me.FensalixRequiredFieldIcon2.Size = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon2.TabIndex = 1054
        '
        'FENSALIXTeamsTemplateBuilderStep_ObjectUserControl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.FensalixRequiredFieldIcon2)
        Me.Controls.Add(Me.cboDataSource)
        Me.Controls.Add(Me.lblDataSource)
        Me.Controls.Add(Me.btnAddDataField)
        Me.Controls.Add(Me.cboDataField)
        Me.Controls.Add(Me.lblField)
        Me.Controls.Add(Me.FensalixRequiredFieldIcon1)
        Me.Controls.Add(Me.lblObjectNameText)
        Me.Controls.Add(Me.txtObjectNameText)
        Me.Controls.Add(Me.pnlDataSourceFilter)
        Me.Name = "FENSALIXTeamsTemplateBuilderStep_ObjectUserControl"
        Me.Size = New System.Drawing.Size(699, 250)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnAddDataField As Janus.Windows.EditControls.UIButton
    Friend WithEvents cboDataField As FENSALIXMultiColumnComboSearchable
    Friend WithEvents lblField As System.Windows.Forms.Label
    Friend WithEvents FensalixRequiredFieldIcon1 As FENSALIXRequiredFieldIcon
    Friend WithEvents lblObjectNameText As System.Windows.Forms.Label
    Friend WithEvents txtObjectNameText As FENSALIXEditBox
    Friend WithEvents pnlDataSourceFilter As FENSALIXDataSourceFilter
    Friend WithEvents cboDataSource As FENSALIXMultiColumnComboSearchable
    Friend WithEvents lblDataSource As Label
    Friend WithEvents FensalixRequiredFieldIcon2 As FENSALIXRequiredFieldIcon
End Class
