' Defines the typed table and row for FENSALIX_DataSourceSync, keyed by DataSourceSyncID, with a
' DataSourceID, a required LastSyncTime and two optional strings. Construction calls InitClass,
' which reuses or creates the five columns, makes DataSourceSyncID the primary key and then calls
' InitVars. InitVars re-binds the column fields by name and restamps their fixed IDs when
' DataSourceID no longer belongs to this table. The row's properties go through the table's column
' properties, and a shared property gives the fixed ID of the link to FENSALIX_DataSource.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' Typed table for FENSALIX_DataSourceSync. Columns that already exist in the table are reused.
''' Only missing ones are created, and DataSourceSyncID is the primary key.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class baseFENSALIX_DataSourceSyncDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_DataSourceSyncRow, FENSALIXDataTableAdapter)

    ''' <summary>
    ''' InitClass and InitVars bind these fields; the ErrorMessage and LastSyncMaxPKValues fields
    ''' are also re-resolved lazily by their properties.
    ''' </summary>
    Private columnDataSourceID As FENSALIXDataColumn
    Private columnDataSourceSyncID As FENSALIXDataColumn
    Private columnErrorMessage As FENSALIXDataColumn
    Private columnLastSyncMaxPKValues As FENSALIXDataColumn
    Private columnLastSyncTime As FENSALIXDataColumn

    ''' <summary>
    ''' Overridden only to call the base; no per-column reaction happens here.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
        'Nothing to do
    End Sub

    ''' <summary>
    ''' Friend, so code outside this assembly cannot construct this base table directly.
    ''' </summary>
    Friend Sub New()
        MyBase.New("FENSALIX_DataSourceSync")
        Me.InitClass()
    End Sub

    'This is VERY IMPORTANT code.  DataSourceID needs to match a value in FENSALIX_DataSource.DataSourceID.
    'This is needed for DataTableAdapters.GetFillParameters to call Columns from Other DataSources.
    Public Overrides ReadOnly Property DataSourceID() As System.Guid
        Get
            Return New Guid("e03dfd28-6b87-43de-ba3e-4ad274255b4b")
        End Get
    End Property

#Region "Typed Column Definitions"
    Public ReadOnly Property DataSourceIDColumn() As FENSALIXDataColumn
        Get
            Return Me.columnDataSourceID
        End Get
    End Property

    Public ReadOnly Property DataSourceSyncIDColumn() As FENSALIXDataColumn
        Get
            Return Me.columnDataSourceSyncID
        End Get
    End Property

    Public ReadOnly Property ErrorMessageColumn() As FENSALIXDataColumn
        Get
            ' Looks the column up again by name when the field is unset or belongs to another
            ' table. LastSyncMaxPKValuesColumn does the same; the other three column properties do
            ' not.
            If Me.columnErrorMessage Is Nothing OrElse Me.columnErrorMessage.Table IsNot Me Then
                Me.columnErrorMessage = Me.FindColumn("ErrorMessage", True)
            End If
            Return Me.columnErrorMessage
        End Get
    End Property

    Public ReadOnly Property LastSyncMaxPKValuesColumn() As FENSALIXDataColumn
        Get
            If Me.columnLastSyncMaxPKValues Is Nothing OrElse Me.columnLastSyncMaxPKValues.Table IsNot Me Then
                Me.columnLastSyncMaxPKValues = Me.FindColumn("LastSyncMaxPKValues", True)
            End If
            Return Me.columnLastSyncMaxPKValues
        End Get
    End Property

    Public ReadOnly Property LastSyncTimeColumn() As FENSALIXDataColumn
        Get
            Return Me.columnLastSyncTime
        End Get
    End Property
#End Region


    'This is VERY IMPORTANT code.  When columns get deleted or renamed, this code must be updated!!!!
    Public Overrides Sub InitVars()
        ' The DataSourceID field alone decides whether all five columns are re-bound; if it still
        ' belongs to this table, nothing is changed.
        If Me.columnDataSourceID.Table IsNot Me Then
            ' Columns.Item gives Nothing for an absent name, so each block tolerates a missing
            ' column.
            Me.columnDataSourceID = DirectCast(Me.Columns.Item("DataSourceID"), FENSALIXDataColumn)
            If Me.columnDataSourceID IsNot Nothing Then
                ' Keep each ID here equal to the one used when InitClass creates the column, so
                ' rebinding and creation agree.
                Me.columnDataSourceID.DataSourceColumnID = New Guid("45324a87-7f73-4b87-a93c-d2853c6bbafa")
                Me.columnDataSourceID.ColumnType = ColumnType.DBColumn
                Me.columnDataSourceID.DBIsRequired = True
            End If

            Me.columnDataSourceSyncID = DirectCast(Me.Columns.Item("DataSourceSyncID"), FENSALIXDataColumn)
            If Me.columnDataSourceSyncID IsNot Nothing Then
                Me.columnDataSourceSyncID.DataSourceColumnID = New Guid("d492ca99-5ac2-4343-82df-e5efb7b46e06")
                Me.columnDataSourceSyncID.ColumnType = ColumnType.DBColumn
                Me.columnDataSourceSyncID.DBIsRequired = True
            End If

            Me.columnErrorMessage = DirectCast(Me.Columns.Item("ErrorMessage"), FENSALIXDataColumn)
            If Me.columnErrorMessage IsNot Nothing Then
                Me.columnErrorMessage.DataSourceColumnID = New Guid("ba3cf83f-397d-4651-8e38-137a93db9f45")
                Me.columnErrorMessage.ColumnType = ColumnType.DBColumn
                Me.columnErrorMessage.DBIsRequired = False
            End If

            Me.columnLastSyncMaxPKValues = DirectCast(Me.Columns.Item("LastSyncMaxPKValues"), FENSALIXDataColumn)
            If Me.columnLastSyncMaxPKValues IsNot Nothing Then
                Me.columnLastSyncMaxPKValues.DataSourceColumnID = New Guid("6944deff-c03b-4128-8f95-4a0cf155463c")
                Me.columnLastSyncMaxPKValues.ColumnType = ColumnType.DBColumn
                Me.columnLastSyncMaxPKValues.DBIsRequired = False
            End If

            Me.columnLastSyncTime = DirectCast(Me.Columns.Item("LastSyncTime"), FENSALIXDataColumn)
            If Me.columnLastSyncTime IsNot Nothing Then
                Me.columnLastSyncTime.DataSourceColumnID = New Guid("167df5e6-3074-42e0-bedf-9fc920afae60")
                Me.columnLastSyncTime.ColumnType = ColumnType.DBColumn
                Me.columnLastSyncTime.DBIsRequired = True
            End If

        End If
    End Sub

    Private Sub InitClass()
        Me.CanRemoveColumnsNotNeeded = True

        ' A column already in the table is reused without changes; only a newly created one
        ' receives the type, ID and settings below.
        Me.columnDataSourceID = Me.FindColumn("DataSourceID", False)
        If Me.columnDataSourceID Is Nothing Then
            Me.columnDataSourceID = New FENSALIXDataColumn("DataSourceID", GetType(Guid), Nothing, MappingType.Element, New Guid("45324a87-7f73-4b87-a93c-d2853c6bbafa"))
            Me.Columns.Add(Me.columnDataSourceID)
            Me.columnDataSourceID.ColumnType = ColumnType.DBColumn
            ' Marked DBIsRequired, but unlike DataSourceSyncID below, no AllowDBNull is set here,
            ' so any null check is left to the column's defaults.
            Me.columnDataSourceID.DBIsRequired = True
        End If

        Me.columnDataSourceSyncID = Me.FindColumn("DataSourceSyncID", False)
        If Me.columnDataSourceSyncID Is Nothing Then
            Me.columnDataSourceSyncID = New FENSALIXDataColumn("DataSourceSyncID", GetType(Guid), Nothing, MappingType.Element, New Guid("d492ca99-5ac2-4343-82df-e5efb7b46e06"))
            Me.Columns.Add(Me.columnDataSourceSyncID)
            Me.columnDataSourceSyncID.ColumnType = ColumnType.DBColumn
            Me.columnDataSourceSyncID.DBIsRequired = True
            Me.columnDataSourceSyncID.AllowDBNull = False
        End If

        Me.columnErrorMessage = Me.FindColumn("ErrorMessage", False)
        If Me.columnErrorMessage Is Nothing Then
            Me.columnErrorMessage = New FENSALIXDataColumn("ErrorMessage", GetType(String), Nothing, MappingType.Element, New Guid("ba3cf83f-397d-4651-8e38-137a93db9f45"))
            Me.Columns.Add(Me.columnErrorMessage)
            Me.columnErrorMessage.ColumnType = ColumnType.DBColumn
            Me.columnErrorMessage.DBIsRequired = False
            ' ErrorMessage holds up to 2000 characters and LastSyncMaxPKValues up to 500; both are
            ' optional.
            Me.columnErrorMessage.MaxLength = 2000
        End If

        Me.columnLastSyncMaxPKValues = Me.FindColumn("LastSyncMaxPKValues", False)
        If Me.columnLastSyncMaxPKValues Is Nothing Then
            Me.columnLastSyncMaxPKValues = New FENSALIXDataColumn("LastSyncMaxPKValues", GetType(String), Nothing, MappingType.Element, New Guid("6944deff-c03b-4128-8f95-4a0cf155463c"))
            Me.Columns.Add(Me.columnLastSyncMaxPKValues)
            Me.columnLastSyncMaxPKValues.ColumnType = ColumnType.DBColumn
            Me.columnLastSyncMaxPKValues.DBIsRequired = False
            Me.columnLastSyncMaxPKValues.MaxLength = 500
        End If

        Me.columnLastSyncTime = Me.FindColumn("LastSyncTime", False)
        If Me.columnLastSyncTime Is Nothing Then
            Me.columnLastSyncTime = New FENSALIXDataColumn("LastSyncTime", GetType(DateTime), Nothing, MappingType.Element, New Guid("167df5e6-3074-42e0-bedf-9fc920afae60"))
            Me.Columns.Add(Me.columnLastSyncTime)
            Me.columnLastSyncTime.ColumnType = ColumnType.DBColumn
            ' LastSyncTime is required for the database, like DataSourceID, and also has no
            ' AllowDBNull setting here.
            Me.columnLastSyncTime.DBIsRequired = True
        End If

        ' True makes DataSourceSyncID the primary key, which FindByDataSourceSyncID relies on for
        ' Rows.Find; a second row with the same ID is rejected.
        Me.Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_DataSourceSync", New System.Data.DataColumn() {Me.columnDataSourceSyncID}, True))

        ' Called once all fields are set; normally they already belong to this table, so the guard
        ' in InitVars leaves them unchanged.
        Me.InitVars()
    End Sub

    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        ' Rows created by this table are instances of FENSALIX_DataSourceSyncRow.
        Return New FENSALIX_DataSourceSyncRow(builder)
    End Function

    Public Function FindByDataSourceSyncID(ByVal DataSourceSyncID As System.Guid) As FENSALIX_DataSourceSyncRow
        ' Looks the row up through the primary key set in InitClass; returns Nothing when no row
        ' has this ID.
        Return DirectCast(Me.Rows.Find(New Object() {DataSourceSyncID}), FENSALIX_DataSourceSyncRow)
    End Function

    ''' <summary>
    ''' Fixed identifier of the link from this table to FENSALIX_DataSource. It returns the same
    ''' value on every call.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_DataSourceSyncToFENSALIX_DataSource As Guid
        Get
            Return New Guid("e881acc4-d156-4579-91ef-3232d71bc6dc")
        End Get
    End Property

End Class

''' <summary>
''' Row type for FENSALIX_DataSourceSync. Each getter goes through the table's column
''' properties, so ErrorMessage and LastSyncMaxPKValues follow a rebound column.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_DataSourceSyncRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_DataSourceSyncDataTable)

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

    Public Property DataSourceSyncID() As Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(Me.GetItemData(Me.Table.DataSourceSyncIDColumn))
        End Get
        Set(ByVal value As Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceSyncIDColumn, value)
        End Set
    End Property

    Public Property ErrorMessage() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ErrorMessageColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ErrorMessageColumn, value)
        End Set
    End Property

    Public Property LastSyncMaxPKValues() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.LastSyncMaxPKValuesColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LastSyncMaxPKValuesColumn, value)
        End Set
    End Property

    Public Property LastSyncTime() As Nullable(Of System.DateTime)
        Get
            ' LastSyncTime is required in the database, yet it is read as a nullable DateTime like
            ' the optional columns.
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of DateTime))(Me.GetItemData(Me.Table.LastSyncTimeColumn))
        End Get
        Set(ByVal value As Nullable(Of System.DateTime))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LastSyncTimeColumn, value)
        End Set
    End Property

End Class
