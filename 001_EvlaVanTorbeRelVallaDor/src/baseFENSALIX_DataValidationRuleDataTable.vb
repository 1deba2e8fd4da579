' Builds and maintains the column schema for the validation rule table and is the base that
' FENSALIX_DataValidationRuleDataTable inherits from. The constructor names the table and calls
' InitClass, which creates sixteen typed columns, each tagged with a fixed source-column Guid, a
' required flag and, for strings, a maximum length. InitClass then adds a primary key on
' DataValidationRuleID and finishes by calling InitVars. InitVars rebinds the private column
' fields by name whenever they are missing or point at another table. Several column properties
' also repair their field lazily through FindColumn, while the rest return the cached field as it
' stands.
Imports System.Data.SqlTypes

''' <summary>
''' The debugger steps over every member of this class, so breakpoints must be placed inside the
''' members themselves to stop here.
''' </summary>
<DebuggerStepThrough()> _
Public Class baseFENSALIX_DataValidationRuleDataTable
	Inherits FENSALIXTypedDataTableBase(Of FENSALIX_DataValidationRuleRow, FENSALIX_DataValidationRuleDataTableAdapter)


#Region " Class Member Declarations "
  ''' <summary>
  ''' These fields cache the column objects for fast access. InitClass fills them, and InitVars
  ''' refreshes them by name. After InitVars, a field holds Nothing if its column is not present in
  ''' the table.
  ''' </summary>
  Private columnAppliesToModifiedData As FENSALIXDataColumn
  Private columnAppliesToNewData As FENSALIXDataColumn
  Private columnCreatedBy As FENSALIXDataColumn
  Private columnCreatedDate As FENSALIXDataColumn
  Private columnDataSourceCaption As FENSALIXDataColumn
  Private columnDataSourceID As FENSALIXDataColumn
  Private columnDataValidationRuleID As FENSALIXDataColumn
  Private columnDataviewID As FENSALIXDataColumn
  Private columnIsFixed As FENSALIXDataColumn
  Private columnLastModifiedBy As FENSALIXDataColumn
  Private columnLastModifiedDate As FENSALIXDataColumn
  Private columnMessageText As FENSALIXDataColumn
  Private columnRuleEnforcementLevel As FENSALIXDataColumn
  Private columnRuleType As FENSALIXDataColumn
  Private columnScreenContext As FENSALIXDataColumn
  Private columnTypeOfFilteringToUse As FENSALIXDataColumn
#End Region

  ''' <summary>
  ''' Only forwards to the base, but it gives derived tables a place to react to column changes
  ''' before or after the base handling.
  ''' </summary>
  Protected Overrides Sub OnColumnChanged(ByVal e As DataColumnChangeEventArgs)
    MyBase.OnColumnChanged(e)
  End Sub

#Region " baseFENSALIX_DataValidationRuleDataTable Constructors "

  ''' <summary>
  ''' Friend restricts direct construction to this assembly. The base receives the table name first
  ''' so that InitClass can add its columns to an already named table.
  ''' </summary>
  Friend Sub New()
    MyBase.New("FENSALIX_DataValidationRule")
    InitClass()
  End Sub

#End Region 'baseFENSALIX_DataValidationRuleDataTable Constructors

#Region " Base Class Properties "
  ''' <summary>
  ''' Parses the same fixed Guid on every call, so each read returns an equal value that identifies
  ''' this table's data source.
  ''' </summary>
  Public Overrides ReadOnly Property DataSourceID() As Guid
    Get
      Return New Guid("38d19a38-084a-48cd-9554-d5283f74a440")
    End Get
  End Property

  ''' <summary>
  ''' Returns the cached field without the rebinding check that CreatedByColumn performs. It can be
  ''' Nothing or belong to another table until InitVars has run against the current schema.
  ''' </summary>
  Public ReadOnly Property AppliesToModifiedDataColumn() As FENSALIXDataColumn
    Get
      Return columnAppliesToModifiedData
    End Get
  End Property

  Public ReadOnly Property AppliesToNewDataColumn() As FENSALIXDataColumn
    Get
      Return columnAppliesToNewData
    End Get
  End Property

  Public ReadOnly Property CreatedByColumn() As FENSALIXDataColumn
    Get
      ' The field is refreshed when it is empty or when its column belongs to a different table
      ' object. Until that is needed, a property read is a plain field return.
      If columnCreatedBy Is Nothing OrElse columnCreatedBy.Table IsNot Me Then columnCreatedBy = Me.FindColumn("CreatedBy", True)
      Return columnCreatedBy
    End Get
  End Property

  Public ReadOnly Property CreatedDateColumn() As FENSALIXDataColumn
    Get
      If columnCreatedDate Is Nothing OrElse columnCreatedDate.Table IsNot Me Then columnCreatedDate = Me.FindColumn("CreatedDate", True)
      Return columnCreatedDate
    End Get
  End Property

  Public ReadOnly Property DataSourceCaptionColumn() As FENSALIXDataColumn
    Get
      Return columnDataSourceCaption
    End Get
  End Property

  Public ReadOnly Property DataSourceIDColumn() As FENSALIXDataColumn
    Get
      Return columnDataSourceID
    End Get
  End Property

  Public ReadOnly Property DataValidationRuleIDColumn() As FENSALIXDataColumn
    Get
      Return columnDataValidationRuleID
    End Get
  End Property

  ''' <summary>
  ''' The derived table reads this column when a row is being deleted, to find the filter to remove.
  ''' The lazy lookup keeps that read valid even if the cached field is stale.
  ''' </summary>
  Public ReadOnly Property DataviewIDColumn() As FENSALIXDataColumn
    Get
      If columnDataviewID Is Nothing OrElse columnDataviewID.Table IsNot Me Then columnDataviewID = Me.FindColumn("DataviewID", True)
      Return columnDataviewID
    End Get
  End Property

  Public ReadOnly Property IsFixedColumn() As FENSALIXDataColumn
    Get
      Return columnIsFixed
    End Get
  End Property

  Public ReadOnly Property LastModifiedByColumn() As FENSALIXDataColumn
    Get
      If columnLastModifiedBy Is Nothing OrElse columnLastModifiedBy.Table IsNot Me Then columnLastModifiedBy = Me.FindColumn("LastModifiedBy", True)
      Return columnLastModifiedBy
    End Get
  End Property

  Public ReadOnly Property LastModifiedDateColumn() As FENSALIXDataColumn
    Get
      If columnLastModifiedDate Is Nothing OrElse columnLastModifiedDate.Table IsNot Me Then columnLastModifiedDate = Me.FindColumn("LastModifiedDate", True)
      Return columnLastModifiedDate
    End Get
  End Property

  Public ReadOnly Property MessageTextColumn() As FENSALIXDataColumn
    Get
      Return columnMessageText
    End Get
  End Property

  Public ReadOnly Property RuleEnforcementLevelColumn() As FENSALIXDataColumn
    Get
      Return columnRuleEnforcementLevel
    End Get
  End Property

  Public ReadOnly Property RuleTypeColumn() As FENSALIXDataColumn
    Get
      If columnRuleType Is Nothing OrElse columnRuleType.Table IsNot Me Then columnRuleType = Me.FindColumn("RuleType", True)
      Return columnRuleType
    End Get
  End Property

  Public ReadOnly Property ScreenContextColumn() As FENSALIXDataColumn
    Get
      If columnScreenContext Is Nothing OrElse columnScreenContext.Table IsNot Me Then columnScreenContext = Me.FindColumn("ScreenContext", True)
      Return columnScreenContext
    End Get
  End Property

  Public ReadOnly Property TypeOfFilteringToUseColumn() As FENSALIXDataColumn
    Get
      Return columnTypeOfFilteringToUse
    End Get
  End Property

#End Region 'Base Class Properties

#Region " baseFENSALIX_DataValidationRuleDataTable Initialization "

  ''' <summary>
  ''' Binds each private field to the column of the same name in this table and restamps that
  ''' column's source Guid, column type and required flag. Each Guid here must match the one
  ''' InitClass uses for the same column.
  ''' </summary>
  Public Overrides Sub InitVars()
    ' The first field acts as the marker: if it already belongs to this table, all binding is
    ' assumed done and nothing else is checked. The same marker causes the call at the end of
    ' InitClass to return at once.
    If columnAppliesToModifiedData IsNot Nothing AndAlso columnAppliesToModifiedData.Table Is Me Then Exit Sub
    ' The Columns indexer returns Nothing for a name that is not present. Each block therefore
    ' checks for Nothing before touching the column, so a table missing some columns still
    ' initialises.
    columnAppliesToModifiedData = MyBase.Columns("AppliesToModifiedData")
    If columnAppliesToModifiedData IsNot Nothing Then
      columnAppliesToModifiedData.DataSourceColumnID = New Guid("f346b0bb-3f66-435a-8c0c-7c78bbc708b3")
      columnAppliesToModifiedData.ColumnType = ColumnType.DBColumn
      ' Marked as required at the database level, unlike the audit columns. The derived
      ' CustomDefaultValues sets both Applies flags to True so that new rows meet this.
      columnAppliesToModifiedData.DBIsRequired = True
    End If
    columnAppliesToNewData = MyBase.Columns("AppliesToNewData")
    If columnAppliesToNewData IsNot Nothing Then
      columnAppliesToNewData.DataSourceColumnID = New Guid("999c6904-f1ea-42ab-8d33-ef19f4bc5551")
      columnAppliesToNewData.ColumnType = ColumnType.DBColumn
      columnAppliesToNewData.DBIsRequired = True
    End If
    columnCreatedBy = MyBase.Columns("CreatedBy")
    If columnCreatedBy IsNot Nothing Then
      columnCreatedBy.DataSourceColumnID = New Guid("387cc919-1aab-44f4-9114-3ad352cd5db0")
      columnCreatedBy.ColumnType = ColumnType.DBColumn
      columnCreatedBy.DBIsRequired = False
    End If
    columnCreatedDate = MyBase.Columns("CreatedDate")
    If columnCreatedDate IsNot Nothing Then
      columnCreatedDate.DataSourceColumnID = New Guid("671f416f-969c-4acd-8e9c-13000509ea42")
      columnCreatedDate.ColumnType = ColumnType.DBColumn
      columnCreatedDate.DBIsRequired = False
    End If
    columnDataSourceCaption = MyBase.Columns("DataSourceCaption")
    If columnDataSourceCaption IsNot Nothing Then
      columnDataSourceCaption.DataSourceColumnID = New Guid("4a660a90-e7fd-4ba8-940b-5c14b664ec64")
      columnDataSourceCaption.ColumnType = ColumnType.DBColumn
      columnDataSourceCaption.DBIsRequired = False
    End If
    columnDataSourceID = MyBase.Columns("DataSourceID")
    If columnDataSourceID IsNot Nothing Then
      columnDataSourceID.DataSourceColumnID = New Guid("855dfff1-6e0a-42ad-a243-e97c45b68934")
      columnDataSourceID.ColumnType = ColumnType.DBColumn
      columnDataSourceID.DBIsRequired = True
    End If
    columnDataValidationRuleID = MyBase.Columns("DataValidationRuleID")
    If columnDataValidationRuleID IsNot Nothing Then
      columnDataValidationRuleID.DataSourceColumnID = New Guid("c445d238-0e36-425a-a171-2e7fbcd3aebe")
      columnDataValidationRuleID.ColumnType = ColumnType.DBColumn
      ' The primary key column is required both here and, through AllowDBNull in InitClass, inside
      ' the in-memory table.
      columnDataValidationRuleID.DBIsRequired = True
    End If
    columnDataviewID = MyBase.Columns("DataviewID")
    If columnDataviewID IsNot Nothing Then
      columnDataviewID.DataSourceColumnID = New Guid("0c647ef0-dd6d-442d-b204-48661174a271")
      columnDataviewID.ColumnType = ColumnType.DBColumn
      ' Not required, because a rule may have no data view. The derived import logic sets this
      ' field to Nothing before it removes the old filter.
      columnDataviewID.DBIsRequired = False
    End If
    columnIsFixed = MyBase.Columns("IsFixed")
    If columnIsFixed IsNot Nothing Then
      columnIsFixed.DataSourceColumnID = New Guid("851750ea-82da-4616-9721-b74bd3c43f44")
      columnIsFixed.ColumnType = ColumnType.DBColumn
      columnIsFixed.DBIsRequired = True
    End If
    columnLastModifiedBy = MyBase.Columns("LastModifiedBy")
    If columnLastModifiedBy IsNot Nothing Then
      columnLastModifiedBy.DataSourceColumnID = New Guid("1800d9e2-b6fc-4503-b2b0-039b31841d32")
      columnLastModifiedBy.ColumnType = ColumnType.DBColumn
      columnLastModifiedBy.DBIsRequired = False
    End If
    columnLastModifiedDate = MyBase.Columns("LastModifiedDate")
    If columnLastModifiedDate IsNot Nothing Then
      columnLastModifiedDate.DataSourceColumnID = New Guid("62f523a4-8d55-4bf7-afcc-fb2d88ebee8c")
      columnLastModifiedDate.ColumnType = ColumnType.DBColumn
      columnLastModifiedDate.DBIsRequired = False
    End If
    columnMessageText = MyBase.Columns("MessageText")
    If columnMessageText IsNot Nothing Then
      columnMessageText.DataSourceColumnID = New Guid("bed0aad1-3a48-4959-8863-cb2fae06e9c3")
      columnMessageText.ColumnType = ColumnType.DBColumn
      columnMessageText.DBIsRequired = False
    End If
    columnRuleEnforcementLevel = MyBase.Columns("RuleEnforcementLevel")
    If columnRuleEnforcementLevel IsNot Nothing Then
      columnRuleEnforcementLevel.DataSourceColumnID = New Guid("16a18dcf-8c88-46b2-8572-2687be569895")
      columnRuleEnforcementLevel.ColumnType = ColumnType.DBColumn
      columnRuleEnforcementLevel.DBIsRequired = False
    End If
    columnRuleType = MyBase.Columns("RuleType")
    If columnRuleType IsNot Nothing Then
      columnRuleType.DataSourceColumnID = New Guid("62a9475c-9da4-4986-a76f-545ee7dae9bf")
      columnRuleType.ColumnType = ColumnType.DBColumn
      columnRuleType.DBIsRequired = False
    End If
    columnScreenContext = MyBase.Columns("ScreenContext")
    If columnScreenContext IsNot Nothing Then
      columnScreenContext.DataSourceColumnID = New Guid("8b7b1da6-071e-41e4-a351-fdbae33e05a4")
      columnScreenContext.ColumnType = ColumnType.DBColumn
      columnScreenContext.DBIsRequired = False
    End If
    columnTypeOfFilteringToUse = MyBase.Columns("TypeOfFilteringToUse")
    If columnTypeOfFilteringToUse IsNot Nothing Then
      columnTypeOfFilteringToUse.DataSourceColumnID = New Guid("1e485a36-4af6-4c4b-9cdc-f7d346338575")
      columnTypeOfFilteringToUse.ColumnType = ColumnType.DBColumn
      ' Required and typed as Byte in InitClass. The derived default sets it to the in-memory
      ' filtering option for each new row.
      columnTypeOfFilteringToUse.DBIsRequired = True
    End If
  End Sub

  ''' <summary>
  ''' Runs once from the constructor. It creates every column in a fixed order, adds the key
  ''' constraint, and then calls InitVars.
  ''' </summary>
  Private Sub InitClass()
    ' This allows columns to be removed from the table later. It is one reason InitVars has to
    ' cope with a column name that returns Nothing.
    Me.CanRemoveColumnsNotNeeded = True
    ' Arguments in order are: column name, .NET type, Nothing where an expression could go,
    ' element mapping for XML, and the column's source Guid.
    columnAppliesToModifiedData = New FENSALIXDataColumn("AppliesToModifiedData", GetType(System.Boolean), Nothing, MappingType.Element, New Guid("f346b0bb-3f66-435a-8c0c-7c78bbc708b3"))
    MyBase.Columns.Add(columnAppliesToModifiedData)
    columnAppliesToModifiedData.ColumnType = ColumnType.DBColumn
    columnAppliesToModifiedData.DBIsRequired = True
    columnAppliesToNewData = New FENSALIXDataColumn("AppliesToNewData", GetType(System.Boolean), Nothing, MappingType.Element, New Guid("999c6904-f1ea-42ab-8d33-ef19f4bc5551"))
    MyBase.Columns.Add(columnAppliesToNewData)
    columnAppliesToNewData.ColumnType = ColumnType.DBColumn
    columnAppliesToNewData.DBIsRequired = True
    columnCreatedBy = New FENSALIXDataColumn("CreatedBy", GetType(System.String), Nothing, MappingType.Element, New Guid("387cc919-1aab-44f4-9114-3ad352cd5db0"))
    MyBase.Columns.Add(columnCreatedBy)
    columnCreatedBy.ColumnType = ColumnType.DBColumn
    columnCreatedBy.DBIsRequired = False
    ' CreatedBy holds at most 50 characters, and the derived default fills it from the current
    ' user name.
    columnCreatedBy.MaxLength = 50
    columnCreatedDate = New FENSALIXDataColumn("CreatedDate", GetType(System.DateTime), Nothing, MappingType.Element, New Guid("671f416f-969c-4acd-8e9c-13000509ea42"))
    MyBase.Columns.Add(columnCreatedDate)
    columnCreatedDate.ColumnType = ColumnType.DBColumn
    columnCreatedDate.DBIsRequired = False
    columnDataSourceCaption = New FENSALIXDataColumn("DataSourceCaption", GetType(System.String), Nothing, MappingType.Element, New Guid("4a660a90-e7fd-4ba8-940b-5c14b664ec64"))
    MyBase.Columns.Add(columnDataSourceCaption)
    columnDataSourceCaption.ColumnType = ColumnType.DBColumn
    columnDataSourceCaption.DBIsRequired = False
    ' The caption can be up to 128 characters, the longest limit here apart from MessageText and
    ' ScreenContext.
    columnDataSourceCaption.MaxLength = 128
    columnDataSourceID = New FENSALIXDataColumn("DataSourceID", GetType(System.Guid), Nothing, MappingType.Element, New Guid("855dfff1-6e0a-42ad-a243-e97c45b68934"))
    MyBase.Columns.Add(columnDataSourceID)
    columnDataSourceID.ColumnType = ColumnType.DBColumn
    columnDataSourceID.DBIsRequired = True
    columnDataValidationRuleID = New FENSALIXDataColumn("DataValidationRuleID", GetType(System.Guid), Nothing, MappingType.Element, New Guid("c445d238-0e36-425a-a171-2e7fbcd3aebe"))
    MyBase.Columns.Add(columnDataValidationRuleID)
    columnDataValidationRuleID.ColumnType = ColumnType.DBColumn
    columnDataValidationRuleID.DBIsRequired = True
    ' Rows cannot hold DBNull in the key column. Adding a row without a DataValidationRuleID
    ' raises an error in the table instead of at the database.
    columnDataValidationRuleID.AllowDBNull = False
    columnDataviewID = New FENSALIXDataColumn("DataviewID", GetType(System.Guid), Nothing, MappingType.Element, New Guid("0c647ef0-dd6d-442d-b204-48661174a271"))
    MyBase.Columns.Add(columnDataviewID)
    columnDataviewID.ColumnType = ColumnType.DBColumn
    columnDataviewID.DBIsRequired = False
    columnIsFixed = New FENSALIXDataColumn("IsFixed", GetType(System.Boolean), Nothing, MappingType.Element, New Guid("851750ea-82da-4616-9721-b74bd3c43f44"))
    MyBase.Columns.Add(columnIsFixed)
    columnIsFixed.ColumnType = ColumnType.DBColumn
    columnIsFixed.DBIsRequired = True
    columnLastModifiedBy = New FENSALIXDataColumn("LastModifiedBy", GetType(System.String), Nothing, MappingType.Element, New Guid("1800d9e2-b6fc-4503-b2b0-039b31841d32"))
    MyBase.Columns.Add(columnLastModifiedBy)
    columnLastModifiedBy.ColumnType = ColumnType.DBColumn
    columnLastModifiedBy.DBIsRequired = False
    columnLastModifiedBy.MaxLength = 50
    columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(System.DateTime), Nothing, MappingType.Element, New Guid("62f523a4-8d55-4bf7-afcc-fb2d88ebee8c"))
    MyBase.Columns.Add(columnLastModifiedDate)
    columnLastModifiedDate.ColumnType = ColumnType.DBColumn
    columnLastModifiedDate.DBIsRequired = False
    columnMessageText = New FENSALIXDataColumn("MessageText", GetType(System.String), Nothing, MappingType.Element, New Guid("bed0aad1-3a48-4959-8863-cb2fae06e9c3"))
    MyBase.Columns.Add(columnMessageText)
    columnMessageText.ColumnType = ColumnType.DBColumn
    columnMessageText.DBIsRequired = False
    ' MessageText allows up to 255 characters. The derived GetRuleDescriptionForMessageFromRow
    ' cuts it further to 50, so a 200 character message comes back shortened.
    columnMessageText.MaxLength = 255
    columnRuleEnforcementLevel = New FENSALIXDataColumn("RuleEnforcementLevel", GetType(System.String), Nothing, MappingType.Element, New Guid("16a18dcf-8c88-46b2-8572-2687be569895"))
    MyBase.Columns.Add(columnRuleEnforcementLevel)
    columnRuleEnforcementLevel.ColumnType = ColumnType.DBColumn
    columnRuleEnforcementLevel.DBIsRequired = False
    columnRuleEnforcementLevel.MaxLength = 50
    columnRuleType = New FENSALIXDataColumn("RuleType", GetType(System.String), Nothing, MappingType.Element, New Guid("62a9475c-9da4-4986-a76f-545ee7dae9bf"))
    MyBase.Columns.Add(columnRuleType)
    columnRuleType.ColumnType = ColumnType.DBColumn
    columnRuleType.DBIsRequired = False
    ' RuleType and RuleEnforcementLevel are stored as strings of up to 50 characters, even though
    ' the derived defaults assign enum values through the row properties.
    columnRuleType.MaxLength = 50
    columnScreenContext = New FENSALIXDataColumn("ScreenContext", GetType(System.String), Nothing, MappingType.Element, New Guid("8b7b1da6-071e-41e4-a351-fdbae33e05a4"))
    MyBase.Columns.Add(columnScreenContext)
    columnScreenContext.ColumnType = ColumnType.DBColumn
    columnScreenContext.DBIsRequired = False
    ' ScreenContext has the largest limit in the table, 1000 characters.
    columnScreenContext.MaxLength = 1000
    ' Stored as a single byte, so any filtering option kept in this column must fit the range 0 to
    ' 255.
    columnTypeOfFilteringToUse = New FENSALIXDataColumn("TypeOfFilteringToUse", GetType(System.Byte), Nothing, MappingType.Element, New Guid("1e485a36-4af6-4c4b-9cdc-f7d346338575"))
    MyBase.Columns.Add(columnTypeOfFilteringToUse)
    columnTypeOfFilteringToUse.ColumnType = ColumnType.DBColumn
    columnTypeOfFilteringToUse.DBIsRequired = True
    ' The final True makes this the primary key. Rows.Find needs that key, and adding a second row
    ' with the same DataValidationRuleID raises a constraint error.
    Me.Constraints.Add(New UniqueConstraint("PK_FENSALIX_DataValidationRule", New DataColumn() {columnDataValidationRuleID}, True))
    ' All fields already point at this table at this point, so the marker check in InitVars
    ' returns straight away. Its full path runs only when the fields are stale.
    InitVars()
  End Sub

#End Region 'baseFENSALIX_DataValidationRuleDataTable Initialization

  ''' <summary>
  ''' Creates a new row from an existing row.
  ''' </summary>
  ''' <param name="builder">The row to grab the values from.</param>
  ''' <returns>A FENSALIXDataRow</returns>
  Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
    ' ADO.NET calls this for every row the table creates, so every row is a
    ' FENSALIX_DataValidationRuleRow. The casts in FindByDataValidationRuleID and in the derived
    ' table depend on this.
    Return New FENSALIX_DataValidationRuleRow(builder)
  End Function

#Region " FindBy, and other Search functions go here "
  ''' <summary>
  ''' Searches only rows already loaded into this table, using the primary key index. An ID that is
  ''' not present returns Nothing rather than throwing, and no database query is made.
  ''' </summary>
  Public Function FindByDataValidationRuleID(DataValidationRuleID As Guid) As FENSALIX_DataValidationRuleRow
    ' The cast cannot fail, because NewRowFromBuilder makes every row in this table a
    ' FENSALIX_DataValidationRuleRow.
    Return CType(Rows.Find(New Object() {DataValidationRuleID}), FENSALIX_DataValidationRuleRow)
  End Function

#End Region 'FindBy, and other Search functions go here  

#Region " Link Properties for accessing Parent DataRows from this table's DataRows. "
  ''' <summary>
  ''' Each link property parses a fixed Guid on every call. Callers compare these values to identify
  ''' a link, so the same link always yields an equal value.
  ''' </summary>
  Public Shared ReadOnly Property LinkFENSALIX_DataValidationRuleToFENSALIX_DataSource() As Guid
    Get
      Return New Guid("44ce2aa9-3228-4699-bb74-44dd63b35fb7")
    End Get
  End Property

  ''' <summary>
  ''' Unlike the other two links, the name places the list item on the left and this table on the
  ''' right.
  ''' </summary>
  Public Shared ReadOnly Property LinkFENSALIX_ListItemToFENSALIX_DataValidationRule() As Guid
    Get
      Return New Guid("f63a4d63-8c16-4c8f-9c91-71a11731e22f")
    End Get
  End Property

  ''' <summary>
  ''' This Guid identifies the link between a rule and its data view, which is the same relationship
  ''' held in the DataviewID column.
  ''' </summary>
  Public Shared ReadOnly Property LinkFENSALIX_DataValidationRuleToFENSALIX_DataView() As Guid
    Get
      Return New Guid("fe14c70d-1461-4b85-bc08-1168af04b9a6")
    End Get
  End Property

#End Region 'Link Properties for accessing Parent DataRows from this table's DataRows.
End Class
