' Keeps a shared table of running service instances, where each registered entry holds a generated
' ID, the machine name and a UTC expiry time, so separate processes can see which instances are
' alive. A caller registers once to get an ID, can push that ID's expiry forward with
' UpdateService, and removes it with UnRegisterService. Entries that are not refreshed in time
' lapse and are deleted by ClearAnyExpiredEntries. The query methods count or list only rows whose
' expiry has not yet passed. The base table defines the three columns and the primary key on the
' ID, and the row class reads and writes them through converters.
Imports System.Reflection.MethodBase

Public Class FENSALIX_RunningServiceDataTable
    Inherits baseFENSALIX_RunningServiceDataTable

    ''' <summary>
    ''' Every shared method here obtains its table from FENSALIXObjectFactory rather than calling
    ''' this constructor.
    ''' </summary>
    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The unused Boolean gives a constructor that does not carry the Obsolete attribute, so code
    ''' can construct the table without the warning.
    ''' </summary>
    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
    End Sub


    Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)

    End Sub

    ''' <summary>
    ''' Builds and adds a row to the given table but does not save it; the caller persists it
    ''' through the table adapter. The expiry is current UTC plus the minutes, so 10 at 12:00 UTC
    ''' gives 12:10 UTC, and a negative value gives a time already past.
    ''' </summary>
    Private Shared Sub AddServiceRow(ByVal RunningServiceID As Guid, ByVal ExpiresAfterMinutes As Integer, ByVal RunningServiceTable As FENSALIX_RunningServiceDataTable)
        Dim RunningServiceDataRow As FENSALIX_RunningServiceRow = RunningServiceTable.NewRow()
        RunningServiceDataRow.RunningServiceID = RunningServiceID
        ' If the machine name cannot be read, the row is still added with a null ServerName, which
        ' the column permits because DBIsRequired is False there.
        Try
            RunningServiceDataRow.ServerName = FENSALIXEnvironmentLibrary.FullMachineName
        Catch ex As Exception
            RunningServiceDataRow.ServerName = Nothing
        End Try
        RunningServiceDataRow.Expires = FENSALIXDateTimeLibrary.UtcNow.AddMinutes(ExpiresAfterMinutes)
        ' A row whose ID is already in the table breaks the primary key constraint on
        ' RunningServiceID, and the add throws.
        RunningServiceTable.Rows.Add(RunningServiceDataRow)
    End Sub

    ''' <summary>
    ''' Returns a new GUID that the caller must keep for UpdateService and UnRegisterService. Unlike
    ''' the other shared methods, this one has no Try block, so errors from saving reach the caller.
    ''' </summary>
    Public Shared Function RegisterService(ByVal ExpiresAfterMinutes As Integer) As Guid
        Dim NewGuid As Guid = Guid.NewGuid()

        Dim RunningServiceTable As FENSALIX_RunningServiceDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_RunningServiceDataTable)
        AddServiceRow(NewGuid, ExpiresAfterMinutes, RunningServiceTable)
        RunningServiceTable.TableAdapter.Save(RunningServiceTable)

        Return NewGuid
    End Function

    ''' <summary>
    ''' Loads only the row with this ID. If it is found, its expiry is pushed forward. Otherwise the
    ''' row is re-created, for example after ClearAnyExpiredEntries deleted it, so a lapsed instance
    ''' reappears on its next update. Any exception ends the call with no signal to the caller.
    ''' </summary>
    Public Shared Sub UpdateService(ByVal RunningServiceID As Guid, ByVal ExpiresAfterMinutes As Integer)
        Try
            ' The load and the save share one transaction scope, and they are committed only if
            ' sc.Complete is reached before the scope is disposed.
            Using sc As New FENSALIXTransactionScope
                Dim RunningServiceTable As FENSALIX_RunningServiceDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_RunningServiceDataTable)
                Dim vw As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(RunningServiceTable)
                vw.Columns.AddAllColumns()
                vw.Filters.SetColumnFilter(RunningServiceTable.RunningServiceIDColumn, RunningServiceID)

                RunningServiceTable.TableAdapter.Load(RunningServiceTable, vw)
                ' A count of 1 means the entry exists; the primary key on RunningServiceID allows
                ' at most one loaded row per ID.
                If RunningServiceTable.Count = 1 Then
                    RunningServiceTable.Item(0).Expires = FENSALIXDateTimeLibrary.UtcNow.AddMinutes(ExpiresAfterMinutes)
                Else
                    AddServiceRow(RunningServiceID, ExpiresAfterMinutes, RunningServiceTable)
                End If
                RunningServiceTable.TableAdapter.Save(RunningServiceTable)

                sc.Complete()
            End Using
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Deletes through the adapter using the filter, without loading rows first. An unknown ID
    ''' deletes nothing, and exceptions are discarded.
    ''' </summary>
    Public Shared Sub UnRegisterService(ByVal RunningServiceID As Guid)
        Try
            Dim RunningServiceTable As FENSALIX_RunningServiceDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_RunningServiceDataTable)
            Dim vw As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(RunningServiceTable)
            vw.Columns.AddAllColumns()
            vw.Filters.SetColumnFilter(RunningServiceTable.RunningServiceIDColumn, RunningServiceID)

            RunningServiceTable.TableAdapter.Delete(RunningServiceTable, vw)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Deletes rows whose Expires is strictly before the current UTC time. A row expiring exactly
    ''' now is kept, which matches the greater-or-equal filter used by the queries below.
    ''' </summary>
    Public Shared Sub ClearAnyExpiredEntries()
        Try
            Dim RunningServiceTable As FENSALIX_RunningServiceDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_RunningServiceDataTable)
            Dim vw As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(RunningServiceTable)
            vw.Columns.AddAllColumns()
            vw.Filters.SetColumnFilter(RunningServiceTable.ExpiresColumn, FENSALIXDateTimeLibrary.UtcNow, FilterOperator.OperatorLessThan)

            RunningServiceTable.TableAdapter.Delete(RunningServiceTable, vw)
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Counts rows with Expires at or after now, and returns True for two or more. The caller's own
    ''' entry is included in the count, so a single registered instance gives False. Any error also
    ''' gives False.
    ''' </summary>
    Public Shared Function AreMultipleServiceInstancesRunning() As Boolean
        Try
            Dim RunningServiceTable As FENSALIX_RunningServiceDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_RunningServiceDataTable)
            Dim vw As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(RunningServiceTable)
            vw.Columns.AddAllColumns()
            vw.Filters.SetColumnFilter(RunningServiceTable.ExpiresColumn, FENSALIXDateTimeLibrary.UtcNow, FilterOperator.OperatorGreaterThanOrEquals)

            RunningServiceTable.TableAdapter.Load(RunningServiceTable, vw)
            Return (RunningServiceTable.Count >= 2)
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns one entry per unexpired row, so a server running two instances appears twice. An
    ''' error returns an empty array, which looks the same as no instances running.
    ''' </summary>
    Public Shared Function GetServersWhereInstancesAreRunning() As String()
        Try
            Dim RunningServiceTable As FENSALIX_RunningServiceDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_RunningServiceDataTable)
            Dim vw As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(RunningServiceTable)
            vw.Columns.AddAllColumns()
            vw.Filters.SetColumnFilter(RunningServiceTable.ExpiresColumn, FENSALIXDateTimeLibrary.UtcNow, FilterOperator.OperatorGreaterThanOrEquals)

            RunningServiceTable.TableAdapter.Load(RunningServiceTable, vw)

            Dim ServerList As New List(Of String)
            For Each Row As FENSALIX_RunningServiceRow In RunningServiceTable
                ServerList.Add(Row.ServerName)
            Next

            Return ServerList.ToArray

        Catch ex As Exception
            Return New String() {}
        End Try

    End Function


End Class

''' <summary>
''' Holds the schema for the running-service table: the three typed columns, each tied to a fixed
''' data source column GUID, and the primary key on RunningServiceID.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()>
Public Class baseFENSALIX_RunningServiceDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_RunningServiceRow, DataAccess.FENSALIXDataTableAdapter)

    ''' <summary>
    ''' The column fields are set in InitClass and re-bound by InitVars when they no longer belong
    ''' to this table.
    ''' </summary>
    Private columnExpires As FENSALIXDataColumn

    Private columnRunningServiceID As FENSALIXDataColumn

    Private columnServerName As FENSALIXDataColumn

    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    ''' <summary>
    ''' Passes the table name to the base and then builds the columns, so the column accessors work
    ''' as soon as construction finishes.
    ''' </summary>
    Friend Sub New()
        MyBase.New("FENSALIX_RunningService")
        InitClass()
    End Sub

    Public Overrides ReadOnly Property DataSourceID As Guid
        Get
            Return New System.Guid("08b95a2d-8259-4ad6-a7b2-d3e28f15ec81")
        End Get
    End Property

    Public ReadOnly Property ExpiresColumn As FENSALIXDataColumn
        Get
            Return Me.columnExpires
        End Get
    End Property


    Public ReadOnly Property RunningServiceIDColumn As FENSALIXDataColumn
        Get
            Return Me.columnRunningServiceID
        End Get
    End Property


    ''' <summary>
    ''' Unlike the other two column accessors, this one re-resolves the column by name through
    ''' FindColumn when the cached field is empty or belongs to another table.
    ''' </summary>
    Public ReadOnly Property ServerNameColumn As FENSALIXDataColumn
        Get
            If Me.columnServerName Is Nothing OrElse Me.columnServerName.Table IsNot Me Then
                Me.columnServerName = Me.FindColumn("ServerName", True)
            End If
            Return Me.columnServerName
        End Get
    End Property

    ''' <summary>
    ''' Re-binds all three fields to this table's columns by name and reapplies their GUIDs and
    ''' flags. The columnExpires check guards all three. InitClass sets the field before it calls
    ''' this method.
    ''' </summary>
    Public Overrides Sub InitVars()
        If Me.columnExpires.Table IsNot Me Then
            Me.columnExpires = CType(Me.Columns("Expires"), FENSALIXDataColumn)
            If Me.columnExpires IsNot Nothing Then
                Me.columnExpires.DataSourceColumnID = New System.Guid("373f2b55-3cb6-44dc-9273-44fb64aee656")
                Me.columnExpires.ColumnType = New Nullable(Of ColumnType)(ColumnType.DBColumn)
                Me.columnExpires.DBIsRequired = New Nullable(Of Boolean)(True)
            End If
            Me.columnRunningServiceID = CType(Me.Columns("RunningServiceID"), FENSALIXDataColumn)
            If Me.columnRunningServiceID IsNot Nothing Then
                Me.columnRunningServiceID.DataSourceColumnID = New System.Guid("62d89d2f-6d24-4591-8a6b-5350166b8a12")
                Me.columnRunningServiceID.ColumnType = New Nullable(Of ColumnType)(ColumnType.DBColumn)
                Me.columnRunningServiceID.DBIsRequired = New Nullable(Of Boolean)(True)
            End If
            Me.columnServerName = CType(Me.Columns("ServerName"), FENSALIXDataColumn)
            If Me.columnServerName IsNot Nothing Then
                Me.columnServerName.DataSourceColumnID = New System.Guid("f8408af4-e2d1-42b0-8714-60240573ffe9")
                Me.columnServerName.ColumnType = New Nullable(Of ColumnType)(ColumnType.DBColumn)
                Me.columnServerName.DBIsRequired = New Nullable(Of Boolean)(False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The column GUIDs and DBIsRequired flags set here are repeated in InitVars, so a change in
    ''' one place must be copied to the other.
    ''' </summary>
    Private Sub InitClass()
        Me.CanRemoveColumnsNotNeeded = True
        Me.columnExpires = New FENSALIXDataColumn("Expires", GetType(Date), Nothing, Data.MappingType.Element, New Guid("373f2b55-3cb6-44dc-9273-44fb64aee656"))
        Me.Columns.Add(Me.columnExpires)
        Me.columnExpires.ColumnType = New Nullable(Of ColumnType)(ColumnType.DBColumn)

        Me.columnExpires.DBIsRequired = New Nullable(Of Boolean)(True)
        Me.columnRunningServiceID = New FENSALIXDataColumn("RunningServiceID", GetType(Guid), Nothing, Data.MappingType.Element, New Guid("62d89d2f-6d24-4591-8a6b-5350166b8a12"))
        Me.Columns.Add(Me.columnRunningServiceID)
        Me.columnRunningServiceID.ColumnType = New Nullable(Of ColumnType)(ColumnType.DBColumn)

        Me.columnRunningServiceID.DBIsRequired = New Nullable(Of Boolean)(True)
        ' The ID is required both in the database flags and in memory, so a row without an ID
        ' cannot be added.
        Me.columnRunningServiceID.AllowDBNull = False
        Me.columnServerName = New FENSALIXDataColumn("ServerName", GetType(String), Nothing, Data.MappingType.Element, New Guid("f8408af4-e2d1-42b0-8714-60240573ffe9"))
        Me.Columns.Add(Me.columnServerName)
        Me.columnServerName.ColumnType = New Nullable(Of ColumnType)(ColumnType.DBColumn)

        Me.columnServerName.DBIsRequired = New Nullable(Of Boolean)(False)
        ' As with any DataColumn MaxLength, a ServerName longer than 8000 characters is rejected
        ' when it is set.
        Me.columnServerName.MaxLength = 8000
        ' The True argument makes this the primary key, which lets FindByRunningServiceID use
        ' Rows.Find and makes the table reject duplicate IDs.
        Me.Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_RunningService", New System.Data.DataColumn() {Me.columnRunningServiceID}, True))
        InitVars()
    End Sub

    ''' <summary>
    ''' This override makes NewRow produce FENSALIX_RunningServiceRow instances, which the casts in
    ''' the derived class rely on.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As Data.DataRowBuilder) As System.Data.DataRow
        Return New FENSALIX_RunningServiceRow(builder)
    End Function

    ''' <summary>
    ''' Searches only rows already loaded into this table and returns Nothing when the ID is absent.
    ''' </summary>
    Public Function FindByRunningServiceID(ByVal RunningServiceID As Guid) As FENSALIX_RunningServiceRow
        Return CType(Me.Rows.Find(New Object() {RunningServiceID}), FENSALIX_RunningServiceRow)
    End Function

End Class
<System.Diagnostics.DebuggerStepThrough()>
Public Class FENSALIX_RunningServiceRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_RunningServiceDataTable)

    Protected Friend Sub New(ByVal rb As Data.DataRowBuilder)
        MyBase.New(rb)
    End Sub

    ''' <summary>
    ''' Each accessor reads its value through FENSALIXDataTypeConverter and writes through
    ''' SetRowItemData, using the column exposed by the owning table.
    ''' </summary>
    Public Property Expires As Nullable(Of DateTime)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of DateTime))(Me.GetItemData(Me.Table.ExpiresColumn))
        End Get
        Set(ByVal Value As Nullable(Of DateTime))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ExpiresColumn, Value)
        End Set
    End Property


    Public Property RunningServiceID As Nullable(Of Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(Me.GetItemData(Me.Table.RunningServiceIDColumn))
        End Get
        Set(ByVal Value As Nullable(Of Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.RunningServiceIDColumn, Value)
        End Set
    End Property


    Public Property ServerName As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ServerNameColumn))
        End Get
        Set(ByVal Value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ServerNameColumn, Value)
        End Set
    End Property

End Class
