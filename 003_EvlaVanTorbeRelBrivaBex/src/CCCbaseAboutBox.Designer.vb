<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class CCCbaseAboutBox
    Inherits CCCbaseForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim grdDBInfo_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CCCbaseAboutBox))
        Me.btnClose = New FENSALIXButton()
        Me.tabs = New FENSALIXTab()
        Me.pagSupport = New Janus.Windows.UI.Tab.UITabPage()
        Me.lblBit = New System.Windows.Forms.Label()
        Me.FensalixTooltip1 = New FENSALIXTooltip()
        Me.btnNavigateSupportPortal = New FENSALIXButton()
        Me.txtSupportPortal = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.lblSupportPortal = New System.Windows.Forms.Label()
        Me.txtUserName = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.lblUserName = New System.Windows.Forms.Label()
        Me.EditBox1 = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.btnRemoteAssistance = New FENSALIXButton()
        Me.lblRemoteAssistance = New System.Windows.Forms.Label()
        Me.btnNavigateWebSite = New FENSALIXButton()
        Me.CAFLogo = New System.Windows.Forms.PictureBox()
        Me.txtWebSiteAddress = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.txtPhoneNumber = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.lblWebSite = New System.Windows.Forms.Label()
        Me.lblTechSupport = New System.Windows.Forms.Label()
        Me.pagDBConnections = New Janus.Windows.UI.Tab.UITabPage()
        Me.UiGroupBox1 = New Janus.Windows.EditControls.UIGroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtDBTimeoutLong = New Janus.Windows.GridEX.EditControls.IntegerUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDBTimeout = New Janus.Windows.GridEX.EditControls.IntegerUpDown()
        Me.txtDBTimeoutReports = New Janus.Windows.GridEX.EditControls.IntegerUpDown()
        Me.btnChangeDBConnection = New FENSALIXButton()
        Me.lblDB = New System.Windows.Forms.Label()
        Me.grdDBInfo = New Janus.Windows.GridEX.GridEX()
        Me.pagStats = New Janus.Windows.UI.Tab.UITabPage()
        Me.grdOperationalStats = New FENSALIXWinDataGrid()
        Me.pagAdvanced = New Janus.Windows.UI.Tab.UITabPage()
        Me.btnOpenDeployFolder = New FENSALIXButton()
        Me.lblDeploymentFileLocation = New System.Windows.Forms.Label()
        Me.grpCaching = New Janus.Windows.EditControls.UIGroupBox()
        Me.lblCacheInfo = New System.Windows.Forms.Label()
        Me.lblCacheUpdated = New System.Windows.Forms.Label()
        Me.btnSyncCache = New FENSALIXButton()
        Me.btnClearCache = New FENSALIXButton()
        Me.chkCachingEnabled = New FENSALIXCheckBox()
        Me.grpLogging = New Janus.Windows.EditControls.UIGroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkSQLCommands = New FENSALIXCheckBox()
        Me.chkFeatureUsage = New FENSALIXCheckBox()
        Me.btnClearLog = New FENSALIXButton()
        Me.chkOther = New FENSALIXCheckBox()
        Me.btnOpenfolder = New FENSALIXButton()
        Me.lblLogFileLocation = New System.Windows.Forms.Label()
        Me.pagLicences = New Janus.Windows.UI.Tab.UITabPage()
        Me.btnOtherLicenceCmds = New FENSALIXMultiCommandButton()
        Me.btnReactivate = New FENSALIXButton()
        Me.grdLicences = New FENSALIXWinDataGrid()
        Me.pagCopyright = New Janus.Windows.UI.Tab.UITabPage()
        Me.grpAdditionalCopyright = New FENSALIXGroupBox()
        Me.txtAdditionalCopyright = New System.Windows.Forms.TextBox()
        Me.lblCAFCopyright = New System.Windows.Forms.Label()
        Me.lblProductCopyright = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.ProductLogo = New System.Windows.Forms.PictureBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblStatusMessage = New System.Windows.Forms.Label()
        Me.CalmelixHeaderImage = New System.Windows.Forms.PictureBox()
        Me.lblRestartRequired = New System.Windows.Forms.Label()
        Me.lblIsBeta = New System.Windows.Forms.Label()
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabs.SuspendLayout()
        Me.pagSupport.SuspendLayout()
        CType(Me.CAFLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pagDBConnections.SuspendLayout()
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox1.SuspendLayout()
        CType(Me.grdDBInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pagStats.SuspendLayout()
        Me.pagAdvanced.SuspendLayout()
        CType(Me.grpCaching, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCaching.SuspendLayout()
        CType(Me.grpLogging, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLogging.SuspendLayout()
        Me.pagLicences.SuspendLayout()
        Me.pagCopyright.SuspendLayout()
        CType(Me.grpAdditionalCopyright, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAdditionalCopyright.SuspendLayout()
        CType(Me.ProductLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CalmelixHeaderImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(407, 479)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(96, 32)
        Me.btnClose.TabIndex = 1
        Me.btnClose.Text = "&Close"
        '
        'tabs
        '
        Me.tabs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tabs.BackColor = System.Drawing.Color.Transparent
        Me.tabs.Location = New System.Drawing.Point(6, 211)
        Me.tabs.Name = "tabs"
        Me.tabs.Size = New System.Drawing.Size(496, 262)
        Me.tabs.TabIndex = 0
        Me.tabs.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pagSupport, Me.pagDBConnections, Me.pagStats, Me.pagAdvanced, Me.pagLicences, Me.pagCopyright})
        Me.tabs.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'pagSupport
        '
        Me.pagSupport.Controls.Add(Me.lblBit)
        Me.pagSupport.Controls.Add(Me.FensalixTooltip1)
        Me.pagSupport.Controls.Add(Me.btnNavigateSupportPortal)
        Me.pagSupport.Controls.Add(Me.txtSupportPortal)
        Me.pagSupport.Controls.Add(Me.lblSupportPortal)
        Me.pagSupport.Controls.Add(Me.txtUserName)
        Me.pagSupport.Controls.Add(Me.lblUserName)
        Me.pagSupport.Controls.Add(Me.EditBox1)
        Me.pagSupport.Controls.Add(Me.btnRemoteAssistance)
        Me.pagSupport.Controls.Add(Me.lblRemoteAssistance)
        Me.pagSupport.Controls.Add(Me.btnNavigateWebSite)
        Me.pagSupport.Controls.Add(Me.CAFLogo)
        Me.pagSupport.Controls.Add(Me.txtWebSiteAddress)
        Me.pagSupport.Controls.Add(Me.txtPhoneNumber)
        Me.pagSupport.Controls.Add(Me.lblWebSite)
        Me.pagSupport.Controls.Add(Me.lblTechSupport)
        Me.pagSupport.Location = New System.Drawing.Point(1, 21)
        Me.pagSupport.Name = "pagSupport"
        Me.pagSupport.Padding = New System.Windows.Forms.Padding(3)
        Me.pagSupport.Size = New System.Drawing.Size(494, 240)
        Me.pagSupport.TabStop = True
        Me.pagSupport.Text = "Support"
        '
        'lblBit
        '
        Me.lblBit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblBit.BackColor = System.Drawing.Color.Transparent
        Me.lblBit.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lblBit.Location = New System.Drawing.Point(425, 61)
        Me.lblBit.Name = "lblBit"
        Me.lblBit.Size = New System.Drawing.Size(54, 30)
        Me.lblBit.TabIndex = 22
        Me.lblBit.Text = "? Bit Version"
        Me.lblBit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblBit, "Shows you whether your Application is running as 32 bit or 64 bit")
        '
        'FensalixTooltip1
        '
        Me.FensalixTooltip1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FensalixTooltip1.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTooltip1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FensalixTooltip1.Location = New System.Drawing.Point(462, 182)
        Me.FensalixTooltip1.MaximumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.MinimumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.Name = "FensalixTooltip1"
        Me.FensalixTooltip1.Size = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.TabIndex = 21
        Me.FensalixTooltip1.Tooltip = "NOTE: You would in most cases use the support portal, but you can also use the Te" &
    "ch Support Line. For example if you wanted to contact support urgently for a hig" &
    "h priority issue."
        '
        'btnNavigateSupportPortal
        '
        Me.btnNavigateSupportPortal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnNavigateSupportPortal.Location = New System.Drawing.Point(456, 122)
        Me.btnNavigateSupportPortal.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnNavigateSupportPortal.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnNavigateSupportPortal.Name = "btnNavigateSupportPortal"
        Me.btnNavigateSupportPortal.Size = New System.Drawing.Size(26, 26)
        Me.btnNavigateSupportPortal.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.SmallSquare
        Me.btnNavigateSupportPortal.TabIndex = 20
        Me.btnNavigateSupportPortal.ToolTipText = "Open website in web browser"
        '
        'txtSupportPortal
        '
        Me.txtSupportPortal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtSupportPortal.Location = New System.Drawing.Point(148, 124)
        Me.txtSupportPortal.Name = "txtSupportPortal"
        Me.txtSupportPortal.ReadOnly = True
        Me.txtSupportPortal.Size = New System.Drawing.Size(308, 21)
        Me.txtSupportPortal.TabIndex = 19
        Me.txtSupportPortal.Text = "https://customers.vendor.example/"
        '
        'lblSupportPortal
        '
        Me.lblSupportPortal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblSupportPortal.BackColor = System.Drawing.Color.Transparent
        Me.lblSupportPortal.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lblSupportPortal.Location = New System.Drawing.Point(21, 127)
        Me.lblSupportPortal.Name = "lblSupportPortal"
        Me.lblSupportPortal.Size = New System.Drawing.Size(100, 18)
        Me.lblSupportPortal.TabIndex = 18
        Me.lblSupportPortal.Text = "Support Portal:"
        '
        'txtUserName
        '
        Me.txtUserName.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtUserName.Location = New System.Drawing.Point(148, 212)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.ReadOnly = True
        Me.txtUserName.Size = New System.Drawing.Size(333, 21)
        Me.txtUserName.TabIndex = 17
        '
        'lblUserName
        '
        Me.lblUserName.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblUserName.BackColor = System.Drawing.Color.Transparent
        Me.lblUserName.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lblUserName.Location = New System.Drawing.Point(21, 216)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(100, 18)
        Me.lblUserName.TabIndex = 16
        Me.lblUserName.Text = "Logged on user:"
        '
        'EditBox1
        '
        Me.EditBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EditBox1.Location = New System.Drawing.Point(21, 6)
        Me.EditBox1.Multiline = True
        Me.EditBox1.Name = "EditBox1"
        Me.EditBox1.ReadOnly = True
        Me.EditBox1.Size = New System.Drawing.Size(377, 86)
        Me.EditBox1.TabIndex = 0
        Me.EditBox1.Text = "Example Vendor Plc" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Unit 1, Sample Estate, " &
    "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Sampleton, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Sample" &
    "shire, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ZZ1 1ZZ"
        '
        'btnRemoteAssistance
        '
        Me.btnRemoteAssistance.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRemoteAssistance.Location = New System.Drawing.Point(148, 150)
        Me.btnRemoteAssistance.MaximumSize = New System.Drawing.Size(9999, 26)
        Me.btnRemoteAssistance.MinimumSize = New System.Drawing.Size(0, 26)
        Me.btnRemoteAssistance.Name = "btnRemoteAssistance"
        Me.btnRemoteAssistance.Size = New System.Drawing.Size(70, 26)
        Me.btnRemoteAssistance.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.SmallCustomWidth
        Me.btnRemoteAssistance.TabIndex = 15
        Me.btnRemoteAssistance.Text = "Start"
        Me.btnRemoteAssistance.ToolTipText = "Start a Remote Assistance session using the code provided by the support desk"
        '
        'lblRemoteAssistance
        '
        Me.lblRemoteAssistance.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblRemoteAssistance.BackColor = System.Drawing.Color.Transparent
        Me.lblRemoteAssistance.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lblRemoteAssistance.Location = New System.Drawing.Point(21, 156)
        Me.lblRemoteAssistance.Name = "lblRemoteAssistance"
        Me.lblRemoteAssistance.Size = New System.Drawing.Size(121, 18)
        Me.lblRemoteAssistance.TabIndex = 13
        Me.lblRemoteAssistance.Text = "Remote Assistance:"
        '
        'btnNavigateWebSite
        '
        Me.btnNavigateWebSite.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnNavigateWebSite.Location = New System.Drawing.Point(456, 94)
        Me.btnNavigateWebSite.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnNavigateWebSite.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnNavigateWebSite.Name = "btnNavigateWebSite"
        Me.btnNavigateWebSite.Size = New System.Drawing.Size(26, 26)
        Me.btnNavigateWebSite.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.SmallSquare
        Me.btnNavigateWebSite.TabIndex = 6
        Me.btnNavigateWebSite.ToolTipText = "Open website in web browser"
        '
        'CAFLogo
        '
        Me.CAFLogo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CAFLogo.Image = My.Resources.Resources.CAFLogo
        Me.CAFLogo.Location = New System.Drawing.Point(428, 8)
        Me.CAFLogo.Name = "CAFLogo"
        Me.CAFLogo.Size = New System.Drawing.Size(50, 50)
        Me.CAFLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.CAFLogo.TabIndex = 14
        Me.CAFLogo.TabStop = False
        Me.ToolTip1.SetToolTip(Me.CAFLogo, "Powered by the Calmelix Advanced Framework.")
        '
        'txtWebSiteAddress
        '
        Me.txtWebSiteAddress.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtWebSiteAddress.Location = New System.Drawing.Point(148, 97)
        Me.txtWebSiteAddress.Name = "txtWebSiteAddress"
        Me.txtWebSiteAddress.ReadOnly = True
        Me.txtWebSiteAddress.Size = New System.Drawing.Size(308, 21)
        Me.txtWebSiteAddress.TabIndex = 5
        Me.txtWebSiteAddress.Text = "https://www.vendor.example/solutions/ProProduct/"
        '
        'txtPhoneNumber
        '
        Me.txtPhoneNumber.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtPhoneNumber.Location = New System.Drawing.Point(148, 181)
        Me.txtPhoneNumber.Name = "txtPhoneNumber"
        Me.txtPhoneNumber.ReadOnly = True
        Me.txtPhoneNumber.Size = New System.Drawing.Size(308, 21)
        Me.txtPhoneNumber.TabIndex = 3
        Me.txtPhoneNumber.Text = "01632 960000"
        '
        'lblWebSite
        '
        Me.lblWebSite.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblWebSite.BackColor = System.Drawing.Color.Transparent
        Me.lblWebSite.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lblWebSite.Location = New System.Drawing.Point(21, 100)
        Me.lblWebSite.Name = "lblWebSite"
        Me.lblWebSite.Size = New System.Drawing.Size(100, 18)
        Me.lblWebSite.TabIndex = 4
        Me.lblWebSite.Text = "Web Site:"
        '
        'lblTechSupport
        '
        Me.lblTechSupport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblTechSupport.BackColor = System.Drawing.Color.Transparent
        Me.lblTechSupport.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lblTechSupport.Location = New System.Drawing.Point(21, 184)
        Me.lblTechSupport.Name = "lblTechSupport"
        Me.lblTechSupport.Size = New System.Drawing.Size(115, 18)
        Me.lblTechSupport.TabIndex = 2
        Me.lblTechSupport.Text = "Tech Support Line:"
        '
        'pagDBConnections
        '
        Me.pagDBConnections.Controls.Add(Me.UiGroupBox1)
        Me.pagDBConnections.Controls.Add(Me.btnChangeDBConnection)
        Me.pagDBConnections.Controls.Add(Me.lblDB)
        Me.pagDBConnections.Controls.Add(Me.grdDBInfo)
        Me.pagDBConnections.Location = New System.Drawing.Point(1, 21)
        Me.pagDBConnections.Name = "pagDBConnections"
        Me.pagDBConnections.Padding = New System.Windows.Forms.Padding(3)
        Me.pagDBConnections.Size = New System.Drawing.Size(494, 240)
        Me.pagDBConnections.TabStop = True
        Me.pagDBConnections.Text = "Databases"
        '
        'UiGroupBox1
        '
        Me.UiGroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UiGroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.UiGroupBox1.Controls.Add(Me.Label2)
        Me.UiGroupBox1.Controls.Add(Me.Label5)
        Me.UiGroupBox1.Controls.Add(Me.txtDBTimeoutLong)
        Me.UiGroupBox1.Controls.Add(Me.Label3)
        Me.UiGroupBox1.Controls.Add(Me.txtDBTimeout)
        Me.UiGroupBox1.Controls.Add(Me.txtDBTimeoutReports)
        Me.UiGroupBox1.Location = New System.Drawing.Point(6, 191)
        Me.UiGroupBox1.Name = "UiGroupBox1"
        Me.UiGroupBox1.Size = New System.Drawing.Size(440, 43)
        Me.UiGroupBox1.TabIndex = 2
        Me.UiGroupBox1.Text = "Database Command Timeout Values (Secs)"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(6, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Standard"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(124, 21)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(96, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Reports/Messages"
        '
        'txtDBTimeoutLong
        '
        Me.txtDBTimeoutLong.Location = New System.Drawing.Point(377, 17)
        Me.txtDBTimeoutLong.Maximum = 86400
        Me.txtDBTimeoutLong.Name = "txtDBTimeoutLong"
        Me.txtDBTimeoutLong.Size = New System.Drawing.Size(55, 21)
        Me.txtDBTimeoutLong.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(287, 21)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(84, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Long operations"
        '
        'txtDBTimeout
        '
        Me.txtDBTimeout.Location = New System.Drawing.Point(63, 17)
        Me.txtDBTimeout.Maximum = 1800
        Me.txtDBTimeout.Name = "txtDBTimeout"
        Me.txtDBTimeout.Size = New System.Drawing.Size(55, 21)
        Me.txtDBTimeout.TabIndex = 3
        '
        'txtDBTimeoutReports
        '
        Me.txtDBTimeoutReports.Location = New System.Drawing.Point(226, 17)
        Me.txtDBTimeoutReports.Maximum = 3600
        Me.txtDBTimeoutReports.Name = "txtDBTimeoutReports"
        Me.txtDBTimeoutReports.Size = New System.Drawing.Size(55, 21)
        Me.txtDBTimeoutReports.TabIndex = 5
        '
        'btnChangeDBConnection
        '
        Me.btnChangeDBConnection.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnChangeDBConnection.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnChangeDBConnection.Image = My.Resources.Resources.database_connect
        Me.btnChangeDBConnection.Location = New System.Drawing.Point(449, 199)
        Me.btnChangeDBConnection.MaximumSize = New System.Drawing.Size(40, 32)
        Me.btnChangeDBConnection.MinimumSize = New System.Drawing.Size(40, 32)
        Me.btnChangeDBConnection.Name = "btnChangeDBConnection"
        Me.btnChangeDBConnection.Size = New System.Drawing.Size(40, 32)
        Me.btnChangeDBConnection.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.RegularNarrow
        Me.btnChangeDBConnection.TabIndex = 3
        Me.btnChangeDBConnection.ToolTipText = "Open the local System Database Connection File (.dbconfig) to override the server" &
    " specified default database connections. (Application restart required)"
        '
        'lblDB
        '
        Me.lblDB.AutoSize = True
        Me.lblDB.BackColor = System.Drawing.Color.Transparent
        Me.lblDB.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lblDB.Location = New System.Drawing.Point(6, 9)
        Me.lblDB.Name = "lblDB"
        Me.lblDB.Size = New System.Drawing.Size(119, 13)
        Me.lblDB.TabIndex = 0
        Me.lblDB.Text = "Database Connections:"
        '
        'grdDBInfo
        '
        Me.grdDBInfo.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdDBInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdDBInfo.ColumnAutoResize = True
        grdDBInfo_DesignTimeLayout.LayoutString = resources.GetString("grdDBInfo_DesignTimeLayout.LayoutString")
        Me.grdDBInfo.DesignTimeLayout = grdDBInfo_DesignTimeLayout
        Me.grdDBInfo.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.grdDBInfo.GroupByBoxVisible = False
        Me.grdDBInfo.Location = New System.Drawing.Point(6, 25)
        Me.grdDBInfo.Name = "grdDBInfo"
        Me.grdDBInfo.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdDBInfo.Size = New System.Drawing.Size(482, 160)
        Me.grdDBInfo.TabIndex = 1
        '
        'pagStats
        '
        Me.pagStats.Controls.Add(Me.grdOperationalStats)
        Me.pagStats.Location = New System.Drawing.Point(1, 21)
        Me.pagStats.Name = "pagStats"
        Me.pagStats.Padding = New System.Windows.Forms.Padding(3)
        Me.pagStats.Size = New System.Drawing.Size(494, 240)
        Me.pagStats.TabStop = True
        Me.pagStats.Text = "Operational Statistics"
        '
        'grdOperationalStats
        '
        Me.grdOperationalStats.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdOperationalStats.BackColor = System.Drawing.Color.Transparent
        Me.grdOperationalStats.BulkUpdatesCommand.IsVisible = False
        Me.grdOperationalStats.DeleteCommand.IsVisible = False
        Me.grdOperationalStats.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdOperationalStats.Location = New System.Drawing.Point(6, 6)
        Me.grdOperationalStats.Name = "grdOperationalStats"
        Me.grdOperationalStats.NewRecordCommand.IsVisible = False
        Me.grdOperationalStats.ShowButtonsPanel = False
        Me.grdOperationalStats.Size = New System.Drawing.Size(482, 228)
        Me.grdOperationalStats.TabIndex = 1
        Me.grdOperationalStats.ViewDetailsCommand.IsVisible = False
        Me.grdOperationalStats.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdOperationalStats.ViewSettingsCommand.AllowFiltering = False
        Me.grdOperationalStats.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdOperationalStats.ViewSettingsCommand.AllowSettingsRestoreDefault = False
        Me.grdOperationalStats.ViewSettingsCommand.IsVisible = False
        '
        'pagAdvanced
        '
        Me.pagAdvanced.Controls.Add(Me.btnOpenDeployFolder)
        Me.pagAdvanced.Controls.Add(Me.lblDeploymentFileLocation)
        Me.pagAdvanced.Controls.Add(Me.grpCaching)
        Me.pagAdvanced.Controls.Add(Me.grpLogging)
        Me.pagAdvanced.Location = New System.Drawing.Point(1, 21)
        Me.pagAdvanced.Name = "pagAdvanced"
        Me.pagAdvanced.Padding = New System.Windows.Forms.Padding(3)
        Me.pagAdvanced.Size = New System.Drawing.Size(494, 240)
        Me.pagAdvanced.TabStop = True
        Me.pagAdvanced.Text = "Advanced"
        '
        'btnOpenDeployFolder
        '
        Me.btnOpenDeployFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOpenDeployFolder.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOpenDeployFolder.Location = New System.Drawing.Point(443, 206)
        Me.btnOpenDeployFolder.MaximumSize = New System.Drawing.Size(40, 32)
        Me.btnOpenDeployFolder.MinimumSize = New System.Drawing.Size(40, 32)
        Me.btnOpenDeployFolder.Name = "btnOpenDeployFolder"
        Me.btnOpenDeployFolder.Size = New System.Drawing.Size(40, 32)
        Me.btnOpenDeployFolder.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.RegularNarrow
        Me.btnOpenDeployFolder.TabIndex = 3
        Me.btnOpenDeployFolder.ToolTipText = "Open the folder that contains the Deployment Files (In windows explorer)"
        '
        'lblDeploymentFileLocation
        '
        Me.lblDeploymentFileLocation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDeploymentFileLocation.BackColor = System.Drawing.Color.Transparent
        Me.lblDeploymentFileLocation.Location = New System.Drawing.Point(9, 210)
        Me.lblDeploymentFileLocation.Name = "lblDeploymentFileLocation"
        Me.lblDeploymentFileLocation.Size = New System.Drawing.Size(431, 27)
        Me.lblDeploymentFileLocation.TabIndex = 2
        '
        'grpCaching
        '
        Me.grpCaching.BackColor = System.Drawing.Color.Transparent
        Me.grpCaching.Controls.Add(Me.lblCacheInfo)
        Me.grpCaching.Controls.Add(Me.lblCacheUpdated)
        Me.grpCaching.Controls.Add(Me.btnSyncCache)
        Me.grpCaching.Controls.Add(Me.btnClearCache)
        Me.grpCaching.Controls.Add(Me.chkCachingEnabled)
        Me.grpCaching.Location = New System.Drawing.Point(9, 119)
        Me.grpCaching.Name = "grpCaching"
        Me.grpCaching.Size = New System.Drawing.Size(479, 81)
        Me.grpCaching.TabIndex = 1
        Me.grpCaching.Text = "Data Caching"
        '
        'lblCacheInfo
        '
        Me.lblCacheInfo.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lblCacheInfo.Location = New System.Drawing.Point(3, 44)
        Me.lblCacheInfo.Name = "lblCacheInfo"
        Me.lblCacheInfo.Size = New System.Drawing.Size(236, 32)
        Me.lblCacheInfo.TabIndex = 4
        Me.lblCacheInfo.Text = "Cache Info:"
        Me.lblCacheInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblCacheInfo, resources.GetString("lblCacheInfo.ToolTip"))
        '
        'lblCacheUpdated
        '
        Me.lblCacheUpdated.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lblCacheUpdated.Location = New System.Drawing.Point(245, 44)
        Me.lblCacheUpdated.Name = "lblCacheUpdated"
        Me.lblCacheUpdated.Size = New System.Drawing.Size(130, 32)
        Me.lblCacheUpdated.TabIndex = 2
        Me.lblCacheUpdated.Text = "Cache Last Upated:"
        Me.lblCacheUpdated.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnSyncCache
        '
        Me.btnSyncCache.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSyncCache.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnSyncCache.Location = New System.Drawing.Point(378, 44)
        Me.btnSyncCache.Name = "btnSyncCache"
        Me.btnSyncCache.Size = New System.Drawing.Size(96, 32)
        Me.btnSyncCache.TabIndex = 3
        Me.btnSyncCache.Text = "Sync. Cache"
        '
        'btnClearCache
        '
        Me.btnClearCache.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClearCache.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClearCache.Location = New System.Drawing.Point(378, 10)
        Me.btnClearCache.Name = "btnClearCache"
        Me.btnClearCache.Size = New System.Drawing.Size(96, 32)
        Me.btnClearCache.TabIndex = 1
        Me.btnClearCache.Text = "Clear Cache"
        Me.btnClearCache.ToolTipText = "Delete all locally cached data"
        '
        'chkCachingEnabled
        '
        Me.chkCachingEnabled.BackColor = System.Drawing.Color.Transparent
        Me.chkCachingEnabled.Location = New System.Drawing.Point(6, 14)
        Me.chkCachingEnabled.Name = "chkCachingEnabled"
        Me.chkCachingEnabled.Size = New System.Drawing.Size(252, 23)
        Me.chkCachingEnabled.TabIndex = 0
        Me.chkCachingEnabled.Text = "Is Data Caching Enabled?"
        Me.chkCachingEnabled.ToolTipText = "Is local caching of Data enabled on this machine? (It is recommended that this i" &
    "s left on as Data caching improves the performance of the system)"
        '
        'grpLogging
        '
        Me.grpLogging.BackColor = System.Drawing.Color.Transparent
        Me.grpLogging.Controls.Add(Me.Label1)
        Me.grpLogging.Controls.Add(Me.chkSQLCommands)
        Me.grpLogging.Controls.Add(Me.chkFeatureUsage)
        Me.grpLogging.Controls.Add(Me.btnClearLog)
        Me.grpLogging.Controls.Add(Me.chkOther)
        Me.grpLogging.Controls.Add(Me.btnOpenfolder)
        Me.grpLogging.Controls.Add(Me.lblLogFileLocation)
        Me.grpLogging.Location = New System.Drawing.Point(9, 3)
        Me.grpLogging.Name = "grpLogging"
        Me.grpLogging.Size = New System.Drawing.Size(479, 110)
        Me.grpLogging.TabIndex = 0
        Me.grpLogging.Text = "Application Log File"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Options:"
        '
        'chkSQLCommands
        '
        Me.chkSQLCommands.AutoSize = True
        Me.chkSQLCommands.BackColor = System.Drawing.Color.Transparent
        Me.chkSQLCommands.Location = New System.Drawing.Point(64, 67)
        Me.chkSQLCommands.Name = "chkSQLCommands"
        Me.chkSQLCommands.Size = New System.Drawing.Size(95, 18)
        Me.chkSQLCommands.TabIndex = 5
        Me.chkSQLCommands.Text = "SQL Commands"
        Me.chkSQLCommands.ToolTipText = "If ticked, trace information about SQL Commands made to the database will be reco" &
    "rded to the log file."
        '
        'chkFeatureUsage
        '
        Me.chkFeatureUsage.AutoSize = True
        Me.chkFeatureUsage.BackColor = System.Drawing.Color.Transparent
        Me.chkFeatureUsage.Location = New System.Drawing.Point(64, 46)
        Me.chkFeatureUsage.Name = "chkFeatureUsage"
        Me.chkFeatureUsage.Size = New System.Drawing.Size(115, 18)
        Me.chkFeatureUsage.TabIndex = 1
        Me.chkFeatureUsage.Text = "Feature Usage Info"
        Me.chkFeatureUsage.ToolTipText = "Send basic info about which screens and reports are being used to the log file."
        '
        'btnClearLog
        '
        Me.btnClearLog.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClearLog.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClearLog.Location = New System.Drawing.Point(378, 72)
        Me.btnClearLog.Name = "btnClearLog"
        Me.btnClearLog.Size = New System.Drawing.Size(96, 32)
        Me.btnClearLog.TabIndex = 4
        Me.btnClearLog.Text = "Clear Log"
        Me.btnClearLog.ToolTipText = "Empty the log file"
        '
        'chkOther
        '
        Me.chkOther.AutoSize = True
        Me.chkOther.BackColor = System.Drawing.Color.Transparent
        Me.chkOther.Location = New System.Drawing.Point(64, 88)
        Me.chkOther.Name = "chkOther"
        Me.chkOther.Size = New System.Drawing.Size(49, 18)
        Me.chkOther.TabIndex = 2
        Me.chkOther.Text = "Other"
        Me.chkOther.ToolTipText = "If ticked, extra debugging information will be sent to the log.txt file."
        '
        'btnOpenfolder
        '
        Me.btnOpenfolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOpenfolder.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOpenfolder.Location = New System.Drawing.Point(434, 13)
        Me.btnOpenfolder.MaximumSize = New System.Drawing.Size(40, 32)
        Me.btnOpenfolder.MinimumSize = New System.Drawing.Size(40, 32)
        Me.btnOpenfolder.Name = "btnOpenfolder"
        Me.btnOpenfolder.Size = New System.Drawing.Size(40, 32)
        Me.btnOpenfolder.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.RegularNarrow
        Me.btnOpenfolder.TabIndex = 3
        Me.btnOpenfolder.ToolTipText = "Open the folder that contains the Log File (In windows explorer)"
        '
        'lblLogFileLocation
        '
        Me.lblLogFileLocation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLogFileLocation.BackColor = System.Drawing.Color.Transparent
        Me.lblLogFileLocation.Location = New System.Drawing.Point(6, 14)
        Me.lblLogFileLocation.Name = "lblLogFileLocation"
        Me.lblLogFileLocation.Size = New System.Drawing.Size(427, 31)
        Me.lblLogFileLocation.TabIndex = 0
        Me.lblLogFileLocation.Text = "Log file:"
        Me.lblLogFileLocation.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pagLicences
        '
        Me.pagLicences.Controls.Add(Me.btnOtherLicenceCmds)
        Me.pagLicences.Controls.Add(Me.btnReactivate)
        Me.pagLicences.Controls.Add(Me.grdLicences)
        Me.pagLicences.Location = New System.Drawing.Point(1, 21)
        Me.pagLicences.Name = "pagLicences"
        Me.pagLicences.Padding = New System.Windows.Forms.Padding(3)
        Me.pagLicences.Size = New System.Drawing.Size(494, 240)
        Me.pagLicences.TabStop = True
        Me.pagLicences.Text = "Licences"
        '
        'btnOtherLicenceCmds
        '
        Me.btnOtherLicenceCmds.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOtherLicenceCmds.ButtonStyle = Janus.Windows.EditControls.ButtonStyle.DropDownButton
        Me.btnOtherLicenceCmds.Image = CType(resources.GetObject("btnOtherLicenceCmds.Image"), System.Drawing.Image)
        Me.btnOtherLicenceCmds.Location = New System.Drawing.Point(206, 200)
        Me.btnOtherLicenceCmds.MaximumSize = New System.Drawing.Size(40, 32)
        Me.btnOtherLicenceCmds.MinimumSize = New System.Drawing.Size(40, 32)
        Me.btnOtherLicenceCmds.Name = "btnOtherLicenceCmds"
        Me.btnOtherLicenceCmds.Size = New System.Drawing.Size(40, 32)
        Me.btnOtherLicenceCmds.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.RegularNarrow
        Me.btnOtherLicenceCmds.TabIndex = 5
        Me.btnOtherLicenceCmds.ToolTipText = "Use Drop down command list to execute commands"
        '
        'btnReactivate
        '
        Me.btnReactivate.Location = New System.Drawing.Point(206, 142)
        Me.btnReactivate.Name = "btnReactivate"
        Me.btnReactivate.Size = New System.Drawing.Size(96, 32)
        Me.btnReactivate.TabIndex = 1
        Me.btnReactivate.Text = "Reactivate..."
        Me.ToolTip1.SetToolTip(Me.btnReactivate, "Reactivates a module using the code supplied by Calmelix")
        '
        'grdLicences
        '
        Me.grdLicences.AllowDefaultViews = EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions.True
        Me.grdLicences.AllowEdit = False
        Me.grdLicences.AllowFindPanel = False
        Me.grdLicences.AllowListDragDrop = False
        Me.grdLicences.AllowUserToShowOrHideFindPanel = False
        Me.grdLicences.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdLicences.BackColor = System.Drawing.Color.Transparent
        Me.grdLicences.BulkUpdatesCommand.IsEnabled = False
        Me.grdLicences.BulkUpdatesCommand.IsVisible = False
        Me.grdLicences.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdLicences.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdLicences.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdLicences.ForceSaveDirectlyToDatabase = True
        Me.grdLicences.Location = New System.Drawing.Point(6, 6)
        Me.grdLicences.Name = "grdLicences"
        Me.grdLicences.Size = New System.Drawing.Size(482, 228)
        Me.grdLicences.SizeColumnstoFitGrid = True
        Me.grdLicences.TabIndex = 0
        Me.grdLicences.ViewSettingsCommand.AllowConditionalFormatting = False
        Me.grdLicences.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdLicences.ViewSettingsCommand.AllowSettingsRestoreDefault = False
        '
        'pagCopyright
        '
        Me.pagCopyright.Controls.Add(Me.grpAdditionalCopyright)
        Me.pagCopyright.Controls.Add(Me.lblCAFCopyright)
        Me.pagCopyright.Controls.Add(Me.lblProductCopyright)
        Me.pagCopyright.Location = New System.Drawing.Point(1, 21)
        Me.pagCopyright.Name = "pagCopyright"
        Me.pagCopyright.Padding = New System.Windows.Forms.Padding(3)
        Me.pagCopyright.Size = New System.Drawing.Size(494, 240)
        Me.pagCopyright.TabStop = True
        Me.pagCopyright.Text = "Copyright"
        '
        'grpAdditionalCopyright
        '
        Me.grpAdditionalCopyright.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpAdditionalCopyright.BackColor = System.Drawing.Color.Transparent
        Me.grpAdditionalCopyright.BindableValue = Nothing
        Me.grpAdditionalCopyright.Controls.Add(Me.txtAdditionalCopyright)
        Me.grpAdditionalCopyright.Location = New System.Drawing.Point(6, 56)
        Me.grpAdditionalCopyright.Name = "grpAdditionalCopyright"
        Me.grpAdditionalCopyright.Size = New System.Drawing.Size(482, 178)
        Me.grpAdditionalCopyright.TabIndex = 2
        Me.grpAdditionalCopyright.Text = "Additional Copyright Information"
        '
        'txtAdditionalCopyright
        '
        Me.txtAdditionalCopyright.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAdditionalCopyright.Location = New System.Drawing.Point(7, 21)
        Me.txtAdditionalCopyright.Multiline = True
        Me.txtAdditionalCopyright.Name = "txtAdditionalCopyright"
        Me.txtAdditionalCopyright.ReadOnly = True
        Me.txtAdditionalCopyright.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtAdditionalCopyright.Size = New System.Drawing.Size(469, 151)
        Me.txtAdditionalCopyright.TabIndex = 0
        '
        'lblCAFCopyright
        '
        Me.lblCAFCopyright.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCAFCopyright.BackColor = System.Drawing.Color.Transparent
        Me.lblCAFCopyright.Location = New System.Drawing.Point(6, 22)
        Me.lblCAFCopyright.Name = "lblCAFCopyright"
        Me.lblCAFCopyright.Size = New System.Drawing.Size(481, 31)
        Me.lblCAFCopyright.TabIndex = 1
        Me.lblCAFCopyright.Text = "CAF Copyright"
        '
        'lblProductCopyright
        '
        Me.lblProductCopyright.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblProductCopyright.BackColor = System.Drawing.Color.Transparent
        Me.lblProductCopyright.Location = New System.Drawing.Point(7, 7)
        Me.lblProductCopyright.Name = "lblProductCopyright"
        Me.lblProductCopyright.Size = New System.Drawing.Size(481, 15)
        Me.lblProductCopyright.TabIndex = 0
        Me.lblProductCopyright.Text = "Product Copyright"
        '
        'lblVersion
        '
        Me.lblVersion.BackColor = System.Drawing.Color.Transparent
        Me.lblVersion.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ' The width of the header, and as tall as a line of its font: Mono draws no line of a label that it cannot show whole.
        Me.lblVersion.Location = New System.Drawing.Point(0, 188)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(508, 20)
        Me.lblVersion.TabIndex = 13
        Me.lblVersion.Text = "Version: 0.0.0"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ProductLogo
        '
        Me.ProductLogo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProductLogo.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.ProductLogo.Location = New System.Drawing.Point(0, 104)
        Me.ProductLogo.Name = "ProductLogo"
        Me.ProductLogo.Size = New System.Drawing.Size(508, 83)
        Me.ProductLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.ProductLogo.TabIndex = 12
        Me.ProductLogo.TabStop = False
        '
        'lblStatusMessage
        '
        Me.lblStatusMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblStatusMessage.BackColor = System.Drawing.Color.Transparent
        Me.lblStatusMessage.Location = New System.Drawing.Point(7, 475)
        Me.lblStatusMessage.Name = "lblStatusMessage"
        Me.lblStatusMessage.Size = New System.Drawing.Size(398, 40)
        Me.lblStatusMessage.TabIndex = 17
        Me.lblStatusMessage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblStatusMessage, "Most recent status notification (Double click to see more recent status messages)" &
        "")
        '
        'CalmelixHeaderImage
        '
        Me.CalmelixHeaderImage.BackColor = System.Drawing.Color.White
        Me.CalmelixHeaderImage.Image = My.Resources.Resources.advanced_about
        Me.CalmelixHeaderImage.Location = New System.Drawing.Point(0, 0)
        Me.CalmelixHeaderImage.Name = "CalmelixHeaderImage"
        Me.CalmelixHeaderImage.Size = New System.Drawing.Size(508, 103)
        Me.CalmelixHeaderImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.CalmelixHeaderImage.TabIndex = 14
        Me.CalmelixHeaderImage.TabStop = False
        '
        'lblRestartRequired
        '
        Me.lblRestartRequired.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRestartRequired.AutoSize = True
        Me.lblRestartRequired.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRestartRequired.ForeColor = System.Drawing.Color.DarkOrange
        Me.lblRestartRequired.Location = New System.Drawing.Point(25, 502)
        Me.lblRestartRequired.Name = "lblRestartRequired"
        Me.lblRestartRequired.Size = New System.Drawing.Size(366, 13)
        Me.lblRestartRequired.TabIndex = 16
        Me.lblRestartRequired.Text = "You must restart the application before changes will take effect"
        Me.lblRestartRequired.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblRestartRequired.Visible = False
        '
        'lblIsBeta
        '
        Me.lblIsBeta.BackColor = System.Drawing.Color.Transparent
        Me.lblIsBeta.Font = New System.Drawing.Font("Tahoma", 44.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIsBeta.ForeColor = System.Drawing.Color.Red
        Me.lblIsBeta.Location = New System.Drawing.Point(0, 0)
        Me.lblIsBeta.Name = "lblIsBeta"
        Me.lblIsBeta.Size = New System.Drawing.Size(508, 103)
        Me.lblIsBeta.TabIndex = 18
        Me.lblIsBeta.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CCCbaseAboutBox
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(508, 517)
        Me.ContextType = EvlaVan.TorbeRel.BrivaBex.ContextType.IgnoreMeImNotHere
        Me.Controls.Add(Me.lblIsBeta)
        Me.Controls.Add(Me.lblRestartRequired)
        Me.Controls.Add(Me.CalmelixHeaderImage)
        Me.Controls.Add(Me.tabs)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.ProductLogo)
        Me.Controls.Add(Me.lblStatusMessage)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CCCbaseAboutBox"
        Me.Text = "About"
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabs.ResumeLayout(False)
        Me.pagSupport.ResumeLayout(False)
        Me.pagSupport.PerformLayout()
        CType(Me.CAFLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pagDBConnections.ResumeLayout(False)
        Me.pagDBConnections.PerformLayout()
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox1.ResumeLayout(False)
        Me.UiGroupBox1.PerformLayout()
        CType(Me.grdDBInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pagStats.ResumeLayout(False)
        Me.pagAdvanced.ResumeLayout(False)
        CType(Me.grpCaching, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCaching.ResumeLayout(False)
        CType(Me.grpLogging, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLogging.ResumeLayout(False)
        Me.grpLogging.PerformLayout()
        Me.pagLicences.ResumeLayout(False)
        Me.pagCopyright.ResumeLayout(False)
        CType(Me.grpAdditionalCopyright, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAdditionalCopyright.ResumeLayout(False)
        Me.grpAdditionalCopyright.PerformLayout()
        CType(Me.ProductLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CalmelixHeaderImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents ProductLogo As PictureBox
    Public WithEvents lblVersion As System.Windows.Forms.Label
    Public WithEvents pagSupport As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents pagDBConnections As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents pagStats As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents tabs As FENSALIXTab
    Public WithEvents pagAdvanced As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents btnClose As FENSALIXButton
    Public WithEvents grdDBInfo As Janus.Windows.GridEX.GridEX
    Public WithEvents btnNavigateWebSite As FENSALIXButton
    Public WithEvents grpCaching As Janus.Windows.EditControls.UIGroupBox
    Public WithEvents btnClearCache As FENSALIXButton
    Public WithEvents chkCachingEnabled As FENSALIXCheckBox
    Public WithEvents grpLogging As Janus.Windows.EditControls.UIGroupBox
    Public WithEvents btnClearLog As FENSALIXButton
    Public WithEvents chkOther As FENSALIXCheckBox
    Public WithEvents btnOpenfolder As FENSALIXButton
    Public WithEvents lblLogFileLocation As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents txtDBTimeout As Janus.Windows.GridEX.EditControls.IntegerUpDown
    Public WithEvents txtDBTimeoutLong As Janus.Windows.GridEX.EditControls.IntegerUpDown
    Public WithEvents grdOperationalStats As FENSALIXWinDataGrid
    Public WithEvents txtWebSiteAddress As Janus.Windows.GridEX.EditControls.EditBox
    Public WithEvents txtPhoneNumber As Janus.Windows.GridEX.EditControls.EditBox
    Public WithEvents CAFLogo As System.Windows.Forms.PictureBox
    Public WithEvents CalmelixHeaderImage As System.Windows.Forms.PictureBox
    Public WithEvents btnSyncCache As FENSALIXButton
    Public WithEvents lblTechSupport As System.Windows.Forms.Label
    Public WithEvents lblWebSite As System.Windows.Forms.Label
    Public WithEvents lblDB As System.Windows.Forms.Label
    Public WithEvents lblCacheUpdated As System.Windows.Forms.Label
    Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents btnChangeDBConnection As FENSALIXButton
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents txtDBTimeoutReports As Janus.Windows.GridEX.EditControls.IntegerUpDown
    Friend WithEvents UiGroupBox1 As Janus.Windows.EditControls.UIGroupBox
    Public WithEvents pagLicences As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents lblRestartRequired As System.Windows.Forms.Label
    Friend WithEvents lblStatusMessage As System.Windows.Forms.Label
    Public WithEvents lblDeploymentFileLocation As System.Windows.Forms.Label
    Public WithEvents grdLicences As FENSALIXWinDataGrid
    Public WithEvents chkFeatureUsage As FENSALIXCheckBox
    Public WithEvents EditBox1 As Janus.Windows.GridEX.EditControls.EditBox
    Public WithEvents btnRemoteAssistance As FENSALIXButton
    Public WithEvents lblRemoteAssistance As System.Windows.Forms.Label
    Public WithEvents btnOpenDeployFolder As FENSALIXButton
    Public WithEvents lblCacheInfo As System.Windows.Forms.Label
    Friend WithEvents lblIsBeta As System.Windows.Forms.Label
    Public WithEvents txtUserName As Janus.Windows.GridEX.EditControls.EditBox
    Public WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents btnReactivate As FENSALIXButton
    Public WithEvents chkSQLCommands As FENSALIXCheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pagCopyright As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents lblCAFCopyright As System.Windows.Forms.Label
    Friend WithEvents lblProductCopyright As System.Windows.Forms.Label
    Friend WithEvents grpAdditionalCopyright As FENSALIXGroupBox
    Friend WithEvents txtAdditionalCopyright As System.Windows.Forms.TextBox
    Friend WithEvents btnOtherLicenceCmds As FENSALIXMultiCommandButton
    Public WithEvents btnNavigateSupportPortal As FENSALIXButton
    Public WithEvents txtSupportPortal As Janus.Windows.GridEX.EditControls.EditBox
    Public WithEvents lblSupportPortal As System.Windows.Forms.Label
    Friend WithEvents FensalixTooltip1 As FENSALIXTooltip
    Public WithEvents lblBit As System.Windows.Forms.Label
End Class
