' ************************************************************************************************************************
'  Table: dbo.CCC_Reference_ImportBehaviour
' ************************************************************************************************************************

<System.Diagnostics.DebuggerStepThrough>
Public Class baseCCC_Reference_ImportBehaviourDataTable
  Inherits FENSALIXTypedDataTableBase(Of CCC_Reference_ImportBehaviourRow, DataAccess.FENSALIXDataTableAdapter)

#Region " Column Variables "

  ''' <summary>
  ''' Cached column references, filled by InitClass and rebound by InitVars; the row properties
  ''' reach them through the DescriptionColumn and ImportBehaviourColumn accessors.
  ''' </summary>
  Private columnDescription As CCCDataColumn


  Private columnImportBehaviour As CCCDataColumn


#End Region

#Region " column.ColumnChanged overrides - Column Value Validation "
  ''' <summary>
  ''' Forwards to the base handler only; this table adds no per-column validation.
  ''' </summary>
  Protected Overrides Sub OnColumnChanged(e As DataColumnChangeEventArgs)
    MyBase.OnColumnChanged(e)
  End Sub
#End Region

#Region " Constructors "

  ''' <summary>
  ''' Hands the table name to the base before InitClass builds the two columns and the key.
  ''' </summary>
  Friend Sub New()
    MyBase.New("CCC_Reference_ImportBehaviour")
    InitClass()
  End Sub


#End Region

#Region " Public Properties "
  ''' <remarks>CCC XML definitions set DataSourceID to this value when the column is linked to a physical column in the database</remarks>
  Public Overrides ReadOnly Property DataSourceID As Guid
    Get
      Return New Guid("9ae90b67-2cf9-42f8-81ec-5cb169d3de12")
    End Get
  End Property

  Public ReadOnly Property DescriptionColumn As CCCDataColumn
    Get
      Return columnDescription
    End Get
  End Property

  Public ReadOnly Property ImportBehaviourColumn As CCCDataColumn
    Get
      Return columnImportBehaviour
    End Get
  End Property


#End Region

#Region " Public Methods "

  ''' <summary>
  ''' Runs its body only when the cached Description column belongs to another table, which is not
  ''' the case right after InitClass. It then looks both columns up by name and reapplies the
  ''' identifier, column type and required flag. A field stays Nothing if its name is absent.
  ''' </summary>
  Public Overrides Sub InitVars()

    If columnDescription.Table IsNot Me Then
      columnDescription = CType(MyBase.Columns("Description"), CCCDataColumn)
      If columnDescription IsNot Nothing Then
        columnDescription.DataSourceColumnID = New Guid("d5a14334-2120-4966-9577-a4f0fe9a7f1e")
        columnDescription.ColumnType = ColumnType.DBColumn
        columnDescription.DBIsRequired = True
      End If


      columnImportBehaviour = CType(MyBase.Columns("ImportBehaviour"), CCCDataColumn)
      If columnImportBehaviour IsNot Nothing Then
        columnImportBehaviour.DataSourceColumnID = New Guid("834858c7-22c1-4e64-94b8-1f2891ff3301")
        columnImportBehaviour.ColumnType = ColumnType.DBColumn
        columnImportBehaviour.DBIsRequired = True
      End If

    End If

  End Sub
#End Region

#Region " Class Initialization and code for custom initialization "
  ''' <summary>Initialize table class</summary>
  Private Sub InitClass()
    MyBase.CanRemoveColumnsNotNeeded = True

    ' The identifier passed here must equal the one InitVars sets for the same column, or the two
    ' paths would disagree.
    columnDescription = New CCCDataColumn("Description", GetType(String), Nothing, MappingType.Element, New Guid("d5a14334-2120-4966-9577-a4f0fe9a7f1e"))
    MyBase.Columns.Add(columnDescription)
    columnDescription.ColumnType = ColumnType.DBColumn

    columnDescription.DBIsRequired = True

    ' Description allows up to 150 characters, three times the key column's 50; the DataTable
    ' rejects longer strings when they are assigned.
    columnDescription.MaxLength = 150
    columnImportBehaviour = New CCCDataColumn("ImportBehaviour", GetType(String), Nothing, MappingType.Element, New Guid("834858c7-22c1-4e64-94b8-1f2891ff3301"))
    MyBase.Columns.Add(columnImportBehaviour)
    columnImportBehaviour.ColumnType = ColumnType.DBColumn

    columnImportBehaviour.DBIsRequired = True

    columnImportBehaviour.MaxLength = 50
    ' Only the key column refuses DBNull at the DataTable level; DBIsRequired on Description is a
    ' separate flag left to the base classes.
    columnImportBehaviour.AllowDBNull = False
    ' A primary-key constraint on ImportBehaviour: duplicate values raise ConstraintException, and
    ' FindByImportBehaviour relies on this key for Rows.Find.
    Me.Constraints.Add(New UniqueConstraint("PK_CCC_Reference_ImportBehaviour", New DataColumn() {columnImportBehaviour}, True))

    ' Runs last, when the fields already belong to this table, so its rebinding block is skipped.
    InitVars()
  End Sub
#End Region

#Region " Add / Delete Rows "

  ''' <summary>
  ''' DataTable calls this to create every row, which is why rows of this table are
  ''' CCC_Reference_ImportBehaviourRow.
  ''' </summary>
  Protected Overrides Function NewRowFromBuilder(builder As DataRowBuilder) As DataRow
    Return New CCC_Reference_ImportBehaviourRow(builder)
  End Function

#End Region

  ''' <summary>
  ''' A primary-key lookup that returns Nothing when the value is not present.
  ''' </summary>
  Public Function FindByImportBehaviour(ImportBehaviour As String) As CCC_Reference_ImportBehaviourRow
    Return CType(Rows.Find(New Object() {ImportBehaviour}), CCC_Reference_ImportBehaviourRow)
  End Function

End Class

' ************************************************************************************************************************
'  Table: dbo.CCC_Reference_ImportBehaviour
' ************************************************************************************************************************

<System.Diagnostics.DebuggerStepThrough>
Public Class CCC_Reference_ImportBehaviourRow
  Inherits FENSALIXTypedDataRowBase(Of CCC_Reference_ImportBehaviourDataTable)

#Region " Primary Key Columns "


#End Region

#Region " Constructors "
  ''' <summary>
  ''' Needs a DataRowBuilder, which only a DataTable provides, so rows are made by the table.
  ''' </summary>
  Protected Friend Sub New(rb As DataRowBuilder)
    MyBase.New(rb)

  End Sub
#End Region

#Region " Public Properties - Columns "


#Region " Description column "

  Public Property Description As String
    Get
      ' Reads the raw item and converts it to String through CCCDataTypeConverter; the setter
      ' writes through CCCDataSetLibrary.SetRowItemData instead of the indexer.
      Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.DescriptionColumn))
    End Get
    Set(Value As String)
      CCCDataSetLibrary.SetRowItemData(Me, Table.DescriptionColumn, Value)
    End Set
  End Property 'Description
#End Region


#Region " ImportBehaviour column "

  Public Property ImportBehaviour As String
    Get
      Return CCCDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.ImportBehaviourColumn))
    End Get
    Set(Value As String)
      CCCDataSetLibrary.SetRowItemData(Me, Table.ImportBehaviourColumn, Value)
    End Set
  End Property 'ImportBehaviour
#End Region


#End Region


End Class
