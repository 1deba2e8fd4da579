<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXReportBuilderStep_PickDataSource
    Inherits FENSALIXBaseReportBuilderWizardStep

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim cboDatabase_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXReportBuilderStep_PickDataSource))
        Me.lblDataSource = New System.Windows.Forms.Label()
        Me.cboDataSourceID = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnComboSearchable()
        Me.txtDataSourceDescription = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.lblDataSourceDescription = New System.Windows.Forms.Label()
        Me.btnBrowse = New Janus.Windows.EditControls.UIButton()
        Me.btnMaintainDataSource = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.FensalixReportDataToUse1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXReportDataToUse()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboDatabase = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnCombo()
        Me.lblDatabaseInfo = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkShowSystemDataSources = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.chkSelectedIsFixed = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.lblDataSourceLocationInfo = New System.Windows.Forms.Label()
        Me.pnlDatabase = New System.Windows.Forms.Panel()
        Me.FensalixRequiredFieldIcon2 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRequiredFieldIcon()
        Me.FensalixRequiredFieldIcon1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRequiredFieldIcon()
        Me.FensalixTooltip1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip()
        CType(Me.cboDatabase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDatabase.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblDataSource
        '
        Me.lblDataSource.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataSource.Location = New System.Drawing.Point(18, 57)
        Me.lblDataSource.Name = "lblDataSource"
        Me.lblDataSource.Size = New System.Drawing.Size(82, 20)
        Me.lblDataSource.TabIndex = 1
        Me.lblDataSource.Text = "Data Source:"
        Me.lblDataSource.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboDataSourceID
        '
        Me.cboDataSourceID.AcceptsReturn = True
        Me.cboDataSourceID.AcceptsTab = True
        Me.cboDataSourceID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDataSourceID.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.DropDown
        Me.cboDataSourceID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDataSourceID.Location = New System.Drawing.Point(156, 57)
        Me.cboDataSourceID.Name = "cboDataSourceID"
        Me.cboDataSourceID.Size = New System.Drawing.Size(436, 21)
        Me.cboDataSourceID.TabIndex = 2
        '
        'txtDataSourceDescription
        '
        Me.txtDataSourceDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDataSourceDescription.BackColor = System.Drawing.SystemColors.Control
        Me.txtDataSourceDescription.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataSourceDescription.Location = New System.Drawing.Point(156, 109)
        Me.txtDataSourceDescription.Multiline = True
        Me.txtDataSourceDescription.Name = "txtDataSourceDescription"
        Me.txtDataSourceDescription.ReadOnly = True
        Me.txtDataSourceDescription.Size = New System.Drawing.Size(466, 105)
        Me.txtDataSourceDescription.TabIndex = 6
        '
        'lblDataSourceDescription
        '
        Me.lblDataSourceDescription.AutoSize = True
        Me.lblDataSourceDescription.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataSourceDescription.Location = New System.Drawing.Point(18, 109)
        Me.lblDataSourceDescription.Name = "lblDataSourceDescription"
        Me.lblDataSourceDescription.Size = New System.Drawing.Size(64, 13)
        Me.lblDataSourceDescription.TabIndex = 5
        Me.lblDataSourceDescription.Text = "Description:"
        Me.lblDataSourceDescription.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnBrowse
        '
        Me.btnBrowse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowse.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowse.Location = New System.Drawing.Point(623, 52)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(88, 32)
        Me.btnBrowse.TabIndex = 4
        Me.btnBrowse.Text = "B&rowse Data..."
        Me.btnBrowse.ToolTipText = "Browse Selected Data Source"
        '
        'btnMaintainDataSource
        '
        Me.btnMaintainDataSource.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMaintainDataSource.Location = New System.Drawing.Point(593, 57)
        Me.btnMaintainDataSource.Name = "btnMaintainDataSource"
        Me.btnMaintainDataSource.Size = New System.Drawing.Size(24, 21)
        Me.btnMaintainDataSource.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.Custom
        Me.btnMaintainDataSource.TabIndex = 3
        Me.btnMaintainDataSource.Text = "..."
        Me.btnMaintainDataSource.ToolTipText = "Maintain Data Source data"
        '
        'FensalixReportDataToUse1
        '
        Me.FensalixReportDataToUse1.BackColor = System.Drawing.Color.Transparent
        Me.FensalixReportDataToUse1.Location = New System.Drawing.Point(156, 231)
        Me.FensalixReportDataToUse1.Name = "FensalixReportDataToUse1"
        Me.FensalixReportDataToUse1.Size = New System.Drawing.Size(297, 100)
        Me.FensalixReportDataToUse1.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(-3, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(130, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Data Source Location:"
        '
        'cboDatabase
        '
        Me.cboDatabase.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        cboDatabase_DesignTimeLayout.LayoutString = resources.GetString("cboDatabase_DesignTimeLayout.LayoutString")
        Me.cboDatabase.DesignTimeLayout = cboDatabase_DesignTimeLayout
        Me.cboDatabase.Location = New System.Drawing.Point(135, 1)
        Me.cboDatabase.Name = "cboDatabase"
        Me.cboDatabase.SelectedIndex = -1
        Me.cboDatabase.SelectedItem = Nothing
        Me.cboDatabase.Size = New System.Drawing.Size(436, 21)
        Me.cboDatabase.TabIndex = 1
        '
        'lblDatabaseInfo
        '
        Me.lblDatabaseInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDatabaseInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblDatabaseInfo.Location = New System.Drawing.Point(577, 3)
        Me.lblDatabaseInfo.Name = "lblDatabaseInfo"
        Me.lblDatabaseInfo.Size = New System.Drawing.Size(16, 15)
        Me.lblDatabaseInfo.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.lblDatabaseInfo, "Only the main system database and databases that have been Enabled and flagged as " &
        "'Supports Reports' are shown in this list ")
        '
        'chkShowSystemDataSources
        '
        Me.chkShowSystemDataSources.AutoSize = True
        Me.chkShowSystemDataSources.Location = New System.Drawing.Point(330, 84)
        Me.chkShowSystemDataSources.Name = "chkShowSystemDataSources"
        Me.chkShowSystemDataSources.Size = New System.Drawing.Size(152, 18)
        Me.chkShowSystemDataSources.TabIndex = 8
        Me.chkShowSystemDataSources.Text = "Show System Data Sources"
        Me.chkShowSystemDataSources.ToolTipText = "When ticked then additional system data sources are shown in the Data Source List" &
    ""
        '
        'chkSelectedIsFixed
        '
        Me.chkSelectedIsFixed.AutoSize = True
        Me.chkSelectedIsFixed.Enabled = False
        Me.chkSelectedIsFixed.Location = New System.Drawing.Point(156, 84)
        Me.chkSelectedIsFixed.Name = "chkSelectedIsFixed"
        Me.chkSelectedIsFixed.Size = New System.Drawing.Size(126, 18)
        Me.chkSelectedIsFixed.TabIndex = 10
        Me.chkSelectedIsFixed.Text = "Is Fixed Data Source?"
        '
        'lblDataSourceLocationInfo
        '
        Me.lblDataSourceLocationInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDataSourceLocationInfo.AutoEllipsis = True
        Me.lblDataSourceLocationInfo.Location = New System.Drawing.Point(-2, 24)
        Me.lblDataSourceLocationInfo.Name = "lblDataSourceLocationInfo"
        Me.lblDataSourceLocationInfo.Size = New System.Drawing.Size(590, 16)
        Me.lblDataSourceLocationInfo.TabIndex = 3
        Me.lblDataSourceLocationInfo.Text = "NOTE: This is the location of the Data Source Definition and is not necessarily w" &
    "here the data is held"
        '
        'pnlDatabase
        '
        Me.pnlDatabase.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlDatabase.Controls.Add(Me.FensalixRequiredFieldIcon2)
        Me.pnlDatabase.Controls.Add(Me.lblDataSourceLocationInfo)
        Me.pnlDatabase.Controls.Add(Me.Label1)
        Me.pnlDatabase.Controls.Add(Me.lblDatabaseInfo)
        Me.pnlDatabase.Controls.Add(Me.cboDatabase)
        Me.pnlDatabase.Location = New System.Drawing.Point(21, 12)
        Me.pnlDatabase.Name = "pnlDatabase"
        Me.pnlDatabase.Size = New System.Drawing.Size(596, 43)
        Me.pnlDatabase.TabIndex = 0
        '
        'FensalixRequiredFieldIcon2
        '
        Me.FensalixRequiredFieldIcon2.Location = New System.Drawing.Point(124, 6)
        Me.FensalixRequiredFieldIcon2.MaximumSize = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon2.MinimumSize = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon2.Name = "FensalixRequiredFieldIcon2"
        Me.FensalixRequiredFieldIcon2.Size = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon2.TabIndex = 10
        '
        'FensalixRequiredFieldIcon1
        '
        Me.FensalixRequiredFieldIcon1.Location = New System.Drawing.Point(145, 62)
        Me.FensalixRequiredFieldIcon1.MaximumSize = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon1.MinimumSize = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon1.Name = "FensalixRequiredFieldIcon1"
        Me.FensalixRequiredFieldIcon1.Size = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon1.TabIndex = 9
        '
        'FensalixTooltip1
        '
        Me.FensalixTooltip1.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTooltip1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FensalixTooltip1.Location = New System.Drawing.Point(288, 84)
        Me.FensalixTooltip1.MaximumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.MinimumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.Name = "FensalixTooltip1"
        Me.FensalixTooltip1.Size = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.TabIndex = 11
        Me.FensalixTooltip1.Tooltip = "If ""Is Fixed"" is ticked then this Data Source is not one added by users, it comes a" &
    "s part of the System."
        '
        'FENSALIXReportBuilderStep_PickDataSource
        '
        Me.Controls.Add(Me.FensalixTooltip1)
        Me.Controls.Add(Me.chkSelectedIsFixed)
        Me.Controls.Add(Me.FensalixRequiredFieldIcon1)
        Me.Controls.Add(Me.chkShowSystemDataSources)
        Me.Controls.Add(Me.pnlDatabase)
        Me.Controls.Add(Me.FensalixReportDataToUse1)
        Me.Controls.Add(Me.btnMaintainDataSource)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.lblDataSourceDescription)
        Me.Controls.Add(Me.txtDataSourceDescription)
        Me.Controls.Add(Me.cboDataSourceID)
        Me.Controls.Add(Me.lblDataSource)
        Me.Name = "FENSALIXReportBuilderStep_PickDataSource"
        Me.Size = New System.Drawing.Size(714, 426)
        Me.StepDescription = "Select a data source for your report."
        Me.StepName = "Data Source"
        CType(Me.cboDatabase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDatabase.ResumeLayout(False)
        Me.pnlDatabase.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblDataSource As Label
    Friend WithEvents cboDataSourceID As FENSALIXMultiColumnComboSearchable

    Friend WithEvents txtDataSourceDescription As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents lblDataSourceDescription As Label
    Friend WithEvents btnBrowse As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnMaintainDataSource As FENSALIXButton
    Friend WithEvents FensalixReportDataToUse1 As FENSALIXReportDataToUse
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboDatabase As FENSALIXMultiColumnCombo
    Friend WithEvents lblDatabaseInfo As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents pnlDatabase As System.Windows.Forms.Panel
    Friend WithEvents lblDataSourceLocationInfo As System.Windows.Forms.Label
    Friend WithEvents chkShowSystemDataSources As FENSALIXCheckBox
    Friend WithEvents FensalixRequiredFieldIcon2 As FENSALIXRequiredFieldIcon
    Friend WithEvents FensalixRequiredFieldIcon1 As FENSALIXRequiredFieldIcon
    Friend WithEvents chkSelectedIsFixed As FENSALIXCheckBox
    Friend WithEvents FensalixTooltip1 As FENSALIXTooltip
End Class
