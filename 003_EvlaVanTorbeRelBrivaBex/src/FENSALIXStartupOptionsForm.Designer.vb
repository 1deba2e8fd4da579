Imports EvlaVan.TorbeRel.VallaDor

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXStartupOptionsForm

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
        Dim btnOK_Settings As ControlExtensionProperites = New ControlExtensionProperites()
        Dim FensalixTab1_Settings As ControlExtensionProperites = New ControlExtensionProperites()
        Dim btnCheckChanges_Settings As ControlExtensionProperites = New ControlExtensionProperites()
        Dim btnUnitTests_Settings As ControlExtensionProperites = New ControlExtensionProperites()
        Dim txtDBNameMain_Settings As ControlExtensionProperites = New ControlExtensionProperites()
        Dim txtDBNameOffline_Settings As ControlExtensionProperites = New ControlExtensionProperites()
        Dim txtDBNameMessageStore_Settings As ControlExtensionProperites = New ControlExtensionProperites()
        Dim txtDBPassword_Settings As ControlExtensionProperites = New ControlExtensionProperites()
        Dim txtDBUserName_Settings As ControlExtensionProperites = New ControlExtensionProperites()
        Dim txtTestDBLocation_Settings As ControlExtensionProperites = New ControlExtensionProperites()
        Dim txtOtherDBLocation_Settings As ControlExtensionProperites = New ControlExtensionProperites()
        Dim btnCancel_Settings As ControlExtensionProperites = New ControlExtensionProperites()
        Dim btnDefaults_Settings As ControlExtensionProperites = New ControlExtensionProperites()
        Me.btnOK = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.FensalixTab1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab()
        Me.UiTabPage1 = New Janus.Windows.UI.Tab.UITabPage()
        Me.chkCreateDatabase = New System.Windows.Forms.CheckBox()
        Me.chkEnsureUserNameExists = New System.Windows.Forms.CheckBox()
        Me.btnCheckChanges = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.chkRunUpgradeScripts = New System.Windows.Forms.CheckBox()
        Me.grpDatabaseNameChanges = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.btnUnitTests = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.txtDBNameMain = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDBNameOffline = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.txtDBNameMessageStore = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkCheckDBVersions = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDBPassword = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtDBUserName = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.chkShowDevelPanel = New System.Windows.Forms.CheckBox()
        Me.chkForceExecuteApplicationEvents = New System.Windows.Forms.CheckBox()
        Me.chkIgnoreIsDevelopmentEnvironment = New System.Windows.Forms.CheckBox()
        Me.grpDBLocation = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.txtTestDBLocation = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.optDBTest = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.txtOtherDBLocation = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.optDBOther = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optDBLocal = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optDBServer = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.grpLoginType = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.optLoginDefault = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optLoginFormLDAP = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optLoginForm = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optLoginWindows = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.btnCancel = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.btnDefaults = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        CType(Me.FensalixTab1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FensalixTab1.SuspendLayout()
        Me.UiTabPage1.SuspendLayout()
        CType(Me.grpDatabaseNameChanges, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDatabaseNameChanges.SuspendLayout()
        CType(Me.grpDBLocation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDBLocation.SuspendLayout()
        CType(Me.grpLoginType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLoginType.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(260, 488)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 32)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Tag = btnOK_Settings
        Me.btnOK.Text = "OK"
        Me.btnOK.ToolTipText = "Save and Apply changes to the Developer Startup options"
        '
        'FensalixTab1
        '
        Me.FensalixTab1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FensalixTab1.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTab1.Location = New System.Drawing.Point(6, 4)
        Me.FensalixTab1.Margin = New System.Windows.Forms.Padding(0)
        Me.FensalixTab1.Name = "FensalixTab1"
        Me.FensalixTab1.Size = New System.Drawing.Size(450, 480)
        Me.FensalixTab1.TabIndex = 0
        Me.FensalixTab1.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.UiTabPage1})
        Me.FensalixTab1.Tag = FensalixTab1_Settings
        Me.FensalixTab1.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'UiTabPage1
        '
        Me.UiTabPage1.Controls.Add(Me.chkCreateDatabase)
        Me.UiTabPage1.Controls.Add(Me.chkEnsureUserNameExists)
        Me.UiTabPage1.Controls.Add(Me.btnCheckChanges)
        Me.UiTabPage1.Controls.Add(Me.chkRunUpgradeScripts)
        Me.UiTabPage1.Controls.Add(Me.grpDatabaseNameChanges)
        Me.UiTabPage1.Controls.Add(Me.chkCheckDBVersions)
        Me.UiTabPage1.Controls.Add(Me.Label2)
        Me.UiTabPage1.Controls.Add(Me.txtDBPassword)
        Me.UiTabPage1.Controls.Add(Me.Label1)
        Me.UiTabPage1.Controls.Add(Me.txtDBUserName)
        Me.UiTabPage1.Controls.Add(Me.chkShowDevelPanel)
        Me.UiTabPage1.Controls.Add(Me.chkForceExecuteApplicationEvents)
        Me.UiTabPage1.Controls.Add(Me.chkIgnoreIsDevelopmentEnvironment)
        Me.UiTabPage1.Controls.Add(Me.grpDBLocation)
        Me.UiTabPage1.Controls.Add(Me.grpLoginType)
        Me.UiTabPage1.Location = New System.Drawing.Point(1, 21)
        Me.UiTabPage1.Name = "UiTabPage1"
        Me.UiTabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.UiTabPage1.Size = New System.Drawing.Size(448, 458)
        Me.UiTabPage1.TabStop = True
        Me.UiTabPage1.Text = "Startup Options"
        '
        'chkCreateDatabase
        '
        Me.chkCreateDatabase.AutoSize = True
        Me.chkCreateDatabase.BackColor = System.Drawing.Color.Transparent
        Me.chkCreateDatabase.Location = New System.Drawing.Point(8, 380)
        Me.chkCreateDatabase.Name = "chkCreateDatabase"
        Me.chkCreateDatabase.Size = New System.Drawing.Size(155, 17)
        Me.chkCreateDatabase.TabIndex = 40
        Me.chkCreateDatabase.Text = "Drop, Re-Create Database"
        Me.chkCreateDatabase.UseVisualStyleBackColor = False
        '
        'chkEnsureUserNameExists
        '
        Me.chkEnsureUserNameExists.AutoSize = True
        Me.chkEnsureUserNameExists.BackColor = System.Drawing.Color.Transparent
        Me.chkEnsureUserNameExists.Location = New System.Drawing.Point(8, 320)
        Me.chkEnsureUserNameExists.Name = "chkEnsureUserNameExists"
        Me.chkEnsureUserNameExists.Size = New System.Drawing.Size(145, 17)
        Me.chkEnsureUserNameExists.TabIndex = 39
        Me.chkEnsureUserNameExists.Text = "Ensure User Name Exists"
        Me.chkEnsureUserNameExists.UseVisualStyleBackColor = False
        '
        'btnCheckChanges
        '
        Me.btnCheckChanges.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCheckChanges.Location = New System.Drawing.Point(8, 423)
        Me.btnCheckChanges.MaximumSize = New System.Drawing.Size(9999, 26)
        Me.btnCheckChanges.MinimumSize = New System.Drawing.Size(0, 26)
        Me.btnCheckChanges.Name = "btnCheckChanges"
        Me.btnCheckChanges.Size = New System.Drawing.Size(90, 26)
        Me.btnCheckChanges.StandardButtonSize = StandardButtonSize.SmallCustomWidth
        Me.btnCheckChanges.TabIndex = 38
        Me.btnCheckChanges.Tag = btnCheckChanges_Settings
        Me.btnCheckChanges.Text = "View Changes"
        Me.btnCheckChanges.ToolTipText = "Show in a popup the differences between your choice of database connection and th" & _
    "e main devel database"
        '
        'chkRunUpgradeScripts
        '
        Me.chkRunUpgradeScripts.AutoSize = True
        Me.chkRunUpgradeScripts.BackColor = System.Drawing.Color.Transparent
        Me.chkRunUpgradeScripts.Location = New System.Drawing.Point(8, 400)
        Me.chkRunUpgradeScripts.Name = "chkRunUpgradeScripts"
        Me.chkRunUpgradeScripts.Size = New System.Drawing.Size(339, 17)
        Me.chkRunUpgradeScripts.TabIndex = 36
        Me.chkRunUpgradeScripts.Text = "Run Upgrade Scripts   (Only those needed based on file versions)"
        Me.chkRunUpgradeScripts.UseVisualStyleBackColor = False
        '
        'grpDatabaseNameChanges
        '
        Me.grpDatabaseNameChanges.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpDatabaseNameChanges.BackColor = System.Drawing.Color.Transparent
        Me.grpDatabaseNameChanges.BindableValue = CType(Nothing, System.Nullable(Of Integer))
        Me.grpDatabaseNameChanges.Controls.Add(Me.btnUnitTests)
        Me.grpDatabaseNameChanges.Controls.Add(Me.txtDBNameMain)
        Me.grpDatabaseNameChanges.Controls.Add(Me.Label6)
        Me.grpDatabaseNameChanges.Controls.Add(Me.Label3)
        Me.grpDatabaseNameChanges.Controls.Add(Me.txtDBNameOffline)
        Me.grpDatabaseNameChanges.Controls.Add(Me.txtDBNameMessageStore)
        Me.grpDatabaseNameChanges.Controls.Add(Me.Label4)
        Me.grpDatabaseNameChanges.Location = New System.Drawing.Point(6, 212)
        Me.grpDatabaseNameChanges.Name = "grpDatabaseNameChanges"
        Me.grpDatabaseNameChanges.Size = New System.Drawing.Size(434, 72)
        Me.grpDatabaseNameChanges.TabIndex = 35
        Me.grpDatabaseNameChanges.Text = "Database Name Changes..."
        '
        'btnUnitTests
        '
        Me.btnUnitTests.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnUnitTests.Location = New System.Drawing.Point(306, 41)
        Me.btnUnitTests.MaximumSize = New System.Drawing.Size(9999, 26)
        Me.btnUnitTests.MinimumSize = New System.Drawing.Size(0, 26)
        Me.btnUnitTests.Name = "btnUnitTests"
        Me.btnUnitTests.Size = New System.Drawing.Size(62, 26)
        Me.btnUnitTests.StandardButtonSize = StandardButtonSize.SmallCustomWidth
        Me.btnUnitTests.TabIndex = 39
        Me.btnUnitTests.Tag = btnUnitTests_Settings
        Me.btnUnitTests.Text = "Unit Test"
        Me.btnUnitTests.ToolTipText = "Enter names and locations of what the Local Unit Test Databases would be"
        '
        'txtDBNameMain
        '
        Me.txtDBNameMain.Location = New System.Drawing.Point(95, 18)
        Me.txtDBNameMain.Name = "txtDBNameMain"
        Me.txtDBNameMain.Size = New System.Drawing.Size(111, 21)
        Me.txtDBNameMain.TabIndex = 28
        Me.txtDBNameMain.Tag = txtDBNameMain_Settings
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(8, 47)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(43, 13)
        Me.Label6.TabIndex = 34
        Me.Label6.Text = "Offline:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 21)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(33, 13)
        Me.Label3.TabIndex = 29
        Me.Label3.Text = "Main:"
        '
        'txtDBNameOffline
        '
        Me.txtDBNameOffline.Location = New System.Drawing.Point(95, 44)
        Me.txtDBNameOffline.Name = "txtDBNameOffline"
        Me.txtDBNameOffline.Size = New System.Drawing.Size(111, 21)
        Me.txtDBNameOffline.TabIndex = 33
        Me.txtDBNameOffline.Tag = txtDBNameOffline_Settings
        '
        'txtDBNameMessageStore
        '
        Me.txtDBNameMessageStore.Location = New System.Drawing.Point(307, 18)
        Me.txtDBNameMessageStore.Name = "txtDBNameMessageStore"
        Me.txtDBNameMessageStore.Size = New System.Drawing.Size(111, 21)
        Me.txtDBNameMessageStore.TabIndex = 30
        Me.txtDBNameMessageStore.Tag = txtDBNameMessageStore_Settings
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(220, 21)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(82, 13)
        Me.Label4.TabIndex = 31
        Me.Label4.Text = "Message Store:"
        '
        'chkCheckDBVersions
        '
        Me.chkCheckDBVersions.AutoSize = True
        Me.chkCheckDBVersions.BackColor = System.Drawing.Color.Transparent
        Me.chkCheckDBVersions.Location = New System.Drawing.Point(8, 360)
        Me.chkCheckDBVersions.Name = "chkCheckDBVersions"
        Me.chkCheckDBVersions.Size = New System.Drawing.Size(147, 17)
        Me.chkCheckDBVersions.TabIndex = 27
        Me.chkCheckDBVersions.Text = "Check Database Versions"
        Me.chkCheckDBVersions.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(223, 189)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(73, 13)
        Me.Label2.TabIndex = 26
        Me.Label2.Text = "DB Password:"
        '
        'txtDBPassword
        '
        Me.txtDBPassword.Location = New System.Drawing.Point(310, 186)
        Me.txtDBPassword.Name = "txtDBPassword"
        Me.txtDBPassword.Size = New System.Drawing.Size(112, 21)
        Me.txtDBPassword.TabIndex = 25
        Me.txtDBPassword.Tag = txtDBPassword_Settings
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(11, 189)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(79, 13)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "DB User Name:"
        '
        'txtDBUserName
        '
        Me.txtDBUserName.Location = New System.Drawing.Point(98, 186)
        Me.txtDBUserName.Name = "txtDBUserName"
        Me.txtDBUserName.Size = New System.Drawing.Size(111, 21)
        Me.txtDBUserName.TabIndex = 23
        Me.txtDBUserName.Tag = txtDBUserName_Settings
        '
        'chkShowDevelPanel
        '
        Me.chkShowDevelPanel.AutoSize = True
        Me.chkShowDevelPanel.BackColor = System.Drawing.Color.Transparent
        Me.chkShowDevelPanel.Location = New System.Drawing.Point(8, 300)
        Me.chkShowDevelPanel.Name = "chkShowDevelPanel"
        Me.chkShowDevelPanel.Size = New System.Drawing.Size(153, 17)
        Me.chkShowDevelPanel.TabIndex = 22
        Me.chkShowDevelPanel.Text = "Show Devel Context Panel"
        Me.chkShowDevelPanel.UseVisualStyleBackColor = False
        '
        'chkForceExecuteApplicationEvents
        '
        Me.chkForceExecuteApplicationEvents.AutoSize = True
        Me.chkForceExecuteApplicationEvents.BackColor = System.Drawing.Color.Transparent
        Me.chkForceExecuteApplicationEvents.Location = New System.Drawing.Point(8, 340)
        Me.chkForceExecuteApplicationEvents.Name = "chkForceExecuteApplicationEvents"
        Me.chkForceExecuteApplicationEvents.Size = New System.Drawing.Size(194, 17)
        Me.chkForceExecuteApplicationEvents.TabIndex = 21
        Me.chkForceExecuteApplicationEvents.Text = "Force Executing Application Events"
        Me.chkForceExecuteApplicationEvents.UseVisualStyleBackColor = False
        '
        'chkIgnoreIsDevelopmentEnvironment
        '
        Me.chkIgnoreIsDevelopmentEnvironment.AutoSize = True
        Me.chkIgnoreIsDevelopmentEnvironment.BackColor = System.Drawing.Color.Transparent
        Me.chkIgnoreIsDevelopmentEnvironment.Location = New System.Drawing.Point(188, 300)
        Me.chkIgnoreIsDevelopmentEnvironment.Name = "chkIgnoreIsDevelopmentEnvironment"
        Me.chkIgnoreIsDevelopmentEnvironment.Size = New System.Drawing.Size(199, 17)
        Me.chkIgnoreIsDevelopmentEnvironment.TabIndex = 20
        Me.chkIgnoreIsDevelopmentEnvironment.Text = "Ignore Is Development Environment"
        Me.chkIgnoreIsDevelopmentEnvironment.UseVisualStyleBackColor = False
        '
        'grpDBLocation
        '
        Me.grpDBLocation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpDBLocation.BackColor = System.Drawing.Color.Transparent
        Me.grpDBLocation.BindableValue = CType(Nothing, System.Nullable(Of Integer))
        Me.grpDBLocation.Controls.Add(Me.txtTestDBLocation)
        Me.grpDBLocation.Controls.Add(Me.optDBTest)
        Me.grpDBLocation.Controls.Add(Me.txtOtherDBLocation)
        Me.grpDBLocation.Controls.Add(Me.optDBOther)
        Me.grpDBLocation.Controls.Add(Me.optDBLocal)
        Me.grpDBLocation.Controls.Add(Me.optDBServer)
        Me.grpDBLocation.Location = New System.Drawing.Point(6, 82)
        Me.grpDBLocation.Name = "grpDBLocation"
        Me.grpDBLocation.Size = New System.Drawing.Size(434, 98)
        Me.grpDBLocation.TabIndex = 2
        Me.grpDBLocation.Text = "DB Location"
        '
        'txtTestDBLocation
        '
        Me.txtTestDBLocation.Enabled = False
        Me.txtTestDBLocation.Location = New System.Drawing.Point(92, 66)
        Me.txtTestDBLocation.Name = "txtTestDBLocation"
        Me.txtTestDBLocation.ReadOnly = True
        Me.txtTestDBLocation.Size = New System.Drawing.Size(180, 21)
        Me.txtTestDBLocation.TabIndex = 24
        Me.txtTestDBLocation.Tag = txtTestDBLocation_Settings
        '
        'optDBTest
        '
        Me.optDBTest.AutoSize = True
        Me.optDBTest.Location = New System.Drawing.Point(9, 66)
        Me.optDBTest.Name = "optDBTest"
        Me.optDBTest.Size = New System.Drawing.Size(46, 18)
        Me.optDBTest.TabIndex = 23
        Me.optDBTest.Text = "Test:"
        '
        'txtOtherDBLocation
        '
        Me.txtOtherDBLocation.Location = New System.Drawing.Point(92, 43)
        Me.txtOtherDBLocation.Name = "txtOtherDBLocation"
        Me.txtOtherDBLocation.Size = New System.Drawing.Size(180, 21)
        Me.txtOtherDBLocation.TabIndex = 22
        Me.txtOtherDBLocation.Tag = txtOtherDBLocation_Settings
        '
        'optDBOther
        '
        Me.optDBOther.AutoSize = True
        Me.optDBOther.Location = New System.Drawing.Point(9, 43)
        Me.optDBOther.Name = "optDBOther"
        Me.optDBOther.Size = New System.Drawing.Size(53, 18)
        Me.optDBOther.TabIndex = 2
        Me.optDBOther.Text = "Other:"
        '
        'optDBLocal
        '
        Me.optDBLocal.AutoSize = True
        Me.optDBLocal.Location = New System.Drawing.Point(304, 20)
        Me.optDBLocal.Name = "optDBLocal"
        Me.optDBLocal.Size = New System.Drawing.Size(61, 18)
        Me.optDBLocal.TabIndex = 1
        Me.optDBLocal.Text = """(Local)"""
        '
        'optDBServer
        '
        Me.optDBServer.AutoSize = True
        Me.optDBServer.Checked = True
        Me.optDBServer.Location = New System.Drawing.Point(9, 20)
        Me.optDBServer.Name = "optDBServer"
        Me.optDBServer.Size = New System.Drawing.Size(149, 18)
        Me.optDBServer.TabIndex = 0
        Me.optDBServer.TabStop = True
        Me.optDBServer.Text = "Default Server (DB Config)"
        '
        'grpLoginType
        '
        Me.grpLoginType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpLoginType.BackColor = System.Drawing.Color.Transparent
        Me.grpLoginType.BindableValue = CType(Nothing, System.Nullable(Of Integer))
        Me.grpLoginType.Controls.Add(Me.optLoginDefault)
        Me.grpLoginType.Controls.Add(Me.optLoginFormLDAP)
        Me.grpLoginType.Controls.Add(Me.optLoginForm)
        Me.grpLoginType.Controls.Add(Me.optLoginWindows)
        Me.grpLoginType.Location = New System.Drawing.Point(6, 6)
        Me.grpLoginType.Name = "grpLoginType"
        Me.grpLoginType.Size = New System.Drawing.Size(434, 72)
        Me.grpLoginType.TabIndex = 1
        Me.grpLoginType.Text = "Login Type"
        '
        'optLoginDefault
        '
        Me.optLoginDefault.AutoSize = True
        Me.optLoginDefault.Checked = True
        Me.optLoginDefault.Location = New System.Drawing.Point(9, 19)
        Me.optLoginDefault.Name = "optLoginDefault"
        Me.optLoginDefault.Size = New System.Drawing.Size(144, 18)
        Me.optLoginDefault.TabIndex = 3
        Me.optLoginDefault.TabStop = True
        Me.optLoginDefault.Text = "Default (System Settings)"
        '
        'optLoginFormLDAP
        '
        Me.optLoginFormLDAP.AutoSize = True
        Me.optLoginFormLDAP.Location = New System.Drawing.Point(159, 42)
        Me.optLoginFormLDAP.Name = "optLoginFormLDAP"
        Me.optLoginFormLDAP.Size = New System.Drawing.Size(129, 18)
        Me.optLoginFormLDAP.TabIndex = 2
        Me.optLoginFormLDAP.Text = "Login Form using LDAP"
        '
        'optLoginForm
        '
        Me.optLoginForm.AutoSize = True
        Me.optLoginForm.Location = New System.Drawing.Point(80, 42)
        Me.optLoginForm.Name = "optLoginForm"
        Me.optLoginForm.Size = New System.Drawing.Size(73, 18)
        Me.optLoginForm.TabIndex = 1
        Me.optLoginForm.Text = "Login Form"
        '
        'optLoginWindows
        '
        Me.optLoginWindows.AutoSize = True
        Me.optLoginWindows.Location = New System.Drawing.Point(9, 42)
        Me.optLoginWindows.Name = "optLoginWindows"
        Me.optLoginWindows.Size = New System.Drawing.Size(64, 18)
        Me.optLoginWindows.TabIndex = 0
        Me.optLoginWindows.Text = "Windows"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(361, 488)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 32)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Tag = btnCancel_Settings
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.ToolTipText = "Don't make any changes to the Previously saved Developer options"
        '
        'btnDefaults
        '
        Me.btnDefaults.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDefaults.Location = New System.Drawing.Point(5, 488)
        Me.btnDefaults.MaximumSize = New System.Drawing.Size(9999, 32)
        Me.btnDefaults.MinimumSize = New System.Drawing.Size(0, 32)
        Me.btnDefaults.Name = "btnDefaults"
        Me.btnDefaults.Size = New System.Drawing.Size(62, 32)
        Me.btnDefaults.StandardButtonSize = StandardButtonSize.RegularCustomWidth
        Me.btnDefaults.TabIndex = 4
        Me.btnDefaults.Tag = btnDefaults_Settings
        Me.btnDefaults.Text = "Defaults"
        Me.btnDefaults.ToolTipText = "Back to System Default Settings"
        '
        'FENSALIXStartupOptionsForm
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(462, 525)
        Me.Controls.Add(Me.btnDefaults)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.FensalixTab1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FENSALIXStartupOptionsForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FENSALIX Startup Options"
        Me.TopMost = True
        CType(Me.FensalixTab1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FensalixTab1.ResumeLayout(False)
        Me.UiTabPage1.ResumeLayout(False)
        Me.UiTabPage1.PerformLayout()
        CType(Me.grpDatabaseNameChanges, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDatabaseNameChanges.ResumeLayout(False)
        Me.grpDatabaseNameChanges.PerformLayout()
        CType(Me.grpDBLocation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDBLocation.ResumeLayout(False)
        Me.grpDBLocation.PerformLayout()
        CType(Me.grpLoginType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLoginType.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents FensalixTab1 As FENSALIXTab
    Public WithEvents UiTabPage1 As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents grpLoginType As TorbeRel.BrivaBex.FENSALIXGroupBox
    Public WithEvents optLoginFormLDAP As TorbeRel.BrivaBex.FENSALIXRadioButton
    Public WithEvents optLoginForm As TorbeRel.BrivaBex.FENSALIXRadioButton
    Public WithEvents optLoginWindows As TorbeRel.BrivaBex.FENSALIXRadioButton
    Public WithEvents grpDBLocation As TorbeRel.BrivaBex.FENSALIXGroupBox
    Public WithEvents optDBLocal As TorbeRel.BrivaBex.FENSALIXRadioButton
    Public WithEvents optDBServer As TorbeRel.BrivaBex.FENSALIXRadioButton
    Public WithEvents optDBOther As TorbeRel.BrivaBex.FENSALIXRadioButton
    Public WithEvents txtOtherDBLocation As TorbeRel.BrivaBex.FENSALIXEditBox
    Public WithEvents btnOK As FENSALIXButton
    Public WithEvents chkShowDevelPanel As System.Windows.Forms.CheckBox
    Public WithEvents chkForceExecuteApplicationEvents As System.Windows.Forms.CheckBox
    Public WithEvents chkIgnoreIsDevelopmentEnvironment As System.Windows.Forms.CheckBox
    Public WithEvents btnCancel As TorbeRel.BrivaBex.FENSALIXButton
    Public WithEvents optLoginDefault As TorbeRel.BrivaBex.FENSALIXRadioButton
    Public WithEvents btnDefaults As TorbeRel.BrivaBex.FENSALIXButton
    Public WithEvents txtTestDBLocation As TorbeRel.BrivaBex.FENSALIXEditBox
    Public WithEvents optDBTest As TorbeRel.BrivaBex.FENSALIXRadioButton
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents txtDBPassword As TorbeRel.BrivaBex.FENSALIXEditBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents txtDBUserName As TorbeRel.BrivaBex.FENSALIXEditBox
    Public WithEvents chkCheckDBVersions As System.Windows.Forms.CheckBox
    Public WithEvents grpDatabaseNameChanges As TorbeRel.BrivaBex.FENSALIXGroupBox
    Public WithEvents txtDBNameMain As TorbeRel.BrivaBex.FENSALIXEditBox
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents txtDBNameOffline As TorbeRel.BrivaBex.FENSALIXEditBox
    Public WithEvents txtDBNameMessageStore As TorbeRel.BrivaBex.FENSALIXEditBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents chkRunUpgradeScripts As System.Windows.Forms.CheckBox
    Public WithEvents btnCheckChanges As TorbeRel.BrivaBex.FENSALIXButton
    Public WithEvents btnUnitTests As TorbeRel.BrivaBex.FENSALIXButton
    Public WithEvents chkEnsureUserNameExists As System.Windows.Forms.CheckBox
    Public WithEvents chkCreateDatabase As System.Windows.Forms.CheckBox
End Class
