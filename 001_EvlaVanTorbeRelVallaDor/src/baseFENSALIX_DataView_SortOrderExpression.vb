' Defines a typed table of sort order expressions, each keyed by a GUID and linked to a data view,
' along with the row class that reads and writes them. The constructor passes a table name to the
' base and then calls InitClass, which creates the eight columns, marks
' DataViewSortOrderExpressionID as the primary key and calls InitVars. InitVars re-reads the
' cached column fields from the Columns collection whenever the cached Caption column belongs to
' another table. Each row property finds its column through the table's accessor and converts the
' stored value with FENSALIXDataTypeConverter, and each setter writes through
' FENSALIXDataSetLibrary.SetRowItemData.
Option Strict Off

Imports System.ComponentModel

''' <summary>
''' DebuggerStepThrough makes the debugger step over these members instead of into them, so
''' breakpoints must be set explicitly to stop inside.
''' </summary>
<DebuggerStepThrough()>
Public Class baseFENSALIX_DataView_SortOrderExpressionDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_DataView_SortOrderExpressionRow, FENSALIX_DataView_SortOrderExpressionDataTableAdapter)

    ''' <summary>
    ''' These cached column references are set by InitClass and may be replaced by InitVars. Six of
    ''' the column accessors return them without checking, so they are only valid while they point
    ''' at columns of this table.
    ''' </summary>
    Private columnCaption As FENSALIXDataColumn
    Private columnDataSourceColumnName As FENSALIXDataColumn
    Private columnDataViewID As FENSALIXDataColumn
    Private columnDataViewSortOrderExpressionID As FENSALIXDataColumn
    Private columnExpressionOrder As FENSALIXDataColumn
    Private columnIsUserEditable As FENSALIXDataColumn
    Private columnLastModifiedDate As FENSALIXDataColumn
    Private columnSortDirection As FENSALIXDataColumn

    ''' <summary>
    ''' Only forwards to the base handler, so the base keeps its column change behaviour.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(ByVal e As Global.System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)

    End Sub

    ''' <summary>
    ''' Order matters here: the base must receive the table name before InitClass adds columns and
    ''' the primary key constraint.
    ''' </summary>
    Friend Sub New()
        MyBase.New("CCC_DataView_SortOrderExpression")
        InitClass()
    End Sub

    ''' <summary>
    ''' A new Guid is built from the same literal on every call, so each call returns an equal
    ''' value.
    ''' </summary>
    Public Overrides ReadOnly Property DataSourceID As System.Guid
        Get
            Return New Guid("a40bbfa4-1647-49dc-90bd-dde75a0800be")
        End Get
    End Property

    ''' <summary>
    ''' Repairs itself lazily: if the cached column is missing or belongs to another table, it looks
    ''' "Caption" up again by name with FindColumn and caches the result.
    ''' </summary>
    Public ReadOnly Property CaptionColumn As FENSALIXDataColumn
        Get
            If Me.columnCaption Is Nothing OrElse Me.columnCaption.Table IsNot Me Then
                Me.columnCaption = FindColumn("Caption", True)
            End If
            Return Me.columnCaption
        End Get
    End Property

    ''' <summary>
    ''' Unlike CaptionColumn and LastModifiedDateColumn, this returns the cached field without
    ''' checking its Table, so it depends on InitVars having rebound it.
    ''' </summary>
    Public ReadOnly Property DataSourceColumnNameColumn As FENSALIXDataColumn
        Get
            Return Me.columnDataSourceColumnName
        End Get
    End Property

    Public ReadOnly Property DataViewIDColumn As FENSALIXDataColumn
        Get
            Return Me.columnDataViewID
        End Get
    End Property

    Public ReadOnly Property DataViewSortOrderExpressionIDColumn As FENSALIXDataColumn
        Get
            Return Me.columnDataViewSortOrderExpressionID
        End Get
    End Property

    Public ReadOnly Property ExpressionOrderColumn As FENSALIXDataColumn
        Get
            Return Me.columnExpressionOrder
        End Get
    End Property

    Public ReadOnly Property IsUserEditableColumn As FENSALIXDataColumn
        Get
            Return Me.columnIsUserEditable
        End Get
    End Property

    ''' <summary>
    ''' Uses the same lazy rebinding as CaptionColumn, keyed on the "LastModifiedDate" name.
    ''' </summary>
    Public ReadOnly Property LastModifiedDateColumn As FENSALIXDataColumn
        Get
            If Me.columnLastModifiedDate Is Nothing OrElse Me.columnLastModifiedDate.Table IsNot Me Then
                Me.columnLastModifiedDate = FindColumn("LastModifiedDate", True)
            End If
            Return Me.columnLastModifiedDate
        End Get
    End Property

    Public ReadOnly Property SortDirectionColumn As FENSALIXDataColumn
        Get
            Return Me.columnSortDirection
        End Get
    End Property

    ''' <summary>
    ''' Only the Caption column's ownership is tested, and when it fails all eight fields are
    ''' rebound together. columnCaption must already be set, because its Table is read without a
    ''' null check. When InitClass calls this, the columns were just added to this table, so the
    ''' block is skipped.
    ''' </summary>
    Public Overrides Sub InitVars()
        If Me.columnCaption.Table IsNot Me Then
            ' CType of a missing column yields Nothing, so each rebind is guarded. The Guids and
            ' DBIsRequired values repeat those in InitClass, so a rebound column carries the same
            ' identity and required flag.
            Me.columnCaption = CType(Columns("Caption"), FENSALIXDataColumn)
            If Me.columnCaption IsNot Nothing Then
                Me.columnCaption.DataSourceColumnID = New Guid("36410dd8-d8bb-4181-b0f4-e5ff3f1eb091")
                Me.columnCaption.ColumnType = ColumnType.DBColumn
                Me.columnCaption.DBIsRequired = False
            End If
            Me.columnDataSourceColumnName = CType(Columns("DataSourceColumnName"), FENSALIXDataColumn)
            If Me.columnDataSourceColumnName IsNot Nothing Then
                Me.columnDataSourceColumnName.DataSourceColumnID = New Guid("63e0e3f0-c0e0-4886-957e-34d93d588767")
                Me.columnDataSourceColumnName.ColumnType = ColumnType.DBColumn
                Me.columnDataSourceColumnName.DBIsRequired = True
            End If
            Me.columnDataViewID = CType(Columns("DataViewID"), FENSALIXDataColumn)
            If Me.columnDataViewID IsNot Nothing Then
                Me.columnDataViewID.DataSourceColumnID = New Guid("5190ce32-2851-4aa0-9dc5-dce4cff08d40")
                Me.columnDataViewID.ColumnType = ColumnType.DBColumn
                Me.columnDataViewID.DBIsRequired = True
            End If
            Me.columnDataViewSortOrderExpressionID = CType(Columns("DataViewSortOrderExpressionID"), FENSALIXDataColumn)
            If Me.columnDataViewSortOrderExpressionID IsNot Nothing Then
                Me.columnDataViewSortOrderExpressionID.DataSourceColumnID = New Guid("17c53860-22ef-4b08-b276-82825ae7b11b")
                Me.columnDataViewSortOrderExpressionID.ColumnType = ColumnType.DBColumn
                Me.columnDataViewSortOrderExpressionID.DBIsRequired = True
            End If
            Me.columnExpressionOrder = CType(Columns("ExpressionOrder"), FENSALIXDataColumn)
            If Me.columnExpressionOrder IsNot Nothing Then
                Me.columnExpressionOrder.DataSourceColumnID = New Guid("fba73ba3-3dd4-484e-a335-5a018d4e735a")
                Me.columnExpressionOrder.ColumnType = ColumnType.DBColumn
                Me.columnExpressionOrder.DBIsRequired = True
            End If
            Me.columnIsUserEditable = CType(Columns("IsUserEditable"), FENSALIXDataColumn)
            If Me.columnIsUserEditable IsNot Nothing Then
                Me.columnIsUserEditable.DataSourceColumnID = New Guid("462dc159-5c92-4343-b875-57ed6fbb07e8")
                Me.columnIsUserEditable.ColumnType = ColumnType.DBColumn
                Me.columnIsUserEditable.DBIsRequired = True
            End If
            Me.columnLastModifiedDate = CType(Columns("LastModifiedDate"), FENSALIXDataColumn)
            If Me.columnLastModifiedDate IsNot Nothing Then
                Me.columnLastModifiedDate.DataSourceColumnID = New Guid("3479dd83-18c2-4390-a520-ad3b3efdba16")
                Me.columnLastModifiedDate.ColumnType = ColumnType.DBColumn
                Me.columnLastModifiedDate.DBIsRequired = False
            End If
            Me.columnSortDirection = CType(Columns("SortDirection"), FENSALIXDataColumn)
            If Me.columnSortDirection IsNot Nothing Then
                Me.columnSortDirection.DataSourceColumnID = New Guid("d15fcaeb-d33a-4e11-ba5e-4cf48f03c70a")
                Me.columnSortDirection.ColumnType = ColumnType.DBColumn
                Me.columnSortDirection.DBIsRequired = True
            End If
        End If
    End Sub

    Private Sub InitClass()
        CanRemoveColumnsNotNeeded = True
        ' Each column is created with its name, .NET type and fixed Guid, added to Columns and
        ' then given its flags. The Guid must stay identical to the one used in InitVars for the
        ' same column.
        columnCaption = New FENSALIXDataColumn("Caption", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("36410dd8-d8bb-4181-b0f4-e5ff3f1eb091"))
        Columns.Add(columnCaption)
        columnCaption.ColumnType = ColumnType.DBColumn
        columnCaption.DBIsRequired = False
        ' With MaxLength 128, a DataColumn rejects longer string values when they are set.
        columnCaption.MaxLength = 128
        columnDataSourceColumnName = New FENSALIXDataColumn("DataSourceColumnName", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("63e0e3f0-c0e0-4886-957e-34d93d588767"))
        Columns.Add(columnDataSourceColumnName)
        columnDataSourceColumnName.ColumnType = ColumnType.DBColumn
        columnDataSourceColumnName.DBIsRequired = True
        columnDataSourceColumnName.MaxLength = 128
        columnDataViewID = New FENSALIXDataColumn("DataViewID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("5190ce32-2851-4aa0-9dc5-dce4cff08d40"))
        Columns.Add(columnDataViewID)
        columnDataViewID.ColumnType = ColumnType.DBColumn
        columnDataViewID.DBIsRequired = True
        ' This key column is the one whose table-level AllowDBNull is turned off. The other
        ' required columns are only flagged with DBIsRequired.
        columnDataViewSortOrderExpressionID = New FENSALIXDataColumn("DataViewSortOrderExpressionID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("17c53860-22ef-4b08-b276-82825ae7b11b"))
        Columns.Add(columnDataViewSortOrderExpressionID)
        columnDataViewSortOrderExpressionID.ColumnType = ColumnType.DBColumn
        columnDataViewSortOrderExpressionID.DBIsRequired = True
        columnDataViewSortOrderExpressionID.AllowDBNull = False
        ' The value is stored as Short, and the row exposes it as a Nullable Int16.
        columnExpressionOrder = New FENSALIXDataColumn("ExpressionOrder", GetType(Short), Nothing, System.Data.MappingType.Element, New Guid("fba73ba3-3dd4-484e-a335-5a018d4e735a"))
        Columns.Add(columnExpressionOrder)
        columnExpressionOrder.ColumnType = ColumnType.DBColumn
        columnExpressionOrder.DBIsRequired = True
        columnIsUserEditable = New FENSALIXDataColumn("IsUserEditable", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("462dc159-5c92-4343-b875-57ed6fbb07e8"))
        Columns.Add(columnIsUserEditable)
        columnIsUserEditable.ColumnType = ColumnType.DBColumn
        columnIsUserEditable.DBIsRequired = True
        columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(Date), Nothing, System.Data.MappingType.Element, New Guid("3479dd83-18c2-4390-a520-ad3b3efdba16"))
        Columns.Add(columnLastModifiedDate)
        columnLastModifiedDate.ColumnType = ColumnType.DBColumn
        columnLastModifiedDate.DBIsRequired = False
        ' The value is stored as a string of at most 10 characters, while the row property exposes
        ' it as a Nullable SortDirection. The conversion between the two is left to
        ' FENSALIXDataTypeConverter and SetRowItemData.
        columnSortDirection = New FENSALIXDataColumn("SortDirection", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("d15fcaeb-d33a-4e11-ba5e-4cf48f03c70a"))
        Columns.Add(columnSortDirection)
        columnSortDirection.ColumnType = ColumnType.DBColumn
        columnSortDirection.DBIsRequired = True
        columnSortDirection.MaxLength = 10

        ' Passing True makes this unique constraint the table's primary key. Rows.Find in
        ' FindByDataViewSortOrderExpressionID needs that key, and adding a second row with the
        ' same ID fails.
        Constraints.Add(New Global.System.Data.UniqueConstraint("PK_FENSALIX_DataView_SortOrderExpression", New Data.DataColumn() {Me.columnDataViewSortOrderExpressionID}, True))
        ' InitVars runs last, after all columns exist. Because they already belong to this table,
        ' its rebind block does nothing here.
        InitVars()
    End Sub

    ''' <summary>
    ''' Makes the table create FENSALIX_DataView_SortOrderExpressionRow instances, which is what
    ''' the typed Row property casts expect.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
        Return New FENSALIX_DataView_SortOrderExpressionRow(builder)
    End Function

    ''' <summary>
    ''' Rows.Find searches on the primary key set in InitClass. If no row has that Guid it returns
    ''' Nothing, and CType passes Nothing through, so callers must check for it.
    ''' </summary>
    Public Function FindByDataViewSortOrderExpressionID(ByVal DataViewSortOrderExpressionID As System.Guid) As FENSALIX_DataView_SortOrderExpressionRow
        Return CType(Me.Rows.Find(New Object() {DataViewSortOrderExpressionID}), FENSALIX_DataView_SortOrderExpressionRow)
    End Function

    ''' <summary>
    ''' The Guid is built from a fixed literal on each call, so every caller gets an equal value to
    ''' identify the link to the data view table.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_DataView_SortOrderExpressionToFENSALIX_DataView() As Guid
        Get
            Return New Guid("c7f9fb25-4f8e-4426-9a77-173a16a0def4")
        End Get
    End Property

End Class

''' <summary>
''' A row of the sort order expression table, with one typed property per column.
''' </summary>
<DebuggerStepThrough()>
Public Class FENSALIX_DataView_SortOrderExpressionRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_DataView_SortOrderExpressionDataTable)

    ''' <summary>
    ''' The constructor is Protected Friend, so rows come from the table's NewRowFromBuilder rather
    ''' than from outside code.
    ''' </summary>
    Protected Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
        MyBase.New(rb)
    End Sub

    Public Property Caption As String
        Get
            ' The column is found through Table.CaptionColumn on every access, so this getter
            ' benefits from that accessor's lazy rebinding.
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.CaptionColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.CaptionColumn, value)
        End Set
    End Property

    Public Property DataSourceColumnName As String
        Get
            ' The column is required in the table, but the getter simply returns whatever
            ' FENSALIXDataTypeConverter produces for the stored value.
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.DataSourceColumnNameColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceColumnNameColumn, value)
        End Set
    End Property

    Public Property DataViewID As System.Nullable(Of System.Guid)
        Get
            ' The property is typed Nullable even though the column is flagged required. An unset
            ' or DBNull value therefore comes back however the converter maps it, and nothing here
            ' forces it to a default Guid.
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(Me.GetItemData(Me.Table.DataViewIDColumn))
        End Get
        Set(value As System.Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataViewIDColumn, value)
        End Set
    End Property

    Public Property DataViewSortOrderExpressionID() As System.Nullable(Of System.Guid)
        Get
            ' This is the primary key value. Setting it to one already used by another row breaks
            ' the unique constraint added in InitClass.
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(Me.GetItemData(Me.Table.DataViewSortOrderExpressionIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataViewSortOrderExpressionIDColumn, value)
        End Set
    End Property

    Public Property ExpressionOrder As System.Nullable(Of System.Int16)
        Get
            ' The Nullable Int16 mirrors the Short column type. A value outside the Int16 range
            ' cannot be represented here.
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Int16))(Me.GetItemData(Me.Table.ExpressionOrderColumn))
        End Get
        Set(value As System.Nullable(Of System.Int16))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ExpressionOrderColumn, value)
        End Set
    End Property

    Public Property IsUserEditable As System.Nullable(Of System.Boolean)
        Get
            ' The column is Boolean and required, but it is exposed as a Nullable so a missing
            ' value stays distinguishable from False.
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Boolean))(Me.GetItemData(Me.Table.IsUserEditableColumn))
        End Get
        Set(value As System.Nullable(Of System.Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsUserEditableColumn, value)
        End Set
    End Property

    Public Property LastModifiedDate As System.Nullable(Of System.DateTime)
        Get
            ' This is one of the two columns not flagged required, so a Nothing result is an
            ' expected state.
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.DateTime))(Me.GetItemData(Me.Table.LastModifiedDateColumn))
        End Get
        Set(value As System.Nullable(Of System.DateTime))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LastModifiedDateColumn, value)
        End Set
    End Property

    Public Property SortDirection As System.Nullable(Of SortDirection)
        Get
            ' The stored string of at most 10 characters is turned into the SortDirection enum by
            ' FENSALIXDataTypeConverter. The setter hands the enum to SetRowItemData, which writes
            ' it into the string column.
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of SortDirection))(Me.GetItemData(Me.Table.SortDirectionColumn))
        End Get
        Set(value As System.Nullable(Of SortDirection))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.SortDirectionColumn, value)
        End Set
    End Property

End Class
