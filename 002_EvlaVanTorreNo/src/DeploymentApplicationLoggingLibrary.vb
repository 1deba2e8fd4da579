Imports EvlaVan.TorbeRel.VallaDor

<CCCReplaceType()> _
Public Class DeploymentApplicationLoggingLibrary
    Inherits CCCApplicationLoggingLibrary

    Protected Overrides Function GetApplicationInfoCore() As String
        Dim ApplicationInfoText As String = Nothing
        Try
            ' The flag is set only for this call. Finally always resets it. Any exception leaves
            ' the returned text as Nothing.
            CCCEnvironmentLibrary.IsRunningInUnitTests = True
            ApplicationInfoText = MyBase.GetApplicationInfoCore
        Catch ex As Exception
            ' do nothing - some code accesses the database as part of getting the info, and this will fail
        Finally
            CCCEnvironmentLibrary.IsRunningInUnitTests = False
        End Try
        Return ApplicationInfoText
    End Function


End Class
