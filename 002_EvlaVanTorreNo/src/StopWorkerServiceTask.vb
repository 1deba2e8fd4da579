Imports EvlaVan.TorbeRel.VallaDor
Imports System.ServiceProcess

Public Class StopWorkerServiceTask
  Inherits baseWorkerServiceTask

#Region " Public Methods "

  ''' <summary>
  ''' Records whether the service was running before stopping it.
  ''' </summary>
  Public Overrides Sub ExecuteServiceTaskCore(ByVal Controller As ServiceController)

    ' Check the current state of the Service. If we stop the service successfully, we will need to know
    ' whether to start the service later
    If Controller.Status = ServiceControllerStatus.Running Then
      FENSALIXTrace.TraceMessage("Service '" & Controller.ServiceName & "' is running")
      ' This install variable tells a later step whether to start the service again.
      Me.SetServiceInstallVar(Me.GetServiceRunningInstallVarName, "True")
    Else
      FENSALIXTrace.TraceMessage("Service '" & Controller.ServiceName & "' is not running")
      Me.SetServiceInstallVar(Me.GetServiceRunningInstallVarName, "False")
    End If

    ' Only stop Service if it is running
    If Controller.Status <> ServiceControllerStatus.Stopped Then
      FENSALIXTrace.TraceMessage("About to stop Service '" & Controller.ServiceName & "'")
      Controller.Stop()

      Dim ts As New TimeSpan()
      If FENSALIXBlankLibrary.IsBlank(TimeoutInSeconds) = False Then
        Try
          ' A TimeoutInSeconds value that cannot be converted falls back to 60 seconds.
          ts = New TimeSpan(0, 0, CInt(TimeoutInSeconds))
        Catch ex As Exception
          ' Pass improperly formatted integer, so just use 60 for time span
          ts = New TimeSpan(0, 0, 60)
        End Try
      End If

      Controller.WaitForStatus(ServiceControllerStatus.Stopped, ts)
      FENSALIXTrace.TraceMessage("Service '" & Controller.ServiceName & "' has been stopped.")
    End If

  End Sub

#End Region

End Class
