' Defines the typed table and row for column types. Rows are keyed on a Short filter-expression
' type ID and also carry a caption and a Byte flag for exists clauses. BuildLookup creates the
' table through CCCObjectFactory and puts a data view over it. It narrows the rows by type ID and
' exists flag according to its three arguments, sorts them by Caption, loads through the table
' adapter and then turns reloading off. The base class builds the columns and key in InitClass and
' rebinds them in InitVars, and the row class reads and writes through those column fields.
Imports System.Drawing.Image
Public Class CCC_Reference_ColumnTypeDataTable
    Inherits baseCCC_Reference_ColumnTypeDataTable

    <Obsolete("Use CCCObjectFactory to create this DataTable")>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The Boolean is never read; this overload exists without the Obsolete attribute, so
    ''' subclasses can call it without the warning.
    ''' </summary>
    Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.New()
    End Sub

    Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub

    'Returns data for a "Lookup"
    Public Shared Function BuildLookup(ForExistsClause As Boolean, GridAllowReloadData As Boolean, ForSQLExpression As Boolean) As CCC_Reference_ColumnTypeDataTable
        ' Creating the table through the factory avoids the obsolete constructor. The view is
        ' built over this table, so its filters refer to this table's own column objects.
        Dim dt As CCC_Reference_ColumnTypeDataTable = CCCObjectFactory.CreateObject(Of CCC_Reference_ColumnTypeDataTable)()
        Dim dv As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(dt)
        dv.Columns.AddAllColumns(True, False)
        ' When ForSQLExpression is True, the other two arguments are ignored and only rows with
        ' type ID 5 are kept.
        If ForSQLExpression = True Then
            dv.Filters.SetColumnFilter(dt.DataViewFilterExpressionTypeIDColumn, 5, FilterOperator.OperatorEquals)
        Else
            ' The Byte exists flag is compared with 1 for True and 0 for False.
            If ForExistsClause = True Then
                dv.Filters.AddRow(LogicAndOr.And, dt.ForExistsClauseColumn, FilterOperator.OperatorEquals, 1, False)
            Else
                dv.Filters.AddRow(LogicAndOr.And, dt.ForExistsClauseColumn, FilterOperator.OperatorEquals, 0, False)
            End If
            ' One type ID is excluded: 3 when reloading is allowed, 5 otherwise. For example,
            ' ForExistsClause True with GridAllowReloadData False keeps rows with flag 1 and any
            ' type ID except 5.
            If GridAllowReloadData = True Then
                dv.Filters.SetColumnFilter(dt.DataViewFilterExpressionTypeIDColumn, 3, FilterOperator.OperatorNotInList)
            Else
                dv.Filters.SetColumnFilter(dt.DataViewFilterExpressionTypeIDColumn, 5, FilterOperator.OperatorNotInList)
            End If
        End If
        ' The lookup is shown in ascending Caption order. The text "Caption" must match the column
        ' name given in InitClass.
        dv.SortOrders.AddRow(dv.SortOrders.NewRow(SortDirection.Ascending, "Caption"))

        ' The adapter fills dt using the view's columns, filters and sort, so every filter must be
        ' in place before this call.
        dt.TableAdapter.Load(dt, dv)
        'since this might be used by a Lookup, we will make sure it will not automatically reload
        dt.AllowReloadData = False
        Return dt
    End Function

    ''' <summary>
    ''' The override is empty, so new rows get no defaults from metadata.
    ''' </summary>
    Public Overrides Sub DefaultValuesFromMetaData(Row As CCCDataRow)
    End Sub

    ''' <summary>
    ''' The override is empty; all three columns are plain DBColumn entries.
    ''' </summary>
    Public Overrides Sub SetLinkedColumns(Row As CCCDataRow, ColumnsAlreadyLoaded() As CCCDataColumn, LinkedColumnsNeeded() As CCCDataColumn)
    End Sub

End Class

<System.Diagnostics.DebuggerStepThrough>
Public Class baseCCC_Reference_ColumnTypeDataTable
    Inherits FENSALIXTypedDataTableBase(Of CCC_Reference_ColumnTypeRow, EvlaVan.TorbeRel.VallaDor.DataAccess.FENSALIXDataTableAdapter)

    Private columnCaption As CCCDataColumn
    Private columnDataViewFilterExpressionTypeID As CCCDataColumn
    Private columnForExistsClause As CCCDataColumn

    Protected Overrides Sub OnColumnChanged(e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    Friend Sub New()
        MyBase.New("CCC_Reference_ColumnType")
        InitClass()
    End Sub

    Public Overrides ReadOnly Property DataSourceID As Guid
        Get
            Return New Guid("8b6a37a3-6643-49e4-9d70-435c791dc9f6")
        End Get
    End Property

    Public ReadOnly Property CaptionColumn As CCCDataColumn
        Get
            Return columnCaption
        End Get
    End Property

    Public ReadOnly Property DataViewFilterExpressionTypeIDColumn As CCCDataColumn
        Get
            Return columnDataViewFilterExpressionTypeID
        End Get
    End Property

    Public ReadOnly Property ForExistsClauseColumn As CCCDataColumn
        Get
            Return columnForExistsClause
        End Get
    End Property

    Public Overrides Sub InitVars()
        ' Only the Caption field is tested. If it belongs to another table, all three fields are
        ' looked up again by name and their DataSourceColumnID, ColumnType and DBIsRequired
        ' settings are reapplied.
        If columnCaption.Table IsNot Me Then
            columnCaption = CType(Columns("Caption"), CCCDataColumn)
            If columnCaption IsNot Nothing Then
                columnCaption.DataSourceColumnID = New Guid("f7a10a4b-cb43-48f6-a2e5-827d21f0c6f5")
                columnCaption.ColumnType = ColumnType.DBColumn
                columnCaption.DBIsRequired = True
            End If
            columnDataViewFilterExpressionTypeID = CType(Columns("DataViewFilterExpressionTypeID"), CCCDataColumn)
            If columnDataViewFilterExpressionTypeID IsNot Nothing Then
                columnDataViewFilterExpressionTypeID.DataSourceColumnID = New Guid("ded99094-8c90-482a-b1c9-0218a3342e46")
                columnDataViewFilterExpressionTypeID.ColumnType = ColumnType.DBColumn
                columnDataViewFilterExpressionTypeID.DBIsRequired = True
            End If
            columnForExistsClause = CType(Columns("ForExistsClause"), CCCDataColumn)
            If columnForExistsClause IsNot Nothing Then
                columnForExistsClause.DataSourceColumnID = New Guid("e6e38bc5-1817-4040-84a7-9904a9902fb9")
                columnForExistsClause.ColumnType = ColumnType.DBColumn
                columnForExistsClause.DBIsRequired = True
            End If
        End If
    End Sub

    Private Sub InitClass()
        CanRemoveColumnsNotNeeded = True
        columnCaption = New CCCDataColumn("Caption", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("f7a10a4b-cb43-48f6-a2e5-827d21f0c6f5"))
        Columns.Add(columnCaption)
        columnCaption.ColumnType = ColumnType.DBColumn
        columnCaption.DBIsRequired = True
        columnCaption.MaxLength = 50
        ' The type ID is a Short column, so FindByDataViewFilterExpressionTypeID takes a Short,
        ' and BuildLookup compares this column with 3 and 5.
        columnDataViewFilterExpressionTypeID = New CCCDataColumn("DataViewFilterExpressionTypeID", GetType(Short), Nothing, System.Data.MappingType.Element, New Guid("ded99094-8c90-482a-b1c9-0218a3342e46"))
        Columns.Add(columnDataViewFilterExpressionTypeID)
        columnDataViewFilterExpressionTypeID.ColumnType = ColumnType.DBColumn
        columnDataViewFilterExpressionTypeID.DBIsRequired = True
        columnDataViewFilterExpressionTypeID.AllowDBNull = False
        ' The flag is a Byte, not a Boolean, which is why BuildLookup compares it with 1 and 0.
        columnForExistsClause = New CCCDataColumn("ForExistsClause", GetType(Byte), Nothing, System.Data.MappingType.Element, New Guid("e6e38bc5-1817-4040-84a7-9904a9902fb9"))
        Columns.Add(columnForExistsClause)
        columnForExistsClause.ColumnType = ColumnType.DBColumn
        columnForExistsClause.DBIsRequired = True
        ' True makes this constraint the primary key, so a second row with the same type ID throws
        ' a ConstraintException, and Rows.Find can search on this column.
        Constraints.Add(New System.Data.UniqueConstraint("PK_CCC_Reference_ColumnType", New System.Data.DataColumn() {columnDataViewFilterExpressionTypeID}, True))
        InitVars()
    End Sub

    Protected Overrides Function NewRowFromBuilder(builder As System.Data.DataRowBuilder) As System.Data.DataRow
        Return New CCC_Reference_ColumnTypeRow(builder)
    End Function

    Public Function FindByDataViewFilterExpressionTypeID(DataViewFilterExpressionTypeID As Short) As CCC_Reference_ColumnTypeRow
        ' Find returns Nothing when no row has this ID. For a table filled by BuildLookup, IDs
        ' that its filters removed are not found, even if they exist at the source.
        Return CType(Rows.Find(New Object() {DataViewFilterExpressionTypeID}), CCC_Reference_ColumnTypeRow)
    End Function

End Class

<System.Diagnostics.DebuggerStepThrough>
Public Class CCC_Reference_ColumnTypeRow
    Inherits FENSALIXTypedDataRowBase(Of CCC_Reference_ColumnTypeDataTable)

    Protected Friend Sub New(rb As System.Data.DataRowBuilder)
        MyBase.New(rb)
    End Sub

    Public Property Caption As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.CaptionColumn))
        End Get
        Set(value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Table.CaptionColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' The key comes back as Short?, so callers still check HasValue, even though the key column
    ''' disallows DBNull.
    ''' </summary>
    Public Property DataViewFilterExpressionTypeID As Short?
        Get
            Return CCCDataTypeConverter.Convert(Of Short?)(GetItemData(Table.DataViewFilterExpressionTypeIDColumn))
        End Get
        Set(value As Short?)
            CCCDataSetLibrary.SetRowItemData(Me, Table.DataViewFilterExpressionTypeIDColumn, value)
        End Set
    End Property

    Public Property ForExistsClause As Byte?
        Get
            Return CCCDataTypeConverter.Convert(Of Byte?)(GetItemData(Table.ForExistsClauseColumn))
        End Get
        Set(value As Byte?)
            CCCDataSetLibrary.SetRowItemData(Me, Table.ForExistsClauseColumn, value)
        End Set
    End Property

End Class
