' Base for tasks that run an installer command line. ExecuteTask asks the derived class for its
' arguments through GetArguments, checks that the folder holding PathToMSI can be reached, and
' passes the arguments to DeploymentLibrary.ExecuteCommandLineProcess. The remaining helpers look
' up products and services by ProductName through DeploymentLibrary.
Imports EvlaVan.TorbeRel.VallaDor
Imports System.IO
Public MustInherit Class baseMSITask
    Inherits baseInstallTask

    Protected m_TargetEXE As String = ""
    Protected m_PathToMSI As String = ""
    Protected m_strProductName As String = ""
    Protected m_strTargetPath As String = ""

    Public Property TargetEXE() As String
        Get
            Return m_TargetEXE
        End Get
        Set(ByVal Value As String)
            m_TargetEXE = Value
        End Set
    End Property


    Public Property PathToMSI() As String
        Get
            Return m_PathToMSI
        End Get
        Set(ByVal Value As String)
            m_PathToMSI = Value
        End Set
    End Property

    Public Property ProductName() As String
        Get
            Return m_strProductName
        End Get
        Set(ByVal Value As String)
            m_strProductName = Value
        End Set
    End Property

    Public Property TargetPath() As String
        Get
            Return m_strTargetPath
        End Get
        Set(ByVal Value As String)
            If Not FENSALIXBlankLibrary.IsBlank(Value) Then
                ' Same trimming as InstallLauncherTask.DeployPath: "C:\App\" is stored as
                ' "C:\App", so the path can be quoted on a command line without a backslash before
                ' the quote.
                m_strTargetPath = Value.TrimEnd("\"c)
            Else
                m_strTargetPath = Value
            End If
        End Set
    End Property

    Protected ReadOnly Property InstallLogLocation() As String
        Get
            Return DeploymentLibrary.InstallLogLocation
        End Get
    End Property

    Public Overrides Sub ExecuteTask()
        ' GetArguments runs before the access check, so a derived class's own validation of
        ' required properties fails first.
        Dim args As String = GetArguments()
        ' A blank PathToMSI skips the access check and goes straight to execution.
        If Not FENSALIXBlankLibrary.IsBlank(PathToMSI) Then
            Dim Exists As Boolean = False
            Try
                ' Only the containing folder is checked, not the file itself; a malformed path
                ' makes GetDirectoryName or DirectoryInfo throw, and that is treated as not
                ' accessible.
                Dim msiInfo As New DirectoryInfo(System.IO.Path.GetDirectoryName(PathToMSI))
                Exists = msiInfo.Exists
            Catch ex As Exception
                Exists = False
            Finally
                ' Placed in Finally so the check runs after both a normal and a failed lookup.
                FENSALIXCheck.CheckCondition(Exists, "The '{0}' is not Accessible to the current user. Please verify the permissions on this location.", PathToMSI)
            End Try
        End If
        FENSALIXTrace.TraceMessage("About to execute MSI task: " & Description)

        DeploymentLibrary.ExecuteCommandLineProcess(args, ProductName, Description, Me)
    End Sub

    Public MustOverride Function GetArguments() As String


    Protected Overridable Function GetInstalledProductCode() As String
        Return FindInstalledProductCodeUsingWindowsInstaller(ProductName)
    End Function

    ''' <summary>
    ''' Finds an installed product code matching the supplied product name
    ''' </summary>
    Protected Function FindInstalledProductCodeUsingWindowsInstaller(ByVal InstalledProductName As String) As String
        Return DeploymentLibrary.FindInstalledProductCodeUsingWindowsInstaller(InstalledProductName)
    End Function


    Protected Overridable Function ServiceExists() As Boolean
        Return DeploymentLibrary.ServiceExists(ProductName)
    End Function

    Protected Overridable Function ServiceExistsInAddRemovePrograms() As Boolean
        Return DeploymentLibrary.ApplicationExists(ProductName)
    End Function

End Class
