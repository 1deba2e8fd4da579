<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXMessageBuilderStep_PickDataSource
    Inherits FENSALIXBaseReportBuilderWizardStep

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblDataSource = New System.Windows.Forms.Label()
        Me.cboDataSourceID = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnComboSearchable()
        Me.btnBrowse = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grpMessageOptions = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.chkSelectedIsFixedPeople = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.iconPersonDataSourceInfo1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip()
        Me.lblMessageExplorerTitle = New System.Windows.Forms.Label()
        Me.lblMessageExplorerInfo = New System.Windows.Forms.Label()
        Me.btnBrowsePerson = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.optSendToFixedAddress = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboPersonDataSourceLinkID = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnComboSearchable()
        Me.optSendToPersonDataSource = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.chkShowSystemDataSources = New System.Windows.Forms.CheckBox()
        Me.btnMaintainDataSource = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.FensalixReportDataToUse1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXReportDataToUse()
        Me.iconMainDataSourceInfo1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip()
        Me.FensalixTooltip1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip()
        Me.chkSelectedIsFixedReport = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        CType(Me.grpMessageOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpMessageOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblDataSource
        '
        Me.lblDataSource.Location = New System.Drawing.Point(15, 20)
        Me.lblDataSource.Name = "lblDataSource"
        Me.lblDataSource.Size = New System.Drawing.Size(197, 20)
        Me.lblDataSource.TabIndex = 0
        Me.lblDataSource.Text = "Generate the message from data in the"
        Me.lblDataSource.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboDataSourceID
        '
        Me.cboDataSourceID.AcceptsReturn = True
        Me.cboDataSourceID.AcceptsTab = True
        Me.cboDataSourceID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDataSourceID.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.Ellipsis
        Me.cboDataSourceID.Location = New System.Drawing.Point(218, 20)
        Me.cboDataSourceID.Name = "cboDataSourceID"
        Me.cboDataSourceID.Size = New System.Drawing.Size(224, 21)
        Me.cboDataSourceID.TabIndex = 1
        '
        'btnBrowse
        '
        Me.btnBrowse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowse.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowse.Location = New System.Drawing.Point(592, 15)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(96, 32)
        Me.btnBrowse.TabIndex = 4
        Me.btnBrowse.Text = "B&rowse Data..."
        Me.btnBrowse.ToolTipText = "Browse Data for Main Data Source"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(470, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(99, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "(Main) Data Source"
        '
        'grpMessageOptions
        '
        Me.grpMessageOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpMessageOptions.BindableValue = Nothing
        Me.grpMessageOptions.Controls.Add(Me.chkSelectedIsFixedPeople)
        Me.grpMessageOptions.Controls.Add(Me.iconPersonDataSourceInfo1)
        Me.grpMessageOptions.Controls.Add(Me.lblMessageExplorerTitle)
        Me.grpMessageOptions.Controls.Add(Me.lblMessageExplorerInfo)
        Me.grpMessageOptions.Controls.Add(Me.btnBrowsePerson)
        Me.grpMessageOptions.Controls.Add(Me.optSendToFixedAddress)
        Me.grpMessageOptions.Controls.Add(Me.Label2)
        Me.grpMessageOptions.Controls.Add(Me.cboPersonDataSourceLinkID)
        Me.grpMessageOptions.Controls.Add(Me.optSendToPersonDataSource)
        Me.grpMessageOptions.Location = New System.Drawing.Point(11, 57)
        Me.grpMessageOptions.Name = "grpMessageOptions"
        Me.grpMessageOptions.Size = New System.Drawing.Size(684, 156)
        Me.grpMessageOptions.TabIndex = 5
        Me.grpMessageOptions.Text = "Message Sending Options"
        '
        'chkSelectedIsFixedPeople
        '
        Me.chkSelectedIsFixedPeople.AutoSize = True
        Me.chkSelectedIsFixedPeople.Enabled = False
        Me.chkSelectedIsFixedPeople.Location = New System.Drawing.Point(207, 69)
        Me.chkSelectedIsFixedPeople.Name = "chkSelectedIsFixedPeople"
        Me.chkSelectedIsFixedPeople.Size = New System.Drawing.Size(126, 18)
        Me.chkSelectedIsFixedPeople.TabIndex = 15
        Me.chkSelectedIsFixedPeople.Text = "Is Fixed Data Source?"
        '
        'iconPersonDataSourceInfo1
        '
        Me.iconPersonDataSourceInfo1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.iconPersonDataSourceInfo1.BackColor = System.Drawing.Color.Transparent
        Me.iconPersonDataSourceInfo1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.iconPersonDataSourceInfo1.Location = New System.Drawing.Point(561, 50)
        Me.iconPersonDataSourceInfo1.MaximumSize = New System.Drawing.Size(18, 18)
        Me.iconPersonDataSourceInfo1.MinimumSize = New System.Drawing.Size(18, 18)
        Me.iconPersonDataSourceInfo1.Name = "iconPersonDataSourceInfo1"
        Me.iconPersonDataSourceInfo1.Size = New System.Drawing.Size(18, 18)
        Me.iconPersonDataSourceInfo1.TabIndex = 13
        Me.iconPersonDataSourceInfo1.Tooltip = Nothing
        '
        'lblMessageExplorerTitle
        '
        Me.lblMessageExplorerTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMessageExplorerTitle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessageExplorerTitle.Location = New System.Drawing.Point(10, 99)
        Me.lblMessageExplorerTitle.Name = "lblMessageExplorerTitle"
        Me.lblMessageExplorerTitle.Size = New System.Drawing.Size(667, 16)
        Me.lblMessageExplorerTitle.TabIndex = 5
        Me.lblMessageExplorerTitle.Text = "Message Explorer History:"
        '
        'lblMessageExplorerInfo
        '
        Me.lblMessageExplorerInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMessageExplorerInfo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessageExplorerInfo.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lblMessageExplorerInfo.Location = New System.Drawing.Point(10, 116)
        Me.lblMessageExplorerInfo.Name = "lblMessageExplorerInfo"
        Me.lblMessageExplorerInfo.Size = New System.Drawing.Size(667, 31)
        Me.lblMessageExplorerInfo.TabIndex = 6
        Me.lblMessageExplorerInfo.Text = "Info:"
        '
        'btnBrowsePerson
        '
        Me.btnBrowsePerson.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowsePerson.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowsePerson.Location = New System.Drawing.Point(581, 42)
        Me.btnBrowsePerson.Name = "btnBrowsePerson"
        Me.btnBrowsePerson.Size = New System.Drawing.Size(96, 32)
        Me.btnBrowsePerson.TabIndex = 3
        Me.btnBrowsePerson.Text = "Bro&wse Data..."
        Me.btnBrowsePerson.ToolTipText = "Browse Data for Person Data Source"
        '
        'optSendToFixedAddress
        '
        Me.optSendToFixedAddress.Location = New System.Drawing.Point(10, 17)
        Me.optSendToFixedAddress.Name = "optSendToFixedAddress"
        Me.optSendToFixedAddress.Size = New System.Drawing.Size(289, 23)
        Me.optSendToFixedAddress.TabIndex = 4
        Me.optSendToFixedAddress.Text = "One Message for each record in the main Data Source."
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(437, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(110, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "(Person) Data Source"
        '
        'cboPersonDataSourceLinkID
        '
        Me.cboPersonDataSourceLinkID.AcceptsReturn = True
        Me.cboPersonDataSourceLinkID.AcceptsTab = True
        Me.cboPersonDataSourceLinkID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboPersonDataSourceLinkID.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.Ellipsis
        Me.cboPersonDataSourceLinkID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPersonDataSourceLinkID.Location = New System.Drawing.Point(207, 46)
        Me.cboPersonDataSourceLinkID.Name = "cboPersonDataSourceLinkID"
        Me.cboPersonDataSourceLinkID.Size = New System.Drawing.Size(223, 21)
        Me.cboPersonDataSourceLinkID.TabIndex = 1
        '
        'optSendToPersonDataSource
        '
        Me.optSendToPersonDataSource.Checked = True
        Me.optSendToPersonDataSource.Location = New System.Drawing.Point(10, 44)
        Me.optSendToPersonDataSource.Name = "optSendToPersonDataSource"
        Me.optSendToPersonDataSource.Size = New System.Drawing.Size(194, 23)
        Me.optSendToPersonDataSource.TabIndex = 0
        Me.optSendToPersonDataSource.TabStop = True
        Me.optSendToPersonDataSource.Text = "One Message for each record in the"
        '
        'chkShowSystemDataSources
        '
        Me.chkShowSystemDataSources.AutoSize = True
        Me.chkShowSystemDataSources.Location = New System.Drawing.Point(374, 44)
        Me.chkShowSystemDataSources.Name = "chkShowSystemDataSources"
        Me.chkShowSystemDataSources.Size = New System.Drawing.Size(157, 17)
        Me.chkShowSystemDataSources.TabIndex = 11
        Me.chkShowSystemDataSources.Text = "Show System Data Sources"
        Me.chkShowSystemDataSources.UseVisualStyleBackColor = True
        '
        'btnMaintainDataSource
        '
        Me.btnMaintainDataSource.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMaintainDataSource.Location = New System.Drawing.Point(443, 20)
        Me.btnMaintainDataSource.Name = "btnMaintainDataSource"
        Me.btnMaintainDataSource.Size = New System.Drawing.Size(24, 21)
        Me.btnMaintainDataSource.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.Custom
        Me.btnMaintainDataSource.TabIndex = 2
        Me.btnMaintainDataSource.Text = "..."
        Me.btnMaintainDataSource.ToolTipText = "Maintain Data Source data"
        '
        'FensalixReportDataToUse1
        '
        Me.FensalixReportDataToUse1.Location = New System.Drawing.Point(11, 247)
        Me.FensalixReportDataToUse1.Name = "FensalixReportDataToUse1"
        Me.FensalixReportDataToUse1.Size = New System.Drawing.Size(297, 100)
        Me.FensalixReportDataToUse1.TabIndex = 10
        '
        'iconMainDataSourceInfo1
        '
        Me.iconMainDataSourceInfo1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.iconMainDataSourceInfo1.BackColor = System.Drawing.Color.Transparent
        Me.iconMainDataSourceInfo1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.iconMainDataSourceInfo1.Location = New System.Drawing.Point(572, 22)
        Me.iconMainDataSourceInfo1.MaximumSize = New System.Drawing.Size(18, 18)
        Me.iconMainDataSourceInfo1.MinimumSize = New System.Drawing.Size(18, 18)
        Me.iconMainDataSourceInfo1.Name = "iconMainDataSourceInfo1"
        Me.iconMainDataSourceInfo1.Size = New System.Drawing.Size(18, 18)
        Me.iconMainDataSourceInfo1.TabIndex = 12
        Me.iconMainDataSourceInfo1.Tooltip = Nothing
        '
        'FensalixTooltip1
        '
        Me.FensalixTooltip1.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTooltip1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FensalixTooltip1.Location = New System.Drawing.Point(350, 44)
        Me.FensalixTooltip1.MaximumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.MinimumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.Name = "FensalixTooltip1"
        Me.FensalixTooltip1.Size = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.TabIndex = 14
        Me.FensalixTooltip1.Tooltip = "If ""Is Fixed"" is ticked then this Data Source is not one added by users, it come" & _
            "s as part of the System."
        '
        'chkSelectedIsFixedReport
        '
        Me.chkSelectedIsFixedReport.AutoSize = True
        Me.chkSelectedIsFixedReport.Enabled = False
        Me.chkSelectedIsFixedReport.Location = New System.Drawing.Point(218, 43)
        Me.chkSelectedIsFixedReport.Name = "chkSelectedIsFixedReport"
        Me.chkSelectedIsFixedReport.Size = New System.Drawing.Size(126, 18)
        Me.chkSelectedIsFixedReport.TabIndex = 13
        Me.chkSelectedIsFixedReport.Text = "Is Fixed Data Source?"
        '
        'FENSALIXMessageBuilderStep_PickDataSource
        '
        Me.Controls.Add(Me.FensalixTooltip1)
        Me.Controls.Add(Me.chkSelectedIsFixedReport)
        Me.Controls.Add(Me.iconMainDataSourceInfo1)
        Me.Controls.Add(Me.FensalixReportDataToUse1)
        Me.Controls.Add(Me.chkShowSystemDataSources)
        Me.Controls.Add(Me.btnMaintainDataSource)
        Me.Controls.Add(Me.grpMessageOptions)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.cboDataSourceID)
        Me.Controls.Add(Me.lblDataSource)
        Me.Name = "FENSALIXMessageBuilderStep_PickDataSource"
        Me.Size = New System.Drawing.Size(709, 436)
        Me.StepDescription = "Specify the data source used to generate the messages and who the messages will b" & _
            "e sent to"
        Me.StepName = "Data Source"
        CType(Me.grpMessageOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMessageOptions.ResumeLayout(False)
        Me.grpMessageOptions.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblDataSource As System.Windows.Forms.Label
    Friend WithEvents cboDataSourceID As FENSALIXMultiColumnComboSearchable
    Friend WithEvents btnBrowse As FENSALIXButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents grpMessageOptions As FENSALIXGroupBox
    Friend WithEvents optSendToFixedAddress As FENSALIXRadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboPersonDataSourceLinkID As FENSALIXMultiColumnComboSearchable
    Friend WithEvents optSendToPersonDataSource As FENSALIXRadioButton
    Friend WithEvents btnBrowsePerson As FENSALIXButton
    Friend WithEvents lblMessageExplorerInfo As System.Windows.Forms.Label
    Friend WithEvents lblMessageExplorerTitle As System.Windows.Forms.Label
    Friend WithEvents btnMaintainDataSource As FENSALIXButton
    Friend WithEvents FensalixReportDataToUse1 As FENSALIXReportDataToUse
    Friend WithEvents chkShowSystemDataSources As System.Windows.Forms.CheckBox
    Friend WithEvents iconMainDataSourceInfo1 As FENSALIXTooltip
    Friend WithEvents iconPersonDataSourceInfo1 As FENSALIXTooltip
    Friend WithEvents FensalixTooltip1 As FENSALIXTooltip
    Friend WithEvents chkSelectedIsFixedReport As FENSALIXCheckBox
    Friend WithEvents chkSelectedIsFixedPeople As FENSALIXCheckBox
End Class
