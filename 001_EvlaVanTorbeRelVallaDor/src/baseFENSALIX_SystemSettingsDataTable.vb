' Defines the schema of an in-memory table of system settings: 28 typed columns, a primary key on
' SystemSettingID, and row creation that yields FENSALIX_SystemSettingsRow objects. The
' constructor passes the table name to the base class and then runs InitClass, which builds and
' adds every column, sets its column type, required flag and length limit, adds the key constraint
' and calls InitVars last. InitVars re-reads the column fields by name from Columns and reapplies
' their IDs and flags, but only once the cached CanBeBlank field no longer belongs to this table.
' The column properties hand the cached fields to callers. The seven required columns are returned
' as cached, while the twenty-one optional ones are looked up again through FindColumn when their
' field is Nothing or is owned by another table.
Imports System
Imports System.ComponentModel
Imports System.Data

  
''' <summary>
''' DebuggerStepThrough makes the debugger step over this class's members rather than into them.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()>  _
Public Class baseFENSALIX_SystemSettingsDataTable
  Inherits FENSALIXTypedDataTableBase(Of FENSALIX_SystemSettingsRow, FENSALIX_SystemSettingsDataTableAdapter)

  ''' <summary>
  ''' Required Boolean column; like the other six required columns, its property returns this field
  ''' directly with no FindColumn lookup.
  ''' </summary>
  Private columnCanBeBlank As FENSALIXDataColumn

  ''' <summary>
  ''' Required string column limited to 50 characters in InitClass.
  ''' </summary>
  Private columnCode As FENSALIXDataColumn

  ''' <summary>
  ''' Optional string column, at most 50 characters.
  ''' </summary>
  Private columnCreatedBy As FENSALIXDataColumn

  ''' <summary>
  ''' Optional Date column.
  ''' </summary>
  Private columnCreatedDate As FENSALIXDataColumn

  ''' <summary>
  ''' Required string column, at most 100 characters.
  ''' </summary>
  Private columnDescription As FENSALIXDataColumn

  ''' <summary>
  ''' Optional string column with no MaxLength set, so its length stays at the DataColumn default of
  ''' no limit.
  ''' </summary>
  Private columnDetailedDescription As FENSALIXDataColumn

  ''' <summary>
  ''' Optional string column, also left without a MaxLength.
  ''' </summary>
  Private columnDetailedDescriptionOptions As FENSALIXDataColumn

  ''' <summary>
  ''' Optional column that holds Byte() values rather than text.
  ''' </summary>
  Private columnEncryptedSetting As FENSALIXDataColumn

  ''' <summary>
  ''' Optional string column, at most 4000 characters.
  ''' </summary>
  Private columnInfo As FENSALIXDataColumn

  ''' <summary>
  ''' Optional Boolean column.
  ''' </summary>
  Private columnIsCAF As FENSALIXDataColumn

  ''' <summary>
  ''' Optional Boolean column.
  ''' </summary>
  Private columnIsInUse As FENSALIXDataColumn

  ''' <summary>
  ''' Optional string column, at most 50 characters.
  ''' </summary>
  Private columnLastModifiedBy As FENSALIXDataColumn

  ''' <summary>
  ''' Optional Date column.
  ''' </summary>
  Private columnLastModifiedDate As FENSALIXDataColumn

  ''' <summary>
  ''' Optional Guid column.
  ''' </summary>
  Private columnLookupColumnsDataSourceID As FENSALIXDataColumn

  ''' <summary>
  ''' Optional Guid column.
  ''' </summary>
  Private columnLookupDataSourceID As FENSALIXDataColumn

  ''' <summary>
  ''' Optional string column, at most 128 characters.
  ''' </summary>
  Private columnLookupDescriptionColumn As FENSALIXDataColumn

  ''' <summary>
  ''' Optional string column, at most 128 characters.
  ''' </summary>
  Private columnLookupSettingToDisplay As FENSALIXDataColumn

  ''' <summary>
  ''' Optional string column, at most 128 characters.
  ''' </summary>
  Private columnLookupValueColumn As FENSALIXDataColumn

  ''' <summary>
  ''' Optional string column, at most 1000 characters.
  ''' </summary>
  Private columnOriginalSetting As FENSALIXDataColumn

  ''' <summary>
  ''' Optional string column, at most 4000 characters.
  ''' </summary>
  Private columnSettingToDisplay As FENSALIXDataColumn

  ''' <summary>
  ''' Optional string column, at most 50 characters.
  ''' </summary>
  Private columnSystemSettingArea As FENSALIXDataColumn

  ''' <summary>
  ''' Required Guid column.
  ''' </summary>
  Private columnSystemSettingAreaID As FENSALIXDataColumn

  ''' <summary>
  ''' Guid column that forms the whole primary key and the only column whose AllowDBNull this code
  ''' sets to False.
  ''' </summary>
  Private columnSystemSettingID As FENSALIXDataColumn

  ''' <summary>
  ''' Optional string column, at most 50 characters.
  ''' </summary>
  Private columnSystemSettingType As FENSALIXDataColumn

  ''' <summary>
  ''' Optional string column, at most 50 characters.
  ''' </summary>
  Private columnSystemSettingTypeCode As FENSALIXDataColumn

  ''' <summary>
  ''' Required Guid column.
  ''' </summary>
  Private columnSystemSettingTypeID As FENSALIXDataColumn

  ''' <summary>
  ''' Required Boolean column.
  ''' </summary>
  Private columnUserCanChange As FENSALIXDataColumn

  ''' <summary>
  ''' Optional string column, at most 1000 characters.
  ''' </summary>
  Private columnValue As FENSALIXDataColumn

  ''' <summary>
  ''' Only forwards to the base handler, so a column change behaves exactly as the base class
  ''' defines.
  ''' </summary>
  Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
    MyBase.OnColumnChanged(e)
  End Sub

  ''' <summary>
  ''' Friend limits construction to code in the same assembly. The base constructor names the table
  ''' first, and InitClass then adds the columns to that named table.
  ''' </summary>
  Friend Sub New()
    MyBase.New("FENSALIX_SystemSettings")
    Me.InitClass()
  End Sub

  ''' <summary>
  ''' A new Guid is parsed from the same literal on every call, so all instances of this table
  ''' report an equal DataSourceID.
  ''' </summary>
  Public Overrides ReadOnly Property DataSourceID As System.Guid
    Get
      Return New System.Guid("670224a7-8fe4-45dd-b1ff-d9f87075ca8f")
    End Get
  End Property

  ''' <summary>
  ''' Returned straight from the field that InitClass or InitVars set; unlike the optional-column
  ''' accessors, no lookup by name happens here.
  ''' </summary>
  Public ReadOnly Property CanBeBlankColumn As FENSALIXDataColumn
    Get
      Return Me.columnCanBeBlank
    End Get
  End Property

  Public ReadOnly Property CodeColumn As FENSALIXDataColumn
    Get
      Return Me.columnCode
    End Get
  End Property

  ''' <summary>
  ''' Re-resolves the column by name through FindColumn when the field is Nothing or holds a column
  ''' owned by another table, then stores the result in the field so later calls skip the lookup.
  ''' Every optional column's accessor in this class follows this same pattern.
  ''' </summary>
  Public ReadOnly Property CreatedByColumn As FENSALIXDataColumn
    Get
      ' Example: once this column is removed from the table, its Table becomes Nothing, so Table
      ' IsNot Me holds and the next call looks the column up again as "CreatedBy".
      If Me.columnCreatedBy Is Nothing OrElse Me.columnCreatedBy.Table IsNot Me Then
        Me.columnCreatedBy = Me.FindColumn("CreatedBy", True)
      End If

      Return Me.columnCreatedBy
    End Get
  End Property

  Public ReadOnly Property CreatedDateColumn As FENSALIXDataColumn
    Get
      If Me.columnCreatedDate Is Nothing OrElse Me.columnCreatedDate.Table IsNot Me Then
        Me.columnCreatedDate = Me.FindColumn("CreatedDate", True)
      End If

      Return Me.columnCreatedDate
    End Get
  End Property

  Public ReadOnly Property DescriptionColumn As FENSALIXDataColumn
    Get
      Return Me.columnDescription
    End Get
  End Property

  Public ReadOnly Property DetailedDescriptionColumn As FENSALIXDataColumn
    Get
      If Me.columnDetailedDescription Is Nothing OrElse Me.columnDetailedDescription.Table IsNot Me Then
        Me.columnDetailedDescription = Me.FindColumn("DetailedDescription", True)
      End If

      Return Me.columnDetailedDescription
    End Get
  End Property

  Public ReadOnly Property DetailedDescriptionOptionsColumn As FENSALIXDataColumn
    Get
      If Me.columnDetailedDescriptionOptions Is Nothing OrElse Me.columnDetailedDescriptionOptions.Table IsNot Me Then
        Me.columnDetailedDescriptionOptions = Me.FindColumn("DetailedDescriptionOptions", True)
      End If

      Return Me.columnDetailedDescriptionOptions
    End Get
  End Property

  ''' <summary>
  ''' Resolved lazily like CreatedByColumn; the column it returns holds Byte() values.
  ''' </summary>
  Public ReadOnly Property EncryptedSettingColumn As FENSALIXDataColumn
    Get
      If Me.columnEncryptedSetting Is Nothing OrElse Me.columnEncryptedSetting.Table IsNot Me Then
        Me.columnEncryptedSetting = Me.FindColumn("EncryptedSetting", True)
      End If

      Return Me.columnEncryptedSetting
    End Get
  End Property

  Public ReadOnly Property InfoColumn As FENSALIXDataColumn
    Get
      If Me.columnInfo Is Nothing OrElse Me.columnInfo.Table IsNot Me Then
        Me.columnInfo = Me.FindColumn("Info", True)
      End If

      Return Me.columnInfo
    End Get
  End Property

  Public ReadOnly Property IsCAFColumn As FENSALIXDataColumn
    Get
      If Me.columnIsCAF Is Nothing OrElse Me.columnIsCAF.Table IsNot Me Then
        Me.columnIsCAF = Me.FindColumn("IsCAF", True)
      End If

      Return Me.columnIsCAF
    End Get
  End Property

  Public ReadOnly Property IsInUseColumn As FENSALIXDataColumn
    Get
      If Me.columnIsInUse Is Nothing OrElse Me.columnIsInUse.Table IsNot Me Then
        Me.columnIsInUse = Me.FindColumn("IsInUse", True)
      End If

      Return Me.columnIsInUse
    End Get
  End Property

  Public ReadOnly Property LastModifiedByColumn As FENSALIXDataColumn
    Get
      If Me.columnLastModifiedBy Is Nothing OrElse Me.columnLastModifiedBy.Table IsNot Me Then
        Me.columnLastModifiedBy = Me.FindColumn("LastModifiedBy", True)
      End If

      Return Me.columnLastModifiedBy
    End Get
  End Property

  Public ReadOnly Property LastModifiedDateColumn As FENSALIXDataColumn
    Get
      If Me.columnLastModifiedDate Is Nothing OrElse Me.columnLastModifiedDate.Table IsNot Me Then
        Me.columnLastModifiedDate = Me.FindColumn("LastModifiedDate", True)
      End If

      Return Me.columnLastModifiedDate
    End Get
  End Property

  ''' <summary>
  ''' Same lazy lookup, keyed on the name "LookupColumnsDataSourceID"; the column holds Guid values.
  ''' </summary>
  Public ReadOnly Property LookupColumnsDataSourceIDColumn As FENSALIXDataColumn
    Get
      If Me.columnLookupColumnsDataSourceID Is Nothing OrElse Me.columnLookupColumnsDataSourceID.Table IsNot Me Then
        Me.columnLookupColumnsDataSourceID = Me.FindColumn("LookupColumnsDataSourceID", True)
      End If

      Return Me.columnLookupColumnsDataSourceID
    End Get
  End Property

  Public ReadOnly Property LookupDataSourceIDColumn As FENSALIXDataColumn
    Get
      If Me.columnLookupDataSourceID Is Nothing OrElse Me.columnLookupDataSourceID.Table IsNot Me Then
        Me.columnLookupDataSourceID = Me.FindColumn("LookupDataSourceID", True)
      End If

      Return Me.columnLookupDataSourceID
    End Get
  End Property

  ''' <summary>
  ''' The property name ends in ColumnColumn because the column itself is named
  ''' LookupDescriptionColumn and each accessor appends Column to the column name.
  ''' </summary>
  Public ReadOnly Property LookupDescriptionColumnColumn As FENSALIXDataColumn
    Get
      If Me.columnLookupDescriptionColumn Is Nothing OrElse Me.columnLookupDescriptionColumn.Table IsNot Me Then
        Me.columnLookupDescriptionColumn = Me.FindColumn("LookupDescriptionColumn", True)
      End If

      Return Me.columnLookupDescriptionColumn
    End Get
  End Property

  Public ReadOnly Property LookupSettingToDisplayColumn As FENSALIXDataColumn
    Get
      If Me.columnLookupSettingToDisplay Is Nothing OrElse Me.columnLookupSettingToDisplay.Table IsNot Me Then
        Me.columnLookupSettingToDisplay = Me.FindColumn("LookupSettingToDisplay", True)
      End If

      Return Me.columnLookupSettingToDisplay
    End Get
  End Property

  Public ReadOnly Property LookupValueColumnColumn As FENSALIXDataColumn
    Get
      If Me.columnLookupValueColumn Is Nothing OrElse Me.columnLookupValueColumn.Table IsNot Me Then
        Me.columnLookupValueColumn = Me.FindColumn("LookupValueColumn", True)
      End If

      Return Me.columnLookupValueColumn
    End Get
  End Property

  ''' <summary>
  ''' Same lazy lookup; values longer than the 1000-character limit set in InitClass are rejected on
  ''' assignment.
  ''' </summary>
  Public ReadOnly Property OriginalSettingColumn As FENSALIXDataColumn
    Get
      If Me.columnOriginalSetting Is Nothing OrElse Me.columnOriginalSetting.Table IsNot Me Then
        Me.columnOriginalSetting = Me.FindColumn("OriginalSetting", True)
      End If

      Return Me.columnOriginalSetting
    End Get
  End Property

  Public ReadOnly Property SettingToDisplayColumn As FENSALIXDataColumn
    Get
      If Me.columnSettingToDisplay Is Nothing OrElse Me.columnSettingToDisplay.Table IsNot Me Then
        Me.columnSettingToDisplay = Me.FindColumn("SettingToDisplay", True)
      End If

      Return Me.columnSettingToDisplay
    End Get
  End Property

  Public ReadOnly Property SystemSettingAreaColumn As FENSALIXDataColumn
    Get
      If Me.columnSystemSettingArea Is Nothing OrElse Me.columnSystemSettingArea.Table IsNot Me Then
        Me.columnSystemSettingArea = Me.FindColumn("SystemSettingArea", True)
      End If

      Return Me.columnSystemSettingArea
    End Get
  End Property

  ''' <summary>
  ''' Required column, so it is returned directly from the field without checking which table owns
  ''' it.
  ''' </summary>
  Public ReadOnly Property SystemSettingAreaIDColumn As FENSALIXDataColumn
    Get
      Return Me.columnSystemSettingAreaID
    End Get
  End Property

  ''' <summary>
  ''' Returns the key column straight from the field; Rows.Find works against the constraint built
  ''' on this column object, not against this property.
  ''' </summary>
  Public ReadOnly Property SystemSettingIDColumn As FENSALIXDataColumn
    Get
      Return Me.columnSystemSettingID
    End Get
  End Property

  ''' <summary>
  ''' Same lazy lookup as the other optional columns, by the name "SystemSettingType".
  ''' </summary>
  Public ReadOnly Property SystemSettingTypeColumn As FENSALIXDataColumn
    Get
      If Me.columnSystemSettingType Is Nothing OrElse Me.columnSystemSettingType.Table IsNot Me Then
        Me.columnSystemSettingType = Me.FindColumn("SystemSettingType", True)
      End If

      Return Me.columnSystemSettingType
    End Get
  End Property

  Public ReadOnly Property SystemSettingTypeCodeColumn As FENSALIXDataColumn
    Get
      If Me.columnSystemSettingTypeCode Is Nothing OrElse Me.columnSystemSettingTypeCode.Table IsNot Me Then
        Me.columnSystemSettingTypeCode = Me.FindColumn("SystemSettingTypeCode", True)
      End If

      Return Me.columnSystemSettingTypeCode
    End Get
  End Property

  ''' <summary>
  ''' Required Guid column, returned directly from the field.
  ''' </summary>
  Public ReadOnly Property SystemSettingTypeIDColumn As FENSALIXDataColumn
    Get
      Return Me.columnSystemSettingTypeID
    End Get
  End Property

  ''' <summary>
  ''' Required Boolean column, returned directly from the field.
  ''' </summary>
  Public ReadOnly Property UserCanChangeColumn As FENSALIXDataColumn
    Get
      Return Me.columnUserCanChange
    End Get
  End Property

  ''' <summary>
  ''' Same lazy lookup; this is the last optional column and holds strings of up to 1000 characters.
  ''' </summary>
  Public ReadOnly Property ValueColumn As FENSALIXDataColumn
    Get
      If Me.columnValue Is Nothing OrElse Me.columnValue.Table IsNot Me Then
        Me.columnValue = Me.FindColumn("Value", True)
      End If

      Return Me.columnValue
    End Get
  End Property

  ''' <summary>
  ''' Rebinds all 28 fields to the columns now in Columns and reapplies each one's
  ''' DataSourceColumnID, ColumnType and DBIsRequired, using the same GUIDs and flags that InitClass
  ''' gave them. MaxLength and AllowDBNull are not set here. Because it is Public Overrides, both
  ''' the base class and outside code can call it after the column set changes.
  ''' </summary>
  Public Overrides Sub InitVars()
    ' This single test on the CanBeBlank field decides for all 28 fields. When InitClass calls
    ' this, that field's Table is Me, so the block is skipped. It runs once the field points at a
    ' removed column (Table is Nothing) or at a column of another table.
    If Me.columnCanBeBlank.Table IsNot Me Then
      ' Columns(name) returns Nothing when no column has that name, so each step checks for
      ' Nothing and leaves the field Nothing for an absent column. A column of that name that is
      ' not a FENSALIXDataColumn makes CType throw InvalidCastException.
      Me.columnCanBeBlank = CType(Me.Columns("CanBeBlank"), FENSALIXDataColumn)
      If Me.columnCanBeBlank IsNot Nothing Then
        Me.columnCanBeBlank.DataSourceColumnID = New System.Guid("298e879e-5e26-42d0-b34b-0488ee318211")
        Me.columnCanBeBlank.ColumnType = ColumnType.DBColumn
        Me.columnCanBeBlank.DBIsRequired = True
      End If

      ' Each later block repeats the same three assignments for its column. The DBIsRequired
      ' values match InitClass, so the seven required columns stay required after a rebind.
      Me.columnCode = CType(Me.Columns("Code"), FENSALIXDataColumn)
      If Me.columnCode IsNot Nothing Then
        Me.columnCode.DataSourceColumnID = New System.Guid("39a6cc3f-c4d7-4df9-8c75-2972632a5b37")
        Me.columnCode.ColumnType = ColumnType.DBColumn
        Me.columnCode.DBIsRequired = True
      End If

      Me.columnCreatedBy = CType(Me.Columns("CreatedBy"), FENSALIXDataColumn)
      If Me.columnCreatedBy IsNot Nothing Then
        Me.columnCreatedBy.DataSourceColumnID = New System.Guid("fcda0601-865d-4b64-9806-2b13632f6a85")
        Me.columnCreatedBy.ColumnType = ColumnType.DBColumn
        Me.columnCreatedBy.DBIsRequired = False
      End If

      Me.columnCreatedDate = CType(Me.Columns("CreatedDate"), FENSALIXDataColumn)
      If Me.columnCreatedDate IsNot Nothing Then
        Me.columnCreatedDate.DataSourceColumnID = New System.Guid("b69d1252-8b76-4700-a36a-b48ce5e0278c")
        Me.columnCreatedDate.ColumnType = ColumnType.DBColumn
        Me.columnCreatedDate.DBIsRequired = False
      End If

      Me.columnDescription = CType(Me.Columns("Description"), FENSALIXDataColumn)
      If Me.columnDescription IsNot Nothing Then
        Me.columnDescription.DataSourceColumnID = New System.Guid("5e751382-ce84-44e2-a010-ee71878ff7a9")
        Me.columnDescription.ColumnType = ColumnType.DBColumn
        Me.columnDescription.DBIsRequired = True
      End If

      Me.columnDetailedDescription = CType(Me.Columns("DetailedDescription"), FENSALIXDataColumn)
      If Me.columnDetailedDescription IsNot Nothing Then
        Me.columnDetailedDescription.DataSourceColumnID = New System.Guid("2893a5b1-691d-460e-9114-73fb2f5f0aea")
        Me.columnDetailedDescription.ColumnType = ColumnType.DBColumn
        Me.columnDetailedDescription.DBIsRequired = False
      End If

      Me.columnDetailedDescriptionOptions = CType(Me.Columns("DetailedDescriptionOptions"), FENSALIXDataColumn)
      If Me.columnDetailedDescriptionOptions IsNot Nothing Then
        Me.columnDetailedDescriptionOptions.DataSourceColumnID = New System.Guid("b867a6b4-0003-4f2c-b219-614b2ae33952")
        Me.columnDetailedDescriptionOptions.ColumnType = ColumnType.DBColumn
        Me.columnDetailedDescriptionOptions.DBIsRequired = False
      End If

      Me.columnEncryptedSetting = CType(Me.Columns("EncryptedSetting"), FENSALIXDataColumn)
      If Me.columnEncryptedSetting IsNot Nothing Then
        Me.columnEncryptedSetting.DataSourceColumnID = New System.Guid("f4702f7f-406e-4efb-a902-a7d0d6ac5663")
        Me.columnEncryptedSetting.ColumnType = ColumnType.DBColumn
        Me.columnEncryptedSetting.DBIsRequired = False
      End If

      Me.columnInfo = CType(Me.Columns("Info"), FENSALIXDataColumn)
      If Me.columnInfo IsNot Nothing Then
        Me.columnInfo.DataSourceColumnID = New System.Guid("65ceb99d-f442-4972-ad2c-107c0c62d833")
        Me.columnInfo.ColumnType = ColumnType.DBColumn
        Me.columnInfo.DBIsRequired = False
      End If

      Me.columnIsCAF = CType(Me.Columns("IsCAF"), FENSALIXDataColumn)
      If Me.columnIsCAF IsNot Nothing Then
        Me.columnIsCAF.DataSourceColumnID = New System.Guid("47849ccc-e6be-4ebb-ab09-66df028240e1")
        Me.columnIsCAF.ColumnType = ColumnType.DBColumn
        Me.columnIsCAF.DBIsRequired = False
      End If

      Me.columnIsInUse = CType(Me.Columns("IsInUse"), FENSALIXDataColumn)
      If Me.columnIsInUse IsNot Nothing Then
        Me.columnIsInUse.DataSourceColumnID = New System.Guid("eb31327e-8d4d-4761-9dd2-808faceb0972")
        Me.columnIsInUse.ColumnType = ColumnType.DBColumn
        Me.columnIsInUse.DBIsRequired = False
      End If

      Me.columnLastModifiedBy = CType(Me.Columns("LastModifiedBy"), FENSALIXDataColumn)
      If Me.columnLastModifiedBy IsNot Nothing Then
        Me.columnLastModifiedBy.DataSourceColumnID = New System.Guid("4392e075-26ac-4037-ab72-234beaff61f4")
        Me.columnLastModifiedBy.ColumnType = ColumnType.DBColumn
        Me.columnLastModifiedBy.DBIsRequired = False
      End If

      Me.columnLastModifiedDate = CType(Me.Columns("LastModifiedDate"), FENSALIXDataColumn)
      If Me.columnLastModifiedDate IsNot Nothing Then
        Me.columnLastModifiedDate.DataSourceColumnID = New System.Guid("76277c49-bd60-4239-9528-ad85aa0f3d06")
        Me.columnLastModifiedDate.ColumnType = ColumnType.DBColumn
        Me.columnLastModifiedDate.DBIsRequired = False
      End If

      Me.columnLookupColumnsDataSourceID = CType(Me.Columns("LookupColumnsDataSourceID"), FENSALIXDataColumn)
      If Me.columnLookupColumnsDataSourceID IsNot Nothing Then
        Me.columnLookupColumnsDataSourceID.DataSourceColumnID = New System.Guid("00eb1567-0b3d-4efa-b8c9-0718754dce52")
        Me.columnLookupColumnsDataSourceID.ColumnType = ColumnType.DBColumn
        Me.columnLookupColumnsDataSourceID.DBIsRequired = False
      End If

      Me.columnLookupDataSourceID = CType(Me.Columns("LookupDataSourceID"), FENSALIXDataColumn)
      If Me.columnLookupDataSourceID IsNot Nothing Then
        Me.columnLookupDataSourceID.DataSourceColumnID = New System.Guid("07cbf685-53bf-4160-b4e3-65cfaa85b82e")
        Me.columnLookupDataSourceID.ColumnType = ColumnType.DBColumn
        Me.columnLookupDataSourceID.DBIsRequired = False
      End If

      Me.columnLookupDescriptionColumn = CType(Me.Columns("LookupDescriptionColumn"), FENSALIXDataColumn)
      If Me.columnLookupDescriptionColumn IsNot Nothing Then
        Me.columnLookupDescriptionColumn.DataSourceColumnID = New System.Guid("28243a98-ac06-4d70-b8f9-9fa05084c650")
        Me.columnLookupDescriptionColumn.ColumnType = ColumnType.DBColumn
        Me.columnLookupDescriptionColumn.DBIsRequired = False
      End If

      Me.columnLookupSettingToDisplay = CType(Me.Columns("LookupSettingToDisplay"), FENSALIXDataColumn)
      If Me.columnLookupSettingToDisplay IsNot Nothing Then
        Me.columnLookupSettingToDisplay.DataSourceColumnID = New System.Guid("032d0f73-4f1c-4253-877b-a91d3000f2dc")
        Me.columnLookupSettingToDisplay.ColumnType = ColumnType.DBColumn
        Me.columnLookupSettingToDisplay.DBIsRequired = False
      End If

      Me.columnLookupValueColumn = CType(Me.Columns("LookupValueColumn"), FENSALIXDataColumn)
      If Me.columnLookupValueColumn IsNot Nothing Then
        Me.columnLookupValueColumn.DataSourceColumnID = New System.Guid("74e483ce-c42e-4714-aa95-539800133612")
        Me.columnLookupValueColumn.ColumnType = ColumnType.DBColumn
        Me.columnLookupValueColumn.DBIsRequired = False
      End If

      Me.columnOriginalSetting = CType(Me.Columns("OriginalSetting"), FENSALIXDataColumn)
      If Me.columnOriginalSetting IsNot Nothing Then
        Me.columnOriginalSetting.DataSourceColumnID = New System.Guid("34569507-d50f-4ad2-ad46-04a22f5ce13e")
        Me.columnOriginalSetting.ColumnType = ColumnType.DBColumn
        Me.columnOriginalSetting.DBIsRequired = False
      End If

      Me.columnSettingToDisplay = CType(Me.Columns("SettingToDisplay"), FENSALIXDataColumn)
      If Me.columnSettingToDisplay IsNot Nothing Then
        Me.columnSettingToDisplay.DataSourceColumnID = New System.Guid("0ca78862-5b5f-4b7d-beea-86b123c06ac7")
        Me.columnSettingToDisplay.ColumnType = ColumnType.DBColumn
        Me.columnSettingToDisplay.DBIsRequired = False
      End If

      Me.columnSystemSettingArea = CType(Me.Columns("SystemSettingArea"), FENSALIXDataColumn)
      If Me.columnSystemSettingArea IsNot Nothing Then
        Me.columnSystemSettingArea.DataSourceColumnID = New System.Guid("fcf91a82-7835-4118-aba7-c6c5c3a196f0")
        Me.columnSystemSettingArea.ColumnType = ColumnType.DBColumn
        Me.columnSystemSettingArea.DBIsRequired = False
      End If

      Me.columnSystemSettingAreaID = CType(Me.Columns("SystemSettingAreaID"), FENSALIXDataColumn)
      If Me.columnSystemSettingAreaID IsNot Nothing Then
        Me.columnSystemSettingAreaID.DataSourceColumnID = New System.Guid("3758bec9-0d39-46b0-9429-b55fbc752cf4")
        Me.columnSystemSettingAreaID.ColumnType = ColumnType.DBColumn
        Me.columnSystemSettingAreaID.DBIsRequired = True
      End If

      ' Rebinding this field does not change the primary key, because the constraint added in
      ' InitClass holds the column object itself.
      Me.columnSystemSettingID = CType(Me.Columns("SystemSettingID"), FENSALIXDataColumn)
      If Me.columnSystemSettingID IsNot Nothing Then
        Me.columnSystemSettingID.DataSourceColumnID = New System.Guid("f79d6504-ff65-4df0-886d-4a42dff8f979")
        Me.columnSystemSettingID.ColumnType = ColumnType.DBColumn
        Me.columnSystemSettingID.DBIsRequired = True
      End If

      Me.columnSystemSettingType = CType(Me.Columns("SystemSettingType"), FENSALIXDataColumn)
      If Me.columnSystemSettingType IsNot Nothing Then
        Me.columnSystemSettingType.DataSourceColumnID = New System.Guid("026c9297-b8ef-4de4-8896-ac55eb96cf97")
        Me.columnSystemSettingType.ColumnType = ColumnType.DBColumn
        Me.columnSystemSettingType.DBIsRequired = False
      End If

      Me.columnSystemSettingTypeCode = CType(Me.Columns("SystemSettingTypeCode"), FENSALIXDataColumn)
      If Me.columnSystemSettingTypeCode IsNot Nothing Then
        Me.columnSystemSettingTypeCode.DataSourceColumnID = New System.Guid("7fa795eb-7df6-482c-8060-937553958ae2")
        Me.columnSystemSettingTypeCode.ColumnType = ColumnType.DBColumn
        Me.columnSystemSettingTypeCode.DBIsRequired = False
      End If

      Me.columnSystemSettingTypeID = CType(Me.Columns("SystemSettingTypeID"), FENSALIXDataColumn)
      If Me.columnSystemSettingTypeID IsNot Nothing Then
        Me.columnSystemSettingTypeID.DataSourceColumnID = New System.Guid("f81c6161-a170-46a9-9cf7-e1ea96794e3e")
        Me.columnSystemSettingTypeID.ColumnType = ColumnType.DBColumn
        Me.columnSystemSettingTypeID.DBIsRequired = True
      End If

      Me.columnUserCanChange = CType(Me.Columns("UserCanChange"), FENSALIXDataColumn)
      If Me.columnUserCanChange IsNot Nothing Then
        Me.columnUserCanChange.DataSourceColumnID = New System.Guid("ee97ac1e-b483-40ad-b2c0-e8e01632d285")
        Me.columnUserCanChange.ColumnType = ColumnType.DBColumn
        Me.columnUserCanChange.DBIsRequired = True
      End If

      ' Last rebind; the whole sequence runs in the same column order as InitClass.
      Me.columnValue = CType(Me.Columns("Value"), FENSALIXDataColumn)
      If Me.columnValue IsNot Nothing Then
        Me.columnValue.DataSourceColumnID = New System.Guid("be831444-636f-4464-a536-cc0070e0acc3")
        Me.columnValue.ColumnType = ColumnType.DBColumn
        Me.columnValue.DBIsRequired = False
      End If
    End If

  End Sub

  ''' <summary>
  ''' Builds the schema in a fixed order. Each column is created, added to Columns and then
  ''' configured; the primary key constraint comes after all columns exist, and InitVars comes last.
  ''' </summary>
  Private Sub InitClass()
    Me.CanRemoveColumnsNotNeeded = True

    ' Each constructor call gets the column name, its CLR type, Nothing, MappingType.Element (the
    ' value is written as an XML element when the table is serialised) and the GUID that InitVars
    ' later reapplies as DataSourceColumnID.
    Me.columnCanBeBlank = New FENSALIXDataColumn("CanBeBlank", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("298e879e-5e26-42d0-b34b-0488ee318211"))
    Me.Columns.Add(Me.columnCanBeBlank)
    Me.columnCanBeBlank.ColumnType = ColumnType.DBColumn
    Me.columnCanBeBlank.DBIsRequired = True
    Me.columnCode = New FENSALIXDataColumn("Code", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("39a6cc3f-c4d7-4df9-8c75-2972632a5b37"))
    Me.Columns.Add(Me.columnCode)
    Me.columnCode.ColumnType = ColumnType.DBColumn
    Me.columnCode.DBIsRequired = True
    ' DataColumn enforces MaxLength on strings, so assigning a 51-character Code throws
    ' ArgumentException.
    Me.columnCode.MaxLength = 50
    Me.columnCreatedBy = New FENSALIXDataColumn("CreatedBy", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("fcda0601-865d-4b64-9806-2b13632f6a85"))
    Me.Columns.Add(Me.columnCreatedBy)
    Me.columnCreatedBy.ColumnType = ColumnType.DBColumn
    Me.columnCreatedBy.DBIsRequired = False
    Me.columnCreatedBy.MaxLength = 50
    Me.columnCreatedDate = New FENSALIXDataColumn("CreatedDate", GetType(Date), Nothing, System.Data.MappingType.Element, New System.Guid("b69d1252-8b76-4700-a36a-b48ce5e0278c"))
    Me.Columns.Add(Me.columnCreatedDate)
    Me.columnCreatedDate.ColumnType = ColumnType.DBColumn
    Me.columnCreatedDate.DBIsRequired = False
    Me.columnDescription = New FENSALIXDataColumn("Description", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("5e751382-ce84-44e2-a010-ee71878ff7a9"))
    Me.Columns.Add(Me.columnDescription)
    Me.columnDescription.ColumnType = ColumnType.DBColumn
    Me.columnDescription.DBIsRequired = True
    Me.columnDescription.MaxLength = 100
    Me.columnDetailedDescription = New FENSALIXDataColumn("DetailedDescription", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("2893a5b1-691d-460e-9114-73fb2f5f0aea"))
    Me.Columns.Add(Me.columnDetailedDescription)
    Me.columnDetailedDescription.ColumnType = ColumnType.DBColumn
    Me.columnDetailedDescription.DBIsRequired = False
    Me.columnDetailedDescriptionOptions = New FENSALIXDataColumn("DetailedDescriptionOptions", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("b867a6b4-0003-4f2c-b219-614b2ae33952"))
    Me.Columns.Add(Me.columnDetailedDescriptionOptions)
    Me.columnDetailedDescriptionOptions.ColumnType = ColumnType.DBColumn
    Me.columnDetailedDescriptionOptions.DBIsRequired = False
    ' The only Byte() column, so no MaxLength applies to it.
    Me.columnEncryptedSetting = New FENSALIXDataColumn("EncryptedSetting", GetType(Byte()), Nothing, System.Data.MappingType.Element, New System.Guid("f4702f7f-406e-4efb-a902-a7d0d6ac5663"))
    Me.Columns.Add(Me.columnEncryptedSetting)
    Me.columnEncryptedSetting.ColumnType = ColumnType.DBColumn
    Me.columnEncryptedSetting.DBIsRequired = False
    Me.columnInfo = New FENSALIXDataColumn("Info", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("65ceb99d-f442-4972-ad2c-107c0c62d833"))
    Me.Columns.Add(Me.columnInfo)
    Me.columnInfo.ColumnType = ColumnType.DBColumn
    Me.columnInfo.DBIsRequired = False
    ' Info and SettingToDisplay share the largest limit in this table, 4000 characters.
    Me.columnInfo.MaxLength = 4000
    Me.columnIsCAF = New FENSALIXDataColumn("IsCAF", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("47849ccc-e6be-4ebb-ab09-66df028240e1"))
    Me.Columns.Add(Me.columnIsCAF)
    Me.columnIsCAF.ColumnType = ColumnType.DBColumn
    Me.columnIsCAF.DBIsRequired = False
    Me.columnIsInUse = New FENSALIXDataColumn("IsInUse", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("eb31327e-8d4d-4761-9dd2-808faceb0972"))
    Me.Columns.Add(Me.columnIsInUse)
    Me.columnIsInUse.ColumnType = ColumnType.DBColumn
    Me.columnIsInUse.DBIsRequired = False
    Me.columnLastModifiedBy = New FENSALIXDataColumn("LastModifiedBy", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("4392e075-26ac-4037-ab72-234beaff61f4"))
    Me.Columns.Add(Me.columnLastModifiedBy)
    Me.columnLastModifiedBy.ColumnType = ColumnType.DBColumn
    Me.columnLastModifiedBy.DBIsRequired = False
    Me.columnLastModifiedBy.MaxLength = 50
    Me.columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(Date), Nothing, System.Data.MappingType.Element, New System.Guid("76277c49-bd60-4239-9528-ad85aa0f3d06"))
    Me.Columns.Add(Me.columnLastModifiedDate)
    Me.columnLastModifiedDate.ColumnType = ColumnType.DBColumn
    Me.columnLastModifiedDate.DBIsRequired = False
    Me.columnLookupColumnsDataSourceID = New FENSALIXDataColumn("LookupColumnsDataSourceID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("00eb1567-0b3d-4efa-b8c9-0718754dce52"))
    Me.Columns.Add(Me.columnLookupColumnsDataSourceID)
    Me.columnLookupColumnsDataSourceID.ColumnType = ColumnType.DBColumn
    Me.columnLookupColumnsDataSourceID.DBIsRequired = False
    Me.columnLookupDataSourceID = New FENSALIXDataColumn("LookupDataSourceID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("07cbf685-53bf-4160-b4e3-65cfaa85b82e"))
    Me.Columns.Add(Me.columnLookupDataSourceID)
    Me.columnLookupDataSourceID.ColumnType = ColumnType.DBColumn
    Me.columnLookupDataSourceID.DBIsRequired = False
    Me.columnLookupDescriptionColumn = New FENSALIXDataColumn("LookupDescriptionColumn", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("28243a98-ac06-4d70-b8f9-9fa05084c650"))
    Me.Columns.Add(Me.columnLookupDescriptionColumn)
    Me.columnLookupDescriptionColumn.ColumnType = ColumnType.DBColumn
    Me.columnLookupDescriptionColumn.DBIsRequired = False
    ' The three lookup name columns each get the same 128-character limit.
    Me.columnLookupDescriptionColumn.MaxLength = 128
    Me.columnLookupSettingToDisplay = New FENSALIXDataColumn("LookupSettingToDisplay", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("032d0f73-4f1c-4253-877b-a91d3000f2dc"))
    Me.Columns.Add(Me.columnLookupSettingToDisplay)
    Me.columnLookupSettingToDisplay.ColumnType = ColumnType.DBColumn
    Me.columnLookupSettingToDisplay.DBIsRequired = False
    Me.columnLookupSettingToDisplay.MaxLength = 128
    Me.columnLookupValueColumn = New FENSALIXDataColumn("LookupValueColumn", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("74e483ce-c42e-4714-aa95-539800133612"))
    Me.Columns.Add(Me.columnLookupValueColumn)
    Me.columnLookupValueColumn.ColumnType = ColumnType.DBColumn
    Me.columnLookupValueColumn.DBIsRequired = False
    Me.columnLookupValueColumn.MaxLength = 128
    Me.columnOriginalSetting = New FENSALIXDataColumn("OriginalSetting", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("34569507-d50f-4ad2-ad46-04a22f5ce13e"))
    Me.Columns.Add(Me.columnOriginalSetting)
    Me.columnOriginalSetting.ColumnType = ColumnType.DBColumn
    Me.columnOriginalSetting.DBIsRequired = False
    Me.columnOriginalSetting.MaxLength = 1000
    Me.columnSettingToDisplay = New FENSALIXDataColumn("SettingToDisplay", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("0ca78862-5b5f-4b7d-beea-86b123c06ac7"))
    Me.Columns.Add(Me.columnSettingToDisplay)
    Me.columnSettingToDisplay.ColumnType = ColumnType.DBColumn
    Me.columnSettingToDisplay.DBIsRequired = False
    Me.columnSettingToDisplay.MaxLength = 4000
    Me.columnSystemSettingArea = New FENSALIXDataColumn("SystemSettingArea", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("fcf91a82-7835-4118-aba7-c6c5c3a196f0"))
    Me.Columns.Add(Me.columnSystemSettingArea)
    Me.columnSystemSettingArea.ColumnType = ColumnType.DBColumn
    Me.columnSystemSettingArea.DBIsRequired = False
    Me.columnSystemSettingArea.MaxLength = 50
    Me.columnSystemSettingAreaID = New FENSALIXDataColumn("SystemSettingAreaID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("3758bec9-0d39-46b0-9429-b55fbc752cf4"))
    Me.Columns.Add(Me.columnSystemSettingAreaID)
    Me.columnSystemSettingAreaID.ColumnType = ColumnType.DBColumn
    Me.columnSystemSettingAreaID.DBIsRequired = True
    Me.columnSystemSettingID = New FENSALIXDataColumn("SystemSettingID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("f79d6504-ff65-4df0-886d-4a42dff8f979"))
    Me.Columns.Add(Me.columnSystemSettingID)
    Me.columnSystemSettingID.ColumnType = ColumnType.DBColumn
    Me.columnSystemSettingID.DBIsRequired = True
    ' Only this column has AllowDBNull set explicitly; making it part of the primary key below
    ' would also force AllowDBNull to False, as a DataTable does for primary-key columns.
    Me.columnSystemSettingID.AllowDBNull = False
    Me.columnSystemSettingType = New FENSALIXDataColumn("SystemSettingType", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("026c9297-b8ef-4de4-8896-ac55eb96cf97"))
    Me.Columns.Add(Me.columnSystemSettingType)
    Me.columnSystemSettingType.ColumnType = ColumnType.DBColumn
    Me.columnSystemSettingType.DBIsRequired = False
    Me.columnSystemSettingType.MaxLength = 50
    Me.columnSystemSettingTypeCode = New FENSALIXDataColumn("SystemSettingTypeCode", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("7fa795eb-7df6-482c-8060-937553958ae2"))
    Me.Columns.Add(Me.columnSystemSettingTypeCode)
    Me.columnSystemSettingTypeCode.ColumnType = ColumnType.DBColumn
    Me.columnSystemSettingTypeCode.DBIsRequired = False
    Me.columnSystemSettingTypeCode.MaxLength = 50
    Me.columnSystemSettingTypeID = New FENSALIXDataColumn("SystemSettingTypeID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("f81c6161-a170-46a9-9cf7-e1ea96794e3e"))
    Me.Columns.Add(Me.columnSystemSettingTypeID)
    Me.columnSystemSettingTypeID.ColumnType = ColumnType.DBColumn
    Me.columnSystemSettingTypeID.DBIsRequired = True
    Me.columnUserCanChange = New FENSALIXDataColumn("UserCanChange", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("ee97ac1e-b483-40ad-b2c0-e8e01632d285"))
    Me.Columns.Add(Me.columnUserCanChange)
    Me.columnUserCanChange.ColumnType = ColumnType.DBColumn
    Me.columnUserCanChange.DBIsRequired = True
    Me.columnValue = New FENSALIXDataColumn("Value", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("be831444-636f-4464-a536-cc0070e0acc3"))
    Me.Columns.Add(Me.columnValue)
    Me.columnValue.ColumnType = ColumnType.DBColumn
    Me.columnValue.DBIsRequired = False
    Me.columnValue.MaxLength = 1000
    ' The True argument makes this constraint the table's primary key on SystemSettingID, which
    ' Rows.Find needs; without a primary key Find throws MissingPrimaryKeyException. While
    ' constraints are enforced, adding a second row with an existing SystemSettingID throws
    ' ConstraintException. The column must already be in Columns when this is added.
    Me.Constraints.Add(New UniqueConstraint("PK_FENSALIX_SystemSettings", New DataColumn() {Me.columnSystemSettingID}, True))

    ' At this point every field belongs to this table, so the CanBeBlank test in InitVars fails
    ' and this call changes nothing; the rebind only happens when InitVars runs again later.
    Me.InitVars()
  End Sub

  ''' <summary>
  ''' DataTable calls this for each row it creates, such as through NewRow or while rows are loaded,
  ''' so the typed row class wraps every row's builder.
  ''' </summary>
  Protected Overrides Function NewRowFromBuilder(builder As DataRowBuilder) As DataRow
    Return New FENSALIX_SystemSettingsRow(builder)
  End Function


  ''' <summary>
  ''' Rows.Find searches on the primary key built in InitClass; the one-element array matches its
  ''' single key column, SystemSettingID.
  ''' </summary>
  Public Function FindBySystemSettingID(SystemSettingID As System.Guid) As FENSALIX_SystemSettingsRow
    ' Returns Nothing when no row has this key. The cast relies on NewRowFromBuilder, which
    ' makes every row in this table a FENSALIX_SystemSettingsRow.
    Return CType(Me.Rows.Find(New Object() {SystemSettingID}), FENSALIX_SystemSettingsRow)
  End Function

  ''' <summary>
  ''' Shared, so it can be read without a table instance; it parses an equal Guid from the same
  ''' literal on every call.
  ''' </summary>
  Public Shared ReadOnly Property LinkFENSALIX_SystemSettingsToFENSALIX_SystemSettingArea As Guid
    Get
      Return New Guid("0f5e7435-4efa-4e52-8923-a87faa44f3cb")
    End Get
  End Property
End Class
