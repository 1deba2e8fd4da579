' Shows a dialog of startup overrides (database server, login type, credentials, database names
' and several feature switches) and keeps them in the shared FENSALIXDevelStartupOptions instance.
' StartupOptions_Set drives the whole exchange: StartupOptions_Set_BeforeOpenDialog copies stored
' values into the controls, the dialog runs modally, and only an OK result runs
' StartupOptions_Set_AfterOpenDialog and SaveSettings. Two properties translate between
' radio-button groups and plain strings so that both directions use the same mapping. The shared
' TestServerName decides whether the test-server option can be chosen. A button runs a metadata
' sync script and lists the reported data-source differences.
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class FENSALIXStartupOptionsForm
    Inherits CCCbaseForm

#Region "Proerties"

    ''' <summary>Setup the Security as needed for the Form</summary>
    ''' <returns>True if user has permission to open this form</returns>
    ''' <remarks>Override in individual forms as needed</remarks>
    Public Overrides Function DoesUserHavePermissionToOpenForm() As Boolean
        'Add in criteria that deetermine whether the user can open this form
        'Allow Access to the Form by default...
        Return True
    End Function

#End Region

    ''' <summary>
    ''' Feature-usage logging is switched off for this form right after the designer controls exist.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        AllowFeatureUsageLogging = False
    End Sub
    ''' <summary>
    ''' Focus is requested after the base handling on every visibility change, whether the form is
    ''' being shown or hidden.
    ''' </summary>
    Protected Overrides Sub OnVisibleChanged(ByVal e As System.EventArgs)
        MyBase.OnVisibleChanged(e)
        Me.Focus()
    End Sub

    ''' <summary>
    ''' Cancel or close skips both the copy-back and SaveSettings, so the shared options keep their
    ''' earlier values. The caption steps act on this instance's controls, while loading, showing
    ''' and saving act on frm.
    ''' </summary>
    Public Overridable Sub StartupOptions_Set(ByVal frm As FENSALIXStartupOptionsForm)

        optDBServer.Text = "Default Server (DB Config)"              'For non-interactive or rare instances of this code being executed
        ' When main database info exists, the caption names its server, for example "Default
        ' Server (DB Config:SRV1)".
        If FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo IsNot Nothing Then
            optDBServer.Text = "Default Server (DB Config:" & FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo.ServerName & ")"

            SetupSyncLocalMetaDataWithServerCaption()
        End If

        StartupOptions_Set_BeforeOpenDialog(frm)
        frm.TopMost = True                      'Do this to guarantee this form comes up at the top of other devenv UI things...
        frm.ShowInTaskbar = True
        If frm.ShowDialog() = DialogResult.OK Then
            StartupOptions_Set_AfterOpenDialog(frm)
            CCCbaseSharedReplaceableLibrary(Of FENSALIXDevelStartupOptions).GetInstance.SaveSettings()
        End If
    End Sub
    ''' <summary>
    ''' Fills the controls of frm from the shared options instance and from the static feature and
    ''' environment switches.
    ''' </summary>
    Public Overridable Sub StartupOptions_Set_BeforeOpenDialog(ByVal frm As FENSALIXStartupOptionsForm)
        With CCCbaseSharedReplaceableLibrary(Of FENSALIXDevelStartupOptions).GetInstance
            ' This check trims both sides and ignores case, unlike the property setter's exact
            ' match. For example, TestServerName "TST " and a stored override "tst" still select
            ' the test option here.
            If Len(Trim(TestServerName)) > 0 AndAlso String.Equals(Trim(TestServerName), Trim(.DatabaseConnectionsDBServerNameOverride), StringComparison.OrdinalIgnoreCase) Then
                frm.optDBTest.Checked = True
            Else
                ' The property setter picks the radio button: empty chooses Default Server,
                ' "(local)" chooses Local, and any other value chooses Other with the text filled
                ' in.
                frm.DatabaseConnectionsDBServerNameOverride = .DatabaseConnectionsDBServerNameOverride
            End If

            frm.LoginTypeOverride = .LogonTypeOverride
            frm.txtDBUserName.Text = .DatabaseConnectionsUserNameOverride
            frm.txtDBPassword.Text = .DatabaseConnectionsPasswordOverride

            frm.txtDBNameMain.Text = .DBNameMainOverride
            frm.txtDBNameMessageStore.Text = .DBNameMessageStoreOverride
            frm.txtDBNameOffline.Text = .DBNameOfflineOverride

            frm.chkEnsureUserNameExists.Checked = .EnsureUserNameExists
            frm.chkCreateDatabase.Checked = .ShouldCreateDatabase
        End With

        ' This box starts from the feature default rather than from the stored
        ' ShouldRunDBUpgradeScripts.
        frm.chkRunUpgradeScripts.Checked = FENSALIXFeatures.RunUpgradeScriptsByDefault
        frm.chkShowDevelPanel.Checked = FENSALIXFeatures.IsDeveloperPanelEnabled
        frm.chkIgnoreIsDevelopmentEnvironment.Checked = FENSALIXEnvironmentLibrary.IgnoreIsDevelopmentEnvironment
        frm.chkForceExecuteApplicationEvents.Checked = FENSALIXEnvironmentLibrary.ForceExecuteApplicationEvents
        ' This overrides the ShouldCreateDatabase value loaded above, so the box always opens
        ' unchecked.
        frm.chkCreateDatabase.Checked = False

    End Sub
    ''' <summary>
    ''' Writes the dialog's choices back into the shared options and the static switches. It runs
    ''' only after an OK result.
    ''' </summary>
    Public Overridable Sub StartupOptions_Set_AfterOpenDialog(ByVal frm As FENSALIXStartupOptionsForm)
        With CCCbaseSharedReplaceableLibrary(Of FENSALIXDevelStartupOptions).GetInstance
            ' This is Nothing when Default Server is selected, which the setter later reads back
            ' as Default Server.
            .DatabaseConnectionsDBServerNameOverride = frm.DatabaseConnectionsDBServerNameOverride
            .LogonTypeOverride = frm.LoginTypeOverride
            .DatabaseConnectionsUserNameOverride = frm.txtDBUserName.Text
            .DatabaseConnectionsPasswordOverride = frm.txtDBPassword.Text
            .DBNameMainOverride = frm.txtDBNameMain.Text
            .DBNameMessageStoreOverride = frm.txtDBNameMessageStore.Text
            .DBNameOfflineOverride = frm.txtDBNameOffline.Text

            .ShouldRunDBUpgradeScripts = frm.chkRunUpgradeScripts.Checked
            .EnsureUserNameExists = frm.chkEnsureUserNameExists.Checked
            .ShouldCreateDatabase = frm.chkCreateDatabase.Checked
        End With

        FENSALIXFeatures.IsDeveloperPanelEnabled = frm.chkShowDevelPanel.Checked
        FENSALIXEnvironmentLibrary.IgnoreIsDevelopmentEnvironment = frm.chkIgnoreIsDevelopmentEnvironment.Checked
        FENSALIXEnvironmentLibrary.ForceExecuteApplicationEvents = frm.chkForceExecuteApplicationEvents.Checked
        ' Unchecking sets the level to None. Checking it leaves the current level unchanged, so a
        ' None level is not raised again here.
        If frm.chkCheckDBVersions.Checked = False Then
            FENSALIXVersionLibrary.VersionCheck = VersionCheckLevel.None
        End If
    End Sub

    ''' <summary>
    ''' This runs after StartupOptions_Set_BeforeOpenDialog, because that step happens before
    ''' ShowDialog. The test option is enabled only when a non-blank TestServerName exists, and the
    ''' version box mirrors the live VersionCheck level.
    ''' </summary>
    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        MyBase.OnShown(e)
        If Len(Trim(TestServerName)) > 0 Then
            Me.txtTestDBLocation.Text = Trim(TestServerName)
            optDBTest.Enabled = True
        Else
            optDBTest.Enabled = False
        End If
        If FENSALIXVersionLibrary.VersionCheck = VersionCheckLevel.None Then
            chkCheckDBVersions.Checked = False
        Else
            chkCheckDBVersions.Checked = True
        End If

        ' The colour theme is loaded before the standard appearance is applied to this form.
        BrivaBexStandardAppearanceLibrary.LoadColourThemeFromSettings()

        BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(Me)

    End Sub

#Region "Work Fields to work with computed UI Windows"

    ''' <summary>
    ''' This value is shared by every instance. It must be set before the dialog opens for the
    ''' test-server option to be enabled or matched.
    ''' </summary>
    Public Shared Property TestServerName As String

    ''' <summary>
    ''' The getter returns "(local)", the Other text box content, TestServerName, or Nothing for
    ''' Default Server.
    ''' </summary>
    Public Property DatabaseConnectionsDBServerNameOverride As String
        Get
            If optDBLocal.Checked Then
                Return "(local)"
            ElseIf optDBOther.Checked Then
                Return txtOtherDBLocation.Text
            ElseIf optDBTest.Checked Then
                Return TestServerName
            Else
                Return Nothing
            End If
        End Get

        Set(ByVal value As String)
            If value = "(local)" Then
                optDBLocal.Checked = True
            ElseIf Len(value) = 0 Then       'Assume DB.config
                optDBServer.Checked = True
            ElseIf Len(TestServerName) > 0 AndAlso value = TestServerName Then
                optDBTest.Checked = True
            Else
                optDBOther.Checked = True
                Me.txtOtherDBLocation.Text = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The getter returns "Windows", "LoginForm", "LDAP", or Nothing when Default is chosen. The
    ''' setter maps any unrecognised value, including Nothing, to Default, so such a value reads
    ''' back as Nothing.
    ''' </summary>
    Public Property LoginTypeOverride As String
        Get
            If optLoginWindows.Checked Then
                Return "Windows"
            ElseIf optLoginForm.Checked Then
                Return "LoginForm"
            ElseIf optLoginFormLDAP.Checked Then
                Return "LDAP"
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            If value = "Windows" Then
                optLoginWindows.Checked = True
            ElseIf value = "LoginForm" Then
                optLoginForm.Checked = True
            ElseIf value = "LDAP" Then
                optLoginFormLDAP.Checked = True
            Else
                optLoginDefault.Checked = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Read only by BackToDefaults, which uses it as the reset value of the upgrade-scripts box.
    ''' </summary>
    Public Shared RunUpgradeScriptsDefault As Boolean = False

#End Region

    Private Sub btnDefaults_Click(sender As Object, e As EventArgs) Handles btnDefaults.Click
        BackToDefaults()
    End Sub
    ''' <summary>
    ''' Resets the server, login, credentials, database names, version check, create-database and
    ''' upgrade boxes. The test-server, developer-panel, ensure-user and environment switches are
    ''' left as they are.
    ''' </summary>
    Protected Overridable Sub BackToDefaults()
        Me.optDBServer.Checked = True
        Me.txtOtherDBLocation.Text = ""
        Me.optLoginDefault.Checked = True
        Me.txtDBUserName.Text = ""
        Me.txtDBPassword.Text = ""
        Me.chkCheckDBVersions.Checked = True

        Me.txtDBNameMain.Text = ""
        txtDBNameMessageStore.Text = ""
        txtDBNameOffline.Text = ""

        chkCreateDatabase.Checked = False

        Me.chkRunUpgradeScripts.Checked = RunUpgradeScriptsDefault
    End Sub

    Private Sub grpDBLocation_BindableValueChanged(sender As Object, e As EventArgs) Handles grpDBLocation.BindableValueChanged
        ' The IsDesignTime guard keeps the designer from running this UI logic.
        If IsDesignTime = False Then
            ShowOrHideScriptOptions()
            SetupSyncLocalMetaDataWithServerCaption()
        End If
    End Sub
    ''' <summary>
    ''' Create Database and Check Changes are enabled only when a server other than Default Server
    ''' is selected.
    ''' </summary>
    Private Sub ShowOrHideScriptOptions()
        'Don't allow devenv to change UI unless the server is local...
        chkCreateDatabase.Enabled = optDBServer.Checked = False
        btnCheckChanges.Enabled = optDBServer.Checked = False
    End Sub

    Private Sub SetupSyncLocalMetaDataWithServerCaption()
        FENSALIXBlankLibrary.NoBlank(DatabaseConnectionsDBServerNameOverride, "?")
    End Sub

    Private Sub txtOtherDBLocation_TextChanged(sender As Object, e As EventArgs) Handles txtOtherDBLocation.TextChanged
        If IsDesignTime = False Then   'Must be run after UI Initialized...
            SetupSyncLocalMetaDataWithServerCaption()
        End If
    End Sub

    Private Sub btnCheckChanges_Click(sender As Object, e As EventArgs) Handles btnCheckChanges.Click
        'Prepare any scripts to run/execute...
        Dim xScriptList As New List(Of String)
        Dim xConnectInfo As FENSALIXDatabaseConnectInfo
        ' A new connect-info object is built from the default's values, so changing its server and
        ' database below leaves the shared default unchanged.
        Dim xDefaultDBInfo As FENSALIXDatabaseConnectInfo = FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo
        With xDefaultDBInfo
            xConnectInfo = New FENSALIXDatabaseConnectInfo(.LogicalDatabaseName, .ServerName, .PhysicalDatabaseName, .UseTrustedConnection, .LoginName, .Password)
        End With
        xConnectInfo.ServerName = DatabaseConnectionsDBServerNameOverride
        ' A blank main database name keeps the default physical database name.
        If Len(Trim(txtDBNameMain.Text)) > 0 Then
            xConnectInfo.PhysicalDatabaseName = Trim(txtDBNameMain.Text)
        End If
        CCCbaseSharedReplaceableLibrary(Of FENSALIXDatabaseSciptLibrary).GetInstance.EnsureConnectWithSA(xConnectInfo)
        Dim xScriptLibrary As FENSALIXDatabaseSciptLibrary = CCCbaseSharedReplaceableLibrary(Of FENSALIXDatabaseSciptLibrary).GetInstance
        ' The script's source is built from the default server name and logical database name
        ' joined by a dot, not from the overridden server.
        Dim xScript As String = FENSALIXMetaData.GetSyncMetaDataViewScript(FENSALIXStringLibrary.EnsureStringIsEnclosed(xDefaultDBInfo.ServerName, "[", "]") & "." & xDefaultDBInfo.LogicalDatabaseName)
        Dim xDataAccess = New FENSALIXDataCommandParameters(xScript, CommandType.Text, Nothing, Nothing)
        Dim xDataTable As DataTable = xScriptLibrary.CommandLibrary.CommandExecuteDataTable(xDataAccess)
        ' Zero rows produce a single "up to date" line instead of a change list.
        If xDataTable.Rows.Count = 0 Then
            xScriptList.Add("Data Source data was all up to date")
        Else
            xScriptList.Add("Data Source Updates...")
            For Each xDataRow As DataRow In xDataTable.Select
                ' Each line reads as ChangeDescription, three spaces, then DataSourceName, plus
                ' ".column" when a column name is present. For example, "Added   Orders.Total".
                Dim xMessage As String = CStr(xDataRow("ChangeDescription")) & "   " & CStr(FENSALIXBlankLibrary.NoBlank(xDataRow("DataSourceName"), ""))
                Dim xDataSourceColumnName As String = CStr(FENSALIXBlankLibrary.NoBlank(xDataRow("DataSourceColumnName"), ""))
                If Len(xDataSourceColumnName) > 0 Then xMessage = xMessage & "." & xDataSourceColumnName
                xScriptList.Add(xMessage)
            Next
        End If
        ' The leading line break starts the list on its own line under the heading text.
        Dim xScripts As String = vbCrLf & String.Join(vbCrLf, xScriptList)

        'Show to the User in they can cancel and define a different Scirpt Choice...
        FENSALIXMessagePresentation.ShowMessage("Changes in Meta Data..." & vbCrLf & xScripts, "Data Source Differences", Me, btnCheckChanges, MessageIconType.InfoMessage, MessageType.PersistantMessage)
    End Sub

    Private Sub btnUnitTests_Click(sender As Object, e As EventArgs) Handles btnUnitTests.Click
        ' Targets the unit-test databases by suffixing the logical names, for example "Main"
        ' becomes "MainUnitTest". The message store name changes only when a message-store
        ' database is found, and the server is switched to Local.
        txtDBNameMain.Text = FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo.LogicalDatabaseName & "UnitTest"
        Dim xMessageStoreDB As FENSALIXDatabaseConnectInfo = FENSALIXDatabaseConnectInfoList.FindMessageStoreDatabaseConnectInfo()
        If xMessageStoreDB IsNot Nothing Then
            txtDBNameMessageStore.Text = xMessageStoreDB.LogicalDatabaseName & "UnitTest"
        End If
        optDBLocal.Checked = True
    End Sub

End Class
