''' <summary>
''' Names a database and an application trigger for a step to fire. Validate collects separate
''' broken rules for a blank database name and for an unset trigger.
''' </summary>
Public Class FENSALIXTriggerActionData
  Inherits CCCbaseActionData

  Public Property DatabaseName As String
  Public Property ApplicationTriggerID As Guid

  Public Overrides Function Validate(Row As FENSALIX_Task_ConfiguredTask_StepRow) As FENSALIXBrokenRulesList
    Dim svBrokenRules As FENSALIXBrokenRulesList = New FENSALIXBrokenRulesList

    FENSALIXValidationLibrary.ValidateNotBlank(Me.DatabaseName, "Database Name", EnforcementLevel.StrictEnforcement, svBrokenRules)

    ' In VB, comparing a Guid with Nothing tests for Guid.Empty, so an unassigned ID fails.
    If Me.ApplicationTriggerID = Nothing Then
      svBrokenRules.Add("'Application Trigger' cannot be blank")
    End If

    Return svBrokenRules
  End Function

End Class
