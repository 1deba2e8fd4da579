''' <summary>
''' Names a single data source, by ID string, for a snapshot step. Validate adds one strict broken
''' rule when that ID is blank and otherwise returns an empty list.
''' </summary>
Public Class FENSALIXSnapshotIndividualDatasourcesActionData
  Inherits CCCbaseActionData

  Public Property SelectedDataSourceId As String

  Public Overrides Function Validate(Row As FENSALIX_Task_ConfiguredTask_StepRow) As FENSALIXBrokenRulesList
    Dim brokenRules As FENSALIXBrokenRulesList = New FENSALIXBrokenRulesList

    If FENSALIXBlankLibrary.IsBlank(Me.SelectedDataSourceId) Then
      brokenRules.Add(New FENSALIXBrokenRule("Datasource can not be blank.", EnforcementLevel.StrictEnforcement))
    End If

    Return brokenRules
  End Function
End Class
