' Defines the typed table and row for FENSALIX_DataSource_OfflineSummaryInfo, keyed by
' DataSourceID, OfflineSummaryCode and SnapshotID together. Construction runs InitClass, which
' reuses any column the table already holds and creates the rest with fixed column IDs and types.
' InitClass then adds the composite primary key and calls InitVars. InitVars re-binds the column
' fields by name and restamps the same IDs when those fields no longer belong to this table. Row
' properties read and write through the table's column properties, so LastSnapshotTime follows a
' rebound column.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' Table for FENSALIX_DataSource_OfflineSummaryInfo. The parameterless constructor is marked
''' Obsolete so that callers use FENSALIXObjectFactory.
''' </summary>
Public Class FENSALIX_DataSource_OfflineSummaryInfoDataTable
    Inherits baseFENSALIX_DataSource_OfflineSummaryInfoDataTable

    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The Boolean is never read; its only role is to give derived code a constructor that avoids
    ''' the Obsolete warning.
    ''' </summary>
    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes the built SELECT text on to the base unchanged.
    ''' </summary>
    Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub

End Class

<System.Diagnostics.DebuggerStepThrough()> _
Public Class baseFENSALIX_DataSource_OfflineSummaryInfoDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_DataSource_OfflineSummaryInfoRow, FENSALIXDataTableAdapter)

    ''' <summary>
    ''' InitClass sets these fields and InitVars re-binds them; LastSnapshotTimeColumn also
    ''' re-resolves its own field lazily.
    ''' </summary>
    Private columnDataSourceID As FENSALIXDataColumn
    Private columnLastSnapshotTime As FENSALIXDataColumn
    Private columnOfflineSummaryCode As FENSALIXDataColumn
    Private columnSnapshotID As FENSALIXDataColumn

    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
        'Nothing to do
    End Sub

    Friend Sub New()
        MyBase.New("FENSALIX_DataSource_OfflineSummaryInfo")
        Me.InitClass()
    End Sub

    'This is VERY IMPORTANT code.  DataSourceID needs to match a value in FENSALIX_DataSource.DataSourceID.
    'This is needed for DataTableAdapters.GetFillParameters to call Columns from Other DataSources.
    Public Overrides ReadOnly Property DataSourceID() As System.Guid
        Get
            Return New Guid("f35eb29a-0e94-4bd5-9181-9f28b0f6cc97")
        End Get
    End Property

#Region "Typed Column Definitions"
    Public ReadOnly Property DataSourceIDColumn() As FENSALIXDataColumn
        Get
            Return Me.columnDataSourceID
        End Get
    End Property

    Public ReadOnly Property LastSnapshotTimeColumn() As FENSALIXDataColumn
        Get
            ' Unlike the other column properties, this one looks its column up again by name when
            ' the field is unset or points at another table's column.
            If Me.columnLastSnapshotTime Is Nothing OrElse Me.columnLastSnapshotTime.Table IsNot Me Then
                Me.columnLastSnapshotTime = Me.FindColumn("LastSnapshotTime", True)
            End If
            Return Me.columnLastSnapshotTime
        End Get
    End Property

    Public ReadOnly Property OfflineSummaryCodeColumn() As FENSALIXDataColumn
        Get
            Return Me.columnOfflineSummaryCode
        End Get
    End Property

    Public ReadOnly Property SnapshotIDColumn() As FENSALIXDataColumn
        Get
            Return Me.columnSnapshotID
        End Get
    End Property
#End Region


    'This is VERY IMPORTANT code.  When columns get deleted or renamed, this code must be updated!!!!
    Public Overrides Sub InitVars()
        ' Re-binding happens only when the DataSourceID field no longer belongs to this table;
        ' that single check stands for all four columns.
        If Me.columnDataSourceID.Table IsNot Me Then
            ' Columns.Item returns Nothing for a missing name, so each block below skips a column
            ' this table lacks.
            Me.columnDataSourceID = DirectCast(Me.Columns.Item("DataSourceID"), FENSALIXDataColumn)
            If Me.columnDataSourceID IsNot Nothing Then
                ' These IDs must match the ones passed to the constructors in InitClass, or a
                ' rebound column would carry a different ID than a freshly created one.
                Me.columnDataSourceID.DataSourceColumnID = New Guid("82f79fd7-f7a9-4b9b-903c-90a95768d61b")
                Me.columnDataSourceID.ColumnType = ColumnType.DBColumn
                Me.columnDataSourceID.DBIsRequired = True
            End If

            Me.columnLastSnapshotTime = DirectCast(Me.Columns.Item("LastSnapshotTime"), FENSALIXDataColumn)
            If Me.columnLastSnapshotTime IsNot Nothing Then
                Me.columnLastSnapshotTime.DataSourceColumnID = New Guid("4e27d194-ba98-4cbc-8b2d-9baed425a70f")
                Me.columnLastSnapshotTime.ColumnType = ColumnType.DBColumn
                Me.columnLastSnapshotTime.DBIsRequired = False
            End If

            Me.columnOfflineSummaryCode = DirectCast(Me.Columns.Item("OfflineSummaryCode"), FENSALIXDataColumn)
            If Me.columnOfflineSummaryCode IsNot Nothing Then
                Me.columnOfflineSummaryCode.DataSourceColumnID = New Guid("82b05b6c-b091-41af-a9f5-bab8b338c541")
                Me.columnOfflineSummaryCode.ColumnType = ColumnType.DBColumn
                Me.columnOfflineSummaryCode.DBIsRequired = True
            End If

            Me.columnSnapshotID = DirectCast(Me.Columns.Item("SnapshotID"), FENSALIXDataColumn)
            If Me.columnSnapshotID IsNot Nothing Then
                Me.columnSnapshotID.DataSourceColumnID = New Guid("66360126-2764-42d4-b40e-8073956c1314")
                Me.columnSnapshotID.ColumnType = ColumnType.DBColumn
                Me.columnSnapshotID.DBIsRequired = True
            End If

        End If
    End Sub

    Private Sub InitClass()
        Me.CanRemoveColumnsNotNeeded = True

        ' An existing column is reused as is; the settings below apply only to a column created
        ' here, so an existing one keeps its own AllowDBNull and MaxLength.
        Me.columnDataSourceID = Me.FindColumn("DataSourceID", False)
        If Me.columnDataSourceID Is Nothing Then
            Me.columnDataSourceID = New FENSALIXDataColumn("DataSourceID", GetType(Guid), Nothing, MappingType.Element, New Guid("82f79fd7-f7a9-4b9b-903c-90a95768d61b"))
            Me.Columns.Add(Me.columnDataSourceID)
            Me.columnDataSourceID.ColumnType = ColumnType.DBColumn
            Me.columnDataSourceID.DBIsRequired = True
            ' DataSourceID may not be null, while LastSnapshotTime below is the one optional
            ' column.
            Me.columnDataSourceID.AllowDBNull = False
        End If

        Me.columnLastSnapshotTime = Me.FindColumn("LastSnapshotTime", False)
        If Me.columnLastSnapshotTime Is Nothing Then
            Me.columnLastSnapshotTime = New FENSALIXDataColumn("LastSnapshotTime", GetType(DateTime), Nothing, MappingType.Element, New Guid("4e27d194-ba98-4cbc-8b2d-9baed425a70f"))
            Me.Columns.Add(Me.columnLastSnapshotTime)
            Me.columnLastSnapshotTime.ColumnType = ColumnType.DBColumn
            Me.columnLastSnapshotTime.DBIsRequired = False
        End If

        Me.columnOfflineSummaryCode = Me.FindColumn("OfflineSummaryCode", False)
        If Me.columnOfflineSummaryCode Is Nothing Then
            Me.columnOfflineSummaryCode = New FENSALIXDataColumn("OfflineSummaryCode", GetType(String), Nothing, MappingType.Element, New Guid("82b05b6c-b091-41af-a9f5-bab8b338c541"))
            Me.Columns.Add(Me.columnOfflineSummaryCode)
            Me.columnOfflineSummaryCode.ColumnType = ColumnType.DBColumn
            Me.columnOfflineSummaryCode.DBIsRequired = True
            ' OfflineSummaryCode values are limited to 50 characters in the DataTable.
            Me.columnOfflineSummaryCode.MaxLength = 50
            Me.columnOfflineSummaryCode.AllowDBNull = False
        End If

        Me.columnSnapshotID = Me.FindColumn("SnapshotID", False)
        If Me.columnSnapshotID Is Nothing Then
            Me.columnSnapshotID = New FENSALIXDataColumn("SnapshotID", GetType(Int32), Nothing, MappingType.Element, New Guid("66360126-2764-42d4-b40e-8073956c1314"))
            Me.Columns.Add(Me.columnSnapshotID)
            Me.columnSnapshotID.ColumnType = ColumnType.DBColumn
            Me.columnSnapshotID.DBIsRequired = True
            Me.columnSnapshotID.AllowDBNull = False
        End If

        ' The True argument makes this the table's primary key. Uniqueness covers the three
        ' columns together: rows with the same DataSourceID and code but SnapshotID 1 and 2 can
        ' coexist, while a repeat of all three is rejected.
        Me.Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_DataSource_OfflineSummaryInfo", New System.Data.DataColumn() {Me.columnDataSourceID, Me.columnOfflineSummaryCode, Me.columnSnapshotID}, True))

        ' Runs last, once all fields are set; when the fields already point at this table's
        ' columns, the guard in InitVars leaves them as they are.
        Me.InitVars()
    End Sub

    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        ' Makes every row this table creates an instance of the typed row class.
        Return New FENSALIX_DataSource_OfflineSummaryInfoRow(builder)
    End Function

    Public Function FindByDataSourceID(ByVal DataSourceID As System.Guid) As FENSALIX_DataSource_OfflineSummaryInfoRow
        ' DataSourceID is only part of the key, so this scans the rows and returns the first
        ' match, or Nothing when no row has that ID. A null DataSourceID in a row never equals the
        ' argument.
        Return Me.FirstOrDefault(Function(row) DataSourceID.Equals(row(Me.DataSourceIDColumn)))
    End Function

End Class

''' <summary>
''' Row type for FENSALIX_DataSource_OfflineSummaryInfo. Values are read and written through the
''' table's typed column properties.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_DataSource_OfflineSummaryInfoRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_DataSource_OfflineSummaryInfoDataTable)

    Protected Friend Sub New(ByVal rb As DataRowBuilder)
        MyBase.New(rb)
    End Sub

    Public Property DataSourceID() As Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(Me.GetItemData(Me.Table.DataSourceIDColumn))
        End Get
        Set(ByVal value As Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceIDColumn, value)
        End Set
    End Property

    Public Property LastSnapshotTime() As Nullable(Of System.DateTime)
        Get
            ' LastSnapshotTimeColumn re-resolves its column when needed, so this getter and setter
            ' keep working after the column is rebound.
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of DateTime))(Me.GetItemData(Me.Table.LastSnapshotTimeColumn))
        End Get
        Set(ByVal value As Nullable(Of System.DateTime))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LastSnapshotTimeColumn, value)
        End Set
    End Property

    Public Property OfflineSummaryCode() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.OfflineSummaryCodeColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.OfflineSummaryCodeColumn, value)
        End Set
    End Property

    Public Property SnapshotID() As Nullable(Of Int32)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Int32))(Me.GetItemData(Me.Table.SnapshotIDColumn))
        End Get
        Set(ByVal value As Nullable(Of Int32))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.SnapshotIDColumn, value)
        End Set
    End Property

End Class
