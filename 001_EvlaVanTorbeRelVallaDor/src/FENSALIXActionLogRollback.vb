''' <summary>
''' Undoes a logged bulk update in two steps. PrepareForRollback loads the action log and builds one
''' table per data source that holds only the logged rows. It then writes each logged old value back
''' in memory and collects conflicts as broken rules. PerformRollback saves those tables and marks
''' the log rolled back inside one transaction scope. The log dataset and the per-source dictionary
''' are the state the two steps share, so PerformRollback must follow PrepareForRollback on the same
''' instance.
''' </summary>
Public Class FENSALIXActionLogRollback
    Private m_ActionLogID As Guid
    ''' <summary>
    ''' Keyed by data source ID, so every log entry for the same source shares one table and one
    ''' primary key list.
    ''' </summary>
    Private m_DistinctTableList As New Dictionary(Of Guid, ActionLogTableDetails)
    Private m_al As New FENSALIXActionLogDataSet

    Public Sub New(ByVal ActionLogID As Guid)
        FENSALIXCheck.CheckGuidNotEmpty(ActionLogID, "ActionLogID")
        m_ActionLogID = ActionLogID
    End Sub

#Region " Properties "
    Public ReadOnly Property NumberOfValues As Integer
        Get
            If m_al Is Nothing Then
                Return 0
            Else
                ' Counts logged column values, and stays at zero until PrepareForRollback loads
                ' the log.
                Return m_al.FENSALIX_ActionLogRowValue.Count
            End If
        End Get
    End Property

    Public ReadOnly Property NumberOfRows As Integer
        Get
            If m_DistinctTableList Is Nothing Then
                Return 0
            Else
                Dim result As Integer
                ' Counts rows actually loaded from the database, not log entries, so a logged row
                ' that no longer exists adds nothing.
                For Each table As ActionLogTableDetails In m_DistinctTableList.Values
                    result += table.Table.Rows.Count
                Next
                Return result
            End If
        End Get
    End Property

    Public ReadOnly Property NumberOfTables As Integer
        Get
            If m_DistinctTableList Is Nothing Then
                Return 0
            Else
                Return m_DistinctTableList.Count
            End If
        End Get
    End Property

#End Region

#Region " Public Methods "

    Public Function PrepareForRollback() As FENSALIXBrokenRulesList
        m_al.Load(m_ActionLogID)
        Using New FENSALIXExecutionContext("BulkUpdates")
            For Each row As FENSALIX_ActionLogRowRow In m_al.FENSALIX_ActionLogRow.Select
                Dim tableDetails As ActionLogTableDetails = Nothing
                ' The first entry for a source creates its table from the source metadata; later
                ' entries only add their key.
                If Not m_DistinctTableList.ContainsKey(row.DataSourceID) Then
                    tableDetails = New ActionLogTableDetails
                    Dim ds As FENSALIXDataSourceDataSet = FENSALIXMetaData.GetDataSource(row.DataSourceID)
                    tableDetails.Table = FENSALIXDataTableFactory.CreateDataTable(ds, True)
                    tableDetails.Table.AllowReloadData = False
                    tableDetails.DataSourceID = row.DataSourceID
                    m_DistinctTableList.Add(row.DataSourceID, tableDetails)
                Else
                    tableDetails = m_DistinctTableList(row.DataSourceID)
                End If
                ' A row logged by several entries has its key added once per entry.
                tableDetails.PKList.Add(row.RowPrimaryKeyValue)
            Next

            'Now fill the tables
            For Each table As ActionLogTableDetails In m_DistinctTableList.Values
                Dim filter As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(table.Table)
                table.Table.AddColumnsForLoadingRowToEdit(filter)
                ' Keys are joined as, for example, 7,9,12 and matched with an in-list filter on
                ' the first primary key column only.
                Dim pks As String = String.Join(",", table.PKList.ToArray)
                filter.Filters.SetColumnFilter(table.Table.PrimaryKey(0), pks, FilterOperator.OperatorInList)
                table.Table.TableAdapter.Load(table.Table, filter)
            Next

            Dim result As New FENSALIXBrokenRulesList()

            ' Entries are replayed newest first so repeated changes to a column unwind in order.
            Dim logRows As DataRow() = m_al.FENSALIX_ActionLogRow.Select
            ' For a column changed from A to B and later from B to C, the reversed order writes B
            ' first and then A. Each comparison therefore sees the value that its own entry
            ' produced.
            Array.Reverse(logRows)
            For Each row As FENSALIX_ActionLogRowRow In logRows
                Dim table As ActionLogTableDetails = m_DistinctTableList(row.DataSourceID)
                Dim sortCol As String = table.Table.PrimaryKey(0).ColumnName
                ' Single quotes in the key are doubled so it can sit inside the quoted Select
                ' expression; only the first matching row is edited.
                Dim rows As DataRow() = table.Table.Select(sortCol & "='" & Strings.Replace(row.RowPrimaryKeyValue, "'", "''") & "'")
                ' A logged row that is no longer found adds a strict broken rule, and its values
                ' are skipped.
                If rows.Length = 0 Then
                    result.Add("A row may have been deleted by another user since the update", EnforcementLevel.StrictEnforcement)
                Else
                    Dim editRow As FENSALIXDataRow = rows(0)
                    For Each val As FENSALIX_ActionLogRowValueRow In m_al.GetChild_FENSALIX_ActionLogRowValueRows(row)
                        Dim col As DataColumn = table.Table.FindColumn(val.DBColumnName, True)

                        Dim newSecurityValue As Object = Nothing
                        Dim oldSecurityValue As Object = Nothing
                        ' Logged values are strings. An empty one stands for a null column and
                        ' becomes DBNull; any other is converted to the column's type.
                        If Len(val.NewValue) > 0 Then newSecurityValue = FENSALIXDataTypeConverter.Convert(val.NewValue, col.DataType) Else newSecurityValue = DBNull.Value
                        If Len(val.OldValue) > 0 Then oldSecurityValue = FENSALIXDataTypeConverter.Convert(val.OldValue, col.DataType) Else oldSecurityValue = DBNull.Value

                        ' The current value must still equal what the update wrote. If not, the
                        ' row is flagged and a strict rule is added, but the old value is still
                        ' written.
                        If Not Object.Equals(editRow(col), newSecurityValue) Then
                            editRow.RowError = "Value has been changed since by another user"
                            result.Add(editRow.RowError, EnforcementLevel.StrictEnforcement)
                        End If
                        editRow.Item(val.DBColumnName) = oldSecurityValue
                    Next
                End If
            Next
            ' Nothing has been saved yet, so the caller can inspect these rules before calling
            ' PerformRollback.
            Return result
        End Using
    End Function

    ''' <summary>
    ''' Relies on PrepareForRollback: without it the dictionary is empty and the log has no header
    ''' row to mark.
    ''' </summary>
    Public Sub PerformRollback()
        Using New FENSALIXExecutionContext("BulkUpdates")
            Using transaction As New FENSALIXTransactionScope
                For Each table As ActionLogTableDetails In m_DistinctTableList.Values
                    table.Table.SetValidationAsDone()
                    table.Table.TableAdapter.AuditTrailLevel = AuditTrailLevel.AuditTrailOnly
                    ' Each table is saved with its audit level set to AuditTrailOnly; Complete is
                    ' only reached once every save and the status update have run.
                    table.Table.TableAdapter.Save(table.Table)
                Next
                ' The first header row of the loaded log receives the status text.
                m_al.FENSALIX_ActionLog.Item(0).Status = "Rolled back"
                m_al.FENSALIX_ActionLog.TableAdapter.Save(m_al.FENSALIX_ActionLog)
                transaction.Complete()
            End Using
        End Using

    End Sub

#End Region

End Class

''' <summary>
''' Working set for one data source: the table being edited and the primary key strings of its
''' logged rows.
''' </summary>
Friend Class ActionLogTableDetails

    Public Property DataSourceID As Guid
    Public Property Table As FENSALIXDataTable
    Public Property PKList As New List(Of String)
End Class
