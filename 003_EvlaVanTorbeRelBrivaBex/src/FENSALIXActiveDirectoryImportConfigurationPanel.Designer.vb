Imports EvlaVan.TorbeRel.VallaDor

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXActiveDirectoryImportConfigurationPanel
    Inherits CCCbaseActionConfigurationPanel(Of FENSALIXActiveDirectoryImportActionData)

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
        Me.grpDetails = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.grpPasswordOptions = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.txtNewAccountCustomPassword = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.lblNewAccountCustomPassword = New System.Windows.Forms.Label()
        Me.optNewAccountPasswordOption_UseCustomPassword = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optNewAccountPasswordOption_UseUserName = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optNewAccountPasswordOption_LeavePasswordBlank = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.chkNewAccountForceChangePassword = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.chkOverwrite = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.chkIncludeDisabled = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.chkImportUser = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.chkImportGroup = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.optPowershell = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optADO = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.chkUseFilter = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.txtDomain = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtFilter_Groups = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.grpFilters = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.btnBrowse_Group = New Janus.Windows.EditControls.UIButton()
        Me.btnEdit_Group = New Janus.Windows.EditControls.UIButton()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtFilter_Users = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnBrowse_User = New Janus.Windows.EditControls.UIButton()
        Me.btnEdit_User = New Janus.Windows.EditControls.UIButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblGroup = New System.Windows.Forms.Label()
        Me.tabFilter = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab()
        Me.pgADO = New Janus.Windows.UI.Tab.UITabPage()
        Me.pgPowershell = New Janus.Windows.UI.Tab.UITabPage()
        Me.tabPowershellOptions = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab()
        Me.pgGroups = New Janus.Windows.UI.Tab.UITabPage()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtPSScript_Groups = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.txtPSFilter_Groups = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.lblFilter_Groups = New System.Windows.Forms.Label()
        Me.pgUsers = New Janus.Windows.UI.Tab.UITabPage()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtPSScript_Users = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.txtPSFilter_Users = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.grpFilterOptions = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        CType(Me.grpDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDetails.SuspendLayout()
        CType(Me.grpPasswordOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPasswordOptions.SuspendLayout()
        CType(Me.grpFilters, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFilters.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.tabFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabFilter.SuspendLayout()
        Me.pgADO.SuspendLayout()
        Me.pgPowershell.SuspendLayout()
        CType(Me.tabPowershellOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPowershellOptions.SuspendLayout()
        Me.pgGroups.SuspendLayout()
        Me.pgUsers.SuspendLayout()
        CType(Me.grpFilterOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFilterOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpDetails
        '
        Me.grpDetails.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpDetails.BindableValue = Nothing
        Me.grpDetails.Controls.Add(Me.grpPasswordOptions)
        Me.grpDetails.Controls.Add(Me.chkOverwrite)
        Me.grpDetails.Controls.Add(Me.chkIncludeDisabled)
        Me.grpDetails.Controls.Add(Me.chkImportUser)
        Me.grpDetails.Controls.Add(Me.chkImportGroup)
        Me.grpDetails.Location = New System.Drawing.Point(6, 32)
        Me.grpDetails.Name = "grpDetails"
        Me.grpDetails.Size = New System.Drawing.Size(668, 125)
        Me.grpDetails.TabIndex = 2
        Me.grpDetails.Text = "Import Details"
        '
        'grpPasswordOptions
        '
        Me.grpPasswordOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpPasswordOptions.BindableValue = Nothing
        Me.grpPasswordOptions.Controls.Add(Me.txtNewAccountCustomPassword)
        Me.grpPasswordOptions.Controls.Add(Me.lblNewAccountCustomPassword)
        Me.grpPasswordOptions.Controls.Add(Me.optNewAccountPasswordOption_UseCustomPassword)
        Me.grpPasswordOptions.Controls.Add(Me.optNewAccountPasswordOption_UseUserName)
        Me.grpPasswordOptions.Controls.Add(Me.optNewAccountPasswordOption_LeavePasswordBlank)
        Me.grpPasswordOptions.Controls.Add(Me.chkNewAccountForceChangePassword)
        Me.grpPasswordOptions.Location = New System.Drawing.Point(7, 48)
        Me.grpPasswordOptions.Name = "grpPasswordOptions"
        Me.grpPasswordOptions.Size = New System.Drawing.Size(655, 71)
        Me.grpPasswordOptions.TabIndex = 4
        Me.grpPasswordOptions.Text = "Password Options (New System User Accounts Only)"
        '
        'txtNewAccountCustomPassword
        '
        Me.txtNewAccountCustomPassword.Location = New System.Drawing.Point(444, 47)
        Me.txtNewAccountCustomPassword.Name = "txtNewAccountCustomPassword"
        Me.txtNewAccountCustomPassword.Size = New System.Drawing.Size(137, 20)
        Me.txtNewAccountCustomPassword.TabIndex = 5
        '
        'lblNewAccountCustomPassword
        '
        Me.lblNewAccountCustomPassword.AutoSize = True
        Me.lblNewAccountCustomPassword.Location = New System.Drawing.Point(345, 48)
        Me.lblNewAccountCustomPassword.Name = "lblNewAccountCustomPassword"
        Me.lblNewAccountCustomPassword.Size = New System.Drawing.Size(93, 13)
        Me.lblNewAccountCustomPassword.TabIndex = 4
        Me.lblNewAccountCustomPassword.Text = "Default Password:"
        '
        'optNewAccountPasswordOption_UseCustomPassword
        '
        Me.optNewAccountPasswordOption_UseCustomPassword.Location = New System.Drawing.Point(345, 19)
        Me.optNewAccountPasswordOption_UseCustomPassword.Name = "optNewAccountPasswordOption_UseCustomPassword"
        Me.optNewAccountPasswordOption_UseCustomPassword.Size = New System.Drawing.Size(190, 23)
        Me.optNewAccountPasswordOption_UseCustomPassword.TabIndex = 2
        Me.optNewAccountPasswordOption_UseCustomPassword.Text = "Use a Custom Default Password"
        '
        'optNewAccountPasswordOption_UseUserName
        '
        Me.optNewAccountPasswordOption_UseUserName.Location = New System.Drawing.Point(142, 19)
        Me.optNewAccountPasswordOption_UseUserName.Name = "optNewAccountPasswordOption_UseUserName"
        Me.optNewAccountPasswordOption_UseUserName.Size = New System.Drawing.Size(197, 23)
        Me.optNewAccountPasswordOption_UseUserName.TabIndex = 1
        Me.optNewAccountPasswordOption_UseUserName.Text = "Use the User Name as the Password"
        '
        'optNewAccountPasswordOption_LeavePasswordBlank
        '
        Me.optNewAccountPasswordOption_LeavePasswordBlank.Location = New System.Drawing.Point(5, 19)
        Me.optNewAccountPasswordOption_LeavePasswordBlank.Name = "optNewAccountPasswordOption_LeavePasswordBlank"
        Me.optNewAccountPasswordOption_LeavePasswordBlank.Size = New System.Drawing.Size(131, 23)
        Me.optNewAccountPasswordOption_LeavePasswordBlank.TabIndex = 0
        Me.optNewAccountPasswordOption_LeavePasswordBlank.Text = "Leave Password Blank"
        '
        'chkNewAccountForceChangePassword
        '
        Me.chkNewAccountForceChangePassword.Checked = True
        Me.chkNewAccountForceChangePassword.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNewAccountForceChangePassword.Location = New System.Drawing.Point(5, 44)
        Me.chkNewAccountForceChangePassword.Name = "chkNewAccountForceChangePassword"
        Me.chkNewAccountForceChangePassword.Size = New System.Drawing.Size(151, 23)
        Me.chkNewAccountForceChangePassword.TabIndex = 3
        Me.chkNewAccountForceChangePassword.Text = "Force Change Password"
        Me.chkNewAccountForceChangePassword.ToolTipText = "If the application is using a logon form then the user will be forced to change th" & _
    "eir password on next login if this is ticked"
        '
        'chkOverwrite
        '
        Me.chkOverwrite.Location = New System.Drawing.Point(352, 19)
        Me.chkOverwrite.Name = "chkOverwrite"
        Me.chkOverwrite.Size = New System.Drawing.Size(104, 23)
        Me.chkOverwrite.TabIndex = 3
        Me.chkOverwrite.Text = "Overwrite Existing"
        '
        'chkIncludeDisabled
        '
        Me.chkIncludeDisabled.Location = New System.Drawing.Point(210, 19)
        Me.chkIncludeDisabled.Name = "chkIncludeDisabled"
        Me.chkIncludeDisabled.Size = New System.Drawing.Size(136, 23)
        Me.chkIncludeDisabled.TabIndex = 2
        Me.chkIncludeDisabled.Text = "Include Disabled User"
        Me.chkIncludeDisabled.ToolTipText = "Tick if include disabled user from active directory"
        '
        'chkImportUser
        '
        Me.chkImportUser.Checked = True
        Me.chkImportUser.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkImportUser.Location = New System.Drawing.Point(117, 19)
        Me.chkImportUser.Name = "chkImportUser"
        Me.chkImportUser.Size = New System.Drawing.Size(104, 23)
        Me.chkImportUser.TabIndex = 1
        Me.chkImportUser.Text = "Import User"
        Me.chkImportUser.ToolTipText = "Tick if import user from the active directory"
        '
        'chkImportGroup
        '
        Me.chkImportGroup.Checked = True
        Me.chkImportGroup.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkImportGroup.Location = New System.Drawing.Point(7, 19)
        Me.chkImportGroup.Name = "chkImportGroup"
        Me.chkImportGroup.Size = New System.Drawing.Size(104, 23)
        Me.chkImportGroup.TabIndex = 0
        Me.chkImportGroup.Text = "Import Group"
        Me.chkImportGroup.ToolTipText = "Tick if import group from the active directory"
        '
        'optPowershell
        '
        Me.optPowershell.Location = New System.Drawing.Point(227, 19)
        Me.optPowershell.Name = "optPowershell"
        Me.optPowershell.Size = New System.Drawing.Size(216, 23)
        Me.optPowershell.TabIndex = 2
        Me.optPowershell.Text = "Use Advanced Powershell Scripts"
        '
        'optADO
        '
        Me.optADO.Checked = True
        Me.optADO.Location = New System.Drawing.Point(7, 19)
        Me.optADO.Name = "optADO"
        Me.optADO.Size = New System.Drawing.Size(104, 23)
        Me.optADO.TabIndex = 0
        Me.optADO.TabStop = True
        Me.optADO.Text = "Standard"
        '
        'chkUseFilter
        '
        Me.chkUseFilter.Location = New System.Drawing.Point(117, 19)
        Me.chkUseFilter.Name = "chkUseFilter"
        Me.chkUseFilter.Size = New System.Drawing.Size(84, 23)
        Me.chkUseFilter.TabIndex = 1
        Me.chkUseFilter.Text = "Use Filter"
        Me.chkUseFilter.ToolTipText = "Tick if use advanced filter"
        '
        'txtDomain
        '
        Me.txtDomain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDomain.Location = New System.Drawing.Point(98, 6)
        Me.txtDomain.Name = "txtDomain"
        Me.txtDomain.Size = New System.Drawing.Size(576, 20)
        Me.txtDomain.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(87, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Domain name:"
        '
        'txtFilter_Groups
        '
        Me.txtFilter_Groups.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtFilter_Groups.Enabled = False
        Me.txtFilter_Groups.Location = New System.Drawing.Point(3, 3)
        Me.txtFilter_Groups.Multiline = True
        Me.txtFilter_Groups.Name = "txtFilter_Groups"
        Me.txtFilter_Groups.ReadOnly = True
        Me.txtFilter_Groups.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtFilter_Groups.Size = New System.Drawing.Size(650, 75)
        Me.txtFilter_Groups.TabIndex = 0
        '
        'grpFilters
        '
        Me.grpFilters.BackColor = System.Drawing.Color.Transparent
        Me.grpFilters.BindableValue = Nothing
        Me.grpFilters.Controls.Add(Me.btnBrowse_Group)
        Me.grpFilters.Controls.Add(Me.btnEdit_Group)
        Me.grpFilters.Controls.Add(Me.TableLayoutPanel1)
        Me.grpFilters.Controls.Add(Me.lblGroup)
        Me.grpFilters.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpFilters.Location = New System.Drawing.Point(3, 3)
        Me.grpFilters.Name = "grpFilters"
        Me.grpFilters.Size = New System.Drawing.Size(662, 257)
        Me.grpFilters.TabIndex = 1
        Me.grpFilters.Text = "Filters"
        '
        'btnBrowse_Group
        '
        Me.btnBrowse_Group.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowse_Group.Enabled = False
        Me.btnBrowse_Group.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowse_Group.Location = New System.Drawing.Point(451, 9)
        Me.btnBrowse_Group.Name = "btnBrowse_Group"
        Me.btnBrowse_Group.Size = New System.Drawing.Size(96, 32)
        Me.btnBrowse_Group.TabIndex = 9
        Me.btnBrowse_Group.Text = "Bro&wse..."
        Me.btnBrowse_Group.ToolTipText = "Browse the data source data (and apply a filter) on the Group Data Source"
        '
        'btnEdit_Group
        '
        Me.btnEdit_Group.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEdit_Group.Enabled = False
        Me.btnEdit_Group.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEdit_Group.Location = New System.Drawing.Point(557, 9)
        Me.btnEdit_Group.Name = "btnEdit_Group"
        Me.btnEdit_Group.Size = New System.Drawing.Size(96, 32)
        Me.btnEdit_Group.TabIndex = 10
        Me.btnEdit_Group.Text = "&Edit..."
        Me.btnEdit_Group.ToolTipText = "Edit View Settings (Filter) for the Group Data Source."
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.txtFilter_Groups, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtFilter_Users, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 1)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 47)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 44.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(656, 207)
        Me.TableLayoutPanel1.TabIndex = 8
        '
        'txtFilter_Users
        '
        Me.txtFilter_Users.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtFilter_Users.Enabled = False
        Me.txtFilter_Users.Location = New System.Drawing.Point(3, 128)
        Me.txtFilter_Users.Multiline = True
        Me.txtFilter_Users.Name = "txtFilter_Users"
        Me.txtFilter_Users.ReadOnly = True
        Me.txtFilter_Users.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtFilter_Users.Size = New System.Drawing.Size(650, 76)
        Me.txtFilter_Users.TabIndex = 2
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 106.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 106.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.btnBrowse_User, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnEdit_User, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label3, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 84)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(650, 38)
        Me.TableLayoutPanel2.TabIndex = 3
        '
        'btnBrowse_User
        '
        Me.btnBrowse_User.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowse_User.Enabled = False
        Me.btnBrowse_User.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowse_User.Location = New System.Drawing.Point(445, 3)
        Me.btnBrowse_User.Name = "btnBrowse_User"
        Me.btnBrowse_User.Size = New System.Drawing.Size(96, 32)
        Me.btnBrowse_User.TabIndex = 1
        Me.btnBrowse_User.Text = "Bro&wse..."
        Me.btnBrowse_User.ToolTipText = "Browse the data source data (and apply a filter) on the User Data Source"
        '
        'btnEdit_User
        '
        Me.btnEdit_User.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEdit_User.Enabled = False
        Me.btnEdit_User.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEdit_User.Location = New System.Drawing.Point(551, 3)
        Me.btnEdit_User.Name = "btnEdit_User"
        Me.btnEdit_User.Size = New System.Drawing.Size(96, 32)
        Me.btnEdit_User.TabIndex = 2
        Me.btnEdit_User.Text = "&Edit..."
        Me.btnEdit_User.ToolTipText = "Edit View Settings (Filter) for the User Data Source."
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(54, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "User Filter"
        '
        'lblGroup
        '
        Me.lblGroup.AutoSize = True
        Me.lblGroup.Location = New System.Drawing.Point(6, 31)
        Me.lblGroup.Name = "lblGroup"
        Me.lblGroup.Size = New System.Drawing.Size(61, 13)
        Me.lblGroup.TabIndex = 0
        Me.lblGroup.Text = "Group Filter"
        '
        'tabFilter
        '
        Me.tabFilter.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabFilter.BackColor = System.Drawing.Color.Transparent
        Me.tabFilter.FirstTabOffset = 3
        Me.tabFilter.Location = New System.Drawing.Point(6, 223)
        Me.tabFilter.Name = "tabFilter"
        Me.tabFilter.PageBorder = Janus.Windows.UI.Tab.PageBorder.Etched
        Me.tabFilter.Size = New System.Drawing.Size(668, 283)
        Me.tabFilter.TabIndex = 2
        Me.tabFilter.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pgADO, Me.pgPowershell})
        Me.tabFilter.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'pgADO
        '
        Me.pgADO.Controls.Add(Me.grpFilters)
        Me.pgADO.Location = New System.Drawing.Point(0, 20)
        Me.pgADO.Name = "pgADO"
        Me.pgADO.Padding = New System.Windows.Forms.Padding(3)
        Me.pgADO.Size = New System.Drawing.Size(668, 263)
        Me.pgADO.TabStop = True
        Me.pgADO.Text = "ADO"
        '
        'pgPowershell
        '
        Me.pgPowershell.Controls.Add(Me.tabPowershellOptions)
        Me.pgPowershell.Location = New System.Drawing.Point(0, 20)
        Me.pgPowershell.Name = "pgPowershell"
        Me.pgPowershell.Padding = New System.Windows.Forms.Padding(3)
        Me.pgPowershell.Size = New System.Drawing.Size(668, 263)
        Me.pgPowershell.TabStop = True
        Me.pgPowershell.Text = "Powershell"
        '
        'tabPowershellOptions
        '
        Me.tabPowershellOptions.BackColor = System.Drawing.Color.Transparent
        Me.tabPowershellOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabPowershellOptions.FirstTabOffset = 3
        Me.tabPowershellOptions.Location = New System.Drawing.Point(3, 3)
        Me.tabPowershellOptions.Name = "tabPowershellOptions"
        Me.tabPowershellOptions.Size = New System.Drawing.Size(662, 257)
        Me.tabPowershellOptions.TabIndex = 0
        Me.tabPowershellOptions.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pgGroups, Me.pgUsers})
        Me.tabPowershellOptions.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'pgGroups
        '
        Me.pgGroups.Controls.Add(Me.Label2)
        Me.pgGroups.Controls.Add(Me.txtPSScript_Groups)
        Me.pgGroups.Controls.Add(Me.txtPSFilter_Groups)
        Me.pgGroups.Controls.Add(Me.lblFilter_Groups)
        Me.pgGroups.Location = New System.Drawing.Point(1, 21)
        Me.pgGroups.Name = "pgGroups"
        Me.pgGroups.Padding = New System.Windows.Forms.Padding(3)
        Me.pgGroups.Size = New System.Drawing.Size(660, 235)
        Me.pgGroups.TabStop = True
        Me.pgGroups.Text = "Groups"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Script:"
        '
        'txtPSScript_Groups
        '
        Me.txtPSScript_Groups.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPSScript_Groups.Location = New System.Drawing.Point(51, 32)
        Me.txtPSScript_Groups.Multiline = True
        Me.txtPSScript_Groups.Name = "txtPSScript_Groups"
        Me.txtPSScript_Groups.ReadOnly = True
        Me.txtPSScript_Groups.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtPSScript_Groups.Size = New System.Drawing.Size(601, 195)
        Me.txtPSScript_Groups.TabIndex = 2
        '
        'txtPSFilter_Groups
        '
        Me.txtPSFilter_Groups.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPSFilter_Groups.Location = New System.Drawing.Point(51, 6)
        Me.txtPSFilter_Groups.Name = "txtPSFilter_Groups"
        Me.txtPSFilter_Groups.Size = New System.Drawing.Size(601, 20)
        Me.txtPSFilter_Groups.TabIndex = 1
        '
        'lblFilter_Groups
        '
        Me.lblFilter_Groups.AutoSize = True
        Me.lblFilter_Groups.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFilter_Groups.Location = New System.Drawing.Point(6, 9)
        Me.lblFilter_Groups.Name = "lblFilter_Groups"
        Me.lblFilter_Groups.Size = New System.Drawing.Size(39, 13)
        Me.lblFilter_Groups.TabIndex = 0
        Me.lblFilter_Groups.Text = "Filter:"
        '
        'pgUsers
        '
        Me.pgUsers.Controls.Add(Me.Label5)
        Me.pgUsers.Controls.Add(Me.txtPSScript_Users)
        Me.pgUsers.Controls.Add(Me.txtPSFilter_Users)
        Me.pgUsers.Controls.Add(Me.Label4)
        Me.pgUsers.Location = New System.Drawing.Point(1, 21)
        Me.pgUsers.Name = "pgUsers"
        Me.pgUsers.Padding = New System.Windows.Forms.Padding(3)
        Me.pgUsers.Size = New System.Drawing.Size(660, 235)
        Me.pgUsers.TabStop = True
        Me.pgUsers.Text = "Users"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(6, 32)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(44, 13)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Script:"
        '
        'txtPSScript_Users
        '
        Me.txtPSScript_Users.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPSScript_Users.Location = New System.Drawing.Point(51, 32)
        Me.txtPSScript_Users.Multiline = True
        Me.txtPSScript_Users.Name = "txtPSScript_Users"
        Me.txtPSScript_Users.ReadOnly = True
        Me.txtPSScript_Users.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtPSScript_Users.Size = New System.Drawing.Size(601, 195)
        Me.txtPSScript_Users.TabIndex = 4
        '
        'txtPSFilter_Users
        '
        Me.txtPSFilter_Users.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPSFilter_Users.Location = New System.Drawing.Point(51, 6)
        Me.txtPSFilter_Users.Name = "txtPSFilter_Users"
        Me.txtPSFilter_Users.Size = New System.Drawing.Size(601, 20)
        Me.txtPSFilter_Users.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(6, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(39, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Filter:"
        '
        'grpFilterOptions
        '
        Me.grpFilterOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpFilterOptions.BindableValue = Nothing
        Me.grpFilterOptions.Controls.Add(Me.chkUseFilter)
        Me.grpFilterOptions.Controls.Add(Me.optPowershell)
        Me.grpFilterOptions.Controls.Add(Me.optADO)
        Me.grpFilterOptions.Location = New System.Drawing.Point(6, 163)
        Me.grpFilterOptions.Name = "grpFilterOptions"
        Me.grpFilterOptions.Size = New System.Drawing.Size(668, 54)
        Me.grpFilterOptions.TabIndex = 3
        Me.grpFilterOptions.Text = "Filter Options"
        '
        'FENSALIXActiveDirectoryImportConfigurationPanel
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.grpFilterOptions)
        Me.Controls.Add(Me.tabFilter)
        Me.Controls.Add(Me.grpDetails)
        Me.Controls.Add(Me.txtDomain)
        Me.Controls.Add(Me.Label1)
        Me.Name = "FENSALIXActiveDirectoryImportConfigurationPanel"
        Me.Size = New System.Drawing.Size(680, 512)
        CType(Me.grpDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDetails.ResumeLayout(False)
        CType(Me.grpPasswordOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPasswordOptions.ResumeLayout(False)
        Me.grpPasswordOptions.PerformLayout()
        CType(Me.grpFilters, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFilters.ResumeLayout(False)
        Me.grpFilters.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.tabFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabFilter.ResumeLayout(False)
        Me.pgADO.ResumeLayout(False)
        Me.pgPowershell.ResumeLayout(False)
        CType(Me.tabPowershellOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPowershellOptions.ResumeLayout(False)
        Me.pgGroups.ResumeLayout(False)
        Me.pgGroups.PerformLayout()
        Me.pgUsers.ResumeLayout(False)
        Me.pgUsers.PerformLayout()
        CType(Me.grpFilterOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFilterOptions.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpDetails As FENSALIXGroupBox
    Friend WithEvents chkImportUser As FENSALIXCheckBox
    Friend WithEvents chkImportGroup As FENSALIXCheckBox
    Friend WithEvents chkIncludeDisabled As FENSALIXCheckBox
    Friend WithEvents txtDomain As FENSALIXEditBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkUseFilter As FENSALIXCheckBox
    Friend WithEvents grpFilters As FENSALIXGroupBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtFilter_Groups As FENSALIXEditBox
    Friend WithEvents txtFilter_Users As FENSALIXEditBox
    Friend WithEvents lblGroup As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnBrowse_User As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnEdit_User As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnBrowse_Group As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnEdit_Group As Janus.Windows.EditControls.UIButton
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tabFilter As FENSALIXTab
    Friend WithEvents pgADO As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents pgPowershell As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents optPowershell As FENSALIXRadioButton
    Friend WithEvents optADO As FENSALIXRadioButton
    Friend WithEvents tabPowershellOptions As FENSALIXTab
    Friend WithEvents pgGroups As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents pgUsers As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents txtPSFilter_Groups As FENSALIXEditBox
    Friend WithEvents lblFilter_Groups As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtPSFilter_Users As FENSALIXEditBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtPSScript_Groups As FENSALIXEditBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtPSScript_Users As FENSALIXEditBox
    Friend WithEvents grpFilterOptions As FENSALIXGroupBox
    Friend WithEvents chkOverwrite As FENSALIXCheckBox
    Friend WithEvents grpPasswordOptions As FENSALIXGroupBox
    Friend WithEvents chkNewAccountForceChangePassword As FENSALIXCheckBox
    Friend WithEvents txtNewAccountCustomPassword As FENSALIXEditBox
    Friend WithEvents lblNewAccountCustomPassword As System.Windows.Forms.Label
    Friend WithEvents optNewAccountPasswordOption_UseCustomPassword As FENSALIXRadioButton
    Friend WithEvents optNewAccountPasswordOption_UseUserName As FENSALIXRadioButton
    Friend WithEvents optNewAccountPasswordOption_LeavePasswordBlank As FENSALIXRadioButton

End Class
