' ************************************************************************************************************************
'  Table: dbo.CCC_Reference_FilterOperator
' ************************************************************************************************************************

<System.Diagnostics.DebuggerStepThrough>
Public Class baseCCC_Reference_FilterOperatorDataTable
  Inherits FENSALIXTypedDataTableBase(Of CCC_Reference_FilterOperatorRow, DataAccess.FENSALIXDataTableAdapter)

#Region " Column Variables "

  ''' <summary>
  ''' Cached column references, set by InitClass and rebound by InitVars; the typed row properties
  ''' read and write through them.
  ''' </summary>
  Private columnDescription As CCCDataColumn


  Private columnExpression As CCCDataColumn


  Private columnIncludesNegative As CCCDataColumn


  ''' <summary>
  ''' The leading underscore is there because Operator is a Visual Basic keyword; the underlying
  ''' column is still named Operator.
  ''' </summary>
  Private column_Operator As CCCDataColumn


  Private columnShortDescription As CCCDataColumn


#End Region

#Region " column.ColumnChanged overrides - Column Value Validation "
  ''' <summary>
  ''' Only forwards to the DataTable base handler, so this table adds no column-level checks of its
  ''' own.
  ''' </summary>
  Protected Overrides Sub OnColumnChanged(e As DataColumnChangeEventArgs)
    MyBase.OnColumnChanged(e)
  End Sub
#End Region

#Region " Constructors "

  ''' <summary>
  ''' The base receives the table name first; InitClass then adds the five columns and the key.
  ''' </summary>
  Friend Sub New()
    MyBase.New("CCC_Reference_FilterOperator")
    InitClass()
  End Sub


#End Region

#Region " Public Properties "
  ''' <remarks>CCC XML definitions set DataSourceID to this value when the column is linked to a physical column in the database</remarks>
  Public Overrides ReadOnly Property DataSourceID As Guid
    Get
      ' Returns the same fixed table identifier on every read; each column carries its own
      ' separate identifier, set in InitClass and InitVars.
      Return New Guid("3b079b27-37dd-4c17-ad69-b1224c7f7a4b")
    End Get
  End Property

  Public ReadOnly Property DescriptionColumn As CCCDataColumn
    Get
      Return columnDescription
    End Get
  End Property

  Public ReadOnly Property ExpressionColumn As CCCDataColumn
    Get
      Return columnExpression
    End Get
  End Property

  Public ReadOnly Property IncludesNegativeColumn As CCCDataColumn
    Get
      Return columnIncludesNegative
    End Get
  End Property

  Public ReadOnly Property _OperatorColumn As CCCDataColumn
    Get
      Return column_Operator
    End Get
  End Property

  Public ReadOnly Property ShortDescriptionColumn As CCCDataColumn
    Get
      Return columnShortDescription
    End Get
  End Property


#End Region

#Region " Public Methods "

  ''' <summary>
  ''' Rebinds the cached column fields by name and reapplies each one's data-source identifier,
  ''' column type and required flag. The check on Description stands for all five fields. Right
  ''' after InitClass every cached column belongs to this table, so the body is skipped. It runs
  ''' only when the fields point at columns owned by another table. A name that is missing leaves
  ''' its field Nothing.
  ''' </summary>
  Public Overrides Sub InitVars()

    If columnDescription.Table IsNot Me Then
      columnDescription = CType(MyBase.Columns("Description"), CCCDataColumn)
      If columnDescription IsNot Nothing Then
        columnDescription.DataSourceColumnID = New Guid("4fbddb2d-c496-4c54-9192-30a5bc670c68")
        columnDescription.ColumnType = ColumnType.DBColumn
        columnDescription.DBIsRequired = True
      End If


      columnExpression = CType(MyBase.Columns("Expression"), CCCDataColumn)
      If columnExpression IsNot Nothing Then
        columnExpression.DataSourceColumnID = New Guid("b6c2207f-d909-4c9c-8acb-e592c5850d4b")
        columnExpression.ColumnType = ColumnType.DBColumn
        columnExpression.DBIsRequired = True
      End If


      columnIncludesNegative = CType(MyBase.Columns("IncludesNegative"), CCCDataColumn)
      If columnIncludesNegative IsNot Nothing Then
        columnIncludesNegative.DataSourceColumnID = New Guid("72d783aa-0f18-4ca8-8dab-69bfbfba1791")
        columnIncludesNegative.ColumnType = ColumnType.DBColumn
        columnIncludesNegative.DBIsRequired = True
      End If


      column_Operator = CType(MyBase.Columns("Operator"), CCCDataColumn)
      If column_Operator IsNot Nothing Then
        column_Operator.DataSourceColumnID = New Guid("d6ef153c-f951-463f-b845-356737e38a91")
        column_Operator.ColumnType = ColumnType.DBColumn
        column_Operator.DBIsRequired = True
      End If


      columnShortDescription = CType(MyBase.Columns("ShortDescription"), CCCDataColumn)
      If columnShortDescription IsNot Nothing Then
        columnShortDescription.DataSourceColumnID = New Guid("70fe8a0c-d0d6-46d1-81bc-768031dedfcc")
        columnShortDescription.ColumnType = ColumnType.DBColumn
        columnShortDescription.DBIsRequired = True
      End If

    End If

  End Sub
#End Region

#Region " Class Initialization and code for custom initialization "
  ''' <summary>Initialize table class</summary>
  Private Sub InitClass()
    MyBase.CanRemoveColumnsNotNeeded = True

    ' Each column gets a name, a CLR type, no expression, element mapping and a fixed data-source
    ' identifier, which must match the one InitVars reapplies for that name.
    columnDescription = New CCCDataColumn("Description", GetType(String), Nothing, MappingType.Element, New Guid("4fbddb2d-c496-4c54-9192-30a5bc670c68"))
    MyBase.Columns.Add(columnDescription)
    columnDescription.ColumnType = ColumnType.DBColumn

    columnDescription.DBIsRequired = True

    ' Caps string length at 50; the DataTable rejects longer values when they are assigned.
    columnDescription.MaxLength = 50
    columnExpression = New CCCDataColumn("Expression", GetType(String), Nothing, MappingType.Element, New Guid("b6c2207f-d909-4c9c-8acb-e592c5850d4b"))
    MyBase.Columns.Add(columnExpression)
    columnExpression.ColumnType = ColumnType.DBColumn

    columnExpression.DBIsRequired = True

    columnExpression.MaxLength = 50
    columnIncludesNegative = New CCCDataColumn("IncludesNegative", GetType(Boolean), Nothing, MappingType.Element, New Guid("72d783aa-0f18-4ca8-8dab-69bfbfba1791"))
    MyBase.Columns.Add(columnIncludesNegative)
    columnIncludesNegative.ColumnType = ColumnType.DBColumn

    columnIncludesNegative.DBIsRequired = True

    column_Operator = New CCCDataColumn("Operator", GetType(String), Nothing, MappingType.Element, New Guid("d6ef153c-f951-463f-b845-356737e38a91"))
    MyBase.Columns.Add(column_Operator)
    column_Operator.ColumnType = ColumnType.DBColumn

    column_Operator.DBIsRequired = True

    column_Operator.MaxLength = 50
    ' Only Operator sets AllowDBNull to False, so the DataTable itself accepts DBNull in the other
    ' columns even though they are flagged DBIsRequired; that flag is left to the base classes.
    column_Operator.AllowDBNull = False
    columnShortDescription = New CCCDataColumn("ShortDescription", GetType(String), Nothing, MappingType.Element, New Guid("70fe8a0c-d0d6-46d1-81bc-768031dedfcc"))
    MyBase.Columns.Add(columnShortDescription)
    columnShortDescription.ColumnType = ColumnType.DBColumn

    columnShortDescription.DBIsRequired = True

    columnShortDescription.MaxLength = 50
    ' Declaring the constraint as primary key makes Operator the table key. That is what lets
    ' FindBy_Operator use Rows.Find. A second row with an equal Operator value raises
    ' ConstraintException.
    Me.Constraints.Add(New UniqueConstraint("PK_CCC_Reference_FilterOperator", New DataColumn() {column_Operator}, True))

    ' Called last, so the column fields already belong to this table and InitVars has nothing to
    ' rebind.
    InitVars()
  End Sub
#End Region

#Region " Add / Delete Rows "

  ''' <summary>
  ''' DataTable calls this whenever it creates a row, so new and loaded rows come back as
  ''' CCC_Reference_FilterOperatorRow.
  ''' </summary>
  Protected Overrides Function NewRowFromBuilder(builder As DataRowBuilder) As DataRow
    Return New CCC_Reference_FilterOperatorRow(builder)
  End Function

#End Region

  ''' <summary>
  ''' Looks the value up through the primary-key index and returns Nothing when no row has that
  ''' Operator value.
  ''' </summary>
  Public Function FindBy_Operator(_Operator As String) As CCC_Reference_FilterOperatorRow
    Return CType(Rows.Find(New Object() {_Operator}), CCC_Reference_FilterOperatorRow)
  End Function

End Class

' ************************************************************************************************************************
'  Table: dbo.CCC_Reference_FilterOperator
' ************************************************************************************************************************

<System.Diagnostics.DebuggerStepThrough>
Public Class CCC_Reference_FilterOperatorRow
  Inherits FENSALIXTypedDataRowBase(Of CCC_Reference_FilterOperatorDataTable)

#Region " Primary Key Columns "


#End Region

#Region " Constructors "
  ''' <summary>
  ''' Takes the DataRowBuilder that only a DataTable can supply, so rows are created through the
  ''' table's NewRowFromBuilder.
  ''' </summary>
  Protected Friend Sub New(rb As DataRowBuilder)
    MyBase.New(rb)

  End Sub
#End Region

#Region " Public Properties - Columns "


#Region " Description column "

  Public Property Description As String
    Get
      ' Reads the raw item for the column and converts it to String through CCCDataTypeConverter
      ' instead of casting. Every property in this row shares the same read path.
      Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.DescriptionColumn))
    End Get
    Set(Value As String)
      ' Writes through CCCDataSetLibrary.SetRowItemData rather than the row indexer, keeping every
      ' setter on one write path.
      CCCDataSetLibrary.SetRowItemData(Me, Table.DescriptionColumn, Value)
    End Set
  End Property 'Description
#End Region


#Region " Expression column "

  Public Property Expression As String
    Get
      Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.ExpressionColumn))
    End Get
    Set(Value As String)
      CCCDataSetLibrary.SetRowItemData(Me, Table.ExpressionColumn, Value)
    End Set
  End Property 'Expression
#End Region


#Region " IncludesNegative column "

  Public Property IncludesNegative As Nullable(Of Boolean)
    Get
      ' Converted to Nullable(Of Boolean), so the property type can carry an absent value although
      ' the column itself is Boolean.
      Return CCCDataTypeConverter.Convert(Of Nullable(Of Boolean))(GetItemData(Me.Table.IncludesNegativeColumn))
    End Get
    Set(Value As Nullable(Of Boolean))
      CCCDataSetLibrary.SetRowItemData(Me, Table.IncludesNegativeColumn, Value)
    End Set
  End Property 'IncludesNegative
#End Region


#Region " Operator column "

  ''' <summary>
  ''' Exposes the Operator key column; changing it on an existing row changes that row's primary
  ''' key, which must stay unique.
  ''' </summary>
  Public Property _Operator As String
    Get
      Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Me.Table._OperatorColumn))
    End Get
    Set(Value As String)
      CCCDataSetLibrary.SetRowItemData(Me, Table._OperatorColumn, Value)
    End Set
  End Property 'Operator
#End Region


#Region " ShortDescription column "

  Public Property ShortDescription As String
    Get
      Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.ShortDescriptionColumn))
    End Get
    Set(Value As String)
      CCCDataSetLibrary.SetRowItemData(Me, Table.ShortDescriptionColumn, Value)
    End Set
  End Property 'ShortDescription
#End Region


#End Region


End Class
