''' <summary>
''' Keeps one record per data source and logical database, holding an OLEDB file timestamp and a
''' physical table name, and reconciles the in-memory copy with the stored one. LoadOLEDBUpdatesData
''' fills the table with every column. SyncOLEDBUpdatesWithDatabase loads a fresh copy into a second
''' table and merges row by row, matching on the (DataSourceID, LogicalDatabaseName) pair through
''' FindRow. It then copies rows that exist only locally into the fresh copy and saves it. Both
''' methods record the UTC time they finished, which DateTimeLastUpdatedFromDatabase exposes.
''' </summary>
Public Class CCC_DataSource_OLEDBUpdateDataTable
    Inherits baseCCC_DataSource_OLEDBUpdateDataTable

#Region " Deprecated Constructors"
    <Obsolete("Use CCCObjectFactory to create this DataTable")> _
  Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' The Boolean is never read; it only gives derived types a constructor without the Obsolete
    ''' attribute, and VB still implicitly runs the parameterless base constructor.
    ''' </summary>
    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
    End Sub
#End Region 'Deprecated Constructors

#Region "Variables"

#End Region 'Variables

#Region "Methods"

    ''' <summary>
    ''' Only forwards the generated select text to the base, so overriding has no effect of its own.
    ''' </summary>
    Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub


    Public Overloads Function AddNewRow(ByVal OLEDBPhysicalTableName As String, ByVal LogicalDatabaseName As String, ByVal DataSourceID As System.Guid, ByVal OLEDBFileLastUpdatedUTC As System.Nullable(Of Date)) As CCC_DataSource_OLEDBUpdateRow
        ' The cast holds because the base NewRowFromBuilder always builds this row type.
        Dim row As CCC_DataSource_OLEDBUpdateRow = DirectCast(Me.NewRowWithDefaults, CCC_DataSource_OLEDBUpdateRow)

        ' Initialize all the non-nullable values.
        row.LogicalDatabaseName = LogicalDatabaseName
        row.DataSourceID = DataSourceID
        row.OLEDBFileLastUpdatedUTC = OLEDBFileLastUpdatedUTC
        row.OLEDBPhysicalTableName = OLEDBPhysicalTableName

        ' Adding enforces the unique key on DataSourceID plus LogicalDatabaseName, so a second row
        ' with the same pair throws.
        Rows.Add(row)
        Return row
    End Function


    ''' <summary>
    ''' Stays Nothing until a load or a sync has finished.
    ''' </summary>
    Private m_datDateLastUpdatedFromDatabase As System.Nullable(Of System.DateTime) = Nothing

    Public ReadOnly Property DateTimeLastUpdatedFromDatabase() As System.Nullable(Of System.DateTime)
        Get
            Return m_datDateLastUpdatedFromDatabase
        End Get
    End Property

    ''' <summary>
    ''' Resets the load state before filling, so each call loads again instead of reusing earlier
    ''' data.
    ''' </summary>
    Public Sub LoadOLEDBUpdatesData()
        Me.HasLoadedData = False
        Me.AllowReloadData = False
        Me.RowLoadLimit = 0
        Using ts As New CCCTransactionScope(CCCDatabaseConnectInfo.MainSystemDatabaseDBInfo)
            Dim dataView As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(Me)
            With dataView
                ' Requests every column so the loaded rows carry all the fields the sync compares
                ' and copies.
                .Columns.AddAllColumns()
            End With
            Me.TableAdapter.Load(Me, dataView)
        End Using
        ' Set after the scope has closed, so it marks when the load finished.
        m_datDateLastUpdatedFromDatabase = CCCDateTimeLibrary.UtcNow
    End Sub

    ''' <summary>
    ''' Linear scan that returns the first match, or Nothing. The name comparison ignores case, so
    ''' "Sales" matches "SALES", while the GUID must be equal.
    ''' </summary>
    Public Overloads Function FindRow(ByVal LogicalDatabaseName As String, ByVal DataSourceID As System.Guid) As CCC_DataSource_OLEDBUpdateRow
        Return (From row As CCC_DataSource_OLEDBUpdateRow In Me _
                Where row.DataSourceID.Value = DataSourceID _
                    AndAlso String.Equals(row.LogicalDatabaseName, LogicalDatabaseName, Global.System.StringComparison.OrdinalIgnoreCase)).FirstOrDefault
    End Function

    ''' <summary>
    ''' Does nothing, and leaves the timestamp unchanged, when OLEDB data sources are switched off.
    ''' </summary>
    Public Sub SyncOLEDBUpdatesWithDatabase()
        If CCCFeatures.AllowOLEDBDataSources Then
            Using ts As New CCCTransactionScope(CCCDatabaseConnectInfo.MainSystemDatabaseDBInfo, EvlaVan.TorbeRel.VallaDor.DataAccess.TransactionScopeOption.Suppress)
                ' Holds the stored state. The merge writes winning local values into it so that
                ' only this table is saved.
                Dim dbDataTable As CCC_DataSource_OLEDBUpdateDataTable = CCCObjectFactory.CreateObject(Of CCC_DataSource_OLEDBUpdateDataTable)(Me)
                dbDataTable.LoadOLEDBUpdatesData()

                Dim userDataTable As CCC_DataSource_OLEDBUpdateDataTable = Me

                ' Merge database changes with the user's local changes
                For Each dbRow As CCC_DataSource_OLEDBUpdateRow In dbDataTable
                    Dim userRow As CCC_DataSource_OLEDBUpdateRow = userDataTable.FindRow(dbRow.LogicalDatabaseName, dbRow.DataSourceID.Value)
                    If userRow Is Nothing Then
                        'User doesn't have this DataSource loaded. Load it and leave the RowChangedState as unchanged
                        userDataTable.LoadDataRow(dbRow, True)
                    Else
                        ' With a local timestamp and no stored one, the local values are written
                        ' into dbRow for saving, and the local row is accepted.
                        If userRow.OLEDBFileLastUpdatedUTC.HasValue AndAlso Not dbRow.OLEDBFileLastUpdatedUTC.HasValue Then
                            'User has changed this datasource from a OLEDB to a nonOLEDB. Update user's copy
                            dbRow.OLEDBFileLastUpdatedUTC = userRow.OLEDBFileLastUpdatedUTC
                            dbRow.OLEDBPhysicalTableName = userRow.OLEDBPhysicalTableName
                            ' Accepting clears the local row's pending state, because dbRow now
                            ' carries its values.
                            userRow.AcceptChanges()
                        ElseIf Not userRow.OLEDBFileLastUpdatedUTC.HasValue AndAlso dbRow.OLEDBFileLastUpdatedUTC.HasValue Then
                            'User has changed this datasource from a Non OLEDB to an OLEDB. Update user's copy
                            userRow.OLEDBFileLastUpdatedUTC = dbRow.OLEDBFileLastUpdatedUTC
                            userRow.OLEDBPhysicalTableName = dbRow.OLEDBPhysicalTableName
                            userRow.AcceptChanges()
                        ElseIf Not userRow.OLEDBFileLastUpdatedUTC.HasValue AndAlso Not dbRow.OLEDBFileLastUpdatedUTC.HasValue Then
                            'Both non OLEDB. do nothing
                        Else
                            'Both OLEDB
                            Dim span As TimeSpan = userRow.OLEDBFileLastUpdatedUTC.Value.Subtract(dbRow.OLEDBFileLastUpdatedUTC.Value)
                            ' Negating gives the absolute gap, so the 100 ms test below works
                            ' whichever side is later.
                            If (span.TotalMilliseconds < 0) Then
                                span = span.Negate
                            End If

                            ' Example: a local value of 10:00:00.050 against a stored 10:00:00.000
                            ' is a 50 ms gap, so the stored value is taken. A local value of
                            ' 10:00:01.000 is a 1000 ms gap and falls to the newer-wins branches.
                            If span.TotalMilliseconds < 100 Then
                                'The clocks could be out by a second or so due to discrepancies in the clock access.
                                'If this happens then take the date from the server
                                If userRow.OLEDBFileLastUpdatedUTC <> dbRow.OLEDBFileLastUpdatedUTC Then
                                    userRow.OLEDBFileLastUpdatedUTC = dbRow.OLEDBFileLastUpdatedUTC
                                    userRow.OLEDBPhysicalTableName = dbRow.OLEDBPhysicalTableName
                                    userRow.AcceptChanges()
                                End If
                            ElseIf userRow.OLEDBFileLastUpdatedUTC.Value > dbRow.OLEDBFileLastUpdatedUTC.Value Then
                                dbRow.OLEDBFileLastUpdatedUTC = userRow.OLEDBFileLastUpdatedUTC
                                dbRow.OLEDBPhysicalTableName = userRow.OLEDBPhysicalTableName
                                userRow.AcceptChanges()
                            ElseIf userRow.OLEDBFileLastUpdatedUTC.Value < dbRow.OLEDBFileLastUpdatedUTC.Value Then
                                userRow.OLEDBFileLastUpdatedUTC = dbRow.OLEDBFileLastUpdatedUTC
                                userRow.OLEDBPhysicalTableName = dbRow.OLEDBPhysicalTableName
                                userRow.AcceptChanges()
                            End If
                        End If
                    End If
                Next

                'Copy any rows that have been added in this datatable to the DB datatable
                For Each userRow As CCC_DataSource_OLEDBUpdateRow In userDataTable.Select
                    ' Select() returns only current rows, so rows deleted locally are not carried
                    ' over. Rows matched in the first loop are skipped.
                    If dbDataTable.FindRow(userRow.LogicalDatabaseName, userRow.DataSourceID.Value) Is Nothing Then
                        ' False is passed, unlike the True used above to keep rows unchanged, so
                        ' the copied rows stay pending for the save.
                        dbDataTable.LoadDataRow(userRow, False)
                    End If
                Next
                dbDataTable.IgnoreDataConflicts = True
                ' Added and modified rows are saved in one pass and deletions in a second.
                dbDataTable.TableAdapter.Save(dbDataTable, Global.System.Data.DataRowState.Added Or Global.System.Data.DataRowState.Modified)
                dbDataTable.TableAdapter.Save(dbDataTable, Global.System.Data.DataRowState.Deleted)
                ' Marks the stored copy clean only after both saves have returned.
                dbDataTable.AcceptChanges()

                ts.Complete()
            End Using
            ' Reached only after the scope has been completed and disposed without an exception.
            m_datDateLastUpdatedFromDatabase = CCCDateTimeLibrary.UtcNow
        End If
    End Sub

#End Region 'Methods

End Class
