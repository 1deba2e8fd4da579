' Replaces the standard application startup for the deployment wizard. Before login it registers
' deployment versions of the logging, permissions and message-presentation libraries as the shared
' instances, switches trace logging on and writes a start message. It then sets the feature flags,
' loads the local SQL instances and only then runs the base pre-login step. Loading database info
' from configuration and reinitialising connections do nothing here, and the login step skips the
' base code and simply marks startup as successful.
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.BrivaBex

<CCCReplaceType()> _
Public Class DeploymentApplicationStartup
    Inherits CCCApplicationStartup

#Region " Initialisation - Start of Application "

    Public Overrides Sub InitialiseApplication_Part2_PreLogin(ByVal ApplicationEventsObject As Global.Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase)

        ' set up application logging and tracing
        CCCbaseSharedReplaceableLibrary(Of CCCApplicationLoggingLibrary).SetInstance(New DeploymentApplicationLoggingLibrary)
        CCCbaseSharedReplaceableLibrary(Of CCCPermissionsLibrary).SetInstance(New DeploymentPermissionsLibrary)
        CCCbaseSharedReplaceableLibrary(Of CCCMessagePresentation).SetInstance(New DeploymentMessagePresentation)

        CCCApplicationLoggingLibrary.ShouldLogTraceMessages = True
        CCCTrace.DisableTracing = False
        CCCTrace.LogOpOtherEnabled = True
        CCCTrace.TraceMessage(My.Application.Info.ProductName & " Wizard Started")

        Call SetDeploymentApplicationFeatures()

        Call DeploymentLibrary.LoadLocalSQLInstances()
        MyBase.InitialiseApplication_Part2_PreLogin(ApplicationEventsObject)

    End Sub

    ''' <summary>
    ''' Left empty, so startup reads no database connection details from configuration.
    ''' </summary>
    Public Overrides Sub InitialiseApplication_Config_LoadDatabaseInfo()

    End Sub

    Public Overrides Sub ReInitialiseDatabaseConnections()

    End Sub

    Public Overrides Sub InitialiseApplication_Part3_Login(ByVal ApplicationEventsObject As Global.Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase)
        ' do overrides do not call the base function, and indicate that the login was successful
        CCCApplicationStartup.WasStartupSuccessful = True
    End Sub

#End Region

#Region " Feature Sets - These are the features that will work for this application "

    ''' <summary>
    ''' Runs from the pre-login step before the base initialisation; derived startups can override
    ''' it to change which features are switched on.
    ''' </summary>
    Protected Overridable Sub SetDeploymentApplicationFeatures()
        CCCFeatures.AllowSendingErrorMessagesToSupport = False
    End Sub


#End Region

End Class
