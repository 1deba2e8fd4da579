<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXLicenceDetailsForm
    Inherits EvlaVan.TorbeRel.BrivaBex.CCCbaseDetailsForm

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
        Me.components = New System.ComponentModel.Container
        Me.fldProductName = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.FENSALIX_LicenceDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.fldOrganisationCode = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.fldOrganisationDescription = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.fldLicenceKey = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.grpLicenceStatus = New Janus.Windows.EditControls.UIGroupBox
        Me.fldKeyStatus = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.fldKeyExpiry = New EvlaVan.TorbeRel.BrivaBex.CCCField
        Me.lblChangeInfo = New System.Windows.Forms.Label
        CType(Me.FENSALIX_LicenceDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpLicenceStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLicenceStatus.SuspendLayout()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 227)
        Me.DetailsToolbar.Size = New System.Drawing.Size(497, 38)
        '
        'fldProductName
        '
        Me.fldProductName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldProductName.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_LicenceDataTableBindingSource, "ModuleCode", True))
        Me.fldProductName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldProductName.IsRequiredFieldOverride = True
        Me.fldProductName.Location = New System.Drawing.Point(7, 7)
        Me.fldProductName.Name = "fldProductName"
        Me.fldProductName.Size = New System.Drawing.Size(490, 21)
        Me.fldProductName.TabIndex = 1001
        '
        'FENSALIX_LicenceDataTableBindingSource
        '
        Me.FENSALIX_LicenceDataTableBindingSource.DataSource = GetType(EvlaVan.TorbeRel.VallaDor.CCC_LicenceDataTable)
        '
        'fldOrganisationCode
        '
        Me.fldOrganisationCode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldOrganisationCode.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_LicenceDataTableBindingSource, "OrganisationCode", True))
        Me.fldOrganisationCode.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldOrganisationCode.IsRequiredFieldOverride = True
        Me.fldOrganisationCode.Location = New System.Drawing.Point(7, 34)
        Me.fldOrganisationCode.Name = "fldOrganisationCode"
        Me.fldOrganisationCode.Size = New System.Drawing.Size(490, 21)
        Me.fldOrganisationCode.TabIndex = 1002
        '
        'fldOrganisationDescription
        '
        Me.fldOrganisationDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldOrganisationDescription.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_LicenceDataTableBindingSource, "OrganisationDescription", True))
        Me.fldOrganisationDescription.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldOrganisationDescription.Location = New System.Drawing.Point(7, 61)
        Me.fldOrganisationDescription.Name = "fldOrganisationDescription"
        Me.fldOrganisationDescription.Size = New System.Drawing.Size(490, 21)
        Me.fldOrganisationDescription.TabIndex = 1003
        '
        'fldLicenceKey
        '
        Me.fldLicenceKey.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldLicenceKey.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_LicenceDataTableBindingSource, "FormattedLicenceKey", True))
        Me.fldLicenceKey.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldLicenceKey.IsEditableOverride = True
        Me.fldLicenceKey.IsRequiredFieldOverride = True
        Me.fldLicenceKey.Location = New System.Drawing.Point(7, 88)
        Me.fldLicenceKey.Name = "fldLicenceKey"
        Me.fldLicenceKey.Size = New System.Drawing.Size(490, 21)
        Me.fldLicenceKey.TabIndex = 1004
        '
        'grpLicenceStatus
        '
        Me.grpLicenceStatus.Controls.Add(Me.fldKeyStatus)
        Me.grpLicenceStatus.Controls.Add(Me.fldKeyExpiry)
        Me.grpLicenceStatus.Location = New System.Drawing.Point(10, 116)
        Me.grpLicenceStatus.Name = "grpLicenceStatus"
        Me.grpLicenceStatus.Size = New System.Drawing.Size(487, 79)
        Me.grpLicenceStatus.TabIndex = 1005
        Me.grpLicenceStatus.Text = "Licence Key Status"
        '
        'fldKeyStatus
        '
        Me.fldKeyStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldKeyStatus.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_LicenceDataTableBindingSource, "Status", True))
        Me.fldKeyStatus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldKeyStatus.IsReadOnlyOverride = True
        Me.fldKeyStatus.Location = New System.Drawing.Point(7, 48)
        Me.fldKeyStatus.Name = "fldKeyStatus"
        Me.fldKeyStatus.Size = New System.Drawing.Size(474, 21)
        Me.fldKeyStatus.TabIndex = 1
        '
        'fldKeyExpiry
        '
        Me.fldKeyExpiry.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldKeyExpiry.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_LicenceDataTableBindingSource, "Expires", True))
        Me.fldKeyExpiry.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldKeyExpiry.IsReadOnlyOverride = True
        Me.fldKeyExpiry.Location = New System.Drawing.Point(7, 21)
        Me.fldKeyExpiry.Name = "fldKeyExpiry"
        Me.fldKeyExpiry.Size = New System.Drawing.Size(474, 21)
        Me.fldKeyExpiry.TabIndex = 0
        '
        'lblChangeInfo
        '
        Me.lblChangeInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblChangeInfo.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lblChangeInfo.Location = New System.Drawing.Point(12, 198)
        Me.lblChangeInfo.Name = "lblChangeInfo"
        Me.lblChangeInfo.Size = New System.Drawing.Size(479, 29)
        Me.lblChangeInfo.TabIndex = 1006
        Me.lblChangeInfo.Text = "NOTE: To change the key for an existing licence, you must delete the old licence " & _
            "and add it again with the new Key."
        Me.lblChangeInfo.Visible = False
        '
        'FENSALIXLicenceDetailsForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(503, 268)
        Me.Controls.Add(Me.lblChangeInfo)
        Me.Controls.Add(Me.grpLicenceStatus)
        Me.Controls.Add(Me.fldLicenceKey)
        Me.Controls.Add(Me.fldOrganisationDescription)
        Me.Controls.Add(Me.fldOrganisationCode)
        Me.Controls.Add(Me.fldProductName)
        Me.Name = "FENSALIXLicenceDetailsForm"
        Me.ShowDetailsToolbar = True
        Me.Text = "LicenceDetailsForm"
        Me.Controls.SetChildIndex(Me.fldProductName, 0)
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.fldOrganisationCode, 0)
        Me.Controls.SetChildIndex(Me.fldOrganisationDescription, 0)
        Me.Controls.SetChildIndex(Me.fldLicenceKey, 0)
        Me.Controls.SetChildIndex(Me.grpLicenceStatus, 0)
        Me.Controls.SetChildIndex(Me.lblChangeInfo, 0)
        CType(Me.FENSALIX_LicenceDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpLicenceStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLicenceStatus.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FENSALIX_LicenceDataTableBindingSource As System.Windows.Forms.BindingSource
    Public WithEvents fldProductName As EvlaVan.TorbeRel.BrivaBex.CCCField
    Public WithEvents fldOrganisationCode As EvlaVan.TorbeRel.BrivaBex.CCCField
    Public WithEvents fldOrganisationDescription As EvlaVan.TorbeRel.BrivaBex.CCCField
    Public WithEvents fldLicenceKey As EvlaVan.TorbeRel.BrivaBex.CCCField
    Public WithEvents grpLicenceStatus As Janus.Windows.EditControls.UIGroupBox
    Public WithEvents fldKeyStatus As EvlaVan.TorbeRel.BrivaBex.CCCField
    Public WithEvents fldKeyExpiry As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents lblChangeInfo As System.Windows.Forms.Label

End Class
