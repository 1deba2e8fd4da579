' Drop-down list of IIS websites, bound to one Install.Vars entry and hosted on a setup wizard
' page. On initialise it checks that IIS is present, loads the sites once from an IISManager data
' table, and enables or disables the wizard's Next button by the outcome, then preselects the
' stored value. ValidateInstallControl re-checks IIS and, depending on two flags, the IIS6
' metabase and web-service HTTP activation. UpdateVars writes the selected site ID back.
' m_blnWebSitesLoaded is state shared by initialise and GetWebsites, so later visits to the page
' do not reload the list.
Imports System.DirectoryServices
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.BrivaBex
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXApplicationLoggingLibrary
Imports System.ComponentModel

Public Class iwWebsiteCombo
    Implements IiwControl

#Region " Member Variables "

    ''' <summary>
    ''' Set once GetWebsites gets a table back. While it is true, re-entering the page skips the IIS
    ''' query and keeps the current list.
    ''' </summary>
    Protected m_blnWebSitesLoaded As Boolean = False
    Protected m_InstallVar As String = ""
    Protected m_FriendlyName As String = ""
    Protected m_IsRequired As Boolean = False
    Protected m_ValidateIIS6MetabaseInstalled As Boolean = True 'by default validate IIS Metabase for IIS6
    Protected m_ValidateWebServiceHTTPActivationInstalled As Boolean = False 'by default do not validate Http Activation

#End Region

#Region " Public Properties "

    <Category("Install Properties")> _
    Public Property InstallVar() As String
        Get
            Return m_InstallVar
        End Get
        Set(ByVal Value As String)
            m_InstallVar = Value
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

    <Category("Install Properties")> _
    Public Property ValidateIIS6MetabaseInstalled() As Boolean
        Get
            Return m_ValidateIIS6MetabaseInstalled
        End Get
        Set(ByVal value As Boolean)
            m_ValidateIIS6MetabaseInstalled = value
        End Set
    End Property

    <Category("Install Properties")> _
    Public Property ValidateWebServiceHTTPActivationInstalled() As Boolean
        Get
            Return m_ValidateWebServiceHTTPActivationInstalled
        End Get
        Set(ByVal value As Boolean)
            m_ValidateWebServiceHTTPActivationInstalled = value
        End Set
    End Property

#End Region

    'local helper property to get me as wizard instead of form
    Protected ReadOnly Property MyWizard() As baseSetupWizard
        Get
            ' FindForm returns Nothing when the control is not on a form. DirectCast throws if the
            ' hosting form is not a baseSetupWizard.
            Return DirectCast(Me.FindForm(), baseSetupWizard)
        End Get
    End Property

    ''' <summary>
    ''' Checks that IIS is installed on the local machine, and if not, displays an error message and returns false
    ''' </summary>
    Protected Overridable Function IsIISInstalled() As Boolean
        ' Runs the shared IIS check into a fresh list. On failure it shows the rules in a dialog
        ' tied to the wizard and its Next button before returning False.
        Dim iisInstalled As Boolean = False 'assume no IIS until know

        Dim brokenRules As New FENSALIXBrokenRulesList
        DeploymentLibrary.ValidateIISInstalled(brokenRules)

        If Not brokenRules.IsAllValid Then
            FENSALIXMessagePresentation.ShowValidationMessage(brokenRules, "Internet Information Services (IIS) Required", MyWizard, MyWizard.WizardNextButton)
            iisInstalled = False
        Else
            iisInstalled = True
        End If

        Return iisInstalled
    End Function

    Public Overridable Sub InitialiseInstallControl(ByVal Install As Install) Implements IiwControl.InitialiseInstallControl
        ' DropDownList style allows picking a loaded site only, never typing free text.
        Me.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList

        If Not Me.IsIISInstalled() Then
            MyWizard.WizardNextButton.Enabled = False 'just in case user tried to skip back past the previous IIS page
        Else
            ' Sites load at most once per control instance. A failed load leaves the flag False,
            ' so the next initialise tries again, and this path keeps Next disabled meanwhile.
            If Not m_blnWebSitesLoaded Then
                Dim brokenRules As FENSALIXBrokenRulesList = Me.GetWebsites()
                If brokenRules.IsAllValid Then
                    m_blnWebSitesLoaded = True
                    MyWizard.WizardNextButton.Enabled = True
                Else
                    FENSALIXMessagePresentation.ShowValidationMessage(brokenRules, "Internet Information Services Websites Not Loaded", MyWizard, MyWizard.WizardNextButton)
                    MyWizard.WizardNextButton.Enabled = False 'just in case user tried to skip back past the previous IIS page
                End If
            End If
        End If

        ' Runs after any load, so a stored site ID replaces the first-item default chosen in
        ' GetWebsites.
        If Install.Vars.ContainsKey(m_InstallVar) Then
            Me.SelectedValue = Install.Vars(m_InstallVar)
        End If
    End Sub

    Public Overridable Sub UpdateVars(ByVal Install As Install) Implements IiwControl.UpdateVars
        If Not m_InstallVar = "" Then
            ' Stores the ValueMember ("ID") of the chosen site, not its displayed name.
            Install.Vars.SetVar(m_InstallVar, CStr(Me.SelectedValue))
        End If
    End Sub

    Public Overridable Function ValidateInstallControl() As FENSALIXBrokenRulesList Implements IiwControl.ValidateInstallControl
        Dim brokenRules As New FENSALIXBrokenRulesList

        ' The IIS presence check always runs. The two flag-driven checks append to the same list,
        ' so all failures are reported together.
        DeploymentLibrary.ValidateIISInstalled(brokenRules)

        If ValidateIIS6MetabaseInstalled Then
            DeploymentLibrary.ValidateIIS6MetabaseInstalled(brokenRules)
        End If

        If ValidateWebServiceHTTPActivationInstalled Then
            DeploymentLibrary.ValidateWebServiceHTTPActivationInstalled(brokenRules)
        End If

        Return brokenRules
    End Function

    Protected Overridable Function GetWebsites() As FENSALIXBrokenRulesList
        Dim brokenRules As New FENSALIXBrokenRulesList

        ' Bound members are set before DataSource, so the list shows each row's Name and yields
        ' its ID as SelectedValue. The table needs columns with those names.
        Me.ValueMember = "ID"
        Me.DisplayMember = "Name"

        Dim dt As DataTable = Nothing
        ' Any exception from creating the IISManager or reading its websites becomes a broken rule
        ' and is logged. dt then stays Nothing and the list keeps its previous contents.
        Try
            Dim iis As IISManager = FENSALIXObjectFactory.CreateObject(Of IISManager)()
            dt = iis.WebsitesAsDataTable
        Catch ex As Exception
            brokenRules.Add("Failed to load websites from IIS Manager: " & ex.Message)
            WriteException(ex, "Error occurred loading websites from IIS Manager")
        End Try
        If dt IsNot Nothing Then
            m_blnWebSitesLoaded = True
            Me.DataSource = dt
            ' Preselects the first site, so a value exists even when nothing was stored. An empty
            ' table still counts as loaded but leaves no selection.
            If Me.Items IsNot Nothing AndAlso Me.Items.Count > 0 Then Me.SelectedIndex = 0
        End If

        Return brokenRules
    End Function

End Class
