' ************************************************************************************************************************
'  Table: dbo.CCC_Reference_SystemValue
' ************************************************************************************************************************

<System.Diagnostics.DebuggerStepThrough>
Public Class baseCCC_Reference_SystemValueDataTable
  Inherits FENSALIXTypedDataTableBase(Of CCC_Reference_SystemValueRow, DataAccess.FENSALIXDataTableAdapter)

#Region " Column Variables "

  ''' <summary>
  ''' Cached column references. Six accessors return their field as stored. CodeDataType,
  ''' SystemValue and SystemValueTag are looked up again by name in their accessors when the field
  ''' is empty or belongs to another table.
  ''' </summary>
  Private columnAddQuotesByDefault As CCCDataColumn


  Private columnCodeDataType As CCCDataColumn


  Private columnIsCAF As CCCDataColumn


  Private columnIsEditable As CCCDataColumn


  Private columnIsFixed As CCCDataColumn


  Private columnSystemValue As CCCDataColumn


  Private columnSystemValueID As CCCDataColumn


  Private columnSystemValueName As CCCDataColumn


  Private columnSystemValueTag As CCCDataColumn


#End Region

#Region " column.ColumnChanged overrides - Column Value Validation "
  ''' <summary>
  ''' Only forwards to the DataTable base; no column-level checks are added here.
  ''' </summary>
  Protected Overrides Sub OnColumnChanged(e As DataColumnChangeEventArgs)
    MyBase.OnColumnChanged(e)
  End Sub
#End Region

#Region " Constructors "

  ''' <summary>
  ''' The base receives the table name first; InitClass then adds the nine columns and the key.
  ''' </summary>
  Friend Sub New()
    MyBase.New("CCC_Reference_SystemValue")
    InitClass()
  End Sub


#End Region

#Region " Public Properties "
  ''' <remarks>CCC XML definitions set DataSourceID to this value when the column is linked to a physical column in the database</remarks>
  Public Overrides ReadOnly Property DataSourceID As Guid
    Get
      ' Returns the same fixed table identifier on every read; each column carries its own
      ' separate identifier, set in InitClass and InitVars.
      Return New Guid("e64307ec-b071-46d3-95a1-809806b1c20c")
    End Get
  End Property

  ''' <summary>
  ''' Returned as cached with no check, unlike the CodeDataType, SystemValue and SystemValueTag
  ''' accessors; it reflects whatever InitVars last bound.
  ''' </summary>
  Public ReadOnly Property AddQuotesByDefaultColumn As CCCDataColumn
    Get
      Return columnAddQuotesByDefault
    End Get
  End Property

  Public ReadOnly Property CodeDataTypeColumn As CCCDataColumn
    Get
      ' Falls back to FindColumn by name when the field is Nothing or points at a column of
      ' another table. The result is stored, so later reads skip the lookup.
      If columnCodeDataType Is Nothing OrElse columnCodeDataType.Table IsNot Me Then
        columnCodeDataType = FindColumn("CodeDataType", True)
      End If
      Return columnCodeDataType
    End Get
  End Property

  Public ReadOnly Property IsCAFColumn As CCCDataColumn
    Get
      Return columnIsCAF
    End Get
  End Property

  Public ReadOnly Property IsEditableColumn As CCCDataColumn
    Get
      Return columnIsEditable
    End Get
  End Property

  Public ReadOnly Property IsFixedColumn As CCCDataColumn
    Get
      Return columnIsFixed
    End Get
  End Property

  Public ReadOnly Property SystemValueColumn As CCCDataColumn
    Get
      If columnSystemValue Is Nothing OrElse columnSystemValue.Table IsNot Me Then
        columnSystemValue = FindColumn("SystemValue", True)
      End If
      Return columnSystemValue
    End Get
  End Property

  Public ReadOnly Property SystemValueIDColumn As CCCDataColumn
    Get
      Return columnSystemValueID
    End Get
  End Property

  Public ReadOnly Property SystemValueNameColumn As CCCDataColumn
    Get
      Return columnSystemValueName
    End Get
  End Property

  ''' <summary>
  ''' Uses the same name-based rebinding as CodeDataTypeColumn, so it also retries by name if the
  ''' field was left Nothing.
  ''' </summary>
  Public ReadOnly Property SystemValueTagColumn As CCCDataColumn
    Get
      If columnSystemValueTag Is Nothing OrElse columnSystemValueTag.Table IsNot Me Then
        columnSystemValueTag = FindColumn("SystemValueTag", True)
      End If
      Return columnSystemValueTag
    End Get
  End Property


#End Region

#Region " Public Methods "

  ''' <summary>
  ''' Rebinds the fields by name only when the cached AddQuotesByDefault column belongs to another
  ''' table. Right after InitClass it belongs to this one, so the body is skipped. When the body
  ''' runs, each found column gets its identifier, column type and required flag reapplied. A
  ''' missing name leaves its field Nothing.
  ''' </summary>
  Public Overrides Sub InitVars()

    If columnAddQuotesByDefault.Table IsNot Me Then
      columnAddQuotesByDefault = CType(MyBase.Columns("AddQuotesByDefault"), CCCDataColumn)
      If columnAddQuotesByDefault IsNot Nothing Then
        columnAddQuotesByDefault.DataSourceColumnID = New Guid("1f5ee9ec-32f0-46fe-9c39-1feb17c67d1a")
        columnAddQuotesByDefault.ColumnType = ColumnType.DBColumn
        columnAddQuotesByDefault.DBIsRequired = True
      End If


      ' CodeDataType, SystemValue, SystemValueName and SystemValueTag are the four optional
      ' columns: DBIsRequired is False for them both here and in InitClass, so keep the two places
      ' in step.
      columnCodeDataType = CType(MyBase.Columns("CodeDataType"), CCCDataColumn)
      If columnCodeDataType IsNot Nothing Then
        columnCodeDataType.DataSourceColumnID = New Guid("c7e55bf9-df37-4a7e-be09-8932d4bc510d")
        columnCodeDataType.ColumnType = ColumnType.DBColumn
        columnCodeDataType.DBIsRequired = False
      End If


      columnIsCAF = CType(MyBase.Columns("IsCAF"), CCCDataColumn)
      If columnIsCAF IsNot Nothing Then
        columnIsCAF.DataSourceColumnID = New Guid("bd682768-6d3b-4fa1-91d1-10b4e1bde92f")
        columnIsCAF.ColumnType = ColumnType.DBColumn
        columnIsCAF.DBIsRequired = True
      End If


      columnIsEditable = CType(MyBase.Columns("IsEditable"), CCCDataColumn)
      If columnIsEditable IsNot Nothing Then
        columnIsEditable.DataSourceColumnID = New Guid("6dfaae9a-099d-44f0-a6a1-d90a3579428e")
        columnIsEditable.ColumnType = ColumnType.DBColumn
        columnIsEditable.DBIsRequired = True
      End If


      columnIsFixed = CType(MyBase.Columns("IsFixed"), CCCDataColumn)
      If columnIsFixed IsNot Nothing Then
        columnIsFixed.DataSourceColumnID = New Guid("eee30c19-0f3f-4c83-a2eb-72c2aeb2c603")
        columnIsFixed.ColumnType = ColumnType.DBColumn
        columnIsFixed.DBIsRequired = True
      End If


      columnSystemValue = CType(MyBase.Columns("SystemValue"), CCCDataColumn)
      If columnSystemValue IsNot Nothing Then
        columnSystemValue.DataSourceColumnID = New Guid("ba62b66e-6359-49f8-b53e-fd20bbdc271a")
        columnSystemValue.ColumnType = ColumnType.DBColumn
        columnSystemValue.DBIsRequired = False
      End If


      columnSystemValueID = CType(MyBase.Columns("SystemValueID"), CCCDataColumn)
      If columnSystemValueID IsNot Nothing Then
        columnSystemValueID.DataSourceColumnID = New Guid("fee049c4-669f-4555-aee3-aed9c6a93f39")
        columnSystemValueID.ColumnType = ColumnType.DBColumn
        columnSystemValueID.DBIsRequired = True
      End If


      columnSystemValueName = CType(MyBase.Columns("SystemValueName"), CCCDataColumn)
      If columnSystemValueName IsNot Nothing Then
        columnSystemValueName.DataSourceColumnID = New Guid("4e33b3a8-592d-467d-a48c-419eed752b3e")
        columnSystemValueName.ColumnType = ColumnType.DBColumn
        columnSystemValueName.DBIsRequired = False
      End If


      columnSystemValueTag = CType(MyBase.Columns("SystemValueTag"), CCCDataColumn)
      If columnSystemValueTag IsNot Nothing Then
        columnSystemValueTag.DataSourceColumnID = New Guid("c0b35415-95ef-44c5-85d3-25eb4ca36064")
        columnSystemValueTag.ColumnType = ColumnType.DBColumn
        columnSystemValueTag.DBIsRequired = False
      End If

    End If

  End Sub
#End Region

#Region " Class Initialization and code for custom initialization "
  ''' <summary>Initialize table class</summary>
  Private Sub InitClass()
    MyBase.CanRemoveColumnsNotNeeded = True

    ' Columns are added in this order, and each identifier given here must equal the one InitVars
    ' reapplies for the same name.
    columnAddQuotesByDefault = New CCCDataColumn("AddQuotesByDefault", GetType(Boolean), Nothing, MappingType.Element, New Guid("1f5ee9ec-32f0-46fe-9c39-1feb17c67d1a"))
    MyBase.Columns.Add(columnAddQuotesByDefault)
    columnAddQuotesByDefault.ColumnType = ColumnType.DBColumn

    columnAddQuotesByDefault.DBIsRequired = True

    columnCodeDataType = New CCCDataColumn("CodeDataType", GetType(String), Nothing, MappingType.Element, New Guid("c7e55bf9-df37-4a7e-be09-8932d4bc510d"))
    MyBase.Columns.Add(columnCodeDataType)
    columnCodeDataType.ColumnType = ColumnType.DBColumn

    columnCodeDataType.DBIsRequired = False

    ' CodeDataType holds a type name of up to 50 characters; the derived table turns it into a
    ' Type during row validation.
    columnCodeDataType.MaxLength = 50
    columnIsCAF = New CCCDataColumn("IsCAF", GetType(Boolean), Nothing, MappingType.Element, New Guid("bd682768-6d3b-4fa1-91d1-10b4e1bde92f"))
    MyBase.Columns.Add(columnIsCAF)
    columnIsCAF.ColumnType = ColumnType.DBColumn

    columnIsCAF.DBIsRequired = True

    columnIsEditable = New CCCDataColumn("IsEditable", GetType(Boolean), Nothing, MappingType.Element, New Guid("6dfaae9a-099d-44f0-a6a1-d90a3579428e"))
    MyBase.Columns.Add(columnIsEditable)
    columnIsEditable.ColumnType = ColumnType.DBColumn

    columnIsEditable.DBIsRequired = True

    columnIsFixed = New CCCDataColumn("IsFixed", GetType(Boolean), Nothing, MappingType.Element, New Guid("eee30c19-0f3f-4c83-a2eb-72c2aeb2c603"))
    MyBase.Columns.Add(columnIsFixed)
    columnIsFixed.ColumnType = ColumnType.DBColumn

    columnIsFixed.DBIsRequired = True

    ' SystemValue has no MaxLength, so the DataTable does not limit the length of its expression
    ' text.
    columnSystemValue = New CCCDataColumn("SystemValue", GetType(String), Nothing, MappingType.Element, New Guid("ba62b66e-6359-49f8-b53e-fd20bbdc271a"))
    MyBase.Columns.Add(columnSystemValue)
    columnSystemValue.ColumnType = ColumnType.DBColumn

    columnSystemValue.DBIsRequired = False

    columnSystemValueID = New CCCDataColumn("SystemValueID", GetType(String), Nothing, MappingType.Element, New Guid("fee049c4-669f-4555-aee3-aed9c6a93f39"))
    MyBase.Columns.Add(columnSystemValueID)
    columnSystemValueID.ColumnType = ColumnType.DBColumn

    columnSystemValueID.DBIsRequired = True

    columnSystemValueID.MaxLength = 50
    ' This is the key column: it holds at most 50 characters and is the only one that rejects
    ' DBNull in the DataTable itself.
    columnSystemValueID.AllowDBNull = False
    columnSystemValueName = New CCCDataColumn("SystemValueName", GetType(String), Nothing, MappingType.Element, New Guid("4e33b3a8-592d-467d-a48c-419eed752b3e"))
    MyBase.Columns.Add(columnSystemValueName)
    columnSystemValueName.ColumnType = ColumnType.DBColumn

    columnSystemValueName.DBIsRequired = False

    columnSystemValueTag = New CCCDataColumn("SystemValueTag", GetType(String), Nothing, MappingType.Element, New Guid("c0b35415-95ef-44c5-85d3-25eb4ca36064"))
    MyBase.Columns.Add(columnSystemValueTag)
    columnSystemValueTag.ColumnType = ColumnType.DBColumn

    columnSystemValueTag.DBIsRequired = False

    ' SystemValueTag is capped at 70 characters, longer than the other length-limited columns.
    columnSystemValueTag.MaxLength = 70
    ' SystemValueID becomes the primary key, so duplicate IDs raise ConstraintException. This is
    ' why the derived CustomDefaultValues searches for an unused NewSystemValue ID before
    ' assigning one.
    Me.Constraints.Add(New UniqueConstraint("PK_CCC_Reference_SystemValue", New DataColumn() {columnSystemValueID}, True))

    ' Runs last, so InitVars finds every field already on this table and skips rebinding.
    InitVars()
  End Sub
#End Region

#Region " Add / Delete Rows "

  ''' <summary>
  ''' DataTable routes every row creation here, so rows come back as CCC_Reference_SystemValueRow.
  ''' </summary>
  Protected Overrides Function NewRowFromBuilder(builder As DataRowBuilder) As DataRow
    Return New CCC_Reference_SystemValueRow(builder)
  End Function

#End Region

  ''' <summary>
  ''' Uses the primary-key index from the constraint in InitClass and returns Nothing when the ID is
  ''' absent; FindBySystemValueName in the derived table is the linear alternative.
  ''' </summary>
  Public Function FindBySystemValueID(SystemValueID As String) As CCC_Reference_SystemValueRow
    Return CType(Rows.Find(New Object() {SystemValueID}), CCC_Reference_SystemValueRow)
  End Function

  ''' <summary>
  ''' Shared, so it is read without a table instance; it returns the same fixed Guid on every read.
  ''' </summary>
  Public Shared ReadOnly Property LinkCCC_ListItemToCCC_Reference_SystemValue As Guid
    Get
      Return New Guid("c29d8de8-931a-47f4-9493-2534f188d3f8")
    End Get
  End Property
End Class

' ************************************************************************************************************************
'  Table: dbo.CCC_Reference_SystemValue
' ************************************************************************************************************************

<System.Diagnostics.DebuggerStepThrough>
Public Class CCC_Reference_SystemValueRow
  Inherits FENSALIXTypedDataRowBase(Of CCC_Reference_SystemValueDataTable)

#Region " Primary Key Columns "


#End Region

#Region " Constructors "
  ''' <summary>
  ''' Only a DataTable can supply the DataRowBuilder, so these rows are created through
  ''' NewRowFromBuilder.
  ''' </summary>
  Protected Friend Sub New(rb As DataRowBuilder)
    MyBase.New(rb)

  End Sub
#End Region

#Region " Public Properties - Columns "


#End Region


End Class
