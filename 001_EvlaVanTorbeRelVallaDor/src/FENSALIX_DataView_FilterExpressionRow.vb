''' <summary>
''' A typed row for a filter-expression table. Each column-backed property reads its cell with
''' GetItemData, converts it to the property's type with FENSALIXDataTypeConverter.Convert, and
''' writes back through FENSALIXDataSetLibrary.SetRowItemData, so every conversion and storage rule
''' lives in those shared helpers rather than here. Most value-type properties are nullable, so a
''' setter can be handed Nothing. SearchForFactor is the one property held on the object instead of
''' in a column. ExpressionServerSQL is a legacy alias that reads and writes Expression2 and may
''' also change Expression2Type.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> Public Class FENSALIX_DataView_FilterExpressionRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_DataView_FilterExpressionDataTable)

    ''' <summary>
    ''' The table's row-building machinery supplies the DataRowBuilder, and Friend access limits
    ''' construction to code in this assembly, so rows are expected to come from the owning table
    ''' rather than from callers.
    ''' </summary>
    Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
        MyBase.New(rb)
    End Sub

    ''' <summary>
    ''' The leading underscore is part of the name as it stands. The getter converts the stored
    ''' value to FilterOperator?, and the setter passes the given value, Nothing included, straight
    ''' to the shared setter.
    ''' </summary>
    Public Property _Operator() As FilterOperator?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of FilterOperator?)(GetItemData(Table._OperatorColumn))
        End Get
        Set(ByVal value As FilterOperator?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table._OperatorColumn, value)
        End Set
    End Property
    ''' <summary>
    ''' The Guid? identifiers here and below have no checks in the row itself. Any validation or key
    ''' handling has to come from the table or the shared helpers.
    ''' </summary>
    Public Property DataViewFilterExpressionID() As Guid?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.DataViewFilterExpressionIDColumn))
        End Get
        Set(ByVal value As Guid?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataViewFilterExpressionIDColumn, value)
        End Set
    End Property
    Public Property DataViewID() As Guid?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.DataViewIDColumn))
        End Get
        Set(ByVal value As Guid?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataViewIDColumn, value)
        End Set
    End Property
    Public Property DataViewIsSavedView() As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.DataViewIsSavedViewColumn))
        End Get
        Set(ByVal value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataViewIsSavedViewColumn, value)
        End Set
    End Property
    Public Property DataViewName() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.DataViewNameColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataViewNameColumn, value)
        End Set
    End Property
    ''' <summary>
    ''' EndBrackets and StartBrackets are stored as plain strings. Nothing here checks that their
    ''' counts match, so the code that builds a filter from several rows must handle any imbalance.
    ''' </summary>
    Public Property EndBrackets() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.EndBracketsColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.EndBracketsColumn, value)
        End Set
    End Property
    Public Property Expression1() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.Expression1Column))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.Expression1Column, value)
        End Set
    End Property
    Public Property Expression2() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.Expression2Column))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.Expression2Column, value)
        End Set
    End Property
    Public Property Expression2Type() As ColumnType?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of ColumnType?)(GetItemData(Table.Expression2TypeColumn))
        End Get
        Set(ByVal value As ColumnType?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.Expression2TypeColumn, value)
        End Set
    End Property
    Public Property ExpressionAndOr() As LogicAndOr?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of LogicAndOr?)(GetItemData(Table.ExpressionAndOrColumn))
        End Get
        Set(ByVal value As LogicAndOr?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ExpressionAndOrColumn, value)
        End Set
    End Property
    Public Property ExpressionDisplayText() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ExpressionDisplayTextColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ExpressionDisplayTextColumn, value)
        End Set
    End Property
    ''' <summary>
    ''' The Short? type limits ordering values to -32768 through 32767. Assigning a larger Integer
    ''' needs an explicit conversion, which fails at runtime when the value is out of range.
    ''' </summary>
    Public Property ExpressionOrder() As Short?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Short?)(GetItemData(Table.ExpressionOrderColumn))
        End Get
        Set(ByVal value As Short?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ExpressionOrderColumn, value)
        End Set
    End Property
    Public Property IsPartOfFixedFilter() As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.IsPartOfFixedFilterColumn))
        End Get
        Set(ByVal value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsPartOfFixedFilterColumn, value)
        End Set
    End Property
    Public Property IsUserEditable() As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.IsUserEditableColumn))
        End Get
        Set(ByVal value As Boolean?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsUserEditableColumn, value)
        End Set
    End Property
    ''' <summary>
    ''' The setter stores exactly what it is given. Nothing in this row updates the date
    ''' automatically when other properties change.
    ''' </summary>
    Public Property LastModifiedDate() As Date?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Date?)(GetItemData(Table.LastModifiedDateColumn))
        End Get
        Set(ByVal value As Date?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastModifiedDateColumn, value)
        End Set
    End Property
    Public Property LinkedFilterDataViewID() As Guid?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.LinkedFilterDataViewIDColumn))
        End Get
        Set(ByVal value As Guid?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LinkedFilterDataViewIDColumn, value)
        End Set
    End Property
    Public Property LinkID() As Guid?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.LinkIDColumn))
        End Get
        Set(ByVal value As Guid?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LinkIDColumn, value)
        End Set
    End Property
    Public Property ListID() As Guid?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.ListIDColumn))
        End Get
        Set(ByVal value As Guid?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ListIDColumn, value)
        End Set
    End Property
    Public Property StartBrackets() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.StartBracketsColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.StartBracketsColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' This is a plain field of the row object, not a table column. It starts at 1 for each row
    ''' object, is outside the row's versions and change tracking, and is not copied with the
    ''' table's data.
    ''' </summary>
    Public Property SearchForFactor() As Integer = 1

    ''' <summary>
    ''' The attribute makes callers get a compile warning, but the property still works by
    ''' forwarding to Expression2.
    ''' </summary>
    <Obsolete("Obsolete: This column no longer exists. Please now just use Expression2 with Expression2Type = ColumnType.SQLOnlyExpressionColumn.")>
    Public Property ExpressionServerSQL() As String
        Get
            ' The getter returns Expression2 whatever Expression2Type holds, so it can return text
            ' that was never meant as server SQL.
            Return Expression2
        End Get
        Set(ByVal value As String)
            ' The value is stored untrimmed before the check below, so surrounding spaces remain
            ' in Expression2.
            Expression2 = value
            ' Trim and Len treat Nothing as empty, so Nothing, "" and "   " all give 0 and leave
            ' Expression2Type as it was, even though Expression2 was just cleared. Text such as "a
            ' = 1" gives a length of 5, which switches the type to SQLOnlyExpressionColumn.
            If Len(Trim(value)) > 0 Then
                Expression2Type = ColumnType.SQLOnlyExpressionColumn
            End If
        End Set
    End Property

End Class
