''' <summary>
''' Defines an in-memory table schema and its typed row class for rows holding a field's order,
''' start position and length, its data source and OLE DB column names, an XML attribute name and an
''' XPath, plus links to a definition and a line format. The constructor runs InitClass, which
''' creates all fifteen columns with their .NET types, length limits and per-column Guid
''' identifiers, makes FileImportDefinitionFieldID the primary key and then calls InitVars. InitVars
''' and eight lazily resolving column getters keep the private column fields pointing at columns
''' owned by this table. The row class reads and writes each of its fifteen values through those
''' column getters, converting on read with CCCDataTypeConverter and writing through
''' CCCDataSetLibrary.SetRowItemData.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class baseCCC_FileImportDefinition_FieldDataTable
	Inherits FENSALIXTypedDataTableBase(Of CCC_FileImportDefinition_FieldRow, EvlaVan.TorbeRel.VallaDor.DataAccess.FENSALIXDataTableAdapter)

  ''' <summary>
  ''' Cached column references. InitClass creates them, InitVars re-binds them by name, and eight of
  ''' the column properties below also re-resolve their own field on demand.
  ''' </summary>
  Private columnDataSourceColumnName As CCCDataColumn
  Private columnFieldLength As CCCDataColumn
  Private columnFieldOrder As CCCDataColumn
  Private columnFieldStartPosition As CCCDataColumn
  Private columnFileImportDefinitionFieldID As CCCDataColumn
  Private columnFileImportDefinitionID As CCCDataColumn
  Private columnFileImportDefinitionLineFormatDescription As CCCDataColumn
  Private columnFileImportDefinitionLineFormatID As CCCDataColumn
  Private columnFileImportDefinitionName As CCCDataColumn
  Private columnIsOneOfUniqueFields As CCCDataColumn
  Private columnIsRequiredField As CCCDataColumn
  Private columnLastModifiedDate As CCCDataColumn
  Private columnOLEDBColumnName As CCCDataColumn
  Private columnXmlValueAttribute As CCCDataColumn
  Private columnXmlXpathForValueElement As CCCDataColumn

	''' <summary>
	''' Passes every column change straight to the base handler; code added here would run for every
	''' change to any column of any row in this table.
	''' </summary>
	Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
    MyBase.OnColumnChanged(e)
  End Sub

  ''' <summary>
  ''' Friend, so only code in this assembly can create the table. The table name goes to the base
  ''' first, and InitClass then builds the whole schema before the object is used.
  ''' </summary>
  Friend Sub New()
    MyBase.New("FENSALIX_FileImportDefinition_Field")
    Me.InitClass()
  End Sub

  ''' <summary>
  ''' Builds a new Guid from the same literal on each call, so every read returns an equal value.
  ''' </summary>
  Public Overrides ReadOnly Property DataSourceID As Guid
    Get
      Return New Guid("8e1efa0c-1d6f-48f3-a946-0be920aafe6a")
    End Get
  End Property

  ''' <summary>
  ''' Returns the field directly with no lookup, so the result is whatever InitClass or InitVars
  ''' last stored; the same holds for the six other getters written this way.
  ''' </summary>
  Public ReadOnly Property DataSourceColumnNameColumn As CCCDataColumn
    Get
      Return columnDataSourceColumnName
    End Get
  End Property

  Public ReadOnly Property FieldLengthColumn As CCCDataColumn
    Get
      ' Re-resolves by name when the cached column is missing or attached to another table, so
      ' callers get this table's column even after the field has gone stale.
      If ((Me.columnFieldLength Is Nothing) OrElse (Me.columnFieldLength.Table IsNot Me)) Then
        Me.columnFieldLength = MyBase.FindColumn("FieldLength", True)
      End If
      Return Me.columnFieldLength
    End Get
  End Property

  ''' <summary>
  ''' FieldOrder is an Integer column, so unlike FieldLength and FieldStartPosition it is not
  ''' limited to the Int16 range.
  ''' </summary>
  Public ReadOnly Property FieldOrderColumn As CCCDataColumn
    Get
      If ((Me.columnFieldOrder Is Nothing) OrElse (Me.columnFieldOrder.Table IsNot Me)) Then
        Me.columnFieldOrder = MyBase.FindColumn("FieldOrder", True)
      End If
      Return Me.columnFieldOrder
    End Get
  End Property

  ''' <summary>
  ''' Resolved lazily in the same way as FieldLengthColumn; the result is written back to the field,
  ''' so later calls skip FindColumn while the column stays on this table.
  ''' </summary>
  Public ReadOnly Property FieldStartPositionColumn As CCCDataColumn
    Get
      If ((Me.columnFieldStartPosition Is Nothing) OrElse (Me.columnFieldStartPosition.Table IsNot Me)) Then
        Me.columnFieldStartPosition = MyBase.FindColumn("FieldStartPosition", True)
      End If
      Return Me.columnFieldStartPosition
    End Get
  End Property

  ''' <summary>
  ''' Returns the primary key column that FindByFileImportDefinitionFieldID searches on, without any
  ''' lookup.
  ''' </summary>
  Public ReadOnly Property FileImportDefinitionFieldIDColumn As CCCDataColumn
    Get
      Return columnFileImportDefinitionFieldID
    End Get
  End Property

  ''' <summary>
  ''' One of the three columns given ColumnType 2; the lazy lookup here goes through FindColumn by
  ''' its exact name.
  ''' </summary>
  Public ReadOnly Property FileImportDefinitionIDColumn As CCCDataColumn
    Get
      If ((Me.columnFileImportDefinitionID Is Nothing) OrElse (Me.columnFileImportDefinitionID.Table IsNot Me)) Then
        Me.columnFileImportDefinitionID = MyBase.FindColumn("FileImportDefinitionID", True)
      End If
      Return Me.columnFileImportDefinitionID
    End Get
  End Property

  Public ReadOnly Property FileImportDefinitionLineFormatDescriptionColumn As CCCDataColumn
    Get
      Return columnFileImportDefinitionLineFormatDescription
    End Get
  End Property

  Public ReadOnly Property FileImportDefinitionLineFormatIDColumn As CCCDataColumn
    Get
      Return columnFileImportDefinitionLineFormatID
    End Get
  End Property

  Public ReadOnly Property FileImportDefinitionNameColumn As CCCDataColumn
    Get
      Return columnFileImportDefinitionName
    End Get
  End Property

  Public ReadOnly Property IsOneOfUniqueFieldsColumn As CCCDataColumn
    Get
      Return columnIsOneOfUniqueFields
    End Get
  End Property

  Public ReadOnly Property IsRequiredFieldColumn As CCCDataColumn
    Get
      Return columnIsRequiredField
    End Get
  End Property

  ''' <summary>
  ''' LastModifiedDate holds a Date value and is marked not required in both InitClass and InitVars.
  ''' </summary>
  Public ReadOnly Property LastModifiedDateColumn As CCCDataColumn
    Get
      If ((Me.columnLastModifiedDate Is Nothing) OrElse (Me.columnLastModifiedDate.Table IsNot Me)) Then
        Me.columnLastModifiedDate = MyBase.FindColumn("LastModifiedDate", True)
      End If
      Return Me.columnLastModifiedDate
    End Get
  End Property

  ''' <summary>
  ''' Backs a String column limited to 255 characters in InitClass.
  ''' </summary>
  Public ReadOnly Property OLEDBColumnNameColumn As CCCDataColumn
    Get
      If ((Me.columnOLEDBColumnName Is Nothing) OrElse (Me.columnOLEDBColumnName.Table IsNot Me)) Then
        Me.columnOLEDBColumnName = MyBase.FindColumn("OLEDBColumnName", True)
      End If
      Return Me.columnOLEDBColumnName
    End Get
  End Property

  Public ReadOnly Property XmlValueAttributeColumn As CCCDataColumn
    Get
      If ((Me.columnXmlValueAttribute Is Nothing) OrElse (Me.columnXmlValueAttribute.Table IsNot Me)) Then
        Me.columnXmlValueAttribute = MyBase.FindColumn("XmlValueAttribute", True)
      End If
      Return Me.columnXmlValueAttribute
    End Get
  End Property

  ''' <summary>
  ''' Backs a String column limited to 255 characters, like XmlValueAttribute and OLEDBColumnName.
  ''' </summary>
  Public ReadOnly Property XmlXpathForValueElementColumn As CCCDataColumn
    Get
      If ((Me.columnXmlXpathForValueElement Is Nothing) OrElse (Me.columnXmlXpathForValueElement.Table IsNot Me)) Then
        Me.columnXmlXpathForValueElement = MyBase.FindColumn("XmlXpathForValueElement", True)
      End If
      Return Me.columnXmlXpathForValueElement
    End Get
  End Property

  ''' <summary>
  ''' Re-binds every column field by name and re-applies each column's identifier, ColumnType and
  ''' DBIsRequired, using the same values InitClass assigns. MaxLength and AllowDBNull are not set
  ''' here, so the looked-up columns keep whatever they already carry.
  ''' </summary>
  Public Overrides Sub InitVars()
    ' The DataSourceColumnName field acts as the single check for all fifteen: the whole block
    ' runs only when that column belongs to a different table, and is skipped otherwise.
    If (Me.columnDataSourceColumnName.Table IsNot Me) Then
      ' The Columns indexer yields Nothing for a name it does not hold, and each If below then
      ' skips that column's setup and leaves its field Nothing; a column that exists but is not a
      ' CCCDataColumn fails this cast.
      Me.columnDataSourceColumnName = CType(Me.Columns("DataSourceColumnName"),CCCDataColumn)
      If Me.columnDataSourceColumnName IsNot Nothing Then
        Me.columnDataSourceColumnName.DataSourceColumnID = New Guid("6f930759-41a3-4ebd-9f30-0a7466eb4fff")
        Me.columnDataSourceColumnName.ColumnType = CType(1,ColumnType)
        ' CType(0, Boolean?) gives False and CType(1, Boolean?) gives True, so each 0 or 1 below
        ' maps to a not-required or required flag.
        Me.columnDataSourceColumnName.DBIsRequired = CType(0,Boolean?)
      End If
      Me.columnFieldLength = CType(Me.Columns("FieldLength"),CCCDataColumn)
      If Me.columnFieldLength IsNot Nothing Then
        Me.columnFieldLength.DataSourceColumnID = New Guid("b377c15f-039b-4560-91d2-2b4b4cd02734")
        Me.columnFieldLength.ColumnType = CType(1,ColumnType)
        Me.columnFieldLength.DBIsRequired = CType(0,Boolean?)
      End If
      Me.columnFieldOrder = CType(Me.Columns("FieldOrder"),CCCDataColumn)
      If Me.columnFieldOrder IsNot Nothing Then
        Me.columnFieldOrder.DataSourceColumnID = New Guid("77b65174-3cc8-4eb6-b524-45eeee875adf")
        Me.columnFieldOrder.ColumnType = CType(1,ColumnType)
        Me.columnFieldOrder.DBIsRequired = CType(0,Boolean?)
      End If
      Me.columnFieldStartPosition = CType(Me.Columns("FieldStartPosition"),CCCDataColumn)
      If Me.columnFieldStartPosition IsNot Nothing Then
        Me.columnFieldStartPosition.DataSourceColumnID = New Guid("398fe350-0883-4b09-b540-ff49dbb2fb80")
        Me.columnFieldStartPosition.ColumnType = CType(1,ColumnType)
        Me.columnFieldStartPosition.DBIsRequired = CType(0,Boolean?)
      End If
      Me.columnFileImportDefinitionFieldID = CType(Me.Columns("FileImportDefinitionFieldID"),CCCDataColumn)
      If Me.columnFileImportDefinitionFieldID IsNot Nothing Then
        Me.columnFileImportDefinitionFieldID.DataSourceColumnID = New Guid("e0737a6f-f562-4948-820f-f8a04384dbd6")
        Me.columnFileImportDefinitionFieldID.ColumnType = CType(1,ColumnType)
        ' The primary key column is one of four marked required, along with
        ' FileImportDefinitionLineFormatID, IsOneOfUniqueFields and IsRequiredField.
        Me.columnFileImportDefinitionFieldID.DBIsRequired = CType(1,Boolean?)
      End If
      Me.columnFileImportDefinitionID = CType(Me.Columns("FileImportDefinitionID"),CCCDataColumn)
      If Me.columnFileImportDefinitionID IsNot Nothing Then
        Me.columnFileImportDefinitionID.DataSourceColumnID = New Guid("9e1bc958-d553-4bde-819f-34eaf7d32e61")
        ' Only FileImportDefinitionID, FileImportDefinitionLineFormatDescription and
        ' FileImportDefinitionName get ColumnType 2; every other column gets 1, and both methods
        ' must agree on this.
        Me.columnFileImportDefinitionID.ColumnType = CType(2,ColumnType)
        Me.columnFileImportDefinitionID.DBIsRequired = CType(0,Boolean?)
      End If
      Me.columnFileImportDefinitionLineFormatDescription = CType(Me.Columns("FileImportDefinitionLineFormatDescription"),CCCDataColumn)
      If Me.columnFileImportDefinitionLineFormatDescription IsNot Nothing Then
        Me.columnFileImportDefinitionLineFormatDescription.DataSourceColumnID = New Guid("b79b5223-6da2-4b37-8b61-b1408e2a0659")
        Me.columnFileImportDefinitionLineFormatDescription.ColumnType = CType(2,ColumnType)
        Me.columnFileImportDefinitionLineFormatDescription.DBIsRequired = CType(0,Boolean?)
      End If
      Me.columnFileImportDefinitionLineFormatID = CType(Me.Columns("FileImportDefinitionLineFormatID"),CCCDataColumn)
      If Me.columnFileImportDefinitionLineFormatID IsNot Nothing Then
        Me.columnFileImportDefinitionLineFormatID.DataSourceColumnID = New Guid("07063cf2-fc33-4d1a-9993-d59d251d1b3a")
        Me.columnFileImportDefinitionLineFormatID.ColumnType = CType(1,ColumnType)
        Me.columnFileImportDefinitionLineFormatID.DBIsRequired = CType(1,Boolean?)
      End If
      Me.columnFileImportDefinitionName = CType(Me.Columns("FileImportDefinitionName"),CCCDataColumn)
      If Me.columnFileImportDefinitionName IsNot Nothing Then
        Me.columnFileImportDefinitionName.DataSourceColumnID = New Guid("bb731d0f-0f6c-4fd1-a9da-92d299e54c36")
        Me.columnFileImportDefinitionName.ColumnType = CType(2,ColumnType)
        Me.columnFileImportDefinitionName.DBIsRequired = CType(0,Boolean?)
      End If
      Me.columnIsOneOfUniqueFields = CType(Me.Columns("IsOneOfUniqueFields"),CCCDataColumn)
      If Me.columnIsOneOfUniqueFields IsNot Nothing Then
        Me.columnIsOneOfUniqueFields.DataSourceColumnID = New Guid("5f26a4d7-44af-4d00-b9e1-837f3148fb53")
        Me.columnIsOneOfUniqueFields.ColumnType = CType(1,ColumnType)
        Me.columnIsOneOfUniqueFields.DBIsRequired = CType(1,Boolean?)
      End If
      Me.columnIsRequiredField = CType(Me.Columns("IsRequiredField"),CCCDataColumn)
      If Me.columnIsRequiredField IsNot Nothing Then
        Me.columnIsRequiredField.DataSourceColumnID = New Guid("4453f56e-09f5-4efc-860a-075eabff2676")
        Me.columnIsRequiredField.ColumnType = CType(1,ColumnType)
        Me.columnIsRequiredField.DBIsRequired = CType(1,Boolean?)
      End If
      Me.columnLastModifiedDate = CType(Me.Columns("LastModifiedDate"),CCCDataColumn)
      If Me.columnLastModifiedDate IsNot Nothing Then
        Me.columnLastModifiedDate.DataSourceColumnID = New Guid("07b19ae1-2a2b-44b3-b910-67bea4cc5c8c")
        Me.columnLastModifiedDate.ColumnType = CType(1,ColumnType)
        Me.columnLastModifiedDate.DBIsRequired = CType(0,Boolean?)
      End If
      Me.columnOLEDBColumnName = CType(Me.Columns("OLEDBColumnName"),CCCDataColumn)
      If Me.columnOLEDBColumnName IsNot Nothing Then
        Me.columnOLEDBColumnName.DataSourceColumnID = New Guid("2e4c8493-fe36-4aed-b2e7-3c098fb04d84")
        Me.columnOLEDBColumnName.ColumnType = CType(1,ColumnType)
        Me.columnOLEDBColumnName.DBIsRequired = CType(0,Boolean?)
      End If
      Me.columnXmlValueAttribute = CType(Me.Columns("XmlValueAttribute"),CCCDataColumn)
      If Me.columnXmlValueAttribute IsNot Nothing Then
        Me.columnXmlValueAttribute.DataSourceColumnID = New Guid("fa3da56a-1dbf-410d-81c6-4e08fb61b8fe")
        Me.columnXmlValueAttribute.ColumnType = CType(1,ColumnType)
        Me.columnXmlValueAttribute.DBIsRequired = CType(0,Boolean?)
      End If
      Me.columnXmlXpathForValueElement = CType(Me.Columns("XmlXpathForValueElement"),CCCDataColumn)
      If Me.columnXmlXpathForValueElement IsNot Nothing Then
        Me.columnXmlXpathForValueElement.DataSourceColumnID = New Guid("f56700e6-c9fa-419c-ba98-437a71d8c388")
        Me.columnXmlXpathForValueElement.ColumnType = CType(1,ColumnType)
        Me.columnXmlXpathForValueElement.DBIsRequired = CType(0,Boolean?)
      End If
    End If
  End Sub

  ''' <summary>
  ''' Builds the schema in a fixed order: each column is created, added to Columns and then
  ''' configured, then the primary key is added, and InitVars runs last. Right after this, the
  ''' DataSourceColumnName column already belongs to this table, so that first InitVars call leaves
  ''' the fields as they are.
  ''' </summary>
  Private Sub InitClass()
    Me.CanRemoveColumnsNotNeeded = True
    ' Each column is created with its name, its .NET type and a fixed Guid identifier; InitVars
    ' later re-applies that same Guid to the column of the same name.
    Me.columnDataSourceColumnName = New CCCDataColumn("DataSourceColumnName", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("6f930759-41a3-4ebd-9f30-0a7466eb4fff"))
    Me.Columns.Add(Me.columnDataSourceColumnName)
    Me.columnDataSourceColumnName.ColumnType = CType(1,ColumnType)
    Me.columnDataSourceColumnName.DBIsRequired = CType(0,Boolean?)
    ' A DataColumn with MaxLength 128 rejects a 129-character string when it is assigned, so input
    ' longer than the limit fails here before any database write.
    Me.columnDataSourceColumnName.MaxLength = 128
    ' Int16 holds -32768 to 32767, so a field length of 40000 cannot be stored; FieldStartPosition
    ' has the same range.
    Me.columnFieldLength = New CCCDataColumn("FieldLength", GetType(System.Int16), Nothing, System.Data.MappingType.Element, New Guid("b377c15f-039b-4560-91d2-2b4b4cd02734"))
    Me.Columns.Add(Me.columnFieldLength)
    Me.columnFieldLength.ColumnType = CType(1,ColumnType)
    Me.columnFieldLength.DBIsRequired = CType(0,Boolean?)
    Me.columnFieldOrder = New CCCDataColumn("FieldOrder", GetType(Integer), Nothing, System.Data.MappingType.Element, New Guid("77b65174-3cc8-4eb6-b524-45eeee875adf"))
    Me.Columns.Add(Me.columnFieldOrder)
    Me.columnFieldOrder.ColumnType = CType(1,ColumnType)
    Me.columnFieldOrder.DBIsRequired = CType(0,Boolean?)
    Me.columnFieldStartPosition = New CCCDataColumn("FieldStartPosition", GetType(System.Int16), Nothing, System.Data.MappingType.Element, New Guid("398fe350-0883-4b09-b540-ff49dbb2fb80"))
    Me.Columns.Add(Me.columnFieldStartPosition)
    Me.columnFieldStartPosition.ColumnType = CType(1,ColumnType)
    Me.columnFieldStartPosition.DBIsRequired = CType(0,Boolean?)
    ' The key column uses Guid values, so new rows need a Guid assigned before they can be added
    ' under the primary key.
    Me.columnFileImportDefinitionFieldID = New CCCDataColumn("FileImportDefinitionFieldID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("e0737a6f-f562-4948-820f-f8a04384dbd6"))
    Me.Columns.Add(Me.columnFileImportDefinitionFieldID)
    Me.columnFileImportDefinitionFieldID.ColumnType = CType(1,ColumnType)
    Me.columnFileImportDefinitionFieldID.DBIsRequired = CType(1,Boolean?)
    ' The key column is the only one with AllowDBNull set to False in this method, so a row
    ' without a FileImportDefinitionFieldID value is rejected when it is added.
    Me.columnFileImportDefinitionFieldID.AllowDBNull = False
    Me.columnFileImportDefinitionID = New CCCDataColumn("FileImportDefinitionID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("9e1bc958-d553-4bde-819f-34eaf7d32e61"))
    Me.Columns.Add(Me.columnFileImportDefinitionID)
    Me.columnFileImportDefinitionID.ColumnType = CType(2,ColumnType)
    Me.columnFileImportDefinitionID.DBIsRequired = CType(0,Boolean?)
    Me.columnFileImportDefinitionLineFormatDescription = New CCCDataColumn("FileImportDefinitionLineFormatDescription", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("b79b5223-6da2-4b37-8b61-b1408e2a0659"))
    Me.Columns.Add(Me.columnFileImportDefinitionLineFormatDescription)
    Me.columnFileImportDefinitionLineFormatDescription.ColumnType = CType(2,ColumnType)
    Me.columnFileImportDefinitionLineFormatDescription.DBIsRequired = CType(0,Boolean?)
    ' The description is capped at 100 characters, and FileImportDefinitionName below is capped at
    ' 50.
    Me.columnFileImportDefinitionLineFormatDescription.MaxLength = 100
    Me.columnFileImportDefinitionLineFormatID = New CCCDataColumn("FileImportDefinitionLineFormatID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("07063cf2-fc33-4d1a-9993-d59d251d1b3a"))
    Me.Columns.Add(Me.columnFileImportDefinitionLineFormatID)
    Me.columnFileImportDefinitionLineFormatID.ColumnType = CType(1,ColumnType)
    Me.columnFileImportDefinitionLineFormatID.DBIsRequired = CType(1,Boolean?)
    Me.columnFileImportDefinitionName = New CCCDataColumn("FileImportDefinitionName", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("bb731d0f-0f6c-4fd1-a9da-92d299e54c36"))
    Me.Columns.Add(Me.columnFileImportDefinitionName)
    Me.columnFileImportDefinitionName.ColumnType = CType(2,ColumnType)
    Me.columnFileImportDefinitionName.DBIsRequired = CType(0,Boolean?)
    Me.columnFileImportDefinitionName.MaxLength = 50
    ' Both flag columns hold Boolean values and are marked required through DBIsRequired.
    Me.columnIsOneOfUniqueFields = New CCCDataColumn("IsOneOfUniqueFields", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("5f26a4d7-44af-4d00-b9e1-837f3148fb53"))
    Me.Columns.Add(Me.columnIsOneOfUniqueFields)
    Me.columnIsOneOfUniqueFields.ColumnType = CType(1,ColumnType)
    Me.columnIsOneOfUniqueFields.DBIsRequired = CType(1,Boolean?)
    Me.columnIsRequiredField = New CCCDataColumn("IsRequiredField", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("4453f56e-09f5-4efc-860a-075eabff2676"))
    Me.Columns.Add(Me.columnIsRequiredField)
    Me.columnIsRequiredField.ColumnType = CType(1,ColumnType)
    Me.columnIsRequiredField.DBIsRequired = CType(1,Boolean?)
    ' LastModifiedDate uses the Date type and is the only date column in the table.
    Me.columnLastModifiedDate = New CCCDataColumn("LastModifiedDate", GetType(Date), Nothing, System.Data.MappingType.Element, New Guid("07b19ae1-2a2b-44b3-b910-67bea4cc5c8c"))
    Me.Columns.Add(Me.columnLastModifiedDate)
    Me.columnLastModifiedDate.ColumnType = CType(1,ColumnType)
    Me.columnLastModifiedDate.DBIsRequired = CType(0,Boolean?)
    Me.columnOLEDBColumnName = New CCCDataColumn("OLEDBColumnName", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("2e4c8493-fe36-4aed-b2e7-3c098fb04d84"))
    Me.Columns.Add(Me.columnOLEDBColumnName)
    Me.columnOLEDBColumnName.ColumnType = CType(1,ColumnType)
    Me.columnOLEDBColumnName.DBIsRequired = CType(0,Boolean?)
    ' OLEDBColumnName, XmlValueAttribute and XmlXpathForValueElement share the 255-character
    ' limit.
    Me.columnOLEDBColumnName.MaxLength = 255
    Me.columnXmlValueAttribute = New CCCDataColumn("XmlValueAttribute", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("fa3da56a-1dbf-410d-81c6-4e08fb61b8fe"))
    Me.Columns.Add(Me.columnXmlValueAttribute)
    Me.columnXmlValueAttribute.ColumnType = CType(1,ColumnType)
    Me.columnXmlValueAttribute.DBIsRequired = CType(0,Boolean?)
    Me.columnXmlValueAttribute.MaxLength = 255
    Me.columnXmlXpathForValueElement = New CCCDataColumn("XmlXpathForValueElement", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("f56700e6-c9fa-419c-ba98-437a71d8c388"))
    Me.Columns.Add(Me.columnXmlXpathForValueElement)
    Me.columnXmlXpathForValueElement.ColumnType = CType(1,ColumnType)
    Me.columnXmlXpathForValueElement.DBIsRequired = CType(0,Boolean?)
    Me.columnXmlXpathForValueElement.MaxLength = 255
    ' The True argument makes this the table's primary key, which lets Rows.Find work and makes
    ' the table reject duplicates: adding a second row with a Guid already present throws a
    ' ConstraintException.
    Me.Constraints.Add(New System.Data.UniqueConstraint("PK_CCC_FileImportDefinition_Field", New System.Data.DataColumn() {Me.columnFileImportDefinitionFieldID}, True))
    ' Must come after every column exists, because InitVars looks each one up by name.
    Me.InitVars()
  End Sub

  ''' <summary>
  ''' The DataTable calls this whenever it creates a row, so every row of this table is a
  ''' CCC_FileImportDefinition_FieldRow and the cast in FindByFileImportDefinitionFieldID holds.
  ''' </summary>
  Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
    Return New CCC_FileImportDefinition_FieldRow(builder)
  End Function

  ''' <summary>
  ''' Rows.Find searches on the primary key set in InitClass, using a one-element key array, and
  ''' returns Nothing when no row has that Guid.
  ''' </summary>
  Public Function FindByFileImportDefinitionFieldID(FileImportDefinitionFieldID As Guid) As CCC_FileImportDefinition_FieldRow
    Return CType(Me.Rows.Find(New Object() {FileImportDefinitionFieldID}), CCC_FileImportDefinition_FieldRow)
  End Function

  ''' <summary>
  ''' Shared, so callers can read this link identifier without a table instance; like DataSourceID,
  ''' it is rebuilt from one literal on each call.
  ''' </summary>
  Public Shared ReadOnly Property LinkCCC_FileImportDefinition_FieldToCCC_FileImportDefinition_LineFormat As Guid
    Get
      Return New Guid("72e0db94-a364-4605-a19e-60a0e9eb84b3")
    End Get
  End Property

End Class

''' <summary>
''' Typed row for the table above: each property reads its column through the table's column getter,
''' converts the stored value to the property type and writes back through the shared library
''' helper.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class CCC_FileImportDefinition_FieldRow
	Inherits FENSALIXTypedDataRowBase(Of CCC_FileImportDefinition_FieldDataTable)

	''' <summary>
	''' Protected Friend, so rows come from the table's NewRowFromBuilder rather than from outside
	''' code.
	''' </summary>
	Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
    MyBase.New(rb)
  End Sub

  ''' <summary>
  ''' Getters read the raw item through GetItemData and convert it with CCCDataTypeConverter;
  ''' setters pass the column and value to CCCDataSetLibrary.SetRowItemData, so any checking or
  ''' change tracking on writes happens there.
  ''' </summary>
  Public Property DataSourceColumnName() As String
    Get
      Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.DataSourceColumnNameColumn))
    End Get
    Set
			CCCDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceColumnNameColumn, value)
    End Set
  End Property
  
  ''' <summary>
  ''' Exposed as Nullable(Of Short) to match the Int16 column, so values outside -32768 to 32767
  ''' cannot be passed in.
  ''' </summary>
  Public Property FieldLength() As Nullable(Of Short)
    Get
      Return CCCDataTypeConverter.Convert(Of Nullable(Of Short))(Me.GetItemData(Me.Table.FieldLengthColumn))
    End Get
    Set
			CCCDataSetLibrary.SetRowItemData(Me, Me.Table.FieldLengthColumn, value)
    End Set
  End Property
  
  ''' <summary>
  ''' Matches the Integer column, so positions beyond the Int16 limit of the neighbouring columns
  ''' are allowed here.
  ''' </summary>
  Public Property FieldOrder() As Nullable(Of Integer)
    Get
      Return CCCDataTypeConverter.Convert(Of Nullable(Of Integer))(Me.GetItemData(Me.Table.FieldOrderColumn))
    End Get
    Set
			CCCDataSetLibrary.SetRowItemData(Me, Me.Table.FieldOrderColumn, value)
    End Set
  End Property
  
  ''' <summary>
  ''' Reads through FieldStartPositionColumn, which re-resolves the column by name if the cached one
  ''' is stale.
  ''' </summary>
  Public Property FieldStartPosition() As Nullable(Of Short)
    Get
      Return CCCDataTypeConverter.Convert(Of Nullable(Of Short))(Me.GetItemData(Me.Table.FieldStartPositionColumn))
    End Get
    Set
			CCCDataSetLibrary.SetRowItemData(Me, Me.Table.FieldStartPositionColumn, value)
    End Set
  End Property
  
  ''' <summary>
  ''' Writing here changes the primary key value that FindByFileImportDefinitionFieldID matches, and
  ''' a value already used by another row in the table breaks the unique constraint.
  ''' </summary>
  Public Property FileImportDefinitionFieldID() As Nullable(Of Guid)
    Get
      Return CCCDataTypeConverter.Convert(Of Nullable(Of Guid))(Me.GetItemData(Me.Table.FileImportDefinitionFieldIDColumn))
    End Get
    Set
			CCCDataSetLibrary.SetRowItemData(Me, Me.Table.FileImportDefinitionFieldIDColumn, value)
    End Set
  End Property
  
  ''' <summary>
  ''' Reads through a lazily resolved column, so it keeps working after the table's column field has
  ''' gone stale.
  ''' </summary>
  Public Property FileImportDefinitionID() As Nullable(Of Guid)
    Get
      Return CCCDataTypeConverter.Convert(Of Nullable(Of Guid))(Me.GetItemData(Me.Table.FileImportDefinitionIDColumn))
    End Get
    Set
			CCCDataSetLibrary.SetRowItemData(Me, Me.Table.FileImportDefinitionIDColumn, value)
    End Set
  End Property
  
  ''' <summary>
  ''' The column under this property limits values to 100 characters.
  ''' </summary>
  Public Property FileImportDefinitionLineFormatDescription() As String
    Get
      Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.FileImportDefinitionLineFormatDescriptionColumn))
    End Get
    Set
			CCCDataSetLibrary.SetRowItemData(Me, Me.Table.FileImportDefinitionLineFormatDescriptionColumn, value)
    End Set
  End Property
  
  ''' <summary>
  ''' The column under this property is one of the four marked required through DBIsRequired.
  ''' </summary>
  Public Property FileImportDefinitionLineFormatID() As Nullable(Of Guid)
    Get
      Return CCCDataTypeConverter.Convert(Of Nullable(Of Guid))(Me.GetItemData(Me.Table.FileImportDefinitionLineFormatIDColumn))
    End Get
    Set
			CCCDataSetLibrary.SetRowItemData(Me, Me.Table.FileImportDefinitionLineFormatIDColumn, value)
    End Set
  End Property
  
  ''' <summary>
  ''' Backed by a column capped at 50 characters, the shortest limit in the table.
  ''' </summary>
  Public Property FileImportDefinitionName() As String
    Get
      Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.FileImportDefinitionNameColumn))
    End Get
    Set
			CCCDataSetLibrary.SetRowItemData(Me, Me.Table.FileImportDefinitionNameColumn, value)
    End Set
  End Property
  
  ''' <summary>
  ''' Nullable(Of Boolean) lets the property type carry no value, although the column itself is
  ''' marked required through DBIsRequired.
  ''' </summary>
  Public Property IsOneOfUniqueFields() As Nullable(Of Boolean)
    Get
      Return CCCDataTypeConverter.Convert(Of Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsOneOfUniqueFieldsColumn))
    End Get
    Set
			CCCDataSetLibrary.SetRowItemData(Me, Me.Table.IsOneOfUniqueFieldsColumn, value)
    End Set
  End Property
  
  ''' <summary>
  ''' Shares the pattern and required flag of IsOneOfUniqueFields.
  ''' </summary>
  Public Property IsRequiredField() As Nullable(Of Boolean)
    Get
      Return CCCDataTypeConverter.Convert(Of Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsRequiredFieldColumn))
    End Get
    Set
			CCCDataSetLibrary.SetRowItemData(Me, Me.Table.IsRequiredFieldColumn, value)
    End Set
  End Property
  
  ''' <summary>
  ''' The only Date property; it reads through the lazily resolved LastModifiedDateColumn.
  ''' </summary>
  Public Property LastModifiedDate() As Nullable(Of Date)
    Get
      Return CCCDataTypeConverter.Convert(Of Nullable(Of Date))(Me.GetItemData(Me.Table.LastModifiedDateColumn))
    End Get
    Set
			CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LastModifiedDateColumn, value)
    End Set
  End Property
  
  ''' <summary>
  ''' Backed by a column capped at 255 characters.
  ''' </summary>
  Public Property OLEDBColumnName() As String
    Get
      Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.OLEDBColumnNameColumn))
    End Get
    Set
			CCCDataSetLibrary.SetRowItemData(Me, Me.Table.OLEDBColumnNameColumn, value)
    End Set
  End Property
  
  ''' <summary>
  ''' Backed by a column capped at 255 characters and resolved lazily by name.
  ''' </summary>
  Public Property XmlValueAttribute() As String
    Get
      Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.XmlValueAttributeColumn))
    End Get
    Set
			CCCDataSetLibrary.SetRowItemData(Me, Me.Table.XmlValueAttributeColumn, value)
    End Set
  End Property
  
  ''' <summary>
  ''' The last of the fifteen properties; it follows the same read and write path as the others,
  ''' with a 255-character column limit.
  ''' </summary>
  Public Property XmlXpathForValueElement() As String
    Get
      Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.XmlXpathForValueElementColumn))
    End Get
    Set
			CCCDataSetLibrary.SetRowItemData(Me, Me.Table.XmlXpathForValueElementColumn, value)
    End Set
  End Property
  
End Class
