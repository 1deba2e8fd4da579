''' <summary>
''' Identifies a configured task in another named database for a step to run, and validates that
''' choice. Validate first requires DatabaseName. It then loads the task row by ConfiguredTaskID
''' through that database's connection info. It rejects a task that is not found, and a task
''' triggered by a data source, either directly or through an application trigger tied to one.
''' </summary>
Public Class FENSALIXExecuteTaskActionData
  Inherits CCCbaseActionData

  Public Property DatabaseName As String
  Public Property ConfiguredTaskID As Guid

  Public Overrides Function Validate(Row As FENSALIX_Task_ConfiguredTask_StepRow) As FENSALIXBrokenRulesList
    Dim svBrokenRules As FENSALIXBrokenRulesList = New FENSALIXBrokenRulesList

    FENSALIXValidationLibrary.ValidateNotBlank(Me.DatabaseName, "Database Name", EnforcementLevel.StrictEnforcement, svBrokenRules)

    ' The lookups need the database name to resolve connection info, so they run only when the
    ' blank check left no broken rules.
    If svBrokenRules.IsAllValid Then
      Dim tnTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Task_ConfiguredTaskDataTable)(Me)
      Dim svDatabaseConnectInfo As FENSALIXDatabaseConnectInfo = FENSALIXDatabaseConnectInfoList.FindDatabaseConnectInfo(Me.DatabaseName)
      Dim tnDataView = FENSALIXDataViewDataSet.CreateDataViewDefault(tnTable)
      tnDataView.Columns.AddDBColumns(False, False)
      tnDataView.Filters.SetColumnFilter(tnTable.ConfiguredTaskIDColumn, Me.ConfiguredTaskID)
      ' Loads into tnTable only the rows whose ConfiguredTaskID matches, reading them from the
      ' database resolved above.
      tnTable.TableAdapter.LoadFromOtherDatabase(tnTable, tnDataView, svDatabaseConnectInfo)

      ' Exactly one row counts as found; zero or several rows go to the not-located rule in the
      ' Else branch.
      If tnTable.Count = 1 Then
        Dim TaskRow = tnTable(0)
        If TaskRow.TriggerTypeID = TaskTriggerType.DataSource Then
          svBrokenRules.Add("The task '" & TaskRow.Description & "' is triggered tasks by a data source, data source triggered tasks cannot be triggered from outside of the Application")
        ElseIf TaskRow.TriggerTypeID = TaskTriggerType.ApplicationSpecificTrigger Then
          ' An application-specific trigger needs a second lookup: the trigger row is loaded from
          ' the same database by the task's ApplicationTriggerID.
          Dim tnTriggerTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Task_ApplicationTriggerDataTable)(Me)
          Dim tnTriggerDataView = FENSALIXDataViewDataSet.CreateDataView(tnTriggerTable)
          tnTriggerDataView.Columns.AddDBColumns(False, False)
          tnTriggerDataView.Filters.SetColumnFilter(tnTriggerTable.ApplicationTriggerIDColumn, TaskRow.ApplicationTriggerID)
          tnTriggerTable.TableAdapter.LoadFromOtherDatabase(tnTriggerTable, tnTriggerDataView, svDatabaseConnectInfo)


          ' If the trigger row is not found exactly once, no rule is added and the task passes.
          If tnTriggerTable.Count = 1 Then
            ' DataSourceID is nullable; having a value means the trigger is tied to a data source.
            If tnTriggerTable(0).DataSourceID.HasValue Then
              svBrokenRules.Add("The task '" & TaskRow.Description & "' is triggered by an Application Specific Trigger that is related to a data source, data source triggered tasks cannot be triggered from outside of the application")
            End If
          End If
        End If
      Else
        svBrokenRules.Add("Configured task from database '" & svDatabaseConnectInfo.DatabaseDescription & "' could not be located, please ensure the task exists and has not been deleted")

      End If
    End If

    Return svBrokenRules
  End Function

End Class
