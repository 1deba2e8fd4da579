<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FENSALIXTeamsTemplateBuilderStep_FilterOptions
    Inherits FENSALIXBaseTeamsTemplateBuilderWizardStep

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.grpSetUpTeam = New Janus.Windows.EditControls.UIGroupBox()
        Me.fldDueDate = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.FENSALIX_AzureAD_DataSourceDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.optSetUpTeamLater = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optSetUpTeamNow = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.grpExpiryTeam = New Janus.Windows.EditControls.UIGroupBox()
        Me.fldExpiresOn = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.optExpiryTeamLater = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optExpiryTeamNow = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        CType(Me.grpSetUpTeam, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSetUpTeam.SuspendLayout()
        CType(Me.FENSALIX_AzureAD_DataSourceDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpExpiryTeam, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpExpiryTeam.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpSetUpTeam
        '
        Me.grpSetUpTeam.BackColor = System.Drawing.Color.Transparent
        Me.grpSetUpTeam.Controls.Add(Me.fldDueDate)
        Me.grpSetUpTeam.Controls.Add(Me.optSetUpTeamLater)
        Me.grpSetUpTeam.Controls.Add(Me.optSetUpTeamNow)
        Me.grpSetUpTeam.Location = New System.Drawing.Point(5, 5)
        Me.grpSetUpTeam.Margin = New System.Windows.Forms.Padding(5)
        Me.grpSetUpTeam.Name = "grpSetUpTeam"
        Me.grpSetUpTeam.Size = New System.Drawing.Size(234, 51)
        Me.grpSetUpTeam.TabIndex = 11
        Me.grpSetUpTeam.Text = "Set Up Team"
        '
        'fldDueDate
        '
        Me.fldDueDate.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldDueDate.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_AzureAD_DataSourceDataTableBindingSource, "DueDate", True))
        Me.fldDueDate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldDueDate.LabelWidth = 0
        Me.fldDueDate.Location = New System.Drawing.Point(122, 20)
        Me.fldDueDate.Name = "fldDueDate"
        Me.fldDueDate.Size = New System.Drawing.Size(106, 21)
        Me.fldDueDate.TabIndex = 1017
        '
        'FENSALIX_AzureAD_DataSourceDataTableBindingSource
        '
        Me.FENSALIX_AzureAD_DataSourceDataTableBindingSource.DataSource = GetType(EvlaVan.TorbeRel.VallaDor.FENSALIX_AzureAD_DataSourceDataTable)
        '
        'optSetUpTeamLater
        '
        Me.optSetUpTeamLater.Location = New System.Drawing.Point(66, 20)
        Me.optSetUpTeamLater.Name = "optSetUpTeamLater"
        Me.optSetUpTeamLater.Size = New System.Drawing.Size(50, 21)
        Me.optSetUpTeamLater.TabIndex = 13
        Me.optSetUpTeamLater.Text = "Later"
        '
        'optSetUpTeamNow
        '
        Me.optSetUpTeamNow.Location = New System.Drawing.Point(10, 20)
        Me.optSetUpTeamNow.Name = "optSetUpTeamNow"
        Me.optSetUpTeamNow.Size = New System.Drawing.Size(50, 21)
        Me.optSetUpTeamNow.TabIndex = 12
        Me.optSetUpTeamNow.Text = "Now"
        '
        'grpExpiryTeam
        '
        Me.grpExpiryTeam.BackColor = System.Drawing.Color.Transparent
        Me.grpExpiryTeam.Controls.Add(Me.fldExpiresOn)
        Me.grpExpiryTeam.Controls.Add(Me.optExpiryTeamLater)
        Me.grpExpiryTeam.Controls.Add(Me.optExpiryTeamNow)
        Me.grpExpiryTeam.Location = New System.Drawing.Point(5, 66)
        Me.grpExpiryTeam.Margin = New System.Windows.Forms.Padding(5)
        Me.grpExpiryTeam.Name = "grpExpiryTeam"
        Me.grpExpiryTeam.Size = New System.Drawing.Size(234, 51)
        Me.grpExpiryTeam.TabIndex = 12
        Me.grpExpiryTeam.Text = "Team Expiry"
        '
        'fldExpiresOn
        '
        Me.fldExpiresOn.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldExpiresOn.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_AzureAD_DataSourceDataTableBindingSource, "ExpiresOn", True))
        Me.fldExpiresOn.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldExpiresOn.LabelWidth = 0
        Me.fldExpiresOn.Location = New System.Drawing.Point(122, 20)
        Me.fldExpiresOn.Name = "fldExpiresOn"
        Me.fldExpiresOn.Size = New System.Drawing.Size(106, 21)
        Me.fldExpiresOn.TabIndex = 1017
        '
        'optExpiryTeamLater
        '
        Me.optExpiryTeamLater.Location = New System.Drawing.Point(66, 20)
        Me.optExpiryTeamLater.Name = "optExpiryTeamLater"
        Me.optExpiryTeamLater.Size = New System.Drawing.Size(50, 21)
        Me.optExpiryTeamLater.TabIndex = 13
        Me.optExpiryTeamLater.Text = "Later"
        '
        'optExpiryTeamNow
        '
        Me.optExpiryTeamNow.Location = New System.Drawing.Point(10, 20)
        Me.optExpiryTeamNow.Name = "optExpiryTeamNow"
        Me.optExpiryTeamNow.Size = New System.Drawing.Size(50, 21)
        Me.optExpiryTeamNow.TabIndex = 12
        Me.optExpiryTeamNow.Text = "Never"
        '
        'FENSALIXTeamsTemplateBuilderStep_FilterOptions
        '
        Me.Controls.Add(Me.grpExpiryTeam)
        Me.Controls.Add(Me.grpSetUpTeam)
        Me.Name = "FENSALIXTeamsTemplateBuilderStep_FilterOptions"
        Me.Size = New System.Drawing.Size(659, 418)
        Me.StepDescription = "Choose Teams Set Up/Expiry options"
        Me.StepName = "Set Up Options "
        CType(Me.grpSetUpTeam, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSetUpTeam.ResumeLayout(False)
        CType(Me.FENSALIX_AzureAD_DataSourceDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpExpiryTeam, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpExpiryTeam.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Protected WithEvents optSetUpTeamLater As FENSALIXRadioButton
    Protected WithEvents optSetUpTeamNow As FENSALIXRadioButton
    Friend WithEvents fldDueDate As FENSALIXField
    Friend WithEvents fldExpiresOn As FENSALIXField
    Protected WithEvents optExpiryTeamLater As FENSALIXRadioButton
    Protected WithEvents optExpiryTeamNow As FENSALIXRadioButton
    Friend WithEvents FENSALIX_AzureAD_DataSourceDataTableBindingSource As BindingSource
    Friend WithEvents grpSetUpTeam As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents grpExpiryTeam As Janus.Windows.EditControls.UIGroupBox
End Class
