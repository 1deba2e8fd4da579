<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FENSALIXPermissionUserDetails
    Inherits FENSALIXPermissionUserDetailsInner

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
        Me.tabUser = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab()
        Me.UiTabPage1 = New Janus.Windows.UI.Tab.UITabPage()
        Me.ShowCheckBoxesOnCriteriaListPickersInWebFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.txtPassword = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.PasswordLabel = New System.Windows.Forms.Label()
        Me.LastLogOnTimeFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.ForceChangePasswordFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.btnChangePassword = New Janus.Windows.EditControls.UIButton()
        Me.btnUserSignatures = New Janus.Windows.EditControls.UIButton()
        Me.IsLockedOutFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.EmailAddressFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.btnShowPermissions = New Janus.Windows.EditControls.UIButton()
        Me.SurnameFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.FirstNamesFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.IsFixedFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.UserNameFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.pagOtherDetails = New Janus.Windows.UI.Tab.UITabPage()
        Me.UserDefined10FENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.UserDefined9FENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.UserDefined8FENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.UserDefined7FENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.UserDefined6FENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.UserDefined5FENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.UserDefined4FENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.UserDefined3FENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.UserDefined2FENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.UserDefined1FENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.UiTabPage2 = New Janus.Windows.UI.Tab.UITabPage()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.grdUserGroups = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.grdAvailabelGroups = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.AllocUnAlloc = New EvlaVan.TorbeRel.BrivaBex.FENSALIXAllocateUnallocate()
        Me.pagLoginAudit = New Janus.Windows.UI.Tab.UITabPage()
        Me.FensalixLoginAuditGrid1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXLoginAuditGrid()
        CType(Me.tabUser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabUser.SuspendLayout()
        Me.UiTabPage1.SuspendLayout()
        Me.pagOtherDetails.SuspendLayout()
        Me.UiTabPage2.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.pagLoginAudit.SuspendLayout()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 562)
        Me.DetailsToolbar.Size = New System.Drawing.Size(831, 38)
        Me.DetailsToolbar.TabIndex = 1
        '
        'tabUser
        '
        Me.tabUser.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabUser.BackColor = System.Drawing.Color.Transparent
        Me.tabUser.Location = New System.Drawing.Point(6, 6)
        Me.tabUser.Name = "tabUser"
        Me.tabUser.Size = New System.Drawing.Size(825, 546)
        Me.tabUser.TabIndex = 0
        Me.tabUser.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.UiTabPage1, Me.pagOtherDetails, Me.UiTabPage2, Me.pagLoginAudit})
        Me.tabUser.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'UiTabPage1
        '
        Me.UiTabPage1.Controls.Add(Me.ShowCheckBoxesOnCriteriaListPickersInWebFENSALIXField)
        Me.UiTabPage1.Controls.Add(Me.txtPassword)
        Me.UiTabPage1.Controls.Add(Me.PasswordLabel)
        Me.UiTabPage1.Controls.Add(Me.LastLogOnTimeFENSALIXField)
        Me.UiTabPage1.Controls.Add(Me.ForceChangePasswordFENSALIXField)
        Me.UiTabPage1.Controls.Add(Me.btnChangePassword)
        Me.UiTabPage1.Controls.Add(Me.btnUserSignatures)
        Me.UiTabPage1.Controls.Add(Me.IsLockedOutFENSALIXField)
        Me.UiTabPage1.Controls.Add(Me.EmailAddressFENSALIXField)
        Me.UiTabPage1.Controls.Add(Me.btnShowPermissions)
        Me.UiTabPage1.Controls.Add(Me.SurnameFENSALIXField)
        Me.UiTabPage1.Controls.Add(Me.FirstNamesFENSALIXField)
        Me.UiTabPage1.Controls.Add(Me.IsFixedFENSALIXField)
        Me.UiTabPage1.Controls.Add(Me.UserNameFENSALIXField)
        Me.UiTabPage1.Location = New System.Drawing.Point(1, 21)
        Me.UiTabPage1.Name = "UiTabPage1"
        Me.UiTabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.UiTabPage1.Size = New System.Drawing.Size(823, 524)
        Me.UiTabPage1.TabStop = True
        Me.UiTabPage1.Text = "User Details"
        '
        'ShowCheckBoxesOnCriteriaListPickersInWebFENSALIXField
        '
        Me.ShowCheckBoxesOnCriteriaListPickersInWebFENSALIXField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ShowCheckBoxesOnCriteriaListPickersInWebFENSALIXField.CaptionOverride = "Web Criteria Checkboxes?"
        Me.ShowCheckBoxesOnCriteriaListPickersInWebFENSALIXField.ColumnNameForBinding = "ShowCheckBoxesOnCriteriaListPickersInWeb"
        Me.ShowCheckBoxesOnCriteriaListPickersInWebFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShowCheckBoxesOnCriteriaListPickersInWebFENSALIXField.LabelWidth = 140
        Me.ShowCheckBoxesOnCriteriaListPickersInWebFENSALIXField.Location = New System.Drawing.Point(15, 262)
        Me.ShowCheckBoxesOnCriteriaListPickersInWebFENSALIXField.Name = "ShowCheckBoxesOnCriteriaListPickersInWebFENSALIXField"
        Me.ShowCheckBoxesOnCriteriaListPickersInWebFENSALIXField.Size = New System.Drawing.Size(798, 21)
        Me.ShowCheckBoxesOnCriteriaListPickersInWebFENSALIXField.TabIndex = 14
        '
        'txtPassword
        '
        Me.txtPassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPassword.Location = New System.Drawing.Point(153, 211)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.ReadOnly = True
        Me.txtPassword.Size = New System.Drawing.Size(538, 21)
        Me.txtPassword.TabIndex = 13
        '
        'PasswordLabel
        '
        Me.PasswordLabel.AutoSize = True
        Me.PasswordLabel.BackColor = System.Drawing.Color.Transparent
        Me.PasswordLabel.Location = New System.Drawing.Point(14, 217)
        Me.PasswordLabel.Name = "PasswordLabel"
        Me.PasswordLabel.Size = New System.Drawing.Size(57, 13)
        Me.PasswordLabel.TabIndex = 12
        Me.PasswordLabel.Text = "Password:"
        Me.PasswordLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LastLogOnTimeFENSALIXField
        '
        Me.LastLogOnTimeFENSALIXField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LastLogOnTimeFENSALIXField.CaptionOverride = Nothing
        Me.LastLogOnTimeFENSALIXField.ColumnNameForBinding = "LastLogOnTime"
        Me.LastLogOnTimeFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LastLogOnTimeFENSALIXField.IsReadOnlyOverride = True
        Me.LastLogOnTimeFENSALIXField.LabelWidth = 140
        Me.LastLogOnTimeFENSALIXField.Location = New System.Drawing.Point(15, 181)
        Me.LastLogOnTimeFENSALIXField.Name = "LastLogOnTimeFENSALIXField"
        Me.LastLogOnTimeFENSALIXField.Size = New System.Drawing.Size(798, 21)
        Me.LastLogOnTimeFENSALIXField.TabIndex = 11
        '
        'ForceChangePasswordFENSALIXField
        '
        Me.ForceChangePasswordFENSALIXField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ForceChangePasswordFENSALIXField.CaptionOverride = Nothing
        Me.ForceChangePasswordFENSALIXField.ColumnNameForBinding = "ForceChangePassword"
        Me.ForceChangePasswordFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForceChangePasswordFENSALIXField.LabelWidth = 140
        Me.ForceChangePasswordFENSALIXField.Location = New System.Drawing.Point(15, 238)
        Me.ForceChangePasswordFENSALIXField.Name = "ForceChangePasswordFENSALIXField"
        Me.ForceChangePasswordFENSALIXField.Size = New System.Drawing.Size(798, 21)
        Me.ForceChangePasswordFENSALIXField.TabIndex = 10
        '
        'btnChangePassword
        '
        Me.btnChangePassword.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnChangePassword.Location = New System.Drawing.Point(693, 205)
        Me.btnChangePassword.Name = "btnChangePassword"
        Me.btnChangePassword.Size = New System.Drawing.Size(120, 30)
        Me.btnChangePassword.TabIndex = 9
        Me.btnChangePassword.Text = "Change Password..."
        Me.btnChangePassword.ToolTipText = "Change password for User"
        '
        'btnUserSignatures
        '
        Me.btnUserSignatures.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUserSignatures.Location = New System.Drawing.Point(571, 482)
        Me.btnUserSignatures.Name = "btnUserSignatures"
        Me.btnUserSignatures.Size = New System.Drawing.Size(120, 30)
        Me.btnUserSignatures.TabIndex = 7
        Me.btnUserSignatures.Text = "User Signatures..."
        Me.btnUserSignatures.ToolTipText = "Show signatures for user"
        '
        'IsLockedOutFENSALIXField
        '
        Me.IsLockedOutFENSALIXField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IsLockedOutFENSALIXField.CaptionOverride = Nothing
        Me.IsLockedOutFENSALIXField.ColumnNameForBinding = "IsLockedOut"
        Me.IsLockedOutFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IsLockedOutFENSALIXField.LabelWidth = 140
        Me.IsLockedOutFENSALIXField.Location = New System.Drawing.Point(15, 154)
        Me.IsLockedOutFENSALIXField.Name = "IsLockedOutFENSALIXField"
        Me.IsLockedOutFENSALIXField.Size = New System.Drawing.Size(798, 21)
        Me.IsLockedOutFENSALIXField.TabIndex = 6
        '
        'EmailAddressFENSALIXField
        '
        Me.EmailAddressFENSALIXField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EmailAddressFENSALIXField.AutoWidth = False
        Me.EmailAddressFENSALIXField.CaptionOverride = Nothing
        Me.EmailAddressFENSALIXField.ColumnNameForBinding = "EmailAddress"
        Me.EmailAddressFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EmailAddressFENSALIXField.LabelWidth = 140
        Me.EmailAddressFENSALIXField.Location = New System.Drawing.Point(15, 100)
        Me.EmailAddressFENSALIXField.Name = "EmailAddressFENSALIXField"
        Me.EmailAddressFENSALIXField.Size = New System.Drawing.Size(798, 21)
        Me.EmailAddressFENSALIXField.TabIndex = 4
        '
        'btnShowPermissions
        '
        Me.btnShowPermissions.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnShowPermissions.Location = New System.Drawing.Point(697, 482)
        Me.btnShowPermissions.Name = "btnShowPermissions"
        Me.btnShowPermissions.Size = New System.Drawing.Size(120, 30)
        Me.btnShowPermissions.TabIndex = 8
        Me.btnShowPermissions.Text = "Show Permissions..."
        Me.btnShowPermissions.ToolTipText = "Show effective permissions for user"
        '
        'SurnameFENSALIXField
        '
        Me.SurnameFENSALIXField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SurnameFENSALIXField.AutoWidth = False
        Me.SurnameFENSALIXField.CaptionOverride = Nothing
        Me.SurnameFENSALIXField.ColumnNameForBinding = "Surname"
        Me.SurnameFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SurnameFENSALIXField.LabelWidth = 140
        Me.SurnameFENSALIXField.Location = New System.Drawing.Point(15, 73)
        Me.SurnameFENSALIXField.Name = "SurnameFENSALIXField"
        Me.SurnameFENSALIXField.Size = New System.Drawing.Size(798, 21)
        Me.SurnameFENSALIXField.TabIndex = 2
        '
        'FirstNamesFENSALIXField
        '
        Me.FirstNamesFENSALIXField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FirstNamesFENSALIXField.AutoWidth = False
        Me.FirstNamesFENSALIXField.CaptionOverride = Nothing
        Me.FirstNamesFENSALIXField.ColumnNameForBinding = "FirstNames"
        Me.FirstNamesFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FirstNamesFENSALIXField.LabelWidth = 140
        Me.FirstNamesFENSALIXField.Location = New System.Drawing.Point(15, 46)
        Me.FirstNamesFENSALIXField.Name = "FirstNamesFENSALIXField"
        Me.FirstNamesFENSALIXField.Size = New System.Drawing.Size(798, 21)
        Me.FirstNamesFENSALIXField.TabIndex = 1
        '
        'IsFixedFENSALIXField
        '
        Me.IsFixedFENSALIXField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IsFixedFENSALIXField.CaptionOverride = Nothing
        Me.IsFixedFENSALIXField.ColumnNameForBinding = "IsFixed"
        Me.IsFixedFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IsFixedFENSALIXField.IsReadOnlyOverride = True
        Me.IsFixedFENSALIXField.LabelWidth = 140
        Me.IsFixedFENSALIXField.Location = New System.Drawing.Point(15, 127)
        Me.IsFixedFENSALIXField.Name = "IsFixedFENSALIXField"
        Me.IsFixedFENSALIXField.Size = New System.Drawing.Size(798, 21)
        Me.IsFixedFENSALIXField.TabIndex = 5
        '
        'UserNameFENSALIXField
        '
        Me.UserNameFENSALIXField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UserNameFENSALIXField.AutoWidth = False
        Me.UserNameFENSALIXField.CaptionOverride = Nothing
        Me.UserNameFENSALIXField.ColumnNameForBinding = "UserName"
        Me.UserNameFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UserNameFENSALIXField.LabelWidth = 140
        Me.UserNameFENSALIXField.Location = New System.Drawing.Point(15, 19)
        Me.UserNameFENSALIXField.Name = "UserNameFENSALIXField"
        Me.UserNameFENSALIXField.Size = New System.Drawing.Size(798, 21)
        Me.UserNameFENSALIXField.TabIndex = 0
        '
        'pagOtherDetails
        '
        Me.pagOtherDetails.Controls.Add(Me.UserDefined10FENSALIXField)
        Me.pagOtherDetails.Controls.Add(Me.UserDefined9FENSALIXField)
        Me.pagOtherDetails.Controls.Add(Me.UserDefined8FENSALIXField)
        Me.pagOtherDetails.Controls.Add(Me.UserDefined7FENSALIXField)
        Me.pagOtherDetails.Controls.Add(Me.UserDefined6FENSALIXField)
        Me.pagOtherDetails.Controls.Add(Me.UserDefined5FENSALIXField)
        Me.pagOtherDetails.Controls.Add(Me.UserDefined4FENSALIXField)
        Me.pagOtherDetails.Controls.Add(Me.UserDefined3FENSALIXField)
        Me.pagOtherDetails.Controls.Add(Me.UserDefined2FENSALIXField)
        Me.pagOtherDetails.Controls.Add(Me.UserDefined1FENSALIXField)
        Me.pagOtherDetails.Location = New System.Drawing.Point(1, 21)
        Me.pagOtherDetails.Name = "pagOtherDetails"
        Me.pagOtherDetails.Padding = New System.Windows.Forms.Padding(3)
        Me.pagOtherDetails.Size = New System.Drawing.Size(823, 524)
        Me.pagOtherDetails.TabStop = True
        Me.pagOtherDetails.Text = "Other Details"
        '
        'UserDefined10FENSALIXField
        '
        Me.UserDefined10FENSALIXField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UserDefined10FENSALIXField.AutoWidth = False
        Me.UserDefined10FENSALIXField.CaptionOverride = Nothing
        Me.UserDefined10FENSALIXField.ColumnNameForBinding = "UserDefined10"
        Me.UserDefined10FENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UserDefined10FENSALIXField.LabelWidth = 130
        Me.UserDefined10FENSALIXField.Location = New System.Drawing.Point(6, 249)
        Me.UserDefined10FENSALIXField.Name = "UserDefined10FENSALIXField"
        Me.UserDefined10FENSALIXField.Size = New System.Drawing.Size(798, 21)
        Me.UserDefined10FENSALIXField.TabIndex = 10
        '
        'UserDefined9FENSALIXField
        '
        Me.UserDefined9FENSALIXField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UserDefined9FENSALIXField.AutoWidth = False
        Me.UserDefined9FENSALIXField.CaptionOverride = Nothing
        Me.UserDefined9FENSALIXField.ColumnNameForBinding = "UserDefined9"
        Me.UserDefined9FENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UserDefined9FENSALIXField.LabelWidth = 130
        Me.UserDefined9FENSALIXField.Location = New System.Drawing.Point(6, 222)
        Me.UserDefined9FENSALIXField.Name = "UserDefined9FENSALIXField"
        Me.UserDefined9FENSALIXField.Size = New System.Drawing.Size(798, 21)
        Me.UserDefined9FENSALIXField.TabIndex = 9
        '
        'UserDefined8FENSALIXField
        '
        Me.UserDefined8FENSALIXField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UserDefined8FENSALIXField.AutoWidth = False
        Me.UserDefined8FENSALIXField.CaptionOverride = Nothing
        Me.UserDefined8FENSALIXField.ColumnNameForBinding = "UserDefined8"
        Me.UserDefined8FENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UserDefined8FENSALIXField.LabelWidth = 130
        Me.UserDefined8FENSALIXField.Location = New System.Drawing.Point(6, 195)
        Me.UserDefined8FENSALIXField.Name = "UserDefined8FENSALIXField"
        Me.UserDefined8FENSALIXField.Size = New System.Drawing.Size(798, 21)
        Me.UserDefined8FENSALIXField.TabIndex = 8
        '
        'UserDefined7FENSALIXField
        '
        Me.UserDefined7FENSALIXField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UserDefined7FENSALIXField.AutoWidth = False
        Me.UserDefined7FENSALIXField.CaptionOverride = Nothing
        Me.UserDefined7FENSALIXField.ColumnNameForBinding = "UserDefined7"
        Me.UserDefined7FENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UserDefined7FENSALIXField.LabelWidth = 130
        Me.UserDefined7FENSALIXField.Location = New System.Drawing.Point(6, 168)
        Me.UserDefined7FENSALIXField.Name = "UserDefined7FENSALIXField"
        Me.UserDefined7FENSALIXField.Size = New System.Drawing.Size(798, 21)
        Me.UserDefined7FENSALIXField.TabIndex = 7
        '
        'UserDefined6FENSALIXField
        '
        Me.UserDefined6FENSALIXField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UserDefined6FENSALIXField.AutoWidth = False
        Me.UserDefined6FENSALIXField.CaptionOverride = Nothing
        Me.UserDefined6FENSALIXField.ColumnNameForBinding = "UserDefined6"
        Me.UserDefined6FENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UserDefined6FENSALIXField.LabelWidth = 130
        Me.UserDefined6FENSALIXField.Location = New System.Drawing.Point(6, 141)
        Me.UserDefined6FENSALIXField.Name = "UserDefined6FENSALIXField"
        Me.UserDefined6FENSALIXField.Size = New System.Drawing.Size(798, 21)
        Me.UserDefined6FENSALIXField.TabIndex = 6
        '
        'UserDefined5FENSALIXField
        '
        Me.UserDefined5FENSALIXField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UserDefined5FENSALIXField.AutoWidth = False
        Me.UserDefined5FENSALIXField.CaptionOverride = Nothing
        Me.UserDefined5FENSALIXField.ColumnNameForBinding = "UserDefined5"
        Me.UserDefined5FENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UserDefined5FENSALIXField.LabelWidth = 130
        Me.UserDefined5FENSALIXField.Location = New System.Drawing.Point(6, 114)
        Me.UserDefined5FENSALIXField.Name = "UserDefined5FENSALIXField"
        Me.UserDefined5FENSALIXField.Size = New System.Drawing.Size(798, 21)
        Me.UserDefined5FENSALIXField.TabIndex = 5
        '
        'UserDefined4FENSALIXField
        '
        Me.UserDefined4FENSALIXField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UserDefined4FENSALIXField.AutoWidth = False
        Me.UserDefined4FENSALIXField.CaptionOverride = Nothing
        Me.UserDefined4FENSALIXField.ColumnNameForBinding = "UserDefined4"
        Me.UserDefined4FENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UserDefined4FENSALIXField.LabelWidth = 130
        Me.UserDefined4FENSALIXField.Location = New System.Drawing.Point(6, 87)
        Me.UserDefined4FENSALIXField.Name = "UserDefined4FENSALIXField"
        Me.UserDefined4FENSALIXField.Size = New System.Drawing.Size(798, 21)
        Me.UserDefined4FENSALIXField.TabIndex = 4
        '
        'UserDefined3FENSALIXField
        '
        Me.UserDefined3FENSALIXField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UserDefined3FENSALIXField.AutoWidth = False
        Me.UserDefined3FENSALIXField.CaptionOverride = Nothing
        Me.UserDefined3FENSALIXField.ColumnNameForBinding = "UserDefined3"
        Me.UserDefined3FENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UserDefined3FENSALIXField.LabelWidth = 130
        Me.UserDefined3FENSALIXField.Location = New System.Drawing.Point(6, 60)
        Me.UserDefined3FENSALIXField.Name = "UserDefined3FENSALIXField"
        Me.UserDefined3FENSALIXField.Size = New System.Drawing.Size(798, 21)
        Me.UserDefined3FENSALIXField.TabIndex = 3
        '
        'UserDefined2FENSALIXField
        '
        Me.UserDefined2FENSALIXField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UserDefined2FENSALIXField.AutoWidth = False
        Me.UserDefined2FENSALIXField.CaptionOverride = Nothing
        Me.UserDefined2FENSALIXField.ColumnNameForBinding = "UserDefined2"
        Me.UserDefined2FENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UserDefined2FENSALIXField.LabelWidth = 130
        Me.UserDefined2FENSALIXField.Location = New System.Drawing.Point(6, 33)
        Me.UserDefined2FENSALIXField.Name = "UserDefined2FENSALIXField"
        Me.UserDefined2FENSALIXField.Size = New System.Drawing.Size(798, 21)
        Me.UserDefined2FENSALIXField.TabIndex = 2
        '
        'UserDefined1FENSALIXField
        '
        Me.UserDefined1FENSALIXField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UserDefined1FENSALIXField.AutoWidth = False
        Me.UserDefined1FENSALIXField.CaptionOverride = Nothing
        Me.UserDefined1FENSALIXField.ColumnNameForBinding = "UserDefined1"
        Me.UserDefined1FENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UserDefined1FENSALIXField.LabelWidth = 130
        Me.UserDefined1FENSALIXField.Location = New System.Drawing.Point(6, 6)
        Me.UserDefined1FENSALIXField.Name = "UserDefined1FENSALIXField"
        Me.UserDefined1FENSALIXField.Size = New System.Drawing.Size(798, 21)
        Me.UserDefined1FENSALIXField.TabIndex = 1
        '
        'UiTabPage2
        '
        Me.UiTabPage2.Controls.Add(Me.TableLayoutPanel2)
        Me.UiTabPage2.Location = New System.Drawing.Point(1, 21)
        Me.UiTabPage2.Name = "UiTabPage2"
        Me.UiTabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.UiTabPage2.Size = New System.Drawing.Size(823, 524)
        Me.UiTabPage2.TabStop = True
        Me.UiTabPage2.Text = "User's Permission Groups"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Panel3, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel4, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.AllocUnAlloc, 1, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(817, 518)
        Me.TableLayoutPanel2.TabIndex = 7
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.grdUserGroups)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(429, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(385, 512)
        Me.Panel3.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(3, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(201, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Permission Groups allocated to this user:"
        '
        'grdUserGroups
        '
        Me.grdUserGroups.AllowEdit = False
        Me.grdUserGroups.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdUserGroups.BackColor = System.Drawing.Color.Transparent
        Me.grdUserGroups.BulkUpdatesCommand.IsVisible = False
        Me.grdUserGroups.DeleteCommand.IsVisible = False
        Me.grdUserGroups.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdUserGroups.Location = New System.Drawing.Point(6, 16)
        Me.grdUserGroups.Name = "grdUserGroups"
        Me.grdUserGroups.NewRecordCommand.DataEntryFormName = ""
        Me.grdUserGroups.NewRecordCommand.IsVisible = False
        Me.grdUserGroups.ShowButtonsPanel = False
        Me.grdUserGroups.Size = New System.Drawing.Size(376, 493)
        Me.grdUserGroups.SizeColumnstoFitGrid = True
        Me.grdUserGroups.TabIndex = 1
        Me.grdUserGroups.UseRecentItems = False
        Me.grdUserGroups.ViewDetailsCommand.DataEntryFormName = ""
        Me.grdUserGroups.ViewDetailsCommand.IsVisible = False
        Me.grdUserGroups.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdUserGroups.ViewSettingsCommand.AllowFiltering = False
        Me.grdUserGroups.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdUserGroups.ViewSettingsCommand.IsVisible = False
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.grdAvailabelGroups)
        Me.Panel4.Controls.Add(Me.Label4)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(3, 3)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(385, 512)
        Me.Panel4.TabIndex = 1
        '
        'grdAvailabelGroups
        '
        Me.grdAvailabelGroups.AllowEdit = False
        Me.grdAvailabelGroups.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdAvailabelGroups.BackColor = System.Drawing.Color.Transparent
        Me.grdAvailabelGroups.BulkUpdatesCommand.IsVisible = False
        Me.grdAvailabelGroups.DeleteCommand.IsVisible = False
        Me.grdAvailabelGroups.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdAvailabelGroups.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdAvailabelGroups.Location = New System.Drawing.Point(3, 16)
        Me.grdAvailabelGroups.Name = "grdAvailabelGroups"
        Me.grdAvailabelGroups.NewRecordCommand.DataEntryFormName = ""
        Me.grdAvailabelGroups.NewRecordCommand.IsVisible = False
        Me.grdAvailabelGroups.ShowButtonsPanel = False
        Me.grdAvailabelGroups.Size = New System.Drawing.Size(376, 493)
        Me.grdAvailabelGroups.SizeColumnstoFitGrid = True
        Me.grdAvailabelGroups.TabIndex = 7
        Me.grdAvailabelGroups.UseRecentItems = False
        Me.grdAvailabelGroups.ViewDetailsCommand.DataEntryFormName = ""
        Me.grdAvailabelGroups.ViewDetailsCommand.IsVisible = False
        Me.grdAvailabelGroups.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdAvailabelGroups.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdAvailabelGroups.ViewSettingsCommand.IsVisible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(3, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(144, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Available Permission Groups:"
        '
        'AllocUnAlloc
        '
        Me.AllocUnAlloc.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.AllocUnAlloc.BackColor = System.Drawing.Color.Transparent
        Me.AllocUnAlloc.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AllocUnAlloc.Location = New System.Drawing.Point(395, 233)
        Me.AllocUnAlloc.MaximumSize = New System.Drawing.Size(26, 52)
        Me.AllocUnAlloc.MinimumSize = New System.Drawing.Size(26, 52)
        Me.AllocUnAlloc.Name = "AllocUnAlloc"
        Me.AllocUnAlloc.Size = New System.Drawing.Size(26, 52)
        Me.AllocUnAlloc.TabIndex = 4
        '
        'pagLoginAudit
        '
        Me.pagLoginAudit.Controls.Add(Me.FensalixLoginAuditGrid1)
        Me.pagLoginAudit.Location = New System.Drawing.Point(1, 21)
        Me.pagLoginAudit.Name = "pagLoginAudit"
        Me.pagLoginAudit.Padding = New System.Windows.Forms.Padding(3)
        Me.pagLoginAudit.Size = New System.Drawing.Size(823, 524)
        Me.pagLoginAudit.TabStop = True
        Me.pagLoginAudit.Text = "Login Audit"
        '
        'FensalixLoginAuditGrid1
        '
        Me.FensalixLoginAuditGrid1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FensalixLoginAuditGrid1.Location = New System.Drawing.Point(6, 6)
        Me.FensalixLoginAuditGrid1.Name = "FensalixLoginAuditGrid1"
        Me.FensalixLoginAuditGrid1.Size = New System.Drawing.Size(811, 512)
        Me.FensalixLoginAuditGrid1.TabIndex = 0
        '
        'FENSALIXPermissionUserDetails
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(837, 603)
        Me.Controls.Add(Me.tabUser)
        Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.Yes
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.MinimumSize = New System.Drawing.Size(533, 448)
        Me.Name = "FENSALIXPermissionUserDetails"
        Me.ShowDetailsToolbar = True
        Me.Text = "System User Details"
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.tabUser, 0)
        CType(Me.tabUser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabUser.ResumeLayout(False)
        Me.UiTabPage1.ResumeLayout(False)
        Me.UiTabPage1.PerformLayout()
        Me.pagOtherDetails.ResumeLayout(False)
        Me.UiTabPage2.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.pagLoginAudit.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents tabUser As FENSALIXTab
    Public WithEvents UiTabPage1 As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents SurnameFENSALIXField As FENSALIXField
    Public WithEvents FirstNamesFENSALIXField As FENSALIXField
    Public WithEvents IsFixedFENSALIXField As FENSALIXField
    Public WithEvents UserNameFENSALIXField As FENSALIXField
    Public WithEvents UiTabPage2 As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents btnShowPermissions As Janus.Windows.EditControls.UIButton
    Public WithEvents EmailAddressFENSALIXField As FENSALIXField
    Public WithEvents IsLockedOutFENSALIXField As FENSALIXField
    Public WithEvents btnUserSignatures As Janus.Windows.EditControls.UIButton
    Public WithEvents btnChangePassword As Janus.Windows.EditControls.UIButton
    Public WithEvents ForceChangePasswordFENSALIXField As FENSALIXField
    Public WithEvents LastLogOnTimeFENSALIXField As FENSALIXField
    Public WithEvents pagLoginAudit As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents FensalixLoginAuditGrid1 As FENSALIXLoginAuditGrid
    Public WithEvents PasswordLabel As System.Windows.Forms.Label
    Public WithEvents txtPassword As FENSALIXEditBox
    Public WithEvents pagOtherDetails As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents UserDefined10FENSALIXField As FENSALIXField
    Public WithEvents UserDefined9FENSALIXField As FENSALIXField
    Public WithEvents UserDefined8FENSALIXField As FENSALIXField
    Public WithEvents UserDefined7FENSALIXField As FENSALIXField
    Public WithEvents UserDefined6FENSALIXField As FENSALIXField
    Public WithEvents UserDefined5FENSALIXField As FENSALIXField
    Public WithEvents UserDefined4FENSALIXField As FENSALIXField
    Public WithEvents UserDefined3FENSALIXField As FENSALIXField
    Public WithEvents UserDefined2FENSALIXField As FENSALIXField
    Public WithEvents UserDefined1FENSALIXField As FENSALIXField
    Public WithEvents ShowCheckBoxesOnCriteriaListPickersInWebFENSALIXField As FENSALIXField
    Public WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Public WithEvents Panel3 As System.Windows.Forms.Panel
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents grdUserGroups As FENSALIXWinDataGrid
    Public WithEvents Panel4 As System.Windows.Forms.Panel
    Public WithEvents grdAvailabelGroups As FENSALIXWinDataGrid
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents AllocUnAlloc As FENSALIXAllocateUnallocate
End Class
