Imports System.ServiceProcess
Imports Microsoft.Win32
Imports EvlaVan.TorbeRel.VallaDor

Public Class UninstallLauncherTask
  Inherits baseMSITask

#Region " Protected Methods "

  ' Override GetArguments to uninstall via msiexec
  Public Overrides Function GetArguments() As String

    Dim args As String = ""
    Dim strProductCodeSuffix As String = GetInstalledProductCode()


    ' The installed product code is preferred. PathToMSI is only checked, and must be set, when no
    ' code is found.
    If FENSALIXBlankLibrary.IsBlank(strProductCodeSuffix) = False Then
      ' We can uninstall using the GUID
      args = String.Format("/c ""msiexec /x{0} /q /le ""{1}"" """, strProductCodeSuffix, Me.InstallLogLocation)

    Else


      ' We can't uninstall using the GUID, so we need to use the path to the MSI
      FENSALIXCheck.CheckNotBlank(Me.PathToMSI, "PathToMSI (Check the Uninstall App Launcher Task property is set)")
      ' msiexec /x uninstalls, /q runs without UI, and /le logs errors to InstallLogLocation.
      args = String.Format("/c ""msiexec /x ""{0}"" /q /le ""{1}"" """, Me.PathToMSI, Me.InstallLogLocation)

    End If

    Return args

  End Function

#End Region

#Region " Public Methods "

  Protected Overridable Function ApplicationExists() As Boolean
    ' If app is not installed, just ignore this task
    Return DeploymentLibrary.ApplicationExists(Me.ProductName)
  End Function

  Public Overrides Sub ExecuteTask()
    ' When the product is not installed, the task does nothing.
    If Me.ApplicationExists Then
      MyBase.ExecuteTask()
    Else
      Return
    End If
  End Sub


#End Region

End Class
