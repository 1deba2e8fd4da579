''' <summary>
''' Deletes a configured task's data through a stored procedure, and removes a task's DataView or
''' its filter expressions with plain SQL keyed on the IDs passed in. Each operation runs inside its
''' own FENSALIXTransactionScope, which is completed after the commands run. The audit level
''' reported for any table is fixed at audit-trail-only.
''' </summary>
Public Class FENSALIX_Task_ConfiguredTaskDataTableAdapter
    Inherits DataAccess.FENSALIXDataTableAdapter

    Public Sub New()
    End Sub

    Public Overridable Sub DeleteConfiguredTaskData(ConfiguredTaskID As Guid, DeleteMainConfiguredTaskRow As Boolean, ConfiguredTaskRow As FENSALIX_Task_ConfiguredTaskRow)
        'Delete the ConfiguredTask and all related data (ScheduleRows, MessageRows, StepRows, FilterRows, etc)
        Using TransactionScope As New FENSALIXTransactionScope()
            Dim DeleteTaskParameters As New DataAccess.FENSALIXDataCommandParameters("_FENSALIX_Task_ConfiguredTaskDefinitionDelete", CommandType.StoredProcedure, "_FENSALIX_ConfiguredTask", MyBase.UserProps)
            DeleteTaskParameters.AddParameter("@ConfiguredTaskID", ConfiguredTaskID)
            ' The same flag goes to the procedure as @DeleteTaskRow and also decides, below,
            ' whether an audit record is written.
            DeleteTaskParameters.AddParameter("@DeleteTaskRow", DeleteMainConfiguredTaskRow)
            DataCommandLibrary.CommandExecute(DeleteTaskParameters)

            ' An audit record is written only when the main row is deleted, CAF-table auditing is
            ' on and the caller supplied the row; passing Nothing for ConfiguredTaskRow skips the
            ' audit without error.
            If DeleteMainConfiguredTaskRow AndAlso FENSALIXAuditTrail.RecordAuditTrailForCAFTables AndAlso ConfiguredTaskRow IsNot Nothing Then
                TransactionScope.AuditTrail.AddAuditTrailRecord(ConfiguredTaskRow, AuditTrailChangeType.Delete, False)
            End If

            ' Reached only if the command did not throw, so a failed delete leaves the scope
            ' uncompleted.
            TransactionScope.Complete()
        End Using
    End Sub

    Public Overridable Sub DeleteConfiguredTaskData_DataViewFilterRows(DataViewID As Guid)
        Using TransactionScope As New FENSALIXTransactionScope()
            Dim DeleteFilterParameters As New DataAccess.FENSALIXDataCommandParameters("DELETE FROM _FENSALIX_DataView_FilterExpression WHERE DataViewID = @DataViewID", CommandType.Text, "_FENSALIX_DataView_FilterExpression", MyBase.UserProps)
            DeleteFilterParameters.AddParameter("@DataViewID", DataViewID)
            DataCommandLibrary.CommandExecute(DeleteFilterParameters)
            TransactionScope.Complete()
        End Using
    End Sub

    Public Overridable Sub DeleteConfiguredTaskData_DataViewRows(ConfiguredTaskID As Guid, DataViewID As Guid)
        Using TransactionScope As New FENSALIXTransactionScope()
            ' The batch clears the task's TriggerFilterDataViewID before deleting the DataView, so
            ' the task no longer refers to that DataView once both statements have run.
            Dim DeleteDataViewParameters As New DataAccess.FENSALIXDataCommandParameters("UPDATE _FENSALIX_Task_ConfiguredTask SET TriggerFilterDataViewID = NULL WHERE ConfiguredTaskID = @ConfiguredTaskID " &
                                "DELETE FROM _FENSALIX_DataView WHERE DataViewID = @DataViewID", CommandType.Text, "_FENSALIX_DataView_FilterExpression", MyBase.UserProps)
            DeleteDataViewParameters.AddParameter("@DataViewID", DataViewID)
            DeleteDataViewParameters.AddParameter("@ConfiguredTaskID", ConfiguredTaskID)
            DataCommandLibrary.CommandExecute(DeleteDataViewParameters)
            TransactionScope.Complete()
        End Using
    End Sub

    Public Overrides Function GetAuditTrailLevel(data As FENSALIXDataTable) As AuditTrailLevel
        ' Returns the same level whatever table is passed in.
        Return AuditTrailLevel.AuditTrailOnly
    End Function

End Class
