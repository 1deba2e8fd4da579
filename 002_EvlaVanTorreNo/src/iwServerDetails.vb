' Wizard page control that collects a SQL Server name and an authentication choice, checks that
' they work, and publishes them to the install's variable set. InitialiseInstallControl fills the
' fields from Install.Vars using the configured variable names. ValidateInstallControl reports
' missing fields, then test-connects through the ServerConnection property. UpdateVars writes the
' values back, builds the shared Server and MainDBInfo objects on Install.Vars and, for an
' existing install, checks the default database. The authentication combo's value is compared as
' the strings "True" and "False", and that string picks both the connection constructor and
' whether the login boxes are enabled.
Imports Microsoft.SqlServer.Management.Common
Imports Microsoft.SqlServer.Management.Smo
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXCryptographyLibrary
Imports System.ComponentModel
Imports EvlaVan.TorbeRel.VallaDor

Public Class iwServerDetails
    Implements IiwControl

#Region " Member Variables "

    ''' <summary>
    ''' The three InstallVar fields hold the names of keys in Install.Vars, not the values
    ''' themselves; a blank name makes UpdateVars skip writing that entry.
    ''' </summary>
    Private m_InstallVarServerName As String = ""
    Private m_InstallVarUsername As String = ""
    Private m_InstallVarUseWindowsAuthentication As String = ""
    Private m_FriendlyName As String = ""
    Private m_IsRequired As Boolean = False

#End Region

#Region " Public Properties "

    <Category("Install Properties")> _
    Public Property InstallVarServerName() As String
        Get
            Return m_InstallVarServerName
        End Get
        Set(ByVal Value As String)
            m_InstallVarServerName = Value
        End Set
    End Property

    <Category("Install Properties")> _
    Public Property InstallVarUsername() As String
        Get
            Return m_InstallVarUsername
        End Get
        Set(ByVal Value As String)
            m_InstallVarUsername = Value
        End Set
    End Property

    <Category("Install Properties")> _
    Public Property InstallVarUseWindowsAuthentication() As String
        Get
            Return m_InstallVarUseWindowsAuthentication
        End Get
        Set(ByVal Value As String)
            m_InstallVarUseWindowsAuthentication = Value
        End Set
    End Property

    <Category("Install Properties")> _
    Public Property FriendlyName() As String
        Get
            Return m_FriendlyName
        End Get
        Set(ByVal Value As String)
            m_FriendlyName = Value
        End Set
    End Property

    <Category("Install Properties")> _
    Public Property IsRequired() As Boolean
        Get
            Return m_IsRequired
        End Get
        Set(ByVal Value As Boolean)
            m_IsRequired = Value
        End Set
    End Property

#End Region

    Public Sub InitialiseInstallControl(ByVal Install As Install) Implements IiwControl.InitialiseInstallControl

        ' A missing server variable defaults the field to "(local)", so a first visit never shows
        ' a blank server. A missing username leaves the textbox as it is.
        If Install.Vars.ContainsKey(m_InstallVarServerName) Then
            txtServer.Text = Install.Vars(m_InstallVarServerName)
        Else
            txtServer.Text = "(local)"
        End If

        If Install.Vars.ContainsKey(m_InstallVarUsername) Then
            txtUsername.Text = Install.Vars(m_InstallVarUsername)
        End If

        ' The stored value has to be one of the combo's value strings, "True" or "False", because
        ' every other check compares SelectedValue against those strings. When the variable is
        ' absent, Windows authentication is chosen, and the change handler disables the login
        ' boxes when the value changes.
        If Install.Vars.ContainsKey(m_InstallVarUseWindowsAuthentication) Then
            cboAuthentication.SelectedValue = Install.Vars(m_InstallVarUseWindowsAuthentication)
        Else
            cboAuthentication.SelectedValue = "True"
        End If

    End Sub

    Public Function ValidateInstallControl() As FENSALIXBrokenRulesList Implements IiwControl.ValidateInstallControl

        Dim brokenRules As New FENSALIXBrokenRulesList

        ' Field checks run first. Login and password are only demanded when SQL authentication
        ' ("False") is selected.
        If txtServer.Text = "" Then
            brokenRules.Add("Server is required")
        End If

        If CStr(cboAuthentication.SelectedValue) = "False" And txtUsername.Text = "" Then
            brokenRules.Add("Login is required")
        End If

        If CStr(cboAuthentication.SelectedValue) = "False" And txtPassword.Text = "" Then
            brokenRules.Add("Password is required")
        End If

        ' The test connection is tried only when every field check passed, so a blank server never
        ' reaches Connect. Only ConnectionFailureException becomes a broken rule, with the
        ' innermost exception's message appended; other exception types propagate to the caller.
        ' Disconnect runs in Finally whether or not Connect succeeded.
        If brokenRules.IsAllValid Then
            Dim testConnection As ServerConnection = Me.ServerConnection
            Try
                testConnection.Connect()
            Catch sqle As Microsoft.SqlServer.Management.Common.ConnectionFailureException
                brokenRules.Add( _
                 "Failed to connect to server " & txtServer.Text & ControlChars.NewLine & _
                 sqle.GetBaseException.Message)
            Finally
                testConnection.Disconnect()
            End Try
        End If

        Return brokenRules
    End Function

#Region " Public Properties "

    ''' <summary>
    ''' Builds a new, unconnected ServerConnection on every read from the current field values.
    ''' "True" gives integrated security; any other value gives a SQL login with the typed username
    ''' and password. It is hidden from the property grid because it depends on runtime input.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property ServerConnection() As ServerConnection
        Get
            If CStr(cboAuthentication.SelectedValue) = "True" Then
                Return New ServerConnection(txtServer.Text)
            Else
                Return New ServerConnection(txtServer.Text, txtUsername.Text, txtPassword.Text)
            End If
        End Get
    End Property

    Public ReadOnly Property ServerName() As String
        Get
            Return txtServer.Text
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Any value other than "True", including Nothing, enables the login fields.
    ''' </summary>
    Private Sub cboAuthentication_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAuthentication.SelectedValueChanged
        If CStr(cboAuthentication.SelectedValue) = "True" Then
            txtUsername.Enabled = False
            txtPassword.Enabled = False
        Else
            txtUsername.Enabled = True
            txtPassword.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Builds the Server from the current field values, so it relies on validation having passed
    ''' first. For an existing install it reports problems by throwing rather than by returning
    ''' broken rules.
    ''' </summary>
    Public Sub UpdateVars(ByVal Install As Install) Implements IiwControl.UpdateVars

        If Not m_InstallVarServerName = "" Then
            Install.Vars.SetVar(m_InstallVarServerName, txtServer.Text)
        End If

        If Not m_InstallVarUsername = "" Then
            Install.Vars.SetVar(m_InstallVarUsername, txtUsername.Text)
        End If

        If Not m_InstallVarUseWindowsAuthentication = "" Then
            Install.Vars.SetVar(m_InstallVarUseWindowsAuthentication, CStr(cboAuthentication.SelectedValue))
        End If

        'create server object
        Install.Vars.Server = New Server(Me.ServerConnection)

        'create maindb object
        With Install.Vars
            ' The substituted default database name is passed as both the first and third
            ' arguments. Server name, login and password are copied from the new Server's
            ' connection context, and the Windows-authentication flag is read from the
            ' "$SQLAdminUseWinAuth" entry in Install.Vars.
            Dim dbName As String = .ReplaceVars(Install.DefaultDatabase)
            Dim server As String = .Server.Name
            Dim useWinAuth As Boolean = CBool(Install.Vars("$SQLAdminUseWinAuth"))
            Dim login As String = .Server.ConnectionContext.Login
            Dim password As String = .Server.ConnectionContext.Password
            Install.Vars.MainDBInfo = New FENSALIXDatabaseConnectInfo(dbName, server, dbName, useWinAuth, login, password)
        End With

        ' Upgrades require the default database to exist already; its primary file path is then
        ' stored in "$DBDataPath".
        If Not Install.IsNewInstall Then

            Dim dbName As String = Install.Vars.ReplaceVars(Install.DefaultDatabase)
            If Not Install.Vars.Server.Databases.Contains(dbName) Then
                Throw New FENSALIXTechnicalException("Default database " & dbName & " does not exist")
            End If

            ' Any failure while reading PrimaryFilePath is reported as lack of access, with the
            ' original exception kept as the inner exception.
            Try
                'get the database data file path and set as var
                Install.Vars.SetVar("$DBDataPath", Install.Vars.Server.Databases(dbName).PrimaryFilePath)

            Catch ex As Exception
                Throw New FENSALIXTechnicalException("User does not have access to database " & dbName, ex)
            End Try

        End If

    End Sub

End Class
