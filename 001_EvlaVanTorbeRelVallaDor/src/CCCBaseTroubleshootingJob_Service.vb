''' <summary>
''' Adds service-related advice to a troubleshooting result after the base class has filled it in.
''' It reads the worker service's latest operational statistic. It strips a leading "Running on " or
''' "Stopped on " to name the server, and otherwise quotes the raw value. Generic checks follow,
''' then email or SMS advice chosen by two flags that each subclass must supply. For SMS it reads
''' the GSM modem status row to choose between modem advice and web-service advice.
''' </summary>
Public MustInherit Class CCCBaseTroubleshootingJob_Service
  Inherits CCCBaseTroubleshootingJob

  'THIS CLASS IS USED TO CHECK MESSAGES (e.g. Emails, SMS messages, Envelope messages etc.) are being sent

  Protected MustOverride ReadOnly Property IncludeEmailSpecificAdditionalItems() As Boolean
  Protected MustOverride ReadOnly Property IncludeSMSSpecificAdditionalItems() As Boolean

  Protected Overrides Sub UpdateResult(ByVal Result As CCCTroubleshootingJobResult)

    ' Base items are added first, so the advice below comes after them in AdditionalThingsToCheck.
    MyBase.UpdateResult(Result)

    Dim ServiceStateRow As CCC_OperationalStatisticRow = Nothing
    ServiceStateRow = CCCEmailMessageWriter.FindWorkerServiceOperationalStatisticsRow()


    Dim Value As String = Nothing
    ' Value stays Nothing when no statistic row exists; Len then gives 0 and both server messages
    ' below are skipped.
    If (ServiceStateRow Is Nothing) = False Then Value = Trim(ServiceStateRow.Value)

    Dim ServerName As String = Nothing
    If Len(Value) > 0 Then
      If (Value.StartsWith("Running on ", StringComparison.OrdinalIgnoreCase) = True) OrElse (Value.StartsWith("Stopped on ", StringComparison.OrdinalIgnoreCase) = True) Then
        ' Both prefixes are 11 characters, so for example "Running on SRV01" gives "SRV01".
        ServerName = Trim(Value.Substring(11))
      End If
    End If

    ' An unrecognised value, or a prefix with nothing after it, falls through to quoting the whole
    ' trimmed value.
    If Len(ServerName) > 0 Then
      Result.AdditionalThingsToCheck.Add("Some checks below involve checking the worker service. The worker service appears to be installed on the server '" & ServerName & "'")
    ElseIf (Len(Value) > 0) Then
      Result.AdditionalThingsToCheck.Add("Some checks below involve checking the worker service. The latest value from the service is '" & Value & "'.This value may include the name of the server where the worker service is installed")
    End If

    Result.AdditionalThingsToCheck.Add("Please check that the worker service is running. There may be some issues detected related to this but even if there are no detected issues this is worth checking")
    Result.AdditionalThingsToCheck.Add("Check the Event Viewer on the server where the worker service is installed for any errors")

    If (IncludeEmailSpecificAdditionalItems = True) Then
      Result.AdditionalThingsToCheck.Add("Check the service has appropriate permissions. The service will connect to the email SMTP server using either the account the service is running as OR using the SMTP Username/Password settings")
    End If

    If (IncludeSMSSpecificAdditionalItems = True) Then

      ' Nothing here means the modem status row or its StatusType is missing, so the provider type
      ' is unknown.
      Dim IsGSMModem As Boolean? = Nothing
      Dim Row As CCC_GSMModemStatusRow = Nothing
      Row = CCC_GSMModemStatusDataTable.FindGSMModemStatusRow()

      If (Row IsNot Nothing) Then
        If (Row.StatusType IsNot Nothing) Then
          IsGSMModem = (Row.StatusType.Value = ModemStatusType.GSMModem)
        End If
      End If

      If (IsGSMModem IsNot Nothing) Then
        If (IsGSMModem.Value = False) Then
          Result.AdditionalThingsToCheck.Add("Check the SMS Service properties are correct")
        Else
          Result.AdditionalThingsToCheck.Add("Check the GSM modem properties are correct")
        End If


        If (Row.StatusType IsNot Nothing) Then
          Result.AdditionalThingsToCheck.Add("The reported SMS Provider Type is '" & Row.StatusType.Value.ToString & "'. Please ensure that tis is correct")
        End If

      Else
        ' When the type is unknown, advice is given for both the GSM modem setup and the
        ' web-service setup.
        Result.AdditionalThingsToCheck.Add("If you are NOT using a GSM modem (i.e. are using a Web Service) then check the SMS Username/Password properties are correct")
        Result.AdditionalThingsToCheck.Add("If you are using a GSM modem (i.e. are NOT using a Web Service) then please check that the GSM modem settings are correct")
      End If
    End If

  End Sub

End Class
