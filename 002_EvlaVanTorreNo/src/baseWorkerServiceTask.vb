' Base for tasks that act on a Windows service by name. ExecuteTask opens a ServiceController for
' ServiceName and hands it to the derived ExecuteServiceTaskCore, then sorts failures. Timeouts
' either throw or are only logged, depending on ErrorOnTimeout; Win32 errors are written through
' WriteExceptionToEventLog and rethrown; anything else is wrapped. When the service is absent, its
' "was running" install variable is set to False, which StartWorkerServiceTask reads.
Imports EvlaVan.TorbeRel.VallaDor
Imports System.Text
Public MustInherit Class baseWorkerServiceTask
    Inherits baseInstallTask

    Protected m_strServiceName As String = ""
    ''' <summary>
    ''' The flags and the timeout are held as strings and are read through Vars.CheckCondition or
    ''' parsed when used; the defaults are a main service, 60 seconds and an error on timeout.
    ''' </summary>
    Protected m_IsMainService As String = "True"
    Protected m_strTimeoutInSeconds As String = "60"
    Protected m_ErrorOnTimeout As String = "True"

    Protected Overridable Function GetServiceRunningInstallVarName() As String
        ' Spaces are removed and the name is lowercased, so "My Worker Service" gives
        ' "$myworkerservicewasrunning".
        Return String.Format("${0}wasrunning", FENSALIXStringLibrary.Replace(ServiceName.ToLower, " ", "", StringComparison.OrdinalIgnoreCase))
    End Function

    Public Property ServiceName() As String
        Get
            Return m_strServiceName
        End Get
        Set(ByVal Value As String)
            m_strServiceName = Value
        End Set
    End Property

    Public Property IsMainService() As String
        Get
            Return m_IsMainService
        End Get
        Set(ByVal Value As String)
            m_IsMainService = Value
        End Set
    End Property

    Public Property TimeoutInSeconds() As String
        Get
            Return m_strTimeoutInSeconds
        End Get
        Set(ByVal Value As String)
            m_strTimeoutInSeconds = Value
        End Set
    End Property

    Public Property ErrorOnTimeout() As String
        Get
            Return m_ErrorOnTimeout
        End Get
        Set(ByVal Value As String)
            m_ErrorOnTimeout = Value
        End Set
    End Property

    Public MustOverride Sub ExecuteServiceTaskCore(ByVal Controller As System.ServiceProcess.ServiceController)
    Public Overrides Sub ExecuteTask()
        ExecuteServiceTask()
    End Sub


    Protected Sub ExecuteServiceTask()

        'use the following checks to see if the service exists
        If ServiceExists() Then

            Try
                'now we are ok to execute service code
                Using Controller As New System.ServiceProcess.ServiceController(ServiceName)
                    FENSALIXTrace.TraceMessage("About to execute service task: " + Description)
                    ExecuteServiceTaskCore(Controller)
                End Using
            Catch ex As System.ServiceProcess.TimeoutException
                Try
                    ' The inner Catch lets the FENSALIXTechnicalException thrown here escape but
                    ' swallows any other failure, such as one from writing the log entry.
                    If Vars.CheckCondition(ErrorOnTimeout) Then
                        Throw New FENSALIXTechnicalException("Failed to execute the Worker Service task", ex)
                    Else
                        FENSALIXApplicationLoggingLibrary.WriteApplicationLogEntry(ex.Message, LogMessageType.Error)
                    End If
                Catch exLog As Exception When Not TypeOf exLog Is FENSALIXTechnicalException

                End Try
            Catch ex As System.ComponentModel.Win32Exception

                Dim sb As New StringBuilder
                sb.AppendFormat(ex.Message).AppendLine()
                sb.AppendFormat("ErrorCode: {0}", ex.ErrorCode.ToString).AppendLine()
                sb.AppendFormat("NativeErrorCode: {0}", ex.NativeErrorCode.ToString).AppendLine()
                sb.AppendFormat("StackTrace: {0}", ex.StackTrace).AppendLine()
                sb.AppendFormat("Source: {0}", ex.Source).AppendLine()
                ' The base exception is what gets logged and wrapped, while the message built
                ' above keeps the error codes and stack trace of the outer Win32 exception.
                Dim bex As Exception = ex.GetBaseException

                FENSALIXApplicationLoggingLibrary.WriteExceptionToEventLog(bex, sb.ToString)


                Throw New FENSALIXTechnicalException("Failed to execute the Worker Service task", bex)
            Catch ex As Exception
                ' Any other failure, including a FENSALIXTechnicalException already raised by the
                ' derived core, is wrapped once more.
                Throw New FENSALIXTechnicalException("Failed to execute the Worker Service task", ex)
            End Try
        Else
            ' Records False so that StartWorkerServiceTask does not treat a missing service as
            ' previously running.
            SetServiceInstallVar(GetServiceRunningInstallVarName, False.ToString)
        End If

    End Sub

    Protected Overridable Function ServiceExists() As Boolean
        Return DeploymentLibrary.ServiceExists(ServiceName)
    End Function

    Protected Overridable Sub SetServiceInstallVar(key As String, value As String)
        DeploymentLibrary.SetInstallVariable(key, value, Vars)
    End Sub

End Class
