<System.Diagnostics.DebuggerStepThrough()> _
Public Class baseFENSALIX_AzureADTeamsSyncDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_AzureADTeamsSyncRow, FENSALIX_AzureADTeamsSyncDataTableAdapter)

    Private columnAzureADTeamsSyncID As FENSALIXDataColumn

    Private columnLastSyncTime As FENSALIXDataColumn

    Private columnSyncDataSourceID As FENSALIXDataColumn

    Protected Overrides Sub OnColumnChanged(ByVal e As DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    Friend Sub New()
        MyBase.New("FENSALIX_AzureADTeamsSync")
        Me.InitClass()
    End Sub

    Public Overrides ReadOnly Property DataSourceID As Guid
        Get
            'FENSALIX Software Generated Code (DSG) BEGIN
            Return New System.Guid("191cf8cd-a265-43ba-90f6-e2af98fb4023")
            'FENSALIX Software Generated Code (DSG) END
        End Get
    End Property

    Public ReadOnly Property AzureADTeamsSyncIDColumn() As FENSALIXDataColumn
        Get
            Return Me.columnAzureADTeamsSyncID
        End Get
    End Property

    Public ReadOnly Property LastSyncTimeColumn() As FENSALIXDataColumn
        Get
            If Me.columnLastSyncTime Is Nothing OrElse Me.columnLastSyncTime.Table IsNot Me Then Me.columnLastSyncTime = Me.FindColumn("LastSyncTime", True)
            Return Me.columnLastSyncTime
        End Get
    End Property

    Public ReadOnly Property SyncDataSourceIDColumn() As FENSALIXDataColumn
        Get
            Return Me.columnSyncDataSourceID
        End Get
    End Property

    Public Overrides Sub InitVars()
        If Me.columnAzureADTeamsSyncID.Table IsNot Me Then

            Me.columnAzureADTeamsSyncID = CType(Me.Columns("AzureADTeamsSyncID"), FENSALIXDataColumn)
            If (Me.columnAzureADTeamsSyncID IsNot Nothing) Then
                'Not a LookUp Column
                'FENSALIX Software Generated Code (DSG) BEGIN
                Me.columnAzureADTeamsSyncID.DataSourceColumnID = New System.Guid("6baa1e24-cbb7-4215-8273-5ed021d4d774")
                Me.columnAzureADTeamsSyncID.ColumnType = CType(1, ColumnType?)
                Me.columnAzureADTeamsSyncID.DBIsRequired = New Boolean?(True)
                'FENSALIX Software Generated Code (DSG) END
            End If
            Me.columnLastSyncTime = CType(Me.Columns("LastSyncTime"), FENSALIXDataColumn)
            If (Me.columnLastSyncTime IsNot Nothing) Then
                'Not a LookUp Column
                'FENSALIX Software Generated Code (DSG) BEGIN
                Me.columnLastSyncTime.DataSourceColumnID = New System.Guid("9a55e516-1145-4def-b295-31a2e14a31fe")
                Me.columnLastSyncTime.ColumnType = CType(1, ColumnType?)
                Me.columnLastSyncTime.DBIsRequired = New Boolean?(False)
                'FENSALIX Software Generated Code (DSG) END
            End If
            Me.columnSyncDataSourceID = CType(Me.Columns("SyncDataSourceID"), FENSALIXDataColumn)
            If (Me.columnSyncDataSourceID IsNot Nothing) Then
                'Not a LookUp Column
                'FENSALIX Software Generated Code (DSG) BEGIN
                Me.columnSyncDataSourceID.DataSourceColumnID = New System.Guid("e45105ea-0ddc-4c1c-af73-571ccb064b4a")
                Me.columnSyncDataSourceID.ColumnType = CType(1, ColumnType?)
                Me.columnSyncDataSourceID.DBIsRequired = New Boolean?(True)
                'FENSALIX Software Generated Code (DSG) END
            End If

        End If
    End Sub

    Private Sub InitClass()
        Me.CanRemoveColumnsNotNeeded = True
        Me.columnAzureADTeamsSyncID = New FENSALIXDataColumn("AzureADTeamsSyncID", GetType(Global.System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("6baa1e24-cbb7-4215-8273-5ed021d4d774"))
        Me.Columns.Add(Me.columnAzureADTeamsSyncID)
        'FENSALIX Software Generated Code (DSG) BEGIN
        Me.columnAzureADTeamsSyncID.ColumnType = CType(1, ColumnType?)
        Me.columnAzureADTeamsSyncID.DBIsRequired = New Boolean?(True)
        Me.columnAzureADTeamsSyncID.AllowDBNull = False
        'FENSALIX Software Generated Code (DSG) END
        Me.columnLastSyncTime = New FENSALIXDataColumn("LastSyncTime", GetType(Global.System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("9a55e516-1145-4def-b295-31a2e14a31fe"))
        Me.Columns.Add(Me.columnLastSyncTime)
        'FENSALIX Software Generated Code (DSG) BEGIN
        Me.columnLastSyncTime.ColumnType = CType(1, ColumnType?)
        Me.columnLastSyncTime.DBIsRequired = New Boolean?(False)
        'FENSALIX Software Generated Code (DSG) END
        Me.columnSyncDataSourceID = New FENSALIXDataColumn("SyncDataSourceID", GetType(Global.System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("e45105ea-0ddc-4c1c-af73-571ccb064b4a"))
        Me.Columns.Add(Me.columnSyncDataSourceID)
        'FENSALIX Software Generated Code (DSG) BEGIN
        Me.columnSyncDataSourceID.ColumnType = CType(1, ColumnType?)
        Me.columnSyncDataSourceID.DBIsRequired = New Boolean?(True)
        'FENSALIX Software Generated Code (DSG) END
        Me.Constraints.Add(New UniqueConstraint("PK_FENSALIX_AzureADTeamsSync", New DataColumn() {Me.columnAzureADTeamsSyncID}, True))

        Me.InitVars()

    End Sub

    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        Return New FENSALIX_AzureADTeamsSyncRow(builder)
    End Function

    Public Function FindByAzureADTeamsSyncID(ByVal AzureADTeamsSyncID As System.Guid) As FENSALIX_AzureADTeamsSyncRow
        Return CType(Me.Rows.Find(New Object() {AzureADTeamsSyncID}), FENSALIX_AzureADTeamsSyncRow)

    End Function


End Class

<System.Diagnostics.DebuggerStepThrough()>
Public Class FENSALIX_AzureADTeamsSyncRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_AzureADTeamsSyncDataTable)

    Protected Friend Sub New(ByVal rb As DataRowBuilder)
        MyBase.New(rb)
    End Sub


    Public Property AzureADTeamsSyncID() As System.Nullable(Of Global.System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Global.System.Guid))(Me.GetItemData(Me.Table.AzureADTeamsSyncIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Global.System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.AzureADTeamsSyncIDColumn, value)
        End Set
    End Property

    Public Property LastSyncTime() As System.Nullable(Of Date)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Date))(Me.GetItemData(Me.Table.LastSyncTimeColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LastSyncTimeColumn, value)
        End Set
    End Property

    Public Property SyncDataSourceID() As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Global.System.Nullable(Of Global.System.Guid))(Me.GetItemData(Me.Table.SyncDataSourceIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.SyncDataSourceIDColumn, value)
        End Set
    End Property

End Class
