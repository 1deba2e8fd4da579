' Provides a setup-wizard page control for choosing the website and web paths that an install
' uses, wrapping a site combo box, a web-path control and two checkboxes. Most properties either
' hold Install.Vars key names and default application names, or pass straight through to those
' child controls. InitialiseInstallControl writes the expanded application names into
' Install.Vars. On an upgrade it also re-reads settings from existing web.config files. It then
' derives the web path from the selected IIS site's virtual directory. Only after that does it
' subscribe to site changes, so later selections repeat the same path lookup through
' WebSiteChanged.
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXBlankLibrary
Imports System.ComponentModel

Public Class iwWebsiteDetails
    Implements IiwControl

#Region " Constructor "

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

#End Region

#Region " Install Properties "

    ''' <summary>
    ''' Default application names; InitialiseInstallControl passes them through Vars.ReplaceVars
    ''' before storing them, so they may hold variable tokens that get expanded.
    ''' </summary>
    Protected m_WebAppName As String = "$ProductNameWeb"
    Protected m_WebServiceAppName As String = "$ProductNameWebService"
    Protected m_WebSSRSAppName As String = "$ProductNameSSRS"

    <Category("Install Properties")> _
    Public Property WebAppName() As String
        Get
            Return m_WebAppName
        End Get
        Set(ByVal Value As String)
            m_WebAppName = Value
        End Set
    End Property

    <Category("Install Properties")> _
    Public Property WebServiceAppName() As String
        Get
            Return m_WebServiceAppName
        End Get
        Set(ByVal Value As String)
            m_WebServiceAppName = Value
        End Set
    End Property

    <Category("Install Properties")> _
    Public Property WebSSRSAppName() As String
        Get
            Return m_WebSSRSAppName
        End Get
        Set(ByVal Value As String)
            m_WebSSRSAppName = Value
        End Set
    End Property

    ''' <summary>
    ''' These hold the keys under which values are stored in Install.Vars, not the values
    ''' themselves.
    ''' </summary>
    Protected m_WebAppNameInstallVar As String = "$WebAppName"
    Protected m_WebServiceAppNameInstallVar As String = "$WebServiceAppName"
    Protected m_WebSSRSAppNameInstallVar As String = "$WebSSRSAppName"

    <Category("Install Variables")> _
    Public Property InstallVar_WebAppName() As String
        Get
            Return m_WebAppNameInstallVar
        End Get
        Set(ByVal Value As String)
            m_WebAppNameInstallVar = Value
        End Set
    End Property

    <Category("Install Variables")> _
    Public Property InstallVar_WebServiceAppName() As String
        Get
            Return m_WebServiceAppNameInstallVar
        End Get
        Set(ByVal Value As String)
            m_WebServiceAppNameInstallVar = Value
        End Set
    End Property

    <Category("Install Variables")> _
    Public Property InstallVar_WebSSRSAppName() As String
        Get
            Return m_WebSSRSAppNameInstallVar
        End Get
        Set(ByVal Value As String)
            m_WebSSRSAppNameInstallVar = Value
        End Set
    End Property

    ''' <summary>
    ''' The site ID key lives on cboWebSite; SetInstallPath reads the selected site through this
    ''' key.
    ''' </summary>
    <Category("Install Variables")> _
    Public Property InstallVar_WebSiteID() As String
        Get
            Return cboWebSite.InstallVar
        End Get
        Set(ByVal Value As String)
            cboWebSite.InstallVar = Value
        End Set
    End Property

    ''' <summary>
    ''' The web path key is shared: InitialiseInstallControl reads it to locate web.config on
    ''' upgrades, and SetInstallPath writes the resolved IIS path under it.
    ''' </summary>
    <Category("Install Variables")> _
    Public Property InstallVar_WebPath() As String
        Get
            Return txtWebPath.WebPathInstallVar
        End Get
        Set(ByVal Value As String)
            txtWebPath.WebPathInstallVar = Value
        End Set
    End Property

    <Category("Install Variables")> _
    Public Property InstallVar_WebServicePath() As String
        Get
            Return txtWebPath.WebServicePathInstallVar
        End Get
        Set(ByVal Value As String)
            txtWebPath.WebServicePathInstallVar = Value
        End Set
    End Property

    <Category("Install Variables")> _
    Public Property InstallVar_WebSSRSPath() As String
        Get
            Return txtWebPath.WebSSRSPathInstallVar
        End Get
        Set(ByVal Value As String)
            txtWebPath.WebSSRSPathInstallVar = Value
        End Set
    End Property

    <Category("Install Variables")> _
    Public Property InstallVar_WebUseWinAuth() As String
        Get
            Return chkIISUseWinAuth.InstallVar
        End Get
        Set(ByVal Value As String)
            chkIISUseWinAuth.InstallVar = Value
        End Set
    End Property

    <Category("Install Variables")> _
    Public Property InstallVar_WebServiceEnableSSL() As String
        Get
            Return chkEnableSSL.InstallVar
        End Get
        Set(ByVal Value As String)
            chkEnableSSL.InstallVar = Value
        End Set
    End Property

    <Category("Install Properties")> _
    Public Property WebServicePathSubDirectoryName() As String
        Get
            Return txtWebPath.WebServicePathSubDirectoryName
        End Get
        Set(ByVal Value As String)
            txtWebPath.WebServicePathSubDirectoryName = Value
        End Set
    End Property

    <Category("Install Properties")> _
    Public Property WebSSRSPathSubDirectoryName() As String
        Get
            Return txtWebPath.WebSSRSPathSubDirectoryName
        End Get
        Set(ByVal Value As String)
            txtWebPath.WebSSRSPathSubDirectoryName = Value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to False; only the setter changes the SSL label and checkbox visibility, so the
    ''' designer or caller must assign it for those controls to follow.
    ''' </summary>
    Protected m_blnHasWebService As Boolean = False

    <Category("Install Properties")> _
    Public Property HasWebService() As Boolean
        Get
            Return m_blnHasWebService
        End Get
        Set(ByVal Value As Boolean)
            ' Stores the flag first, then shows or hides both SSL controls together so they stay
            ' in step with it.
            m_blnHasWebService = Value
            lblEnableSSL.Visible = Value
            chkEnableSSL.Visible = Value
        End Set
    End Property

    Protected m_blnHasWebSSRS As Boolean = False

    <Category("Install Properties")> _
    Public Property HasWebSSRS() As Boolean
        Get
            Return m_blnHasWebSSRS
        End Get
        Set(ByVal Value As Boolean)
            m_blnHasWebSSRS = Value
        End Set
    End Property

    ''' <summary>
    ''' Hidden from the designer property grid because it is the runtime path entered in txtWebPath,
    ''' not a setting.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property WebPath() As String
        Get
            Return txtWebPath.WebPath
        End Get
    End Property

    <Category("Install Properties")> _
    Public Property DefaultWebPath() As String
        Get
            Return txtWebPath.DefaultWebPath
        End Get
        Set(ByVal Value As String)
            txtWebPath.DefaultWebPath = Value
        End Set
    End Property

    <Category("Install Properties")> _
    Public Property CheckPathExists() As Boolean
        Get
            Return txtWebPath.CheckPathExists
        End Get
        Set(ByVal Value As Boolean)
            txtWebPath.CheckPathExists = Value
        End Set
    End Property

    <Category("Install Properties")> _
    Public Property CreatePathIfNotExists() As Boolean
        Get
            Return txtWebPath.CreatePathIfNotExists
        End Get
        Set(ByVal Value As Boolean)
            txtWebPath.CreatePathIfNotExists = Value
        End Set
    End Property

    <Category("Install Properties")> _
    Public Property ResolveProgramFilesPath() As Boolean
        Get
            Return txtWebPath.ResolveProgramFilesPath
        End Get
        Set(ByVal Value As Boolean)
            txtWebPath.ResolveProgramFilesPath = Value
        End Set
    End Property

    <Category("Install Properties")> _
    Public Property ConvertPathForX86() As Boolean
        Get
            Return txtWebPath.ConvertPathForX86
        End Get
        Set(ByVal Value As Boolean)
            txtWebPath.ConvertPathForX86 = Value
        End Set
    End Property

    <Category("Install Properties")> _
    Public Property ValidateIIS6MetabaseInstalled() As Boolean
        Get
            Return cboWebSite.ValidateIIS6MetabaseInstalled
        End Get
        Set(ByVal Value As Boolean)
            cboWebSite.ValidateIIS6MetabaseInstalled = Value
        End Set
    End Property

    <Category("Install Properties")> _
    Public Property ValidateWebServiceHTTPActivationInstalled() As Boolean
        Get
            Return cboWebSite.ValidateWebServiceHTTPActivationInstalled
        End Get
        Set(ByVal Value As Boolean)
            cboWebSite.ValidateWebServiceHTTPActivationInstalled = Value
        End Set
    End Property

#End Region

#Region " My Wizard "

    ''' <summary>
    ''' FindForm returns the form hosting this control, converted to baseSetupWizard; it is Nothing
    ''' while the control is not on a form.
    ''' </summary>
    Protected ReadOnly Property MyWizard() As baseSetupWizard
        Get
            Return FindForm()
        End Get
    End Property

#End Region

#Region " Events "

    Public Event PathChanged(ByVal sender As Object, ByVal e As System.EventArgs)

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Set-up order matters here: application names must be stored before SetInstallPath reads them
    ''' back by key. The site-change handler is attached last, so the initial path lookup does not
    ''' run through it. Each call attaches one more handler.
    ''' </summary>
    Public Overridable Sub InitialiseInstallControl(ByVal Install As EvlaVan.TorreNo.Install) Implements IiwControl.InitialiseInstallControl
        With Install
            ' Expanded names are stored under the configured keys, e.g. the WebAppName template
            ' after ReplaceVars lands under the "$WebAppName" key.
            .Vars.SetVar(InstallVar_WebAppName, .Vars.ReplaceVars(WebAppName))
            .Vars.SetVar(InstallVar_WebServiceAppName, .Vars.ReplaceVars(WebServiceAppName))
            .Vars.SetVar(InstallVar_WebSSRSAppName, .Vars.ReplaceVars(WebSSRSAppName))
            ' Upgrades only; a new install has no existing web.config files to read from.
            If Not .IsNewInstall Then
                'Set Install vars from previous install if they were used previously:

                'Values in the web.config files are only saved in the MSI database if the value is changed within the installer.
                'Therefore if the value is a property of the MSI and is hard coded in the web.config file already,
                'then the InstallVar property will not be initialised from the database. Therefore need to be initialised from the web.config file.

                'Web Application:
                If Not IsBlank(InstallVar_WebPath) AndAlso _
                        Not IsBlank(chkIISUseWinAuth.InstallVar) Then
                    ' The folder is read from Vars, so a stored path of C:\inetpub\App gives
                    ' C:\inetpub\App\web.config; SetInstallPath trims trailing backslashes, which
                    ' keeps this join to a single separator.
                    Dim strWebConfigPath As String = String.Format("{0}\web.config", .Vars(InstallVar_WebPath))
                    ' Runs only when both the path key and the Windows-auth checkbox key are
                    ' non-blank, so pages without that checkbox variable skip the lookup.
                    DeploymentLibrary.SetInstallVar_WebApp_UseWinAuth_FromWebAppWebConfig(Install, strWebConfigPath, chkIISUseWinAuth.InstallVar)
                End If
                'Web Service:
                If Not IsBlank(InstallVar_WebServicePath) _
                        AndAlso Not IsBlank(chkEnableSSL.InstallVar) Then
                    ' Same pattern for the web service folder, gated on the SSL checkbox key.
                    Dim strWebConfigPath As String = String.Format("{0}\web.config", .Vars(InstallVar_WebServicePath))
                    DeploymentLibrary.SetInstallVar_WebService_EnableSSL_FromWebServiceWebConfig(Install, strWebConfigPath, chkEnableSSL.InstallVar)
                End If
            End If

            'Default Paths:
            SetInstallPath(Install)
        End With

        ' From here on, every site selection change re-runs SetInstallPath against the wizard's
        ' Install.
        AddHandler cboWebSite.SelectedValueChanged, AddressOf WebSiteChanged
    End Sub

    ''' <summary>
    ''' Does nothing here; the values are kept in Install.Vars by the child controls and
    ''' SetInstallPath, and derived pages can override this hook.
    ''' </summary>
    Public Overridable Sub UpdateVars(ByVal Install As EvlaVan.TorreNo.Install) Implements IiwControl.UpdateVars
    End Sub

    ''' <summary>
    ''' A fresh list is built on each call, and only the web path entered in txtWebPath is checked;
    ''' the friendly name is passed along with it.
    ''' </summary>
    Public Overridable Function ValidateInstallControl() As TorbeRel.VallaDor.FENSALIXBrokenRulesList Implements IiwControl.ValidateInstallControl
        Dim colBrokenRules As New TorbeRel.VallaDor.FENSALIXBrokenRulesList
        Call DeploymentLibrary.ValidateWebPath(MyWizard.Install, colBrokenRules, txtWebPath.WebPath, txtWebPath.FriendlyName)

        Return colBrokenRules
    End Function

#End Region

#Region " Web Path Change "

    ''' <summary>
    ''' Re-raises the child control's event with the original sender, so listeners see txtWebPath
    ''' rather than this control as the source.
    ''' </summary>
    Private Sub txtWebPath_PathChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtWebPath.PathChanged
        RaiseEvent PathChanged(sender, e)
    End Sub

#End Region

#Region " Control Methods "

    ''' <summary>
    ''' Resolves the web path from IIS only when the site ID is non-blank and numeric and the app
    ''' name is non-blank; otherwise Install.Vars and txtWebPath are left unchanged. For example,
    ''' site ID "1" with app name "MyWeb" looks up that virtual directory on site 1.
    ''' </summary>
    Protected Overridable Sub SetInstallPath(ByVal Install As EvlaVan.TorreNo.Install)
        Dim strSiteID As String = Install.Vars(InstallVar_WebSiteID)
        Dim strWebAppName As String = Install.Vars(InstallVar_WebAppName)

        If Not IsBlank(strSiteID) AndAlso IsNumeric(strSiteID) AndAlso Not IsBlank(strWebAppName) Then
            ' Using disposes the DirectoryEntry returned by the lookup once the path has been
            ' read.
            Using objWebSite As DirectoryServices.DirectoryEntry = DeploymentLibrary.FindVirtualDirectory(strWebAppName, CInt(strSiteID))

            ' No matching virtual directory leaves the existing path variable untouched.
            If objWebSite IsNot Nothing Then
                Dim objValue As DirectoryServices.PropertyValueCollection = objWebSite.Properties("Path")

                If objValue IsNot Nothing AndAlso objValue.Count > 0 Then
                    ' TryCast yields Nothing if the property value is not a string, and that
                    ' Nothing is still written to the path variable below.
                    Dim strPath As String = TryCast(objValue(0), String)

                    If Not IsBlank(strPath) Then
                        ' Strips any trailing backslashes, e.g. "C:\inetpub\wwwroot\MyWeb\"
                        ' becomes "C:\inetpub\wwwroot\MyWeb".
                        strPath = strPath.TrimEnd("\"c)
                    End If

                    ' The variable is written before txtWebPath refreshes, because
                    ' SetWebPathFromInstallVar reads the value back from Install.
                    Install.Vars.SetVar(InstallVar_WebPath, strPath)
                    txtWebPath.SetWebPathFromInstallVar(Install)
                End If
            End If
            End Using
        End If
    End Sub

    ''' <summary>
    ''' The guard covers the control not yet being on a wizard form, or the wizard having no Install
    ''' object yet.
    ''' </summary>
    Protected Sub WebSiteChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If MyWizard IsNot Nothing AndAlso MyWizard.Install IsNot Nothing Then
            SetInstallPath(MyWizard.Install)
        End If
    End Sub

#End Region

End Class
