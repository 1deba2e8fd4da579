<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXMessageSenderStep_Envelope_RecipientsDetails
    Inherits BrivaBex.CCCbaseDetailsForm(Of VallaDor.CCC_EnvelopeRecipientRow, VallaDor.CCCReportDataSet)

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
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.FENSALIX_EnvelopeRecipientDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.fldRole = New BrivaBex.CCCField()
        Me.FensalixRequiredFieldIcon1 = New BrivaBex.FENSALIXRequiredFieldIcon()
        Me.btnEmailAddress = New BrivaBex.FENSALIXButton()
        Me.lblEmailAddress = New System.Windows.Forms.Label()
        Me.txtEmailAddress = New BrivaBex.FENSALIXEditBox()
        Me.btnNameText = New BrivaBex.FENSALIXButton()
        Me.lblNameText = New System.Windows.Forms.Label()
        Me.txtNameText = New BrivaBex.FENSALIXEditBox()
        Me.cboBooleanDataSourceColumn = New BrivaBex.FENSALIXComboBox()
        Me.lblBooleanDataSourceColumn = New System.Windows.Forms.Label()
        Me.FensalixRequiredFieldIcon2 = New BrivaBex.FENSALIXRequiredFieldIcon()
        Me.FensalixRequiredFieldIcon3 = New BrivaBex.FENSALIXRequiredFieldIcon()
        Me.cboDateDataSourceColumn = New BrivaBex.FENSALIXComboBox()
        Me.lblDateDataSourceColumn = New System.Windows.Forms.Label()
        Me.FensalixTooltipBoolean = New BrivaBex.FENSALIXTooltip()
        Me.FensalixTooltipDate = New BrivaBex.FENSALIXTooltip()
        CType(Me.FENSALIX_EnvelopeRecipientDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 120)
        Me.DetailsToolbar.Size = New System.Drawing.Size(630, 38)
        '
        'FENSALIX_EnvelopeRecipientDataTableBindingSource
        '
        Me.FENSALIX_EnvelopeRecipientDataTableBindingSource.DataSource = GetType(VallaDor.FENSALIX_EnvelopeRecipientDataTable)
        '
        'fldRole
        '
        Me.fldRole.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.fldRole.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_EnvelopeRecipientDataTableBindingSource, "Role", True))
        Me.fldRole.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldRole.IsRequiredFieldOverride = True
        Me.fldRole.LabelWidth = 40
        Me.fldRole.Location = New System.Drawing.Point(407, 33)
        Me.fldRole.Name = "fldRole"
        Me.fldRole.Size = New System.Drawing.Size(223, 21)
        Me.fldRole.TabIndex = 1004
        '
        'FensalixRequiredFieldIcon1
        '
        Me.FensalixRequiredFieldIcon1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.FensalixRequiredFieldIcon1.Location = New System.Drawing.Point(95, 10)
        Me.FensalixRequiredFieldIcon1.MaximumSize = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon1.MinimumSize = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon1.Name = "FensalixRequiredFieldIcon1"
        Me.FensalixRequiredFieldIcon1.Size = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon1.TabIndex = 1008
        '
        'btnEmailAddress
        '
        Me.btnEmailAddress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnEmailAddress.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnEmailAddress.Location = New System.Drawing.Point(604, 2)
        Me.btnEmailAddress.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnEmailAddress.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnEmailAddress.Name = "btnEmailAddress"
        Me.btnEmailAddress.Size = New System.Drawing.Size(26, 26)
        Me.btnEmailAddress.StandardButtonSize = BrivaBex.StandardButtonSize.DetailsButon
        Me.btnEmailAddress.TabIndex = 1007
        Me.btnEmailAddress.Text = "..."
        Me.btnEmailAddress.ToolTipText = "Add data fields to the To Addess field"
        '
        'lblEmailAddress
        '
        Me.lblEmailAddress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblEmailAddress.AutoSize = True
        Me.lblEmailAddress.BackColor = System.Drawing.Color.Transparent
        Me.lblEmailAddress.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmailAddress.Location = New System.Drawing.Point(6, 9)
        Me.lblEmailAddress.Name = "lblEmailAddress"
        Me.lblEmailAddress.Size = New System.Drawing.Size(89, 13)
        Me.lblEmailAddress.TabIndex = 1005
        Me.lblEmailAddress.Text = "Email Address:"
        Me.lblEmailAddress.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtEmailAddress
        '
        Me.txtEmailAddress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtEmailAddress.Location = New System.Drawing.Point(111, 5)
        Me.txtEmailAddress.Name = "txtEmailAddress"
        Me.txtEmailAddress.Size = New System.Drawing.Size(487, 21)
        Me.txtEmailAddress.TabIndex = 1006
        Me.txtEmailAddress.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'btnNameText
        '
        Me.btnNameText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnNameText.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnNameText.Location = New System.Drawing.Point(375, 30)
        Me.btnNameText.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnNameText.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnNameText.Name = "btnNameText"
        Me.btnNameText.Size = New System.Drawing.Size(26, 26)
        Me.btnNameText.StandardButtonSize = BrivaBex.StandardButtonSize.DetailsButon
        Me.btnNameText.TabIndex = 1011
        Me.btnNameText.Text = "..."
        Me.btnNameText.ToolTipText = "Add data fields to the To Addess field"
        '
        'lblNameText
        '
        Me.lblNameText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblNameText.AutoSize = True
        Me.lblNameText.BackColor = System.Drawing.Color.Transparent
        Me.lblNameText.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNameText.Location = New System.Drawing.Point(6, 37)
        Me.lblNameText.Name = "lblNameText"
        Me.lblNameText.Size = New System.Drawing.Size(42, 13)
        Me.lblNameText.TabIndex = 1009
        Me.lblNameText.Text = "Name:"
        Me.lblNameText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtNameText
        '
        Me.txtNameText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtNameText.Location = New System.Drawing.Point(111, 33)
        Me.txtNameText.Name = "txtNameText"
        Me.txtNameText.Size = New System.Drawing.Size(260, 21)
        Me.txtNameText.TabIndex = 1010
        Me.txtNameText.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'cboBooleanDataSourceColumn
        '
        Me.cboBooleanDataSourceColumn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cboBooleanDataSourceColumn.Location = New System.Drawing.Point(111, 62)
        Me.cboBooleanDataSourceColumn.Name = "cboBooleanDataSourceColumn"
        Me.cboBooleanDataSourceColumn.Size = New System.Drawing.Size(237, 21)
        Me.cboBooleanDataSourceColumn.TabIndex = 1013
        '
        'lblBooleanDataSourceColumn
        '
        Me.lblBooleanDataSourceColumn.AutoSize = True
        Me.lblBooleanDataSourceColumn.Location = New System.Drawing.Point(6, 66)
        Me.lblBooleanDataSourceColumn.Name = "lblBooleanDataSourceColumn"
        Me.lblBooleanDataSourceColumn.Size = New System.Drawing.Size(83, 13)
        Me.lblBooleanDataSourceColumn.TabIndex = 1012
        Me.lblBooleanDataSourceColumn.Text = "Boolean Column"
        '
        'FensalixRequiredFieldIcon2
        '
        Me.FensalixRequiredFieldIcon2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.FensalixRequiredFieldIcon2.Location = New System.Drawing.Point(95, 40)
        Me.FensalixRequiredFieldIcon2.MaximumSize = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon2.MinimumSize = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon2.Name = "FensalixRequiredFieldIcon2"
        Me.FensalixRequiredFieldIcon2.Size = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon2.TabIndex = 1014
        '
        'FensalixRequiredFieldIcon3
        '
        Me.FensalixRequiredFieldIcon3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.FensalixRequiredFieldIcon3.Location = New System.Drawing.Point(435, 39)
        Me.FensalixRequiredFieldIcon3.MaximumSize = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon3.MinimumSize = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon3.Name = "FensalixRequiredFieldIcon3"
        Me.FensalixRequiredFieldIcon3.Size = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon3.TabIndex = 1015
        '
        'cboDateDataSourceColumn
        '
        Me.cboDateDataSourceColumn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cboDateDataSourceColumn.Location = New System.Drawing.Point(447, 62)
        Me.cboDateDataSourceColumn.Name = "cboDateDataSourceColumn"
        Me.cboDateDataSourceColumn.Size = New System.Drawing.Size(159, 21)
        Me.cboDateDataSourceColumn.TabIndex = 1016
        '
        'lblDateDataSourceColumn
        '
        Me.lblDateDataSourceColumn.AutoSize = True
        Me.lblDateDataSourceColumn.Location = New System.Drawing.Point(377, 66)
        Me.lblDateDataSourceColumn.Name = "lblDateDataSourceColumn"
        Me.lblDateDataSourceColumn.Size = New System.Drawing.Size(68, 13)
        Me.lblDateDataSourceColumn.TabIndex = 1017
        Me.lblDateDataSourceColumn.Text = "Date Column"
        '
        'FensalixTooltipBoolean
        '
        Me.FensalixTooltipBoolean.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTooltipBoolean.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FensalixTooltipBoolean.Location = New System.Drawing.Point(353, 66)
        Me.FensalixTooltipBoolean.MaximumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipBoolean.MinimumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipBoolean.Name = "FensalixTooltipBoolean"
        Me.FensalixTooltipBoolean.Size = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipBoolean.TabIndex = 1018
        Me.FensalixTooltipBoolean.Tooltip = "Column to update flag when recipient signed."
        '
        'FensalixTooltipDate
        '
        Me.FensalixTooltipDate.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTooltipDate.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FensalixTooltipDate.Location = New System.Drawing.Point(612, 65)
        Me.FensalixTooltipDate.MaximumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipDate.MinimumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipDate.Name = "FensalixTooltipDate"
        Me.FensalixTooltipDate.Size = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipDate.TabIndex = 1019
        Me.FensalixTooltipDate.Tooltip = "Column to update day when recipient signed."
        '
        'FENSALIXMessageSenderStep_Envelope_RecipientsDetails
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(636, 161)
        Me.Controls.Add(Me.FensalixTooltipDate)
        Me.Controls.Add(Me.FensalixTooltipBoolean)
        Me.Controls.Add(Me.lblDateDataSourceColumn)
        Me.Controls.Add(Me.cboDateDataSourceColumn)
        Me.Controls.Add(Me.FensalixRequiredFieldIcon3)
        Me.Controls.Add(Me.FensalixRequiredFieldIcon2)
        Me.Controls.Add(Me.cboBooleanDataSourceColumn)
        Me.Controls.Add(Me.lblBooleanDataSourceColumn)
        Me.Controls.Add(Me.btnNameText)
        Me.Controls.Add(Me.lblNameText)
        Me.Controls.Add(Me.txtNameText)
        Me.Controls.Add(Me.FensalixRequiredFieldIcon1)
        Me.Controls.Add(Me.btnEmailAddress)
        Me.Controls.Add(Me.lblEmailAddress)
        Me.Controls.Add(Me.txtEmailAddress)
        Me.Controls.Add(Me.fldRole)
        Me.DisplayFullAuditDetails = VallaDor.FullAuditDetails.Yes
        Me.Name = "FENSALIXMessageSenderStep_Envelope_RecipientsDetails"
        Me.ShowDetailsToolbar = True
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.fldRole, 0)
        Me.Controls.SetChildIndex(Me.txtEmailAddress, 0)
        Me.Controls.SetChildIndex(Me.lblEmailAddress, 0)
        Me.Controls.SetChildIndex(Me.btnEmailAddress, 0)
        Me.Controls.SetChildIndex(Me.FensalixRequiredFieldIcon1, 0)
        Me.Controls.SetChildIndex(Me.txtNameText, 0)
        Me.Controls.SetChildIndex(Me.lblNameText, 0)
        Me.Controls.SetChildIndex(Me.btnNameText, 0)
        Me.Controls.SetChildIndex(Me.lblBooleanDataSourceColumn, 0)
        Me.Controls.SetChildIndex(Me.cboBooleanDataSourceColumn, 0)
        Me.Controls.SetChildIndex(Me.FensalixRequiredFieldIcon2, 0)
        Me.Controls.SetChildIndex(Me.FensalixRequiredFieldIcon3, 0)
        Me.Controls.SetChildIndex(Me.cboDateDataSourceColumn, 0)
        Me.Controls.SetChildIndex(Me.lblDateDataSourceColumn, 0)
        Me.Controls.SetChildIndex(Me.FensalixTooltipBoolean, 0)
        Me.Controls.SetChildIndex(Me.FensalixTooltipDate, 0)
        CType(Me.FENSALIX_EnvelopeRecipientDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FENSALIX_EnvelopeRecipientDataTableBindingSource As Windows.Forms.BindingSource
    Friend WithEvents fldRole As BrivaBex.CCCField
    Friend WithEvents FensalixRequiredFieldIcon1 As BrivaBex.FENSALIXRequiredFieldIcon
    Friend WithEvents btnEmailAddress As BrivaBex.FENSALIXButton
    Friend WithEvents lblEmailAddress As Windows.Forms.Label
    Friend WithEvents txtEmailAddress As BrivaBex.FENSALIXEditBox
    Friend WithEvents btnNameText As BrivaBex.FENSALIXButton
    Friend WithEvents lblNameText As Windows.Forms.Label
    Friend WithEvents txtNameText As BrivaBex.FENSALIXEditBox
    Friend WithEvents cboBooleanDataSourceColumn As FENSALIXComboBox
    Friend WithEvents lblBooleanDataSourceColumn As Label
    Friend WithEvents FensalixRequiredFieldIcon2 As FENSALIXRequiredFieldIcon
    Friend WithEvents FensalixRequiredFieldIcon3 As FENSALIXRequiredFieldIcon
    Friend WithEvents cboDateDataSourceColumn As FENSALIXComboBox
    Friend WithEvents lblDateDataSourceColumn As Label
    Friend WithEvents FensalixTooltipBoolean As FENSALIXTooltip
    Friend WithEvents FensalixTooltipDate As FENSALIXTooltip
End Class
