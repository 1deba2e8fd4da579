' Provides a Windows Forms install-wizard control in which the user picks a SQL Server instance
' and a way to log in: Windows authentication, a typed SQL login, or the built-in
' CompassSystemUser login. InitialiseInstallControl loads the install's variables into the
' controls and then attaches the change handlers, and these handlers keep the login fields
' consistent through SetLoginPanel. ValidateInstallControl checks the entries and test-connects
' through GetServerConnection. For an existing install it also raises warnings about the database
' settings. UpdateVars writes the choices back into the install's variables, with the password
' encrypted, and attaches an SMO Server object built from the same connection details.
Imports System.ComponentModel
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports System.IO
Imports EvlaVan.TorbeRel.VallaDor
Imports System.Windows.Forms
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXLoginEncryptionLibrary
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXLoginDecryptionLibrary

Public Class iwServerConnectionDetails
    Implements IiwControl

    ''' <summary>
    ''' Set by InitialiseInstallControl and read later by ValidateConnection. While it is Nothing,
    ''' the database checks for an existing install are skipped.
    ''' </summary>
    Protected m_Install As Install
    ''' <summary>
    ''' Filled on the first call to GetCompassSystemUserPassword that connects and returned from then
    ''' on, even if the server or database name changes later.
    ''' </summary>
    Protected m_DefaultLoginPassword As String = Nothing       'for use with CompassSystemUser

    'the minimum compatability level that a user database may be set to.
    Protected m_MinDBCompatibilityLevel As CompatibilityLevel = CompatibilityLevel.Version100     '2008 & 2008-R2

#Region "Publish Properties"
    <Category("Install Properties")> _
    Public Property MinDBCompatibilityLevel() As CompatibilityLevel
        Get
            Return m_MinDBCompatibilityLevel
        End Get
        Set(ByVal value As CompatibilityLevel)
            ' Values lower than Version100 are clamped. For example, setting Version90 stores
            ' Version100 and raises a developer warning.
            m_MinDBCompatibilityLevel = value
            If m_MinDBCompatibilityLevel < CompatibilityLevel.Version100 Then
                m_MinDBCompatibilityLevel = CompatibilityLevel.Version100
                FENSALIXCheck.DeveloperWarning("Don't use anything below 100 (SQL Server 2008): Property has been reset to default level")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds the name of the install variable, not the server name itself. UpdateVarsCore writes
    ''' nothing for this setting when the name is empty, and the same applies to the other
    ''' InstallVar properties.
    ''' </summary>
    Protected m_InstallVarServerName As String = ""
    <Category("Install Properties")> _
    Public Property InstallVarServerName() As String
        Get
            Return m_InstallVarServerName
        End Get
        Set(ByVal value As String)
            m_InstallVarServerName = value
        End Set
    End Property

    Protected m_InstallVarLoginName As String = ""
    <Category("Install Properties")> _
    Public Property InstallVarLoginName() As String
        Get
            Return m_InstallVarLoginName
        End Get
        Set(ByVal value As String)
            m_InstallVarLoginName = value
        End Set
    End Property

    Protected m_InstallVarPassword As String = ""
    <Category("Install Properties")> _
    Public Property InstallVarPassword() As String
        Get
            Return m_InstallVarPassword
        End Get
        Set(ByVal value As String)
            m_InstallVarPassword = value
        End Set
    End Property

    ''' <summary>
    ''' The variable named here holds the text "True" or "False", which InitialiseInstallControl
    ''' compares and UpdateVarsCore writes.
    ''' </summary>
    Protected m_InstallVarUseDefaultLogin As String = ""
    <Category("Install Properties")> _
    Public Property InstallVarUseDefaultLogin() As String
        Get
            Return m_InstallVarUseDefaultLogin
        End Get
        Set(ByVal value As String)
            m_InstallVarUseDefaultLogin = value
        End Set
    End Property

    Protected m_InstallVarUseWindowsAuthentication As String = ""
    <Category("Install Properties")> _
    Public Property InstallVarUseWindowsAuthentication() As String
        Get
            Return m_InstallVarUseWindowsAuthentication
        End Get
        Set(ByVal value As String)
            m_InstallVarUseWindowsAuthentication = value
        End Set
    End Property

    Protected m_FriendlyName As String = ""
    <Category("Install Properties")> _
    Public Property FriendlyName() As String
        Get
            Return m_FriendlyName
        End Get
        Set(ByVal value As String)
            m_FriendlyName = value
        End Set
    End Property

    Protected m_IsRequired As Boolean = False
    <Category("Install Properties")> _
    Public Property IsRequired() As Boolean
        Get
            Return m_IsRequired
        End Get
        Set(ByVal value As Boolean)
            m_IsRequired = value
        End Set
    End Property

    ''' <summary>
    ''' Names the database that GetCompassSystemUserPassword connects for and that
    ''' ValidateConnection inspects on an upgrade. A blank name makes the default-login password
    ''' lookup return early.
    ''' </summary>
    Protected m_DatabaseName As String = ""
    Public Property DatabaseName() As String
        Get
            Return m_DatabaseName
        End Get
        Set(ByVal value As String)
            m_DatabaseName = value
        End Set
    End Property

    Protected m_AllowUseCompassDefaultLogin As Boolean = True
    Public Property AllowUseCompassDefaultLogin() As Boolean
        Get
            Return m_AllowUseCompassDefaultLogin
        End Get
        Set(ByVal value As Boolean)
            m_AllowUseCompassDefaultLogin = value
            ' Only the checkbox is hidden here. OnLoad collapses its table row, and GetLogin,
            ' GetRawPassword and SetLoginPanel all check this flag before they honour the
            ' checkbox.
            If Not m_AllowUseCompassDefaultLogin Then
                Me.chkUseCompassDefault.Visible = False
            Else
                Me.chkUseCompassDefault.Visible = True
            End If
        End Set
    End Property

    Protected m_AllowUseWindowsAuthentication As Boolean = True
    Public Property AllowUseWindowsAuthentication() As Boolean
        Get
            Return m_AllowUseWindowsAuthentication
        End Get
        Set(ByVal value As Boolean)
            m_AllowUseWindowsAuthentication = value
            If Not m_AllowUseWindowsAuthentication Then
                ' Forces SQL authentication before hiding the selector, so that
                ' UseWindowsAuthentication reads False while the choice is not offered.
                Me.cboUseWindowsAuthentication.SelectedValue = "False"
                Me.cboUseWindowsAuthentication.Visible = False
                Me.lblAuthentication.Visible = False
            Else
                Me.cboUseWindowsAuthentication.Visible = True
                Me.lblAuthentication.Visible = True
            End If
        End Set
    End Property

#End Region


    Public Overridable Sub InitialiseInstallControl(ByVal Install As Install) Implements IiwControl.InitialiseInstallControl
        ' Kept so that ValidateConnection can later tell whether this is a new install.
        Me.m_Install = Install

        'Set the <product> default sql server login name label text.
        Me.chkUseCompassDefault.Text = String.Format("Use {0} default SQL server authentication login", Me.m_Install.ProductName)

        ' When a variable name for the default-login switch is configured but missing from the
        ' install, it is seeded with "True". The branch below then checks the default-login box
        ' and turns Windows authentication off. For example, a new install with no saved choice
        ' starts on CompassSystemUser.
        If Not FENSALIXBlankLibrary.IsBlank(Me.m_InstallVarUseDefaultLogin) Then
            'Make sure the crucial variables in the install, which are set by the "compass" login checkbox, aren't empty.
            'Technically the SQL script will run as long as $DBLoginName and $DBLoginPassword aren't empty, but it always makes
            'sense to set the relevant switches as well.
            If Me.m_Install.Vars.ContainsKey(Me.m_InstallVarUseDefaultLogin) = False Then
                Me.m_Install.Vars.SetVar(Me.m_InstallVarUseDefaultLogin, "True")
            End If
        End If

        ' The server list is whatever LoadLocalSQLServerInstanceNames put into the combo during
        ' OnLoad. If the list is empty, SelectFirstServer leaves it unchanged.
        If Install.Vars.ContainsKey(Me.m_InstallVarServerName) Then
            Dim strServ As String = Install.Vars(Me.m_InstallVarServerName)
            ' "(Local)" is not kept as a value, because validation rejects it. The first listed
            ' instance is chosen instead.
            If strServ.Equals("(Local)", StringComparison.OrdinalIgnoreCase) Then
                SelectFirstServer()
            Else
                If cboServerName.Items.Count > 0 AndAlso cboServerName.Items.Contains(strServ) Then
                    cboServerName.SelectedValue = strServ
                Else
                    ' If the specified text is not in the Combo's Items then set it as the Text. This will
                    ' allow users to select a desired location using the Browse button and not pre-populate
                    ' the Combo's Items with possibly useless paths.
                    cboServerName.Text = strServ
                End If
            End If
        Else
            SelectFirstServer()
        End If

        ' Decides the default-login checkbox and the authentication mode. A saved default-login
        ' flag wins: "True" means the default login with SQL authentication, and anything else
        ' means Windows authentication. Without that flag, a saved Windows-authentication flag is
        ' used with the box cleared. With neither flag saved, the default login is chosen.
        If Me.AllowUseCompassDefaultLogin Then
            If Install.Vars.ContainsKey(Me.m_InstallVarUseDefaultLogin) Then
                If Install.Vars.Item(Me.m_InstallVarUseDefaultLogin) = "True" Then
                    Me.chkUseCompassDefault.Checked = True
                    Me.cboUseWindowsAuthentication.SelectedValue = "False"
                Else
                    Me.chkUseCompassDefault.Checked = False
                    Me.cboUseWindowsAuthentication.SelectedValue = "True"
                End If
            Else
                If Install.Vars.ContainsKey(Me.m_InstallVarUseWindowsAuthentication) Then
                    Me.chkUseCompassDefault.Checked = False
                    If Install.Vars.Item(Me.m_InstallVarUseWindowsAuthentication) = "True" Then
                        Me.cboUseWindowsAuthentication.SelectedValue = "True"
                    Else
                        Me.cboUseWindowsAuthentication.SelectedValue = "False"
                    End If
                Else
                    Me.chkUseCompassDefault.Checked = True
                    Me.cboUseWindowsAuthentication.SelectedValue = "False"
                End If
            End If

        Else
            ' When the default login is not allowed, the saved Windows-authentication value is
            ' copied as it stands, and Windows authentication is the fallback when none was saved.
            Me.chkUseCompassDefault.Checked = False
            Me.chkUseCompassDefault.Visible = False
            If Install.Vars.ContainsKey(Me.m_InstallVarUseWindowsAuthentication) Then
                Me.cboUseWindowsAuthentication.SelectedValue = Install.Vars.Item(Me.m_InstallVarUseWindowsAuthentication)
            Else
                Me.cboUseWindowsAuthentication.SelectedValue = "True"
            End If
        End If


        ' The saved login and password apply only to SQL authentication. The stored password is
        ' decrypted before it is shown, because UpdateVarsCore saves it encrypted.
        If Me.UseWindowsAuthentication = False Then
            If Install.Vars.ContainsKey(Me.m_InstallVarLoginName) Then
                Me.txtLogin.Text = Install.Vars.Item(Me.m_InstallVarLoginName)
            End If
            If Install.Vars.ContainsKey(Me.m_InstallVarPassword) Then
                Dim strRaw As String = Install.Vars.Item(Me.m_InstallVarPassword)
                Dim strEnc As String = Me.GetEncryptedPassword(strRaw)
                Dim strDec As String = Me.GetDecryptedPassword(strRaw)
                Dim strRawDec As String = Me.GetDecryptedPassword(strEnc)
                Me.txtPassword.Text = strDec
            End If
        End If

        'Ensure event handlers only fire once.
        RemoveHandler cboUseWindowsAuthentication.SelectedValueChanged, AddressOf cboAuthentication_SelectedValueChanged
        ' The handlers are removed before they are added, so a second call to this method does not
        ' make each change fire twice. They are attached only after the initial values are set, so
        ' those assignments do not run the handlers.
        RemoveHandler chkUseCompassDefault.CheckedChanged, AddressOf chkUseCompassDefault_CheckedChanged
        AddHandler cboUseWindowsAuthentication.SelectedValueChanged, AddressOf cboAuthentication_SelectedValueChanged
        AddHandler chkUseCompassDefault.CheckedChanged, AddressOf chkUseCompassDefault_CheckedChanged

        ' SetLoginPanel overwrites or clears both text boxes to match the chosen mode. For that
        ' reason the saved login and password are loaded again afterwards.
        Me.SetLoginPanel()

        If Me.UseWindowsAuthentication = False Then
            If Install.Vars.ContainsKey(Me.m_InstallVarLoginName) Then
                Me.txtLogin.Text = Install.Vars.Item(Me.m_InstallVarLoginName)
            End If

            If Install.Vars.ContainsKey(Me.m_InstallVarPassword) Then
                Dim strRaw As String = Install.Vars.Item(Me.m_InstallVarPassword)
                Dim strEnc As String = Me.GetEncryptedPassword(strRaw)
                Dim strDec As String = Me.GetDecryptedPassword(strRaw)
                Dim strRawDec As String = Me.GetDecryptedPassword(strEnc)
                Me.txtPassword.Text = strDec
            End If
        End If

    End Sub


    ''' <summary>
    ''' Checking the box forces SQL authentication. This can in turn fire
    ''' cboAuthentication_SelectedValueChanged, so SetLoginPanel may run twice for one click.
    ''' </summary>
    Protected Overridable Sub chkUseCompassDefault_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.chkUseCompassDefault.Checked Then
            Me.cboUseWindowsAuthentication.SelectedValue = "False"
        End If
        Me.SetLoginPanel()
    End Sub

    ''' <summary>
    ''' Choosing Windows authentication clears and disables the default-login checkbox, because that
    ''' login is a SQL login. Clearing the box fires its own handler as well.
    ''' </summary>
    Protected Overridable Sub cboAuthentication_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        If AllowUseCompassDefaultLogin = True Then
            If CStr(cboUseWindowsAuthentication.SelectedValue) = "True" Then
                chkUseCompassDefault.Checked = False
                chkUseCompassDefault.Enabled = False
            Else
                chkUseCompassDefault.Enabled = True
            End If
        End If

        SetLoginPanel()
    End Sub

    Public Function ValidateInstallControl() As FENSALIXBrokenRulesList Implements IiwControl.ValidateInstallControl
        Return ValidateInstallControlCore()
    End Function

    ''' <summary>
    ''' A hidden control writes nothing, so wizard pages that are not shown keep the install's
    ''' existing values.
    ''' </summary>
    Public Sub UpdateVars(ByVal Install As Install) Implements IiwControl.UpdateVars
        If Me.Visible Then
            UpdateVarsCore(Install)
        End If
    End Sub

    ''' <summary>
    ''' Any failure reading the selector, such as a SelectedValue that cannot be converted to a
    ''' string, counts as SQL authentication.
    ''' </summary>
    Protected ReadOnly Property UseWindowsAuthentication() As Boolean
        Get
            Dim tmpResult As Boolean = False
            Try
                If CStr(Me.cboUseWindowsAuthentication.SelectedValue) = "True" Then
                    tmpResult = True
                Else
                    tmpResult = False
                End If
            Catch ex As Exception
                tmpResult = False
            End Try
            Return tmpResult
        End Get
    End Property

    ''' <summary>
    ''' A text that was typed in but never selected from the list leaves SelectedValue as Nothing,
    ''' and this property then returns an empty string.
    ''' </summary>
    Public ReadOnly Property ServerName() As String
        Get
            If Me.cboServerName.SelectedValue IsNot Nothing Then
                Try
                    Return CStr(Me.cboServerName.SelectedValue)
                Catch ex As Exception
                    Return ""
                End Try
            Else
                Return ""
            End If
        End Get
    End Property

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)

        ' Row 2 holds the default-login checkbox and row 1 holds the authentication selector. A
        ' row that is not offered is collapsed to zero height so that the rows below move up.
        If Not AllowUseCompassDefaultLogin Then
            tblPanel.RowStyles(2).SizeType = SizeType.Absolute
            tblPanel.RowStyles(2).Height = 0
        Else
            tblPanel.RowStyles(2).SizeType = SizeType.AutoSize
        End If

        If Not AllowUseWindowsAuthentication Then
            Me.cboUseWindowsAuthentication.SelectedValue = "False"
            Me.cboUseWindowsAuthentication.Visible = False
            Me.lblAuthentication.Visible = False

            tblPanel.RowStyles(1).SizeType = SizeType.Absolute
            tblPanel.RowStyles(1).Height = 0
        Else
            Me.cboUseWindowsAuthentication.Visible = True
            Me.lblAuthentication.Visible = True
            tblPanel.RowStyles(1).SizeType = SizeType.AutoSize
        End If

        LoadLocalSQLServerInstanceNames()
    End Sub

    ''' <summary>
    ''' Does nothing in the designer. Otherwise it replaces the combo items with the Name column of
    ''' the local instance table. A Nothing table leaves the list empty.
    ''' </summary>
    Protected Overridable Sub LoadLocalSQLServerInstanceNames()
        If FENSALIXEnvironmentLibrary.IsDesignTime() Then Return

        Dim dtbInstances As DataTable = DeploymentLibrary.LocalSQLInstances
        Me.cboServerName.Items.Clear()

        If Not dtbInstances Is Nothing Then
            For Each dr As DataRow In dtbInstances.Rows
                Me.cboServerName.Items.Add(dr("Name"))
            Next
        End If
    End Sub

    Protected Overridable Sub SelectFirstServer()
        If Me.cboServerName.Items.Count > 0 Then
            Me.cboServerName.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' A hidden control returns an empty list and so never blocks the wizard.
    ''' </summary>
    Protected Overridable Function ValidateInstallControlCore() As FENSALIXBrokenRulesList
        Dim objBRs As New FENSALIXBrokenRulesList
        If Not Me.Visible Then Return objBRs

        If FENSALIXBlankLibrary.IsBlank(Me.ServerName) Then
            objBRs.Add("Server Name is required")
        ElseIf Me.ServerName.ToLower.Contains("(local)") Then
            objBRs.Add("Server Name '(Local)' is not allowed. Please specify the Local SQL Server Instance by name.")
        End If
        ' Windows authentication needs no login or password, because the connection uses the
        ' current Windows user.
        If Me.UseWindowsAuthentication = False Then
            If FENSALIXBlankLibrary.IsBlank(Me.txtLogin.Text) Then
                objBRs.Add("Login is required")
            End If
            If FENSALIXBlankLibrary.IsBlank(Me.txtPassword.Text) Then
                objBRs.Add("Password is required")
            End If
        End If

        ' The server is contacted only after every field check has passed, so a missing entry
        ' never causes a connection attempt.
        If objBRs.IsAllValid = True Then
            objBRs.AppendRules(Me.ValidateConnection)
        End If
        Return objBRs
    End Function

    ''' <summary>
    ''' Each value is written only when its variable name is set. Login and password variables are
    ''' removed under Windows authentication, so stale SQL credentials do not remain in the install.
    ''' </summary>
    Protected Overridable Sub UpdateVarsCore(ByVal Install As Install)
        If Me.m_InstallVarServerName <> "" Then
            Install.Vars.SetVar(Me.m_InstallVarServerName, Me.ServerName)
        End If

        If Me.m_InstallVarUseDefaultLogin <> "" Then
            ' When the default login is not offered, the switch variable is removed instead of
            ' being written as "False".
            If Me.AllowUseCompassDefaultLogin Then
                Dim tmpUseDefault As String = "False"
                If Me.chkUseCompassDefault.Checked Then
                    tmpUseDefault = "True"
                End If
                Install.Vars.SetVar(Me.m_InstallVarUseDefaultLogin, tmpUseDefault)
            Else
                Install.Vars.Remove(Me.m_InstallVarUseDefaultLogin)
            End If
        End If

        If Me.m_InstallVarUseWindowsAuthentication <> "" Then
            Install.Vars.SetVar(Me.m_InstallVarUseWindowsAuthentication, CStr(Me.cboUseWindowsAuthentication.SelectedValue))
        End If

        If Me.m_InstallVarLoginName <> "" Then
            If Me.UseWindowsAuthentication = False Then
                Install.Vars.SetVar(Me.m_InstallVarLoginName, Me.GetLogin)
            Else
                Install.Vars.Remove(Me.m_InstallVarLoginName)
            End If
        End If

        If Me.m_InstallVarPassword <> "" Then
            If Me.UseWindowsAuthentication = False Then
                ' The password is stored encrypted. InitialiseInstallControl decrypts it when the
                ' page is shown again.
                Install.Vars.SetVar(Me.m_InstallVarPassword, Me.GetEncryptedPassword)
            Else
                Install.Vars.Remove(Me.m_InstallVarPassword)
            End If
        End If

        ' Runs last, after the variables are written, and may throw for an existing install whose
        ' database is missing or unreadable.
        Me.SetServerVar(Install)

    End Sub

    ''' <summary>
    ''' Builds the SMO Server from the same connection details that validation used. The rules list
    ''' here is local, so any broken rule it collects is not reported.
    ''' </summary>
    Protected Overridable Sub SetServerVar(ByVal Install As Install)
        'set Server object
        Dim rules As New FENSALIXBrokenRulesList
        Dim svrConnection As ServerConnection = GetServerConnection(rules)
        Install.Vars.Server = New Server(svrConnection)

        If Install.IsNewInstall = False Then
            ' The default database name may contain install variables, so they are expanded first.
            ' For example, a name containing $DBName becomes that variable's current value.
            Dim DBName As String = Install.Vars.ReplaceVars(Install.DefaultDatabase)
            If Not Install.Vars.Server.Databases.Contains(DBName) Then
                Throw New FENSALIXTechnicalException("Default database " & DBName & " does not exist")
            End If
            ' Any failure reading the database files is reported as an access problem, with the
            ' original exception kept as the inner exception.
            Try
                'set database paths
                Install.Vars.SetVar("$DBDataPath", Install.Vars.Server.Databases(DBName).PrimaryFilePath)
                'get log file
                Dim objLogFiles As LogFileCollection
                objLogFiles = Install.Vars.Server.Databases(DBName).LogFiles
                If Not objLogFiles Is Nothing AndAlso objLogFiles.Count > 0 Then
                    Dim tmpLogFile As LogFile = objLogFiles(0)
                    ' Only the first log file is used, and $DBLogPath is set to its folder. For
                    ' example, "D:\Logs\App_log.ldf" gives "D:\Logs".
                    Dim tmpLogFolder As String = Path.GetDirectoryName(tmpLogFile.FileName)
                    Install.Vars.SetVar("$DBLogPath", tmpLogFolder)
                End If
            Catch ex As Exception
                Throw New FENSALIXTechnicalException("User does not have access to database " & DBName, ex)
            End Try
        End If
    End Sub

    Protected Overridable Function GetLogin() As String
        ' The checkbox counts only while the default login is allowed. A checked box that has been
        ' hidden therefore falls back to the typed login.
        If Me.AllowUseCompassDefaultLogin AndAlso Me.chkUseCompassDefault.Checked Then
            Return "CompassSystemUser"
        Else
            Return Me.txtLogin.Text
        End If
    End Function

    ''' <summary>
    ''' In default-login mode this can connect to the server, because GetCompassSystemUserPassword
    ''' test-connects to find the working password.
    ''' </summary>
    Protected Overridable Function GetRawPassword() As String
        If Me.AllowUseCompassDefaultLogin AndAlso Me.chkUseCompassDefault.Checked Then
            Return GetCompassSystemUserPassword()
        Else
            Return Me.txtPassword.Text
        End If
    End Function

    ''' <summary>
    ''' In default-login mode the text box content is ignored and the looked-up password is
    ''' encrypted instead.
    ''' </summary>
    Protected Overridable Function GetEncryptedPassword() As String
        If Me.AllowUseCompassDefaultLogin AndAlso Me.chkUseCompassDefault.Checked Then
            Return FENSALIXLoginEncryptionLibrary.PerformEncrypt(Me.GetRawPassword)
        Else
            Return FENSALIXLoginEncryptionLibrary.PerformEncrypt(Me.txtPassword.Text)
        End If
    End Function

    Protected Overridable Function GetEncryptedPassword(ByVal Password As String) As String
        Return FENSALIXLoginEncryptionLibrary.PerformEncrypt(Password)
    End Function

    Protected Overridable Function GetDecryptedPassword(ByVal Password As String) As String
        Return FENSALIXLoginDecryptionLibrary.PerformDecrypt(Password)
    End Function

    ''' <summary>
    ''' True only when the selected value is one of the listed local instances. A name that was
    ''' typed in but is not in the list gives False.
    ''' </summary>
    Public Overridable Function GetIsServerLocal() As Boolean
        If Me.cboServerName.SelectedValue Is Nothing Then
            Return False
        Else
            Dim tmpServerName As String = CStr(Me.cboServerName.SelectedValue)
            Return Me.cboServerName.Items.Contains(tmpServerName)
        End If
    End Function

    ''' <summary>
    ''' Sets the login fields for one of four states. Under Windows authentication the current
    ''' Windows user is shown read-only. With the default login, fixed text is shown read-only. With
    ''' a typed SQL login, empty bold fields mark what is required. The last layout, with greyed or
    ''' black labels, applies when the default login is not offered.
    ''' </summary>
    Protected Overridable Sub SetLoginPanel()
        If Me.AllowUseCompassDefaultLogin Then
            If Me.UseWindowsAuthentication = True Then
                'Can't use compass login with windows authentication.
                chkUseCompassDefault.Enabled = False

                lblLogin.Font = New Font(lblLogin.Font, FontStyle.Regular)
                lblLogin.Text = "User name:"

                lblPassword.Font = New Font(lblPassword.Font, FontStyle.Regular)

                ' Shown for information only. GetServerConnection uses integrated security and
                ' does not read this box in Windows mode.
                txtLogin.Text = My.User.Name
                txtPassword.Text = Nothing

                txtLogin.Enabled = False
                txtPassword.Enabled = False
            Else
                chkUseCompassDefault.Enabled = True

                If chkUseCompassDefault.Checked = True Then
                    lblLogin.Font = New Font(lblLogin.Font, FontStyle.Regular)
                    lblLogin.Text = "Login:"

                    lblPassword.Font = New Font(lblPassword.Font, FontStyle.Regular)

                    Me.txtLogin.Text = "CompassSystemUser"
                    ' This text is never used to connect. While the box is checked, GetRawPassword
                    ' and GetEncryptedPassword take the password from
                    ' GetCompassSystemUserPassword.
                    Me.txtPassword.Text = "<password>"

                    txtLogin.Enabled = False
                    txtPassword.Enabled = False
                Else
                    lblLogin.Font = New Font(lblLogin.Font, FontStyle.Bold)
                    lblLogin.Text = "Login:"

                    lblPassword.Font = New Font(lblPassword.Font, FontStyle.Bold)

                    ' Clearing the fields means that any saved SQL login has to be loaded again
                    ' after this call, which InitialiseInstallControl does.
                    txtLogin.Text = Nothing
                    txtPassword.Text = Nothing

                    txtLogin.Enabled = True
                    txtPassword.Enabled = True
                End If
            End If
        Else
            If Me.UseWindowsAuthentication = True Then
                lblLogin.Font = New Font(lblLogin.Font, FontStyle.Regular)
                lblLogin.ForeColor = Color.Gray
                lblLogin.Text = "User name:"

                lblPassword.Font = New Font(lblPassword.Font, FontStyle.Regular)
                lblPassword.ForeColor = Color.Gray

                txtLogin.Text = My.User.Name
                txtPassword.Text = Nothing

                txtLogin.Enabled = False
                txtPassword.Enabled = False
            Else
                lblLogin.Font = New Font(lblLogin.Font, FontStyle.Bold)
                lblLogin.ForeColor = Color.Black
                lblLogin.Text = "Login:"

                lblPassword.Font = New Font(lblPassword.Font, FontStyle.Bold)
                lblPassword.ForeColor = Color.Black

                Me.txtLogin.Text = Nothing
                Me.txtPassword.Text = Nothing

                txtLogin.Enabled = True
                txtPassword.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Test-connects with the current settings and always disconnects at the end. Only
    ''' ConnectionFailureException is turned into a rule, and other exceptions propagate to the
    ''' caller. The innermost exception message is appended, so the user sees the server's own
    ''' reason for the failure.
    ''' </summary>
    Protected Overridable Function ValidateConnection() As FENSALIXBrokenRulesList
        Dim Rules As New FENSALIXBrokenRulesList
        Dim svrConnection As ServerConnection
        svrConnection = GetServerConnection(Rules)
        If svrConnection IsNot Nothing AndAlso Rules.IsAllValid Then
            Try
                svrConnection.Connect()
            Catch ex As ConnectionFailureException
                Rules.Add("Failed to connect to SQL Server '" & Me.ServerName & "'." & vbCrLf & ex.GetBaseException.Message)
            End Try
        End If

        ' The database checks run only for an upgrade, only after a successful connection, and
        ' only when InitialiseInstallControl has supplied the install.
        If (svrConnection IsNot Nothing) AndAlso Rules.IsAllValid AndAlso m_Install IsNot Nothing AndAlso Me.m_Install.IsNewInstall = False Then
            Rules.AppendRules(ValidateDatabaseProperties(svrConnection, Me.DatabaseName))
        End If

        If svrConnection IsNot Nothing Then
            svrConnection.Disconnect()
        End If

        Return Rules
    End Function

    ''' <summary>
    ''' Returns an empty list when the database does not exist on the server. Each check has its own
    ''' Try, so one failure still lets the later checks run, and every problem is added as a warning
    ''' rather than an error.
    ''' </summary>
    Protected Overridable Function ValidateDatabaseProperties(ByVal svrConnection As ServerConnection, ByVal dbName As String) As FENSALIXBrokenRulesList
        FENSALIXCheck.CheckNotNothing(svrConnection, "svrConnection(ServerConnection)")
        FENSALIXCheck.CheckNotNothing(dbName, "dbName(String)")

        Dim Rules As New FENSALIXBrokenRulesList
        Dim Svr As Server = New Server(svrConnection)

        'Ensure current installed database is governed by the same Rules as now required by the install file. 
        If Svr.Databases.Contains(dbName) Then
            Dim db As Database = Svr.Databases(dbName)

            'Check the compatibablity level of the existing Database and alter it if necessary.
            Try
                If Not Me.IsMinDBCompatibilityLevelRequirementMet(db.CompatibilityLevel, Me.MinDBCompatibilityLevel) Then
                    ' Validation can change the server here: a database below the minimum level is
                    ' altered to the minimum level straight away.
                    db.CompatibilityLevel = Me.MinDBCompatibilityLevel
                    db.Alter()
                End If
            Catch ex As Exception
                Rules.Add("The compatibility level of the database could not be verified/altered. The minimum compatibility level must be 'SQL Server 2008 (100)'." & vbCrLf & vbCrLf & "Please check the 'options' setting on the database properties before proceeding with the upgrade.", EnforcementLevel.WarningEnforcement)
            End Try

            'Check if Database Collation matches Server Collation.
            Try
                If Not Me.DoesDBCollationMatchServer(Svr, db) Then
                    Dim strMsg As String = "The " & dbName & " database 'Collation' is different to the SQL Server 'Collation'."
                    strMsg &= vbCrLf
                    strMsg &= "Continuing may result in SQL Server 'Collation Conflict' errors during use of the application."
                    strMsg &= vbCrLf
                    strMsg &= "You should either re-install SQL Server with the correct 'Collation' or re-install the " & dbName & " database."
                    Rules.Add(strMsg, EnforcementLevel.WarningEnforcement)
                End If
            Catch ex As Exception
                Rules.Add("The Collation of the database and server could not be checked. You should check the collation of the server and database are the same before proceeding with the upgrade.", EnforcementLevel.WarningEnforcement)
            End Try

            'Check if the CompassSystemUser is the Database Owner.
            Try
                If Me.IsDBOwnerCompassSystemUser(db) Then
                    Dim strMsg As String = "The 'CompassSystemUser' SQL Server Login is currently the " & dbName & " database owner."
                    strMsg &= vbCrLf & vbCrLf
                    strMsg &= "This login is not generally recommended for use as the database owner."
                    strMsg &= vbCrLf
                    strMsg &= "You should consider changing the " & dbName & " database owner to a different login that is a member of the server SysAdmin role."
                    Rules.Add(strMsg, EnforcementLevel.WarningEnforcement)
                End If
            Catch ex As Exception
                Rules.Add("The owner of the database could not be checked. You should check that the 'CompassSystemUser' SQL Server Login is NOT the owner of the database before proceeding with the upgrade.", EnforcementLevel.WarningEnforcement)
            End Try

        End If

        Return Rules
    End Function

    ''' <summary>
    ''' Compares the enum values in order. For example, Version90 against a minimum of Version100
    ''' gives False, and Version110 gives True.
    ''' </summary>
    Public Overridable Function IsMinDBCompatibilityLevelRequirementMet(ByVal CurrentDBLevel As CompatibilityLevel, ByVal MinLevel As CompatibilityLevel) As Boolean
        'The database compatibility level is only important if full text searching functionality is used.
        If CurrentDBLevel >= MinLevel Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' When server or database information is missing it returns True, so that no collation warning
    ''' is raised. The comparison ignores case.
    ''' </summary>
    Public Overridable Function DoesDBCollationMatchServer(ByVal svr As Server, ByVal db As Database) As Boolean
        If svr Is Nothing Then Return True
        If svr.Information Is Nothing Then Return True

        'Only check the Collation if the database exists and is accessible.
        If db Is Nothing Then Return True

        Return svr.Information.Collation.Equals(db.Collation, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' A Nothing database counts as not owned. The owner name is compared without regard to case.
    ''' </summary>
    Public Overridable Function IsDBOwnerCompassSystemUser(ByVal db As Database) As Boolean
        If db IsNot Nothing Then
            Return db.Owner.Equals("CompassSystemUser", StringComparison.OrdinalIgnoreCase)
        End If
        Return False
    End Function

    Public Overridable Function IsServerRunningUnderLocalSystemAccount(ByVal svr As Server) As Boolean
        If svr IsNot Nothing Then
            Return svr.ServiceAccount.Equals("LocalSystem", StringComparison.OrdinalIgnoreCase)
        End If
        Return False
    End Function


    ''' <summary>
    ''' Adds any broken rules to the caller's list. The checks use IsAllValid on the whole list, so
    ''' rules already in the list also stop a connection from being built and make it return
    ''' Nothing.
    ''' </summary>
    Public Overridable Function GetServerConnection(ByVal Rules As FENSALIXBrokenRulesList) As ServerConnection
        Dim Conn As ServerConnection = Nothing

        If FENSALIXBlankLibrary.IsBlank(Me.ServerName) Then
            Rules.Add("Server Name is required")
        End If

        If Rules.IsAllValid Then
            If Me.UseWindowsAuthentication = True Then
                ' Uses the Windows identity of the running process. The login and password boxes
                ' are not read.
                Conn = New ServerConnection(Me.ServerName)
            Else
                If FENSALIXBlankLibrary.IsBlank(GetLogin) Then
                    Rules.Add("Login is required")
                End If
                If FENSALIXBlankLibrary.IsBlank(GetRawPassword) Then
                    Rules.Add("Password is required")
                End If

                If Rules.IsAllValid Then
                    Conn = New ServerConnection(Me.ServerName, GetLogin, GetRawPassword)
                End If
            End If
        End If

        Return Conn
    End Function

    ''' <summary>
    ''' Returns the cached password when there is one. Otherwise it needs both a server name and a
    ''' database name, and returns the current cache value when either is blank.
    ''' </summary>
    Protected Overridable Function GetCompassSystemUserPassword() As String
        If Not FENSALIXBlankLibrary.IsBlank(Me.m_DefaultLoginPassword) Then Return m_DefaultLoginPassword

        Dim ServerName As String = Me.ServerName()
        Dim DBName As String = Me.DatabaseName
        If FENSALIXBlankLibrary.IsBlank(ServerName) Then Return m_DefaultLoginPassword
        If FENSALIXBlankLibrary.IsBlank(DBName) Then Return m_DefaultLoginPassword
        Dim Pass1 As String = ""
        Dim Pass2 As String = ""

        Dim conInfo As New FENSALIXDatabaseConnectInfo(DBName, ServerName, DBName, False, "", "")
        ' Reads the password once under the current password version, then switches the version
        ' between 1 and 2 and reads it again. Any other version number is left unchanged, so both
        ' reads use the same setting.
        Pass1 = conInfo.Password
        If conInfo.CompassPasswordVersion = 1 Then
            conInfo.CompassPasswordVersion = 2
        ElseIf conInfo.CompassPasswordVersion = 2 Then
            conInfo.CompassPasswordVersion = 1
        End If
        Pass2 = conInfo.Password

        Dim conn As ServerConnection = Nothing
        Dim done As Boolean = False

        'First Attempt to get the correct password for the category we are looking at.
        conn = New ServerConnection(ServerName, conInfo.LoginName, Pass2)
        Try
            conn.Connect()
            done = True
            m_DefaultLoginPassword = Pass2
            conn.Disconnect()
        Catch ex As ConnectionFailureException
            ' Only a connection failure moves on to the next attempt. Other exceptions leave this
            ' method.
            done = False
        End Try

        If Not done Then
            'Second Attempt to get the correct password for the category we are looking at.
            conn = New ServerConnection(ServerName, conInfo.LoginName, Pass1)
            Try
                conn.Connect()
                done = True
                m_DefaultLoginPassword = Pass1
                conn.Disconnect()
            Catch ex As ConnectionFailureException
                done = False
            End Try
        End If

        'If connection failed set new Password Version default
        If done = False AndAlso FENSALIXBlankLibrary.IsBlank(m_DefaultLoginPassword) Then
            ' If neither password connects, the switched version's password is returned without
            ' being cached, so later calls try again.
            Return Pass2
        End If

        Return m_DefaultLoginPassword
    End Function
End Class
