Option Strict On
Option Explicit On

Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Partial Public Class FENSALIX_Task_ScriptDefinitionDataTableAdapter
    Inherits FENSALIXDataTableAdapter

    ''' <summary> This function will correctly delete a shared Script, and if the flag is set, the main Script row as well. </summary>
    Public Overridable Sub DeleteScriptData(ScriptID As Guid, DeleteMainScriptRow As Boolean, ScriptRow As FENSALIX_Task_ScriptDefinitionRow)
        ' Opened first so the delete and its audit record share one scope.
        Using scope = New FENSALIXTransactionScope()

            'Create a command to run the delete stored procedure
            Dim comm = New FENSALIXDataCommandParameters("_FENSALIX_Task_ScriptDefinitionDelete", CommandType.StoredProcedure, "_FENSALIX_Task_ScriptDefinition", UserProps)
            'FENSALIX_Task_ScriptDefinitionDelete has 2 params. We need to pass the ScriptID so the stored proc knows which one we are deleting
            comm.AddParameter("@ScriptDefinitionID", ScriptID)
            ' This flag also gates the audit record below, so a shared-only delete writes none.
            comm.AddParameter("@DeleteScriptRow", DeleteMainScriptRow)
            DataCommandLibrary.CommandExecute(comm)

            'Now, TenantUsage doesn't want an Audit Trail record for deleting a Shared Script so an extra check here
            If DeleteMainScriptRow AndAlso FENSALIXAuditTrail.RecordAuditTrailForCAFTables Then
                ' A missing ScriptRow skips the audit record, but the delete still goes through.
                If ScriptRow IsNot Nothing Then
                    scope.AuditTrail.AddAuditTrailRecord(ScriptRow, AuditTrailChangeType.Delete, False)
                End If
            End If
            ' Complete runs only after both the delete and the audit record; if either throws, the
            ' scope is disposed without it.
            scope.Complete()

        End Using
    End Sub

    Public Overrides Function GetAuditTrailLevel(ByVal data As FENSALIXDataTable) As AuditTrailLevel
        Return AuditTrailLevel.AuditTrailOnly
    End Function
End Class
