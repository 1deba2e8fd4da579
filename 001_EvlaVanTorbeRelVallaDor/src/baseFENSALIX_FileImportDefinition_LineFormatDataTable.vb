' Builds the schema of the line format table and gives typed access to its columns. The
' constructor names the table and calls InitClass. InitClass creates the sixteen columns with
' their types, length limits, required flags and metadata GUIDs, makes
' FileImportDefinitionLineFormatID the primary key, and then calls InitVars. InitVars rebinds the
' cached column fields by name when they no longer belong to this table instance. The column
' properties hand those fields out, and nine of them look the column up again on demand.
' NewRowFromBuilder makes the table produce typed rows, and shared properties expose fixed link
' GUIDs.
Imports System.ComponentModel


''' <summary>
''' The debugger steps over this class's members instead of into them.
''' </summary>
<DebuggerStepThrough()> _
Public Class baseFENSALIX_FileImportDefinition_LineFormatDataTable
	Inherits FENSALIXTypedDataTableBase(Of FENSALIX_FileImportDefinition_LineFormatRow, FENSALIX_FileImportDefinition_LineFormatDataTableAdapter)

	''' <summary>
	''' Each column has one cached reference. InitClass fills it when it creates the column,
	''' InitVars reloads it by name, and the matching Column property below returns it.
	''' </summary>
	Private columnCodeImportParserName As FENSALIXDataColumn

	Private columnDataSourceCaption As FENSALIXDataColumn

	Private columnDataSourceID As FENSALIXDataColumn

	Private columnDataSourceName As FENSALIXDataColumn

	Private columnDescription As FENSALIXDataColumn

	Private columnFileImportDefinitionID As FENSALIXDataColumn

	Private columnFileImportDefinitionLineFormatID As FENSALIXDataColumn

	Private columnFileImportDefinitionName As FENSALIXDataColumn

	Private columnIgnoreLine As FENSALIXDataColumn

	Private columnLastModifiedDate As FENSALIXDataColumn

	Private columnLineFormat As FENSALIXDataColumn

	Private columnLineFormatOrder As FENSALIXDataColumn

	Private columnOLEDBMethod As FENSALIXDataColumn

	Private columnOLEDBSource As FENSALIXDataColumn

	Private columnXmlTopParentElement As FENSALIXDataColumn

	Private columnXmlXpathForRecord As FENSALIXDataColumn


	''' <summary>
	''' Passes every column change to the base handler without adding any behavior.
	''' </summary>
	Protected Overrides Sub OnColumnChanged(ByVal e As DataColumnChangeEventArgs)
		MyBase.OnColumnChanged(e)
	End Sub

	''' <summary>
	''' InitClass must run here, before any column property is read, because it creates the columns
	''' those properties return.
	''' </summary>
	Friend Sub New()
		MyBase.New("FENSALIX_FileImportDefinition_LineFormat")
		InitClass()
	End Sub

	''' <summary>
	''' Returns a fixed identifier for this table. Each read parses the same literal into a new
	''' Guid, so compare the result by value.
	''' </summary>
	Public Overrides ReadOnly Property DataSourceID As Guid
		Get
			Return New Guid("433f0af1-9495-4764-b54d-deec9c38a4cd")
		End Get
	End Property

  ''' <summary>
  ''' Finds the column again by name when the cached field is empty or belongs to another table
  ''' instance. The properties that return the field directly, such as DataSourceCaptionColumn, skip
  ''' this check.
  ''' </summary>
  Public ReadOnly Property CodeImportParserNameColumn As FENSALIXDataColumn
		Get
      If columnCodeImportParserName Is Nothing OrElse columnCodeImportParserName.Table IsNot Me Then
        columnCodeImportParserName = FindColumn("CodeImportParserName", True)
      End If
      Return columnCodeImportParserName
		End Get
	End Property

	''' <summary>
	''' Returns the cached field without checking it. After InitVars the field is Nothing if the
	''' table has no column of this name, because the Columns indexer returns Nothing for an unknown
	''' name.
	''' </summary>
	Public ReadOnly Property DataSourceCaptionColumn As FENSALIXDataColumn
		Get
      Return columnDataSourceCaption
		End Get
	End Property

  ''' <summary>
  ''' The derived CreateLookup compares this column by reference, so it must be the column object
  ''' actually in this table, which the check here ensures.
  ''' </summary>
  Public ReadOnly Property DataSourceIDColumn As FENSALIXDataColumn
		Get
      If columnDataSourceID Is Nothing OrElse columnDataSourceID.Table IsNot Me Then
        columnDataSourceID = FindColumn("DataSourceID", True)
      End If
      Return columnDataSourceID
		End Get
	End Property

  Public ReadOnly Property DataSourceNameColumn As FENSALIXDataColumn
		Get
      If columnDataSourceName Is Nothing OrElse columnDataSourceName.Table IsNot Me Then
        columnDataSourceName = FindColumn("DataSourceName", True)
      End If
      Return columnDataSourceName
		End Get
	End Property

	Public ReadOnly Property DescriptionColumn As FENSALIXDataColumn
		Get
      Return columnDescription
		End Get
	End Property

	Public ReadOnly Property FileImportDefinitionIDColumn As FENSALIXDataColumn
		Get
      Return columnFileImportDefinitionID
		End Get
	End Property

	Public ReadOnly Property FileImportDefinitionLineFormatIDColumn As FENSALIXDataColumn
		Get
      Return columnFileImportDefinitionLineFormatID
		End Get
	End Property

	Public ReadOnly Property FileImportDefinitionNameColumn As FENSALIXDataColumn
		Get
      Return columnFileImportDefinitionName
		End Get
	End Property

	Public ReadOnly Property IgnoreLineColumn As FENSALIXDataColumn
		Get
      Return columnIgnoreLine
		End Get
	End Property

  Public ReadOnly Property LastModifiedDateColumn As FENSALIXDataColumn
		Get
      If columnLastModifiedDate Is Nothing OrElse columnLastModifiedDate.Table IsNot Me Then
        columnLastModifiedDate = FindColumn("LastModifiedDate", True)
      End If
      Return columnLastModifiedDate
		End Get
	End Property

  Public ReadOnly Property LineFormatColumn As FENSALIXDataColumn
		Get
      If columnLineFormat Is Nothing OrElse columnLineFormat.Table IsNot Me Then
        columnLineFormat = FindColumn("LineFormat", True)
      End If
      Return columnLineFormat
		End Get
	End Property

	''' <summary>
	''' SelectOrdered and GetNextLineFormatOrder in the derived table read this column; like the
	''' other direct properties, it does no new lookup.
	''' </summary>
	Public ReadOnly Property LineFormatOrderColumn As FENSALIXDataColumn
		Get
      Return columnLineFormatOrder
		End Get
	End Property

  Public ReadOnly Property OLEDBMethodColumn As FENSALIXDataColumn
		Get
      If columnOLEDBMethod Is Nothing OrElse columnOLEDBMethod.Table IsNot Me Then
        columnOLEDBMethod = FindColumn("OLEDBMethod", True)
      End If
      Return columnOLEDBMethod
		End Get
	End Property

  Public ReadOnly Property OLEDBSourceColumn As FENSALIXDataColumn
		Get
      If columnOLEDBSource Is Nothing OrElse columnOLEDBSource.Table IsNot Me Then
        columnOLEDBSource = FindColumn("OLEDBSource", True)
      End If
      Return columnOLEDBSource
		End Get
	End Property

  Public ReadOnly Property XmlTopParentElementColumn As FENSALIXDataColumn
		Get
      If columnXmlTopParentElement Is Nothing OrElse columnXmlTopParentElement.Table IsNot Me Then
        columnXmlTopParentElement = FindColumn("XmlTopParentElement", True)
      End If
      Return columnXmlTopParentElement
		End Get
	End Property

  Public ReadOnly Property XmlXpathForRecordColumn As FENSALIXDataColumn
		Get
      If columnXmlXpathForRecord Is Nothing OrElse columnXmlXpathForRecord.Table IsNot Me Then
        columnXmlXpathForRecord = FindColumn("XmlXpathForRecord", True)
      End If
      Return columnXmlXpathForRecord
		End Get
	End Property


  ''' <summary>
  ''' The whole body depends on the CodeImportParserName field and runs only when that field points
  ''' at a column of another table. When InitClass calls this at its end, the condition is false,
  ''' because Columns.Add has just made this table the owner, so nothing runs.
  ''' </summary>
  Public Overrides Sub InitVars()
    If columnCodeImportParserName.Table IsNot Me Then
      ' Each field is reloaded by name and given the same metadata GUID, ColumnType and
      ' DBIsRequired as in InitClass; MaxLength is not applied again here.
      columnCodeImportParserName = DirectCast(Columns("CodeImportParserName"), FENSALIXDataColumn)
      If columnCodeImportParserName IsNot Nothing Then
        columnCodeImportParserName.DataSourceColumnID = New System.Guid("cabdab5c-6cfa-4c6e-9347-7ca637cd7e62")
        columnCodeImportParserName.ColumnType = ColumnType.DBColumn
        columnCodeImportParserName.DBIsRequired = False
      End If
      ' A column missing from the table leaves its field Nothing, and its settings are skipped.
      columnDataSourceCaption = DirectCast(Columns("DataSourceCaption"), FENSALIXDataColumn)
      If columnDataSourceCaption IsNot Nothing Then
        columnDataSourceCaption.DataSourceColumnID = New System.Guid("f79a0527-017c-477b-8a85-95d22c7117a6")
        columnDataSourceCaption.ColumnType = ColumnType.DBColumn
        columnDataSourceCaption.DBIsRequired = False
      End If
      columnDataSourceID = DirectCast(Columns("DataSourceID"), FENSALIXDataColumn)
      If columnDataSourceID IsNot Nothing Then
        columnDataSourceID.DataSourceColumnID = New System.Guid("73b9d3ae-8210-4e52-acf9-400fc9473ec5")
        columnDataSourceID.ColumnType = ColumnType.DBColumn
        columnDataSourceID.DBIsRequired = False
      End If
      columnDataSourceName = DirectCast(Columns("DataSourceName"), FENSALIXDataColumn)
      If columnDataSourceName IsNot Nothing Then
        columnDataSourceName.DataSourceColumnID = New System.Guid("54c52fbf-36ae-40bb-980b-22a25e8ebc41")
        columnDataSourceName.ColumnType = ColumnType.DBColumn
        columnDataSourceName.DBIsRequired = False
      End If
      columnDescription = DirectCast(Columns("Description"), FENSALIXDataColumn)
      If columnDescription IsNot Nothing Then
        columnDescription.DataSourceColumnID = New System.Guid("9a32b32b-98a6-46e3-9691-ebedcaaf661d")
        columnDescription.ColumnType = ColumnType.DBColumn
        columnDescription.DBIsRequired = False
      End If
      columnFileImportDefinitionID = DirectCast(Columns("FileImportDefinitionID"), FENSALIXDataColumn)
      If columnFileImportDefinitionID IsNot Nothing Then
        columnFileImportDefinitionID.DataSourceColumnID = New System.Guid("92bb4922-d22e-4283-a327-11023dabbf4f")
        columnFileImportDefinitionID.ColumnType = ColumnType.DBColumn
        columnFileImportDefinitionID.DBIsRequired = True
      End If
      columnFileImportDefinitionLineFormatID = DirectCast(Columns("FileImportDefinitionLineFormatID"), FENSALIXDataColumn)
      If columnFileImportDefinitionLineFormatID IsNot Nothing Then
        columnFileImportDefinitionLineFormatID.DataSourceColumnID = New System.Guid("c2120b73-5a85-465b-b057-647163592ca4")
        columnFileImportDefinitionLineFormatID.ColumnType = ColumnType.DBColumn
        columnFileImportDefinitionLineFormatID.DBIsRequired = True
      End If
      columnFileImportDefinitionName = DirectCast(Columns("FileImportDefinitionName"), FENSALIXDataColumn)
      If columnFileImportDefinitionName IsNot Nothing Then
        columnFileImportDefinitionName.DataSourceColumnID = New System.Guid("12e246ec-c921-4b0b-9ab3-e3444b28c723")
        columnFileImportDefinitionName.ColumnType = ColumnType.DBColumn
        columnFileImportDefinitionName.DBIsRequired = False
      End If
      columnIgnoreLine = DirectCast(Columns("IgnoreLine"), FENSALIXDataColumn)
      If columnIgnoreLine IsNot Nothing Then
        columnIgnoreLine.DataSourceColumnID = New System.Guid("77fd049a-2be0-440f-aab5-9c8972280850")
        columnIgnoreLine.ColumnType = ColumnType.DBColumn
        columnIgnoreLine.DBIsRequired = True
      End If
      columnLastModifiedDate = DirectCast(Columns("LastModifiedDate"), FENSALIXDataColumn)
      If columnLastModifiedDate IsNot Nothing Then
        columnLastModifiedDate.DataSourceColumnID = New System.Guid("cc34fb0e-211f-4e16-89c9-ee08d9015b41")
        columnLastModifiedDate.ColumnType = ColumnType.DBColumn
        columnLastModifiedDate.DBIsRequired = False
      End If
      columnLineFormat = DirectCast(Columns("LineFormat"), FENSALIXDataColumn)
      If columnLineFormat IsNot Nothing Then
        columnLineFormat.DataSourceColumnID = New System.Guid("794175d1-451c-4e60-815b-05d59346c473")
        columnLineFormat.ColumnType = ColumnType.DBColumn
        columnLineFormat.DBIsRequired = False
      End If
      columnLineFormatOrder = DirectCast(Columns("LineFormatOrder"), FENSALIXDataColumn)
      If columnLineFormatOrder IsNot Nothing Then
        columnLineFormatOrder.DataSourceColumnID = New System.Guid("b9328602-e8af-4cc7-8769-f8a77d99c4ce")
        columnLineFormatOrder.ColumnType = ColumnType.DBColumn
        columnLineFormatOrder.DBIsRequired = True
      End If
      columnOLEDBMethod = DirectCast(Columns("OLEDBMethod"), FENSALIXDataColumn)
      If columnOLEDBMethod IsNot Nothing Then
        columnOLEDBMethod.DataSourceColumnID = New System.Guid("fd862b24-4538-42c4-af84-cf844417c098")
        columnOLEDBMethod.ColumnType = ColumnType.DBColumn
        columnOLEDBMethod.DBIsRequired = False
      End If
      columnOLEDBSource = DirectCast(Columns("OLEDBSource"), FENSALIXDataColumn)
      If columnOLEDBSource IsNot Nothing Then
        columnOLEDBSource.DataSourceColumnID = New System.Guid("ebcbc542-8034-421e-aa5c-4dc504a86b96")
        columnOLEDBSource.ColumnType = ColumnType.DBColumn
        columnOLEDBSource.DBIsRequired = False
      End If
      columnXmlTopParentElement = DirectCast(Columns("XmlTopParentElement"), FENSALIXDataColumn)
      If columnXmlTopParentElement IsNot Nothing Then
        columnXmlTopParentElement.DataSourceColumnID = New System.Guid("875d6f50-491c-4ee6-a218-f81b3ccbbeb6")
        columnXmlTopParentElement.ColumnType = ColumnType.DBColumn
        columnXmlTopParentElement.DBIsRequired = False
      End If
      columnXmlXpathForRecord = DirectCast(Columns("XmlXpathForRecord"), FENSALIXDataColumn)
      If columnXmlXpathForRecord IsNot Nothing Then
        columnXmlXpathForRecord.DataSourceColumnID = New System.Guid("bba921c2-db39-414d-b2d2-74dc8ad614de")
        columnXmlXpathForRecord.ColumnType = ColumnType.DBColumn
        columnXmlXpathForRecord.DBIsRequired = False
      End If


    End If
  End Sub

  Private Sub InitClass()
  CanRemoveColumnsNotNeeded = True

		' Every column follows the same steps: create it from its name, CLR type, Nothing, element
		' mapping and metadata GUID, then set ColumnType and DBIsRequired, plus a MaxLength for
		' strings. Writing a longer string throws; six characters in OLEDBMethod, whose limit is
		' 5, is an example.
		columnCodeImportParserName = New FENSALIXDataColumn("CodeImportParserName", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("cabdab5c-6cfa-4c6e-9347-7ca637cd7e62"))
		Columns.Add(columnCodeImportParserName)
		columnCodeImportParserName.ColumnType = ColumnType.DBColumn
		columnCodeImportParserName.DBIsRequired = False
		columnCodeImportParserName.MaxLength = 100

		columnDataSourceCaption = New FENSALIXDataColumn("DataSourceCaption", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("f79a0527-017c-477b-8a85-95d22c7117a6"))
		Columns.Add(columnDataSourceCaption)
		columnDataSourceCaption.ColumnType = ColumnType.DBColumn
		columnDataSourceCaption.DBIsRequired = False
		columnDataSourceCaption.MaxLength = 128

		' DBIsRequired is False here, which fits CustomValidateRow accepting a missing destination
		' on ignored lines.
		columnDataSourceID = New FENSALIXDataColumn("DataSourceID", GetType(Guid), Nothing, System.Data.MappingType.Element, New System.Guid("73b9d3ae-8210-4e52-acf9-400fc9473ec5"))
		Columns.Add(columnDataSourceID)
		columnDataSourceID.ColumnType = ColumnType.DBColumn
		columnDataSourceID.DBIsRequired = False

		columnDataSourceName = New FENSALIXDataColumn("DataSourceName", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("54c52fbf-36ae-40bb-980b-22a25e8ebc41"))
		Columns.Add(columnDataSourceName)
		columnDataSourceName.ColumnType = ColumnType.DBColumn
		columnDataSourceName.DBIsRequired = False
		columnDataSourceName.MaxLength = 128

		columnDescription = New FENSALIXDataColumn("Description", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("9a32b32b-98a6-46e3-9691-ebedcaaf661d"))
		Columns.Add(columnDescription)
		columnDescription.ColumnType = ColumnType.DBColumn
		columnDescription.DBIsRequired = False
		columnDescription.MaxLength = 100

		' DBIsRequired is True, but AllowDBNull stays at its default, so the DataTable itself does
		' not reject a null here. IgnoreLine and LineFormatOrder are set up the same way.
		columnFileImportDefinitionID = New FENSALIXDataColumn("FileImportDefinitionID", GetType(Guid), Nothing, System.Data.MappingType.Element, New System.Guid("92bb4922-d22e-4283-a327-11023dabbf4f"))
		Columns.Add(columnFileImportDefinitionID)
		columnFileImportDefinitionID.ColumnType = ColumnType.DBColumn
		columnFileImportDefinitionID.DBIsRequired = True


		columnFileImportDefinitionLineFormatID = New FENSALIXDataColumn("FileImportDefinitionLineFormatID", GetType(Guid), Nothing, System.Data.MappingType.Element, New System.Guid("c2120b73-5a85-465b-b057-647163592ca4"))
	 Columns.Add(columnFileImportDefinitionLineFormatID)
		columnFileImportDefinitionLineFormatID.ColumnType = ColumnType.DBColumn
		columnFileImportDefinitionLineFormatID.DBIsRequired = True
		' This is the only column set to reject nulls inside the DataTable. Together with the
		' primary key below, this is why the derived CustomDefaultValues fills it with a new GUID.
		columnFileImportDefinitionLineFormatID.AllowDBNull = False

		columnFileImportDefinitionName = New FENSALIXDataColumn("FileImportDefinitionName", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("12e246ec-c921-4b0b-9ab3-e3444b28c723"))
		Columns.Add(columnFileImportDefinitionName)
		columnFileImportDefinitionName.ColumnType = ColumnType.DBColumn
		columnFileImportDefinitionName.DBIsRequired = False
		columnFileImportDefinitionName.MaxLength = 50

		columnIgnoreLine = New FENSALIXDataColumn("IgnoreLine", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("77fd049a-2be0-440f-aab5-9c8972280850"))
		Columns.Add(columnIgnoreLine)
		columnIgnoreLine.ColumnType = ColumnType.DBColumn
		columnIgnoreLine.DBIsRequired = True

		columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(Date), Nothing, System.Data.MappingType.Element, New System.Guid("cc34fb0e-211f-4e16-89c9-ee08d9015b41"))
		Columns.Add(columnLastModifiedDate)
		columnLastModifiedDate.ColumnType = ColumnType.DBColumn
		columnLastModifiedDate.DBIsRequired = False

		' Holds the line's format text, up to 500 characters.
		columnLineFormat = New FENSALIXDataColumn("LineFormat", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("794175d1-451c-4e60-815b-05d59346c473"))
		Columns.Add(columnLineFormat)
		columnLineFormat.ColumnType = ColumnType.DBColumn
		columnLineFormat.DBIsRequired = False
		columnLineFormat.MaxLength = 500

		' Declared as Short, so the order arithmetic in the derived table uses Short values and
		' CShort.
		columnLineFormatOrder = New FENSALIXDataColumn("LineFormatOrder", GetType(Short), Nothing, System.Data.MappingType.Element, New System.Guid("b9328602-e8af-4cc7-8769-f8a77d99c4ce"))
		Columns.Add(columnLineFormatOrder)
		columnLineFormatOrder.ColumnType = ColumnType.DBColumn
		columnLineFormatOrder.DBIsRequired = True

		columnOLEDBMethod = New FENSALIXDataColumn("OLEDBMethod", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("fd862b24-4538-42c4-af84-cf844417c098"))
		Columns.Add(columnOLEDBMethod)
		columnOLEDBMethod.ColumnType = ColumnType.DBColumn
		columnOLEDBMethod.DBIsRequired = False
		columnOLEDBMethod.MaxLength = 5

		columnOLEDBSource = New FENSALIXDataColumn("OLEDBSource", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("ebcbc542-8034-421e-aa5c-4dc504a86b96"))
		Columns.Add(columnOLEDBSource)
		columnOLEDBSource.ColumnType = ColumnType.DBColumn
		columnOLEDBSource.DBIsRequired = False
		columnOLEDBSource.MaxLength = 8000

		columnXmlTopParentElement = New FENSALIXDataColumn("XmlTopParentElement", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("875d6f50-491c-4ee6-a218-f81b3ccbbeb6"))
		Columns.Add(columnXmlTopParentElement)
		columnXmlTopParentElement.ColumnType = ColumnType.DBColumn
		columnXmlTopParentElement.DBIsRequired = False
		columnXmlTopParentElement.MaxLength = 255

		columnXmlXpathForRecord = New FENSALIXDataColumn("XmlXpathForRecord", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("bba921c2-db39-414d-b2d2-74dc8ad614de"))
		Columns.Add(columnXmlXpathForRecord)
		columnXmlXpathForRecord.ColumnType = ColumnType.DBColumn
		columnXmlXpathForRecord.DBIsRequired = False
		columnXmlXpathForRecord.MaxLength = 255

	 ' Passing True makes this unique constraint the table's primary key, which Rows.Find below
	 ' needs. Adding a row whose ID already exists throws ConstraintException. InitVars runs only
	 ' after every column is in place.
	 Constraints.Add(New UniqueConstraint("PK_FENSALIX_FileImportDefinition_LineFormat", New DataColumn() {columnFileImportDefinitionLineFormatID}, True))
    InitVars()

	End Sub


  Public Function FindByFileImportDefinitionLineFormatID(ByVal FileImportDefinitionLineFormatID As Guid) As FENSALIX_FileImportDefinition_LineFormatRow
		' Searches through the primary key and returns Nothing when no row has the given ID.
		Return DirectCast(Rows.Find(New Object() {FileImportDefinitionLineFormatID}), FENSALIX_FileImportDefinition_LineFormatRow)
	End Function

  ''' <summary>
  ''' Makes every row this table creates, from NewRow and from loaded data alike, a
  ''' FENSALIX_FileImportDefinition_LineFormatRow. The DirectCasts to that type depend on it.
  ''' </summary>
  Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
    Return New FENSALIX_FileImportDefinition_LineFormatRow(builder)
  End Function


  ''' <summary>
  ''' These fixed link identifiers are Shared, so they can be read without a table instance. Like
  ''' DataSourceID, each read parses a new Guid, so compare the results by value.
  ''' </summary>
  Public Shared ReadOnly Property LinkFENSALIX_FileImportDefinition_LineFormatToFENSALIX_FileImportDefinition As Guid
    Get
      Return New Guid("4d6037aa-9850-4fae-8df7-3a7ebf954d05")
    End Get
  End Property

  Public Shared ReadOnly Property LinkFENSALIX_FileImportDefinition_LineFormatToFENSALIX_DataSource As Guid
    Get
      Return New Guid("4e75f9f2-8b4c-4ef5-9d41-1bad6cc7d0ad")
    End Get
  End Property

  Public Shared ReadOnly Property LinkFENSALIX_FileImportDefinition_FieldToFENSALIX_FileImportDefinition_LineFormat As Guid
    Get
      Return New Guid("72e0db94-a364-4605-a19e-60a0e9eb84b3")
    End Get
  End Property

End Class
