''' <summary>
''' Raised when rows being saved were changed by another user after editing began. It carries those
''' rows and can mark the other user's audit records as overwritten.
''' </summary>
Public Class CCCDataConflictException
    Inherits Exception


#Region "Constants"
    Public ReadOnly ConflictingRows() As CCCDataRow
#End Region


#Region "Member variables"
    Private m_AuditRecordsToOverwrite As CCC_AuditTrailDataTable
#End Region


#Region "Properties"
    Public Overrides ReadOnly Property Message As String
        Get
            ' A single row keeps the constructor's singular message; any other count, zero
            ' included, gets the plural text with the count.
            If Me.ConflictingRows.Length = 1 Then
                Return MyBase.Message
            Else
                Return "Data Conflicts: Since you started editing these records, another user has also made some changes (" & Me.ConflictingRows.Length & " records)"
            End If
        End Get
    End Property
#End Region


#Region "Constructor"
    Public Sub New(ByVal ConflictingRows() As CCCDataRow)
        MyBase.New("Data Conflict: Since you started editing this record, another user has also made some changes")
        Me.ConflictingRows = ConflictingRows
    End Sub
#End Region


#Region "Methods"

    ''' <summary>
    ''' Loaded once and cached. Later calls return the same table even if the audit data has changed
    ''' since.
    ''' </summary>
    Public Function GetAuditRecordsToOverwrite() As CCC_AuditTrailDataTable
        If Me.m_AuditRecordsToOverwrite Is Nothing Then
            Dim Audit As CCC_AuditTrailDataTable = CCCObjectFactory.CreateObject(Of CCC_AuditTrailDataTable)(Me)
            Dim AuditView As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(Audit)
            AuditView.Columns.AddAllColumns()

            For Each Row As CCCDataRow In Me.ConflictingRows
                Dim WhereClause As String = CCCDataSetLibrary.GetRowSQLWhereClause(Row)
                Dim TableName As String = Row.Table.TableName


                ' Filters are replaced for each row, so each load asks only for audit records
                ' matching this row's where clause, table and time window.
                AuditView.Filters.SetColumnFilter(Audit.WhereClauseColumn, WhereClause)
                AuditView.Filters.SetColumnFilter(Audit.TableNameColumn, TableName)

                'We'll not worry about multi user editing with the auditrecord table
                'itself, so we don't need to worry about that messing with the ModifyDate
                Dim ModifiedOn As Date?
                Dim CCCModifiedDateAuditColumn As CCCDataColumn = Row.Table.FindModifiedDateAuditColumn()
                If CCCModifiedDateAuditColumn IsNot Nothing Then
                    ' Uses the Original version, the modified date as it was first read, so later
                    ' edits by the other user fall inside the window.
                    ModifiedOn = CCCDataTypeConverter.Convert(Of Date?)(Row.Item(CCCModifiedDateAuditColumn, DataRowVersion.Original))
                End If
                ' Window start examples: an original modified date of 09:00 today gives 09:00:01.
                ' A missing date, or one older than 12 hours, gives now minus 12 hours, so the
                ' search never reaches further back than that.
                If (Not ModifiedOn.HasValue) OrElse ModifiedOn.Value < CCCDateTimeLibrary.Now.AddHours(-12) Then
                    'Have had an  issue where in Dev, we had a record with a very old modifydate, and we were saving an audittrail
                    'that was always considered overwritten, even though it wasn't. For an extreme case (and also just a general safety precaution) we'll
                    'just look for records
                    ModifiedOn = CCCDateTimeLibrary.Now.AddHours(-12)
                Else
                    'Backdate the modify date by a second to ensure that we know it is an overwritten edit (this is necessary when the zero level audit
                    'is imported so we have no milliseconds on the record, but quick data entry could result in the first edit creating an audit record
                    'with a modified date with milliseconds on it)
                    ModifiedOn = ModifiedOn.Value.AddSeconds(1)
                End If

                AuditView.Filters.SetColumnFilter(Audit.ModifiedOnColumn, ModifiedOn.Value, FilterOperator.OperatorGreaterThanOrEquals)


                If Audit.Count > 0 Then
                    'clear changes so they aren't saved
                    Audit.AcceptChanges()
                End If
                Audit.TableAdapter.Load(Audit, AuditView)
            Next

            'Store for next time
            Me.m_AuditRecordsToOverwrite = Audit
        End If
        Return Me.m_AuditRecordsToOverwrite
    End Function

    ''' <summary>
    ''' Sets every cached audit record's change type to Overwritten and saves them. A second call
    ''' saves the same cached rows again.
    ''' </summary>
    Public Sub MarkAuditRecordsAsOverwritten()
        Dim Audit As CCC_AuditTrailDataTable = Me.GetAuditRecordsToOverwrite()
        For Each Row As CCC_AuditTrailRow In Audit
            Row.ChangeType = AuditTrailChangeType.Overwritten
        Next
        Audit.TableAdapter.Save(Audit)
    End Sub

#End Region


End Class
