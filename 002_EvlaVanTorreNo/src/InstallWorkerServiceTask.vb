Imports System.IO
Imports EvlaVan.TorbeRel.VallaDor

#Region "InstallWorkerServiceTask.vb"
Public Class InstallWorkerServiceTask

    Inherits baseMSITask

    Protected m_UseLocalSystem As String = "True"
    Protected m_strServiceUserName As String = ""
    Protected m_strServicePassword As String = ""

#Region " Public Properties "

    Public Property UseLocalSystem() As String
        Get
            Return Me.m_UseLocalSystem
        End Get
        Set(ByVal Value As String)
            m_UseLocalSystem = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the Service Username if UseLocalSystem is not true, otherwise returns "".
    ''' </summary>
    Public Property ServiceUserName() As String
        Get
            If Vars.CheckCondition(UseLocalSystem) Then
                ServiceUserName = ""
            Else
                ServiceUserName = Me.m_strServiceUserName
            End If
        End Get
        Set(ByVal Value As String)
            m_strServiceUserName = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the Service Password if UseLocalSystem is not true, otherwise returns "".
    ''' </summary>
    Public Property ServicePassword() As String
        Get
            If Vars.CheckCondition(UseLocalSystem) Then
                ServicePassword = ""
            Else
                ServicePassword = Me.m_strServicePassword
            End If
        End Get
        Set(ByVal Value As String)
            m_strServicePassword = Value
        End Set
    End Property

#End Region

#Region " Public Methods "
    Public Overrides Function GetArguments() As String
        ' Credentials are required only when CheckCondition(UseLocalSystem) is false.
        ' Otherwise the getters return "", and empty SERVICEUSERNAME and SERVICEPASSWORD
        ' values reach msiexec.
        FENSALIXCheck.CheckNotBlank(UseLocalSystem, "UseLocalSystem (Check the Install WorkerService Task property is set)")
        FENSALIXCheck.CheckNotBlank(PathToMSI, "PathToMSI (Check the Install WorkerService Task property is set)")
        FENSALIXCheck.CheckNotBlank(TargetPath, "TargetPath (Check the Install WorkerService Task property is set)")
        If Not Vars.CheckCondition(UseLocalSystem) Then
            FENSALIXCheck.CheckNotBlank(ServiceUserName, "ServiceUserName (Check the Install WorkerService Task property is set)")
        End If
        If Not Vars.CheckCondition(UseLocalSystem) Then
            FENSALIXCheck.CheckNotBlank(ServicePassword, "ServicePassword (Check the Install WorkerService Task property is set)")
        End If
        ' The whole msiexec command sits in one outer pair of quotes after /c. /q runs msiexec
        ' with no UI, and /le writes error messages to InstallLogLocation.
        Return String.Format("/c ""msiexec /i ""{0}"" /q /le ""{1}"" TARGETDIR=""{2}"" SERVICEUSERNAME=""{3}"" SERVICEPASSWORD=""{4}"" """, PathToMSI, InstallLogLocation, TargetPath, ServiceUserName, ServicePassword)

    End Function
#End Region

    Public Overrides Sub ExecuteTask()

        ' Both states are captured before the install, because the MSI run below changes them.
        Dim bServiceExists As Boolean = ServiceExists()
        Dim bServiceExistsInAddRemovePrograms As Boolean = ServiceExistsInAddRemovePrograms()

        If Not bServiceExists OrElse Not bServiceExistsInAddRemovePrograms Then

            'If the service is not 'installed' as far as Windows is concerned,
            'do some 'tidying up'


            If bServiceExists AndAlso Not bServiceExistsInAddRemovePrograms Then
                'If the Service is not listed on 'Add/Remove Programs' but *does* exist, then:
                ' Deregister it and the reinstall it.

                ' available actions in SC are: start, stop, pause, continue, interrogate, delete, create

                Dim strArguments As String = String.Format("/c ""SC DELETE ""{0}"" """, ProductName)

                ' A service that is registered but not listed is deleted first, so the package
                ' can register it again. When neither exists, no cleanup is done.
                ExecuteCommandLineProcess(strArguments)

            ElseIf Not bServiceExists Then

            End If

        End If

        ' This is the first install run. The block below only acts if it left the product
        ' listed but the service unregistered.
        MyBase.ExecuteTask()


        ' The states are re-queried here rather than reusing the values captured before the
        ' install.
        If Not ServiceExists() AndAlso ServiceExistsInAddRemovePrograms() Then

            Dim strArguments As String

            Try
                strArguments = ""
                ' SC needs a space after each "option=", so "start= " and "binPath= " must
                ' keep that spacing. Without an obj= account the service runs as LocalSystem.
                If Vars.CheckCondition(UseLocalSystem) Then

                    ' use MY LOCAL SYSTEM account when it comes to running the windows service.

                    strArguments = String.Format("/c ""SC CREATE ""{0}"" start= ""auto"" binPath= ""{1}"" """, ProductName, Path.Combine(TargetPath, TargetEXE))
                Else
                    ' use the credentials provided in the UI

                    strArguments = String.Format("/c ""SC CREATE ""{0}"" start= ""auto"" binPath= ""{1}"" obj= ""{2}"" password= ""{3}"" """, ProductName, Path.Combine(TargetPath, TargetEXE), ServiceUserName, ServicePassword)

                End If

                ExecuteCommandLineProcess(strArguments)


                ' The base install runs a second time once the service entry exists.
                MyBase.ExecuteTask()

            Catch ex As Exception

                ' Any failure in this block is reported as an SC CREATE error, including one
                ' from the second install run.
                Throw New FENSALIXTechnicalException("The Service installed correctly but the Local Service Entry does not exist. An error occured calling 'SC CREATE'.", ex)
            End Try

        End If


    End Sub

    ''' <summary>
    ''' Overridable, so a derived class can replace how SC commands are launched.
    ''' </summary>
    Protected Overridable Sub ExecuteCommandLineProcess(ByVal arguments As String)

        DeploymentLibrary.ExecuteCommandLineProcess(arguments, ProductName, arguments)
    End Sub


End Class

#End Region
