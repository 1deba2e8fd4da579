<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXActiveDirectoryUserAccountConfigurationPanel
    Inherits CCCbaseActionConfigurationPanel(Of EvlaVan.TorbeRel.VallaDor.FENSALIXActiveDirectoryUserAccountActionData)

    'UserControl overrides dispose to clean up the component list.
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
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXActiveDirectoryUserAccountConfigurationPanel))
        Me.optCreateMailbox = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optMoveAccount = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optDisableAccount = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.pnlDataSourceFilter = New EvlaVan.TorbeRel.BrivaBex.FENSALIXDataSourceFilter()
        Me.lblDataSource = New System.Windows.Forms.Label()
        Me.cboDataSource = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnCombo()
        Me.tabPowershellScript = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab()
        Me.pgDetails = New Janus.Windows.UI.Tab.UITabPage()
        Me.optExchange2010 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optExchange2007 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.pnlUsername = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.lblMailbox_OU = New System.Windows.Forms.Label()
        Me.txtMailbox_OU = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.lblMailbox_domain = New System.Windows.Forms.Label()
        Me.txtMailbox_Domain = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtMailbox_Username = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.lblMailbox_Username = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblMailbox_Password = New System.Windows.Forms.Label()
        Me.txtMailbox_Password = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.txtMailbox_Database = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.lblMailbox_Database = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.lblMailbox_Firstnames = New System.Windows.Forms.Label()
        Me.txtMailbox_Firstnames = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.lblMailbox_Surname = New System.Windows.Forms.Label()
        Me.txtMainbox_Surname = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.txtUsername = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.lblUsername = New System.Windows.Forms.Label()
        Me.txtLDAPPath = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.lblLPDALPath = New System.Windows.Forms.Label()
        Me.pgOther = New Janus.Windows.UI.Tab.UITabPage()
        Me.txtToAddress = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.lblToAddress = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.pgScriptTemplate = New Janus.Windows.UI.Tab.UITabPage()
        Me.txtScript = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        CType(Me.cboDataSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabPowershellScript, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPowershellScript.SuspendLayout()
        Me.pgDetails.SuspendLayout()
        Me.pnlUsername.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.pgOther.SuspendLayout()
        Me.pgScriptTemplate.SuspendLayout()
        Me.SuspendLayout()
        '
        'optCreateMailbox
        '
        Me.optCreateMailbox.Location = New System.Drawing.Point(226, 6)
        Me.optCreateMailbox.Name = "optCreateMailbox"
        Me.optCreateMailbox.Size = New System.Drawing.Size(104, 23)
        Me.optCreateMailbox.TabIndex = 2
        Me.optCreateMailbox.Text = "Create Mailbox"
        '
        'optMoveAccount
        '
        Me.optMoveAccount.Location = New System.Drawing.Point(116, 6)
        Me.optMoveAccount.Name = "optMoveAccount"
        Me.optMoveAccount.Size = New System.Drawing.Size(104, 23)
        Me.optMoveAccount.TabIndex = 1
        Me.optMoveAccount.Text = "Move Account"
        '
        'optDisableAccount
        '
        Me.optDisableAccount.Checked = True
        Me.optDisableAccount.Location = New System.Drawing.Point(6, 6)
        Me.optDisableAccount.Name = "optDisableAccount"
        Me.optDisableAccount.Size = New System.Drawing.Size(104, 23)
        Me.optDisableAccount.TabIndex = 0
        Me.optDisableAccount.TabStop = True
        Me.optDisableAccount.Text = "Disable Account"
        '
        'pnlDataSourceFilter
        '
        Me.pnlDataSourceFilter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlDataSourceFilter.BackColor = System.Drawing.Color.Transparent
        Me.pnlDataSourceFilter.CaptionOverride = Nothing
        Me.pnlDataSourceFilter.Location = New System.Drawing.Point(6, 61)
        Me.pnlDataSourceFilter.Name = "pnlDataSourceFilter"
        Me.pnlDataSourceFilter.Size = New System.Drawing.Size(487, 80)
        Me.pnlDataSourceFilter.TabIndex = 5
        '
        'lblDataSource
        '
        Me.lblDataSource.AutoSize = True
        Me.lblDataSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataSource.Location = New System.Drawing.Point(6, 38)
        Me.lblDataSource.Name = "lblDataSource"
        Me.lblDataSource.Size = New System.Drawing.Size(82, 13)
        Me.lblDataSource.TabIndex = 3
        Me.lblDataSource.Text = "Data Source:"
        '
        'cboDataSource
        '
        Me.cboDataSource.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        GridEXLayout1.LayoutString = resources.GetString("cboDataSource_DesignTimeLayout.LayoutString")
        Me.cboDataSource.DesignTimeLayout = GridEXLayout1
        Me.cboDataSource.Location = New System.Drawing.Point(94, 35)
        Me.cboDataSource.Name = "cboDataSource"
        Me.cboDataSource.SelectedIndex = -1
        Me.cboDataSource.SelectedItem = Nothing
        Me.cboDataSource.Size = New System.Drawing.Size(392, 20)
        Me.cboDataSource.TabIndex = 4
        '
        'tabPowershellScript
        '
        Me.tabPowershellScript.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabPowershellScript.BackColor = System.Drawing.Color.Transparent
        Me.tabPowershellScript.Location = New System.Drawing.Point(6, 147)
        Me.tabPowershellScript.Name = "tabPowershellScript"
        Me.tabPowershellScript.Size = New System.Drawing.Size(487, 180)
        Me.tabPowershellScript.TabIndex = 6
        Me.tabPowershellScript.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pgDetails, Me.pgOther, Me.pgScriptTemplate})
        Me.tabPowershellScript.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.VS2005
        '
        'pgDetails
        '
        Me.pgDetails.Controls.Add(Me.optExchange2010)
        Me.pgDetails.Controls.Add(Me.optExchange2007)
        Me.pgDetails.Controls.Add(Me.pnlUsername)
        Me.pgDetails.Controls.Add(Me.txtUsername)
        Me.pgDetails.Controls.Add(Me.lblUsername)
        Me.pgDetails.Controls.Add(Me.txtLDAPPath)
        Me.pgDetails.Controls.Add(Me.lblLPDALPath)
        Me.pgDetails.Location = New System.Drawing.Point(1, 21)
        Me.pgDetails.Name = "pgDetails"
        Me.pgDetails.Padding = New System.Windows.Forms.Padding(3)
        Me.pgDetails.Size = New System.Drawing.Size(485, 158)
        Me.pgDetails.TabStop = True
        Me.pgDetails.Text = "Powershell Script Details"
        '
        'optExchange2010
        '
        Me.optExchange2010.BackColor = System.Drawing.Color.Transparent
        Me.optExchange2010.Checked = True
        Me.optExchange2010.Location = New System.Drawing.Point(150, 6)
        Me.optExchange2010.Name = "optExchange2010"
        Me.optExchange2010.Size = New System.Drawing.Size(141, 23)
        Me.optExchange2010.TabIndex = 2
        Me.optExchange2010.TabStop = True
        Me.optExchange2010.Text = "Exchange Server 2010"
        Me.optExchange2010.Visible = False
        '
        'optExchange2007
        '
        Me.optExchange2007.BackColor = System.Drawing.Color.Transparent
        Me.optExchange2007.Location = New System.Drawing.Point(6, 6)
        Me.optExchange2007.Name = "optExchange2007"
        Me.optExchange2007.Size = New System.Drawing.Size(142, 23)
        Me.optExchange2007.TabIndex = 0
        Me.optExchange2007.Text = "Exchange Server 2007"
        Me.optExchange2007.Visible = False
        '
        'pnlUsername
        '
        Me.pnlUsername.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlUsername.BackColor = System.Drawing.Color.Transparent
        Me.pnlUsername.ColumnCount = 2
        Me.pnlUsername.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.pnlUsername.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.pnlUsername.Controls.Add(Me.Panel7, 0, 2)
        Me.pnlUsername.Controls.Add(Me.Panel5, 0, 1)
        Me.pnlUsername.Controls.Add(Me.Panel1, 0, 0)
        Me.pnlUsername.Controls.Add(Me.Panel2, 1, 0)
        Me.pnlUsername.Controls.Add(Me.Panel3, 1, 1)
        Me.pnlUsername.Controls.Add(Me.Panel4, 1, 2)
        Me.pnlUsername.Controls.Add(Me.Panel6, 0, 3)
        Me.pnlUsername.Location = New System.Drawing.Point(1, 30)
        Me.pnlUsername.Name = "pnlUsername"
        Me.pnlUsername.RowCount = 4
        Me.pnlUsername.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.pnlUsername.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.pnlUsername.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.pnlUsername.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.pnlUsername.Size = New System.Drawing.Size(484, 124)
        Me.pnlUsername.TabIndex = 6
        Me.pnlUsername.Visible = False
        '
        'Panel7
        '
        Me.Panel7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel7.Controls.Add(Me.lblMailbox_OU)
        Me.Panel7.Controls.Add(Me.txtMailbox_OU)
        Me.Panel7.Location = New System.Drawing.Point(3, 65)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(236, 24)
        Me.Panel7.TabIndex = 4
        '
        'lblMailbox_OU
        '
        Me.lblMailbox_OU.AutoSize = True
        Me.lblMailbox_OU.BackColor = System.Drawing.Color.Transparent
        Me.lblMailbox_OU.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMailbox_OU.Location = New System.Drawing.Point(3, 6)
        Me.lblMailbox_OU.Name = "lblMailbox_OU"
        Me.lblMailbox_OU.Size = New System.Drawing.Size(26, 13)
        Me.lblMailbox_OU.TabIndex = 1
        Me.lblMailbox_OU.Text = "OU:"
        Me.lblMailbox_OU.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMailbox_OU
        '
        Me.txtMailbox_OU.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMailbox_OU.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.TextButton
        Me.txtMailbox_OU.ButtonText = "Change"
        Me.txtMailbox_OU.Location = New System.Drawing.Point(82, 3)
        Me.txtMailbox_OU.Name = "txtMailbox_OU"
        Me.txtMailbox_OU.Size = New System.Drawing.Size(150, 20)
        Me.txtMailbox_OU.TabIndex = 1
        '
        'Panel5
        '
        Me.Panel5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel5.Controls.Add(Me.lblMailbox_domain)
        Me.Panel5.Controls.Add(Me.txtMailbox_Domain)
        Me.Panel5.Location = New System.Drawing.Point(3, 34)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(236, 24)
        Me.Panel5.TabIndex = 2
        '
        'lblMailbox_domain
        '
        Me.lblMailbox_domain.AutoSize = True
        Me.lblMailbox_domain.BackColor = System.Drawing.Color.Transparent
        Me.lblMailbox_domain.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMailbox_domain.Location = New System.Drawing.Point(3, 6)
        Me.lblMailbox_domain.Name = "lblMailbox_domain"
        Me.lblMailbox_domain.Size = New System.Drawing.Size(53, 13)
        Me.lblMailbox_domain.TabIndex = 0
        Me.lblMailbox_domain.Text = "Domain:"
        Me.lblMailbox_domain.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMailbox_Domain
        '
        Me.txtMailbox_Domain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMailbox_Domain.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.TextButton
        Me.txtMailbox_Domain.ButtonText = "Change"
        Me.txtMailbox_Domain.Location = New System.Drawing.Point(82, 3)
        Me.txtMailbox_Domain.Name = "txtMailbox_Domain"
        Me.txtMailbox_Domain.Size = New System.Drawing.Size(150, 20)
        Me.txtMailbox_Domain.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.txtMailbox_Username)
        Me.Panel1.Controls.Add(Me.lblMailbox_Username)
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(236, 25)
        Me.Panel1.TabIndex = 0
        '
        'txtMailbox_Username
        '
        Me.txtMailbox_Username.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMailbox_Username.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.TextButton
        Me.txtMailbox_Username.ButtonText = "Change"
        Me.txtMailbox_Username.Location = New System.Drawing.Point(82, 3)
        Me.txtMailbox_Username.Name = "txtMailbox_Username"
        Me.txtMailbox_Username.Size = New System.Drawing.Size(150, 20)
        Me.txtMailbox_Username.TabIndex = 1
        '
        'lblMailbox_Username
        '
        Me.lblMailbox_Username.AutoSize = True
        Me.lblMailbox_Username.BackColor = System.Drawing.Color.Transparent
        Me.lblMailbox_Username.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMailbox_Username.Location = New System.Drawing.Point(3, 6)
        Me.lblMailbox_Username.Name = "lblMailbox_Username"
        Me.lblMailbox_Username.Size = New System.Drawing.Size(68, 13)
        Me.lblMailbox_Username.TabIndex = 0
        Me.lblMailbox_Username.Text = "Username:"
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.lblMailbox_Password)
        Me.Panel2.Controls.Add(Me.txtMailbox_Password)
        Me.Panel2.Location = New System.Drawing.Point(245, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(236, 25)
        Me.Panel2.TabIndex = 1
        '
        'lblMailbox_Password
        '
        Me.lblMailbox_Password.AutoSize = True
        Me.lblMailbox_Password.BackColor = System.Drawing.Color.Transparent
        Me.lblMailbox_Password.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMailbox_Password.Location = New System.Drawing.Point(3, 6)
        Me.lblMailbox_Password.Name = "lblMailbox_Password"
        Me.lblMailbox_Password.Size = New System.Drawing.Size(64, 13)
        Me.lblMailbox_Password.TabIndex = 1
        Me.lblMailbox_Password.Text = "Password:"
        '
        'txtMailbox_Password
        '
        Me.txtMailbox_Password.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMailbox_Password.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.TextButton
        Me.txtMailbox_Password.ButtonText = "Change"
        Me.txtMailbox_Password.Location = New System.Drawing.Point(83, 3)
        Me.txtMailbox_Password.Name = "txtMailbox_Password"
        Me.txtMailbox_Password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtMailbox_Password.Size = New System.Drawing.Size(149, 20)
        Me.txtMailbox_Password.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.Controls.Add(Me.txtMailbox_Database)
        Me.Panel3.Controls.Add(Me.lblMailbox_Database)
        Me.Panel3.Location = New System.Drawing.Point(245, 34)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(236, 25)
        Me.Panel3.TabIndex = 3
        '
        'txtMailbox_Database
        '
        Me.txtMailbox_Database.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMailbox_Database.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.TextButton
        Me.txtMailbox_Database.ButtonText = "Change"
        Me.txtMailbox_Database.Location = New System.Drawing.Point(83, 4)
        Me.txtMailbox_Database.Name = "txtMailbox_Database"
        Me.txtMailbox_Database.Size = New System.Drawing.Size(149, 20)
        Me.txtMailbox_Database.TabIndex = 1
        '
        'lblMailbox_Database
        '
        Me.lblMailbox_Database.AutoSize = True
        Me.lblMailbox_Database.BackColor = System.Drawing.Color.Transparent
        Me.lblMailbox_Database.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMailbox_Database.Location = New System.Drawing.Point(2, 6)
        Me.lblMailbox_Database.Name = "lblMailbox_Database"
        Me.lblMailbox_Database.Size = New System.Drawing.Size(64, 13)
        Me.lblMailbox_Database.TabIndex = 0
        Me.lblMailbox_Database.Text = "Database:"
        Me.lblMailbox_Database.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel4.Controls.Add(Me.lblMailbox_Firstnames)
        Me.Panel4.Controls.Add(Me.txtMailbox_Firstnames)
        Me.Panel4.Location = New System.Drawing.Point(245, 65)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(236, 25)
        Me.Panel4.TabIndex = 5
        '
        'lblMailbox_Firstnames
        '
        Me.lblMailbox_Firstnames.AutoSize = True
        Me.lblMailbox_Firstnames.BackColor = System.Drawing.Color.Transparent
        Me.lblMailbox_Firstnames.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMailbox_Firstnames.Location = New System.Drawing.Point(3, 6)
        Me.lblMailbox_Firstnames.Name = "lblMailbox_Firstnames"
        Me.lblMailbox_Firstnames.Size = New System.Drawing.Size(73, 13)
        Me.lblMailbox_Firstnames.TabIndex = 0
        Me.lblMailbox_Firstnames.Text = "Firstnames:"
        Me.lblMailbox_Firstnames.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMailbox_Firstnames
        '
        Me.txtMailbox_Firstnames.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMailbox_Firstnames.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.TextButton
        Me.txtMailbox_Firstnames.ButtonText = "Change"
        Me.txtMailbox_Firstnames.Location = New System.Drawing.Point(83, 3)
        Me.txtMailbox_Firstnames.Name = "txtMailbox_Firstnames"
        Me.txtMailbox_Firstnames.Size = New System.Drawing.Size(149, 20)
        Me.txtMailbox_Firstnames.TabIndex = 1
        '
        'Panel6
        '
        Me.Panel6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel6.Controls.Add(Me.lblMailbox_Surname)
        Me.Panel6.Controls.Add(Me.txtMainbox_Surname)
        Me.Panel6.Location = New System.Drawing.Point(3, 96)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(236, 24)
        Me.Panel6.TabIndex = 6
        '
        'lblMailbox_Surname
        '
        Me.lblMailbox_Surname.AutoSize = True
        Me.lblMailbox_Surname.BackColor = System.Drawing.Color.Transparent
        Me.lblMailbox_Surname.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMailbox_Surname.Location = New System.Drawing.Point(3, 6)
        Me.lblMailbox_Surname.Name = "lblMailbox_Surname"
        Me.lblMailbox_Surname.Size = New System.Drawing.Size(61, 13)
        Me.lblMailbox_Surname.TabIndex = 0
        Me.lblMailbox_Surname.Text = "Surname:"
        Me.lblMailbox_Surname.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMainbox_Surname
        '
        Me.txtMainbox_Surname.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMainbox_Surname.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.TextButton
        Me.txtMainbox_Surname.ButtonText = "Change"
        Me.txtMainbox_Surname.Location = New System.Drawing.Point(82, 3)
        Me.txtMainbox_Surname.Name = "txtMainbox_Surname"
        Me.txtMainbox_Surname.Size = New System.Drawing.Size(150, 20)
        Me.txtMainbox_Surname.TabIndex = 1
        '
        'txtUsername
        '
        Me.txtUsername.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUsername.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.TextButton
        Me.txtUsername.ButtonText = "Change"
        Me.txtUsername.Location = New System.Drawing.Point(87, 6)
        Me.txtUsername.Name = "txtUsername"
        Me.txtUsername.Size = New System.Drawing.Size(392, 20)
        Me.txtUsername.TabIndex = 3
        '
        'lblUsername
        '
        Me.lblUsername.AutoSize = True
        Me.lblUsername.BackColor = System.Drawing.Color.Transparent
        Me.lblUsername.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUsername.Location = New System.Drawing.Point(6, 9)
        Me.lblUsername.Name = "lblUsername"
        Me.lblUsername.Size = New System.Drawing.Size(68, 13)
        Me.lblUsername.TabIndex = 0
        Me.lblUsername.Text = "Username:"
        '
        'txtLDAPPath
        '
        Me.txtLDAPPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLDAPPath.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.TextButton
        Me.txtLDAPPath.ButtonText = "Change"
        Me.txtLDAPPath.Location = New System.Drawing.Point(87, 32)
        Me.txtLDAPPath.Name = "txtLDAPPath"
        Me.txtLDAPPath.Size = New System.Drawing.Size(392, 20)
        Me.txtLDAPPath.TabIndex = 1
        Me.txtLDAPPath.Visible = False
        '
        'lblLPDALPath
        '
        Me.lblLPDALPath.AutoSize = True
        Me.lblLPDALPath.BackColor = System.Drawing.Color.Transparent
        Me.lblLPDALPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLPDALPath.Location = New System.Drawing.Point(6, 35)
        Me.lblLPDALPath.Name = "lblLPDALPath"
        Me.lblLPDALPath.Size = New System.Drawing.Size(66, 13)
        Me.lblLPDALPath.TabIndex = 0
        Me.lblLPDALPath.Text = "New Path:"
        Me.lblLPDALPath.Visible = False
        '
        'pgOther
        '
        Me.pgOther.Controls.Add(Me.txtToAddress)
        Me.pgOther.Controls.Add(Me.lblToAddress)
        Me.pgOther.Controls.Add(Me.Label7)
        Me.pgOther.Location = New System.Drawing.Point(1, 21)
        Me.pgOther.Name = "pgOther"
        Me.pgOther.Padding = New System.Windows.Forms.Padding(3)
        Me.pgOther.Size = New System.Drawing.Size(485, 158)
        Me.pgOther.TabStop = True
        Me.pgOther.Text = "Other"
        '
        'txtToAddress
        '
        Me.txtToAddress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtToAddress.Location = New System.Drawing.Point(87, 25)
        Me.txtToAddress.Name = "txtToAddress"
        Me.txtToAddress.Size = New System.Drawing.Size(392, 20)
        Me.txtToAddress.TabIndex = 7
        Me.txtToAddress.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'lblToAddress
        '
        Me.lblToAddress.AutoSize = True
        Me.lblToAddress.BackColor = System.Drawing.Color.Transparent
        Me.lblToAddress.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblToAddress.Location = New System.Drawing.Point(6, 29)
        Me.lblToAddress.Name = "lblToAddress"
        Me.lblToAddress.Size = New System.Drawing.Size(65, 13)
        Me.lblToAddress.TabIndex = 6
        Me.lblToAddress.Text = "To Address:"
        Me.lblToAddress.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(6, 9)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(468, 13)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "An email will be sent to the following address(s) if the user account already exi" & _
    "sts in the system."
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pgScriptTemplate
        '
        Me.pgScriptTemplate.Controls.Add(Me.txtScript)
        Me.pgScriptTemplate.Location = New System.Drawing.Point(1, 21)
        Me.pgScriptTemplate.Name = "pgScriptTemplate"
        Me.pgScriptTemplate.Padding = New System.Windows.Forms.Padding(3)
        Me.pgScriptTemplate.Size = New System.Drawing.Size(485, 158)
        Me.pgScriptTemplate.TabStop = True
        Me.pgScriptTemplate.Text = "Powershell Script Template"
        '
        'txtScript
        '
        Me.txtScript.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtScript.Location = New System.Drawing.Point(3, 3)
        Me.txtScript.Multiline = True
        Me.txtScript.Name = "txtScript"
        Me.txtScript.ReadOnly = True
        Me.txtScript.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtScript.Size = New System.Drawing.Size(479, 152)
        Me.txtScript.TabIndex = 11
        '
        'FENSALIXActiveDirectoryUserAccountConfigurationPanel
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.optCreateMailbox)
        Me.Controls.Add(Me.optMoveAccount)
        Me.Controls.Add(Me.tabPowershellScript)
        Me.Controls.Add(Me.optDisableAccount)
        Me.Controls.Add(Me.lblDataSource)
        Me.Controls.Add(Me.cboDataSource)
        Me.Controls.Add(Me.pnlDataSourceFilter)
        Me.Name = "FENSALIXActiveDirectoryUserAccountConfigurationPanel"
        Me.Size = New System.Drawing.Size(500, 333)
        CType(Me.cboDataSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabPowershellScript, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPowershellScript.ResumeLayout(False)
        Me.pgDetails.ResumeLayout(False)
        Me.pgDetails.PerformLayout()
        Me.pnlUsername.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.pgOther.ResumeLayout(False)
        Me.pgOther.PerformLayout()
        Me.pgScriptTemplate.ResumeLayout(False)
        Me.pgScriptTemplate.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents optCreateMailbox As FENSALIXRadioButton
    Friend WithEvents optMoveAccount As FENSALIXRadioButton
    Friend WithEvents optDisableAccount As FENSALIXRadioButton
    Friend WithEvents pnlDataSourceFilter As BrivaBex.FENSALIXDataSourceFilter
    Friend WithEvents lblDataSource As System.Windows.Forms.Label
    Friend WithEvents cboDataSource As BrivaBex.FENSALIXMultiColumnCombo
    Friend WithEvents tabPowershellScript As BrivaBex.FENSALIXTab
    Friend WithEvents pgDetails As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents txtUsername As BrivaBex.FENSALIXEditBox
    Friend WithEvents lblUsername As System.Windows.Forms.Label
    Friend WithEvents txtLDAPPath As BrivaBex.FENSALIXEditBox
    Friend WithEvents lblLPDALPath As System.Windows.Forms.Label
    Friend WithEvents pgScriptTemplate As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents txtScript As BrivaBex.FENSALIXEditBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtToAddress As BrivaBex.FENSALIXEditBox
    Friend WithEvents lblToAddress As System.Windows.Forms.Label
    Friend WithEvents optExchange2007 As FENSALIXRadioButton
    Friend WithEvents optExchange2010 As FENSALIXRadioButton
    Friend WithEvents pnlUsername As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents lblMailbox_Firstnames As System.Windows.Forms.Label
    Friend WithEvents txtMailbox_Firstnames As BrivaBex.FENSALIXEditBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtMailbox_Username As BrivaBex.FENSALIXEditBox
    Friend WithEvents lblMailbox_Username As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents txtMailbox_Database As BrivaBex.FENSALIXEditBox
    Friend WithEvents lblMailbox_Database As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblMailbox_Password As System.Windows.Forms.Label
    Friend WithEvents txtMailbox_Password As BrivaBex.FENSALIXEditBox
    Friend WithEvents pgOther As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents lblMailbox_domain As System.Windows.Forms.Label
    Friend WithEvents txtMailbox_Domain As BrivaBex.FENSALIXEditBox
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents lblMailbox_Surname As System.Windows.Forms.Label
    Friend WithEvents txtMainbox_Surname As BrivaBex.FENSALIXEditBox
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents lblMailbox_OU As System.Windows.Forms.Label
    Friend WithEvents txtMailbox_OU As BrivaBex.FENSALIXEditBox
End Class
