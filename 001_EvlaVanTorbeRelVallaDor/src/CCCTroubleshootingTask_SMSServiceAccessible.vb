''' <summary>
''' Reports a strict broken rule when the SMS provider looks unreachable, judged from the GSM modem
''' status row.
''' </summary>
Public Class CCCTroubleshootingTask_SMSServiceAccessible
  Inherits CCCBaseTroubleshootingTask

  Public Overrides ReadOnly Property TaskName() As String
    Get
      Return "Check that the SMS Service is Accessible"
    End Get
  End Property

  Protected Overrides Sub ExecuteCore(ByVal Issues As CCCTroubleshootingTaskIssues)

    Dim Row As CCC_GSMModemStatusRow = Nothing
    Row = CCC_GSMModemStatusDataTable.FindGSMModemStatusRow()

    ' A missing row or StatusType means the status is not being recorded, which is reported apart
    ' from an unreachable provider.
    If (Row IsNot Nothing) AndAlso (Row.StatusType IsNot Nothing) Then
      ' A GSM modem passes whatever its network status; any other type passes only on the exact
      ' text "Network Active".
      If (Row.StatusType.Value = ModemStatusType.GSMModem) OrElse (Row.TextToolsNetworkStatus = "Network Active") Then
        'OK
      Else
        Issues.BrokenRules.Add("There appears to be no valid connection to the SMS Provider's Web Service", EnforcementLevel.StrictEnforcement)
      End If
    Else
      Issues.BrokenRules.Add("Could not determine whether the SMS service is available. This is likely because the information is not being updated. Please check that the worker service is running", EnforcementLevel.StrictEnforcement)
    End If

  End Sub

End Class
