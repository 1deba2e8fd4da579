' Installs a launcher MSI by building a quiet msiexec command line that passes the target and
' deploy folders as installer properties.
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXBlankLibrary
Public Class InstallLauncherTask
    Inherits baseMSITask

    Protected m_strDeployPath As String = ""

    Public Property DeployPath() As String
        Get
            Return m_strDeployPath
        End Get
        Set(ByVal Value As String)
            If Not FENSALIXBlankLibrary.IsBlank(Value) Then
                ' Trailing backslashes are removed so none sits directly before the closing quote
                ' of dfl="..." in the command line.
                m_strDeployPath = Value.TrimEnd("\"c)
            Else
                m_strDeployPath = Value
            End If
        End Set
    End Property

    Public Overrides Function GetArguments() As String
        FENSALIXCheck.CheckNotBlank(PathToMSI, "PathToMSI (Check the Install App Launcher Task property is set)")
        FENSALIXCheck.CheckNotBlank(TargetPath, "TargetPath (Check the Install App Launcher Task property is set)")
        FENSALIXCheck.CheckNotBlank(DeployPath, "DeployPath (Check the Install App Launcher Task property is set)")
        ' PathToMSI, TargetPath and DeployPath must all be non-blank; the error log path comes
        ' from the shared install log location.
        Return String.Format("/c ""msiexec /i ""{0}"" /q /le ""{1}"" TARGETDIR=""{2}"" dfl=""{3}"" """, PathToMSI, InstallLogLocation, TargetPath, DeployPath)
    End Function

End Class
