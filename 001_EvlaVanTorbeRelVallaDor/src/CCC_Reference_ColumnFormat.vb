' Defines the typed table and row for column format expressions. The table has three string
' columns and is keyed on the format expression itself, with case-sensitive matching. The base
' table builds the columns and the primary key in InitClass, and InitVars rebinds the column
' fields when they belong to another table. The row class reads and writes through those same
' fields, and FindByColumnFormatExpression looks up a row by the exact key text.
Imports System.Drawing.Image
Public Class CCC_Reference_ColumnFormatDataTable
    Inherits baseCCC_Reference_ColumnFormatDataTable

    ''' <summary>
    ''' The attribute raises a compile-time warning that points callers to CCCObjectFactory; the
    ''' table is still built the same way.
    ''' </summary>
    <Obsolete("Use CCCObjectFactory to create this DataTable")>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The Boolean is never read. The overload lacks the Obsolete attribute, so subclasses can
    ''' construct the table without the warning.
    ''' </summary>
    Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The built select text is passed to the base unchanged.
    ''' </summary>
    Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub


    ''' <summary>
    ''' The override is empty, so new rows of this table get no defaults from metadata.
    ''' </summary>
    Public Overrides Sub DefaultValuesFromMetaData(Row As CCCDataRow)
    End Sub

    ''' <summary>
    ''' The override is empty, so nothing is filled in here; all three columns are plain DBColumn
    ''' entries.
    ''' </summary>
    Public Overrides Sub SetLinkedColumns(Row As CCCDataRow, ColumnsAlreadyLoaded() As CCCDataColumn, LinkedColumnsNeeded() As CCCDataColumn)
    End Sub

End Class

<System.Diagnostics.DebuggerStepThrough>
Public Class baseCCC_Reference_ColumnFormatDataTable
    Inherits FENSALIXTypedDataTableBase(Of CCC_Reference_ColumnFormatRow, EvlaVan.TorbeRel.VallaDor.DataAccess.FENSALIXDataTableAdapter)

    ''' <summary>
    ''' These fields hold the columns created in InitClass. The public Column properties return
    ''' them, and the row class uses them to get and set its values.
    ''' </summary>
    Private columnColumnFormatExpression As CCCDataColumn
    Private columnDataType As CCCDataColumn
    Private columnDescription As CCCDataColumn

    Protected Overrides Sub OnColumnChanged(e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    Friend Sub New()
        ' InitClass runs inside the constructor, so the columns and the key exist before any row
        ' is created.
        MyBase.New("CCC_Reference_ColumnFormat")
        InitClass()
    End Sub

    Public Overrides ReadOnly Property DataSourceID As Guid
        Get
            ' The identifier is parsed from the same literal on every read, so it is fixed for
            ' this table.
            Return New Guid("64479690-41b8-4579-845a-dbd4c45c55f7")
        End Get
    End Property

    Public ReadOnly Property ColumnFormatExpressionColumn As CCCDataColumn
        Get
            Return columnColumnFormatExpression
        End Get
    End Property

    Public ReadOnly Property DataTypeColumn As CCCDataColumn
        Get
            Return columnDataType
        End Get
    End Property

    Public ReadOnly Property DescriptionColumn As CCCDataColumn
        Get
            Return columnDescription
        End Get
    End Property

    Public Overrides Sub InitVars()
        ' Only the first field is tested. When that field points at a column owned by another
        ' table, all three fields are looked up again by name. When InitClass calls this right
        ' after Columns.Add, the test is false and nothing happens.
        If columnColumnFormatExpression.Table IsNot Me Then
            columnColumnFormatExpression = CType(Columns("ColumnFormatExpression"), CCCDataColumn)
            ' A lookup by name returns Nothing for an absent column, so each block is guarded.
            ' Only DataSourceColumnID, ColumnType and DBIsRequired are reapplied; MaxLength and
            ' AllowDBNull stay as the found column has them.
            If columnColumnFormatExpression IsNot Nothing Then
                columnColumnFormatExpression.DataSourceColumnID = New Guid("7afd7a47-4be1-4c42-8e4f-65e737633c46")
                columnColumnFormatExpression.ColumnType = ColumnType.DBColumn
                columnColumnFormatExpression.DBIsRequired = True
            End If
            columnDataType = CType(Columns("DataType"), CCCDataColumn)
            If columnDataType IsNot Nothing Then
                columnDataType.DataSourceColumnID = New Guid("23d8930d-f867-4f9e-8901-e60a48c100df")
                columnDataType.ColumnType = ColumnType.DBColumn
                columnDataType.DBIsRequired = True
            End If
            columnDescription = CType(Columns("Description"), CCCDataColumn)
            If columnDescription IsNot Nothing Then
                columnDescription.DataSourceColumnID = New Guid("a648a533-26df-466b-a250-c547e01e94fc")
                columnDescription.ColumnType = ColumnType.DBColumn
                columnDescription.DBIsRequired = True
            End If
        End If
    End Sub

    Private Sub InitClass()
        CanRemoveColumnsNotNeeded = True
        ' Format expressions differ by case alone, as d (short date) and D (long date) do.
        CaseSensitive = True
        columnColumnFormatExpression = New CCCDataColumn("ColumnFormatExpression", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("7afd7a47-4be1-4c42-8e4f-65e737633c46"))
        Columns.Add(columnColumnFormatExpression)
        columnColumnFormatExpression.ColumnType = ColumnType.DBColumn
        columnColumnFormatExpression.DBIsRequired = True
        ' For a String column, ADO.NET rejects a longer value at assignment, so a 51-character
        ' expression fails when it is set.
        columnColumnFormatExpression.MaxLength = 50
        columnColumnFormatExpression.AllowDBNull = False
        columnDataType = New CCCDataColumn("DataType", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("23d8930d-f867-4f9e-8901-e60a48c100df"))
        Columns.Add(columnDataType)
        columnDataType.ColumnType = ColumnType.DBColumn
        columnDataType.DBIsRequired = True
        ' DataType allows 30 characters, while the other two columns allow 50.
        columnDataType.MaxLength = 30
        columnDescription = New CCCDataColumn("Description", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("a648a533-26df-466b-a250-c547e01e94fc"))
        Columns.Add(columnDescription)
        columnDescription.ColumnType = ColumnType.DBColumn
        columnDescription.DBIsRequired = True
        columnDescription.MaxLength = 50
        ' The True argument makes this constraint the primary key, which is what Rows.Find needs.
        ' Because CaseSensitive is on, rows keyed "d" and "D" can both exist, but adding a second
        ' "d" throws a ConstraintException.
        Constraints.Add(New System.Data.UniqueConstraint("PK_CCC_Reference_ColumnFormat", New System.Data.DataColumn() {columnColumnFormatExpression}, True))
        InitVars()
    End Sub

    Protected Overrides Function NewRowFromBuilder(builder As System.Data.DataRowBuilder) As System.Data.DataRow
        Return New CCC_Reference_ColumnFormatRow(builder)
    End Function

    Public Function FindByColumnFormatExpression(ColumnFormatExpression As String) As CCC_Reference_ColumnFormatRow
        ' Find matches the primary key using the table's case sensitivity, so "D" does not find a
        ' row keyed "d". It returns Nothing when no row matches, so check the result before using
        ' it.
        Return CType(Rows.Find(New Object() {ColumnFormatExpression}), CCC_Reference_ColumnFormatRow)
    End Function

End Class

<System.Diagnostics.DebuggerStepThrough>
Public Class CCC_Reference_ColumnFormatRow
    Inherits FENSALIXTypedDataRowBase(Of CCC_Reference_ColumnFormatDataTable)

    Protected Friend Sub New(rb As System.Data.DataRowBuilder)
        MyBase.New(rb)
    End Sub

    ''' <summary>
    ''' Each property goes through the column fields of the base table, which InitClass sets in the
    ''' constructor before any row exists.
    ''' </summary>
    Public Property ColumnFormatExpression As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.ColumnFormatExpressionColumn))
        End Get
        Set(value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Table.ColumnFormatExpressionColumn, value)
        End Set
    End Property

    Public Property DataType As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.DataTypeColumn))
        End Get
        Set(value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Table.DataTypeColumn, value)
        End Set
    End Property

    Public Property Description As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Table.DescriptionColumn))
        End Get
        Set(value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Table.DescriptionColumn, value)
        End Set
    End Property

End Class
