Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Starts a service that is not running. It starts only if the service was running before the
''' install, or if it is the main service and StartService is set.
''' </summary>
Public Class StartWorkerServiceTask
    Inherits baseWorkerServiceTask

    Protected m_StartService As String

    Public Sub New()
        MyBase.New()
        ' By default a service is started only if it was running before.
        m_StartService = "False"
    End Sub

    Public Property StartService() As String
        Get
            Return m_StartService
        End Get
        Set(ByVal Value As String)
            m_StartService = Value
        End Set
    End Property

    Public Overrides Sub ExecuteServiceTaskCore(ByVal Controller As System.ServiceProcess.ServiceController)

        'We really only bother running the start code if it is not already running!
        If Controller.Status <> System.ServiceProcess.ServiceControllerStatus.Running Then

            'Start the service if it was running before we installed, or if it is the main service
            'and the StartService property tells us to start it
            Dim bWasRunning As Boolean = False
            ' The "was running" variable may be absent. In that case only the main-service rule
            ' applies.
            If Vars.ContainsKey(GetServiceRunningInstallVarName()) Then
                bWasRunning = Vars.CheckCondition(GetServiceRunningInstallVarName())
            End If
            If bWasRunning OrElse (Vars.CheckCondition(IsMainService) AndAlso Vars.CheckCondition(StartService)) Then
                FENSALIXTrace.TraceMessage("About to start Service '" & Controller.ServiceName & "'")
                Controller.Start()

                ' A blank TimeoutInSeconds leaves the wait at zero. Text that cannot be converted
                ' falls back to 60 seconds.
                Dim Timeout As New TimeSpan
                If Not FENSALIXBlankLibrary.IsBlank(TimeoutInSeconds) Then
                    Try
                        Timeout = New TimeSpan(0, 0, CInt(TimeoutInSeconds))
                    Catch ex As Exception
                        Timeout = New System.TimeSpan(0, 0, 60)
                    End Try
                End If
                ' A timeout raises System.ServiceProcess.TimeoutException, which the base class
                ' handles separately.
                Controller.WaitForStatus(System.ServiceProcess.ServiceControllerStatus.Running, Timeout)
                FENSALIXTrace.TraceMessage("Service '" & Controller.ServiceName & "' is now running.")
            End If
        End If
    End Sub
 
End Class
