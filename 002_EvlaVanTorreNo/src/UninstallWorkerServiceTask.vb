Imports EvlaVan.TorbeRel.VallaDor
Imports System.ServiceProcess

Public Class UninstallWorkerServiceTask
    Inherits baseMSITask

#Region " Protected Methods "

    ' Override GetArguments to uninstall regular worker services via msiexec
    Public Overrides Function GetArguments() As String

        Dim args As String = ""

        ' Four cases: the service exists and/or an Add/Remove Programs entry exists.
        Dim offlineTask As Boolean = Me.ServiceExists ' Doing this to check for the case when a service is not there
        Dim addremoveTask As Boolean = Me.ServiceExistsInAddRemovePrograms
        ' Both exist, so uninstall through msiexec.
        If offlineTask = True And Not addremoveTask = False Then
            FENSALIXApplicationLoggingLibrary.WriteApplicationLogEntry("UninstallWorkerServiceTask: Service exists and there is an entry in Add/Remove programs", LogMessageType.Information)
            Dim strProductCodeSuffix As String = GetInstalledProductCode()
            If FENSALIXBlankLibrary.IsBlank(strProductCodeSuffix) = False Then
                ' We can uninstall using the GUID
                args = String.Format("/c ""msiexec /x{0} /q /le ""{1}"" """, strProductCodeSuffix, Me.InstallLogLocation)
            Else
                ' We can't uninstall using the GUID, so we need to use the path to the MSI 
                FENSALIXCheck.CheckNotBlank(Me.PathToMSI, "PathToMSI (Check the Uninstall WorkerService Task property is set)")
                args = String.Format("/c ""msiexec /x ""{0}"" /q /le ""{1}"" """, Me.PathToMSI, Me.InstallLogLocation)
            End If
        ElseIf (offlineTask = True And addremoveTask = False) Then
            ' Here add/remove programs doesn't have an entry but service exists
            FENSALIXApplicationLoggingLibrary.WriteApplicationLogEntry("UninstallWorkerServiceTask: Service exists, but the setup couldn't determine if an entry exists in Add/Remove programs", LogMessageType.Information)
            ' The service is registered without an installer entry, so it is deleted directly
            ' by its ProductName.
            args = String.Format("/c ""SC DELETE ""{0}"" """, Me.ProductName)
        ElseIf (offlineTask = False And addremoveTask = True) Then
            ' Here add/remove programs is there but the service is not found
            FENSALIXApplicationLoggingLibrary.WriteApplicationLogEntry("UninstallWorkerServiceTask: No Service exists but there is an entry in Add/Remove programs", LogMessageType.Information)
            ' The last two cases return empty arguments.
            args = ""
        Else
            ' Here both are not there
            args = ""
        End If
        Return args

    End Function

#End Region

#Region " Public Methods "

#End Region

End Class
