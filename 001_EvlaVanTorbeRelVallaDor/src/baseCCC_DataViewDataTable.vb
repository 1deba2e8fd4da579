' Defines a typed DataTable named "FENSALIX_DataView" with 42 view-setting columns that all map to
' database columns, keyed on the Guid column DataViewID. The constructor names the table and calls
' InitClass. InitClass creates each column with its type, identifier Guid and length limit, adds
' the primary key constraint, and then calls InitVars. The column fields are the shared state:
' InitClass writes them, InitVars rebinds them, and the column properties read them. Some
' properties re-resolve their column by name when the cached one is missing or belongs to another
' table, while the rest return the field as stored. Rows are built as CCC_DataViewRow and found by
' DataViewID, and a set of shared properties hands out fixed Guids named for foreign key links to
' other tables.
Imports System.Data.SqlClient

'''<summary>
'''Represents the strongly named DataTable class.
'''</summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class baseCCC_DataViewDataTable
  Inherits FENSALIXTypedDataTableBase(Of CCC_DataViewRow, CCC_DataViewDataTableAdapter)

  ''' <summary>
  ''' One cached column reference per column, declared in the same alphabetical order that InitClass
  ''' adds the columns. The column properties read these fields, InitClass and InitVars assign them,
  ''' and the lazy getters overwrite them when a cached column turns out to belong to another table.
  ''' </summary>
  Private columnAppliesTo As CCCDataColumn
  Private columnCreatedBy As CCCDataColumn
  Private columnCreatedDate As CCCDataColumn
  Private columnCustomFilterDescription As CCCDataColumn
  Private columnDataSourceCaption As CCCDataColumn
  Private columnDataSourceID As CCCDataColumn
  ''' <summary>
  ''' Holds the primary key column. It is the only column InitClass sets to AllowDBNull = False, and
  ''' it is the single column of the UniqueConstraint that FindByDataViewID searches on.
  ''' </summary>
  Private columnDataViewID As CCCDataColumn
  Private columnDataViewInfo As CCCDataColumn
  Private columnDataViewName As CCCDataColumn
  Private columnFieldLayoutID As CCCDataColumn
  ''' <summary>
  ''' FrozenColumns is the only Int32 column. The other columns are String, Boolean, DateTime or
  ''' Guid.
  ''' </summary>
  Private columnFrozenColumns As CCCDataColumn
  Private columnIncludesColumns As CCCDataColumn
  Private columnIncludesConditionalFormatting As CCCDataColumn
  Private columnIncludesCriteria As CCCDataColumn
  Private columnIncludesFilter As CCCDataColumn
  Private columnIncludesSortOrder As CCCDataColumn
  Private columnIsAvailableInViewPicker As CCCDataColumn
  Private columnIsDefaultView As CCCDataColumn
  Private columnIsFilterFixed As CCCDataColumn
  Private columnIsFixed As CCCDataColumn
  Private columnIsFixedDefaultView As CCCDataColumn
  Private columnIsMyDefaultView As CCCDataColumn
  Private columnIsSavedView As CCCDataColumn
  Private columnIsSharedDefaultView As CCCDataColumn
  Private columnIsSharedView As CCCDataColumn
  Private columnIsSystemView As CCCDataColumn
  Private columnIsUserSpecificView As CCCDataColumn
  Private columnIsVisible As CCCDataColumn
  Private columnLastModifiedBy As CCCDataColumn
  Private columnLastModifiedDate As CCCDataColumn
  Private columnLinkedDataSourceDataViewID As CCCDataColumn
  Private columnReplaceOption As CCCDataColumn
  Private columnReportID As CCCDataColumn
  Private columnShouldHideGroupedColumns As CCCDataColumn
  Private columnShouldSizeColumnstoFitGrid As CCCDataColumn
  Private columnShouldTurnOffSystemFormatting As CCCDataColumn
  Private columnSystemUserID As CCCDataColumn
  Private columnUserName As CCCDataColumn
  Private columnViewContext As CCCDataColumn
  Private columnViewPermissionName As CCCDataColumn
  Private columnViewSearchType As CCCDataColumn
  Private columnViewType As CCCDataColumn

  ''' <summary>
  ''' Passes the event straight to the base, so any handling of column changes happens there. Extra
  ''' per-column logic can be added around the base call without changing how the base reacts.
  ''' </summary>
  Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
    MyBase.OnColumnChanged(e)
  End Sub

  ''' <summary>
  ''' Friend, so only code in this assembly can create the table. The name "FENSALIX_DataView" is
  ''' passed to the base before InitClass builds the columns, so the table is named before any
  ''' column or constraint exists.
  ''' </summary>
  Friend Sub New()
    MyBase.New("FENSALIX_DataView")
    ' Once InitClass returns, every column field refers to a column this table owns. The lazy
    ' column getters therefore skip their FindColumn lookup until a field goes stale.
    Me.InitClass()
  End Sub


  ''' <summary>
  ''' Overrides the base member with a constant. Each call builds a new Guid structure, but the
  ''' value is always the same, so callers can compare results with = or Equals.
  ''' </summary>
  Public Overrides ReadOnly Property DataSourceID() As System.Guid
    Get
      Return New System.Guid("01710e58-346e-4934-9135-e7001296f5ec")
    End Get
  End Property

  Public ReadOnly Property AppliesToColumn() As CCCDataColumn
    Get
      ' Looks the column up by name only when the cached field is Nothing or its Table is a
      ' different table. On the normal path InitClass has already bound the field to this table,
      ' so the cached column is returned with no lookup. CType passes Nothing through, but it
      ' throws if FindColumn returns a column that is not a CCCDataColumn.
      If (Me.columnAppliesTo Is Nothing OrElse Me.columnAppliesTo.Table IsNot Me) Then
        Me.columnAppliesTo = CType(Me.FindColumn("AppliesTo", True), CCCDataColumn)
      End If
      ' AppliesTo is a String column capped at 50 characters. InitVars also uses this field to
      ' decide whether it rebinds any column at all.
      Return Me.columnAppliesTo
    End Get
  End Property

  Public ReadOnly Property CreatedByColumn() As CCCDataColumn
    Get
      ' CreatedBy is a String column capped at 50 characters and is not marked DBIsRequired. Its
      ' getter uses the same stale-column check as AppliesToColumn.
      If (Me.columnCreatedBy Is Nothing OrElse Me.columnCreatedBy.Table IsNot Me) Then
        Me.columnCreatedBy = CType(Me.FindColumn("CreatedBy", True), CCCDataColumn)
      End If
      Return Me.columnCreatedBy
    End Get
  End Property

  Public ReadOnly Property CreatedDateColumn() As CCCDataColumn
    Get
      ' CreatedDate is a DateTime column, so no MaxLength applies. The field is refreshed through
      ' FindColumn when it is missing or attached to another table.
      If (Me.columnCreatedDate Is Nothing OrElse Me.columnCreatedDate.Table IsNot Me) Then
        Me.columnCreatedDate = CType(Me.FindColumn("CreatedDate", True), CCCDataColumn)
      End If
      Return Me.columnCreatedDate
    End Get
  End Property

  Public ReadOnly Property CustomFilterDescriptionColumn() As CCCDataColumn
    Get
      ' CustomFilterDescription is a String column with no MaxLength set, so its text length is
      ' not limited by this table. It is looked up again by name only when the cached column is
      ' stale.
      If (Me.columnCustomFilterDescription Is Nothing OrElse Me.columnCustomFilterDescription.Table IsNot Me) Then
        Me.columnCustomFilterDescription = CType(Me.FindColumn("CustomFilterDescription", True), CCCDataColumn)
      End If
      Return Me.columnCustomFilterDescription
    End Get
  End Property

  Public ReadOnly Property DataSourceCaptionColumn() As CCCDataColumn
    Get
      ' DataSourceCaption is capped at 128 characters, a longer limit than the 50 that most short
      ' text columns here use.
      If (Me.columnDataSourceCaption Is Nothing OrElse Me.columnDataSourceCaption.Table IsNot Me) Then
        Me.columnDataSourceCaption = CType(Me.FindColumn("DataSourceCaption", True), CCCDataColumn)
      End If
      Return Me.columnDataSourceCaption
    End Get
  End Property

  Public ReadOnly Property DataSourceIDColumn() As CCCDataColumn
    Get
      ' Returns the field with no lookup and no ownership check. The result is whatever InitClass
      ' or the last InitVars rebind stored. Unlike the FindColumn-based getters, it is not
      ' refreshed if the column is later detached. The properties that return their field directly
      ' all use this pattern: the 16 columns marked DBIsRequired = True, plus ViewContext.
      Return Me.columnDataSourceID
    End Get
  End Property

  Public ReadOnly Property DataViewIDColumn() As CCCDataColumn
    Get
      ' DataViewID is the primary key column. Callers that build filters or lookups on the key get
      ' this cached reference directly.
      Return Me.columnDataViewID
    End Get
  End Property

  Public ReadOnly Property DataViewInfoColumn() As CCCDataColumn
    Get
      ' DataViewInfo is an unbounded String column with no MaxLength, and it is not required. Its
      ' getter uses the same stale-column rebind through FindColumn.
      If (Me.columnDataViewInfo Is Nothing OrElse Me.columnDataViewInfo.Table IsNot Me) Then
        Me.columnDataViewInfo = CType(Me.FindColumn("DataViewInfo", True), CCCDataColumn)
      End If
      Return Me.columnDataViewInfo
    End Get
  End Property

  Public ReadOnly Property DataViewNameColumn() As CCCDataColumn
    Get
      ' DataViewName is required and capped at 150 characters. It is returned from the field
      ' without the ownership check the optional columns get.
      Return Me.columnDataViewName
    End Get
  End Property

  Public ReadOnly Property FieldLayoutIDColumn() As CCCDataColumn
    Get
      ' FieldLayoutID is an optional Guid column. It is resolved again by name if the cached
      ' column is missing or belongs to another table.
      If (Me.columnFieldLayoutID Is Nothing OrElse Me.columnFieldLayoutID.Table IsNot Me) Then
        Me.columnFieldLayoutID = CType(Me.FindColumn("FieldLayoutID", True), CCCDataColumn)
      End If
      Return Me.columnFieldLayoutID
    End Get
  End Property

  Public ReadOnly Property FrozenColumnsColumn() As CCCDataColumn
    Get
      ' FrozenColumns holds an Int32 and is not required. Its getter rebinds through FindColumn
      ' when stale.
      If (Me.columnFrozenColumns Is Nothing OrElse Me.columnFrozenColumns.Table IsNot Me) Then
        Me.columnFrozenColumns = CType(Me.FindColumn("FrozenColumns", True), CCCDataColumn)
      End If
      Return Me.columnFrozenColumns
    End Get
  End Property

  Public ReadOnly Property IncludesColumnsColumn() As CCCDataColumn
    Get
      ' IncludesColumns is one of five required Boolean Includes* columns. Each of the five is
      ' returned straight from its field.
      Return Me.columnIncludesColumns
    End Get
  End Property

  Public ReadOnly Property IncludesConditionalFormattingColumn() As CCCDataColumn
    Get
      Return Me.columnIncludesConditionalFormatting
    End Get
  End Property

  Public ReadOnly Property IncludesCriteriaColumn() As CCCDataColumn
    Get
      Return Me.columnIncludesCriteria
    End Get
  End Property

  Public ReadOnly Property IncludesFilterColumn() As CCCDataColumn
    Get
      Return Me.columnIncludesFilter
    End Get
  End Property

  Public ReadOnly Property IncludesSortOrderColumn() As CCCDataColumn
    Get
      Return Me.columnIncludesSortOrder
    End Get
  End Property

  Public ReadOnly Property IsAvailableInViewPickerColumn() As CCCDataColumn
    Get
      Return Me.columnIsAvailableInViewPicker
    End Get
  End Property

  ''' <summary>
  ''' IsDefaultView is an optional Boolean. Like the other default-view flags, it is re-resolved
  ''' lazily, whereas the required flags are returned as stored.
  ''' </summary>
  Public ReadOnly Property IsDefaultViewColumn() As CCCDataColumn
    Get
      If (Me.columnIsDefaultView Is Nothing OrElse Me.columnIsDefaultView.Table IsNot Me) Then
        Me.columnIsDefaultView = CType(Me.FindColumn("IsDefaultView", True), CCCDataColumn)
      End If
      Return Me.columnIsDefaultView
    End Get
  End Property

  Public ReadOnly Property IsFilterFixedColumn() As CCCDataColumn
    Get
      ' IsFilterFixed is a required Boolean, so it is read directly from the field set by
      ' InitClass or InitVars.
      Return Me.columnIsFilterFixed
    End Get
  End Property

  Public ReadOnly Property IsFixedColumn() As CCCDataColumn
    Get
      Return Me.columnIsFixed
    End Get
  End Property

  Public ReadOnly Property IsFixedDefaultViewColumn() As CCCDataColumn
    Get
      ' IsFixedDefaultView is optional (DBIsRequired = False). It is rebound by name when the
      ' cached column is absent or belongs to another table.
      If (Me.columnIsFixedDefaultView Is Nothing OrElse Me.columnIsFixedDefaultView.Table IsNot Me) Then
        Me.columnIsFixedDefaultView = CType(Me.FindColumn("IsFixedDefaultView", True), CCCDataColumn)
      End If
      Return Me.columnIsFixedDefaultView
    End Get
  End Property

  Public ReadOnly Property IsMyDefaultViewColumn() As CCCDataColumn
    Get
      If (Me.columnIsMyDefaultView Is Nothing OrElse Me.columnIsMyDefaultView.Table IsNot Me) Then
        Me.columnIsMyDefaultView = CType(Me.FindColumn("IsMyDefaultView", True), CCCDataColumn)
      End If
      Return Me.columnIsMyDefaultView
    End Get
  End Property

  Public ReadOnly Property IsSavedViewColumn() As CCCDataColumn
    Get
      ' IsSavedView is required. It follows the direct-return pattern, with no ownership check.
      Return Me.columnIsSavedView
    End Get
  End Property

  Public ReadOnly Property IsSharedDefaultViewColumn() As CCCDataColumn
    Get
      If (Me.columnIsSharedDefaultView Is Nothing OrElse Me.columnIsSharedDefaultView.Table IsNot Me) Then
        Me.columnIsSharedDefaultView = CType(Me.FindColumn("IsSharedDefaultView", True), CCCDataColumn)
      End If
      Return Me.columnIsSharedDefaultView
    End Get
  End Property

  Public ReadOnly Property IsSharedViewColumn() As CCCDataColumn
    Get
      ' IsSharedView is not required, unlike IsSavedView, so it goes through the FindColumn
      ' refresh path.
      If (Me.columnIsSharedView Is Nothing OrElse Me.columnIsSharedView.Table IsNot Me) Then
        Me.columnIsSharedView = CType(Me.FindColumn("IsSharedView", True), CCCDataColumn)
      End If
      Return Me.columnIsSharedView
    End Get
  End Property

  Public ReadOnly Property IsSystemViewColumn() As CCCDataColumn
    Get
      If (Me.columnIsSystemView Is Nothing OrElse Me.columnIsSystemView.Table IsNot Me) Then
        Me.columnIsSystemView = CType(Me.FindColumn("IsSystemView", True), CCCDataColumn)
      End If
      Return Me.columnIsSystemView
    End Get
  End Property

  Public ReadOnly Property IsUserSpecificViewColumn() As CCCDataColumn
    Get
      If (Me.columnIsUserSpecificView Is Nothing OrElse Me.columnIsUserSpecificView.Table IsNot Me) Then
        Me.columnIsUserSpecificView = CType(Me.FindColumn("IsUserSpecificView", True), CCCDataColumn)
      End If
      Return Me.columnIsUserSpecificView
    End Get
  End Property

  Public ReadOnly Property IsVisibleColumn() As CCCDataColumn
    Get
      ' IsVisible is required and returned directly from its field.
      Return Me.columnIsVisible
    End Get
  End Property

  Public ReadOnly Property LastModifiedByColumn() As CCCDataColumn
    Get
      ' LastModifiedBy is a 50-character String column, the same limit as CreatedBy. It is
      ' refreshed by name when stale.
      If (Me.columnLastModifiedBy Is Nothing OrElse Me.columnLastModifiedBy.Table IsNot Me) Then
        Me.columnLastModifiedBy = CType(Me.FindColumn("LastModifiedBy", True), CCCDataColumn)
      End If
      Return Me.columnLastModifiedBy
    End Get
  End Property

  Public ReadOnly Property LastModifiedDateColumn() As CCCDataColumn
    Get
      ' LastModifiedDate is an optional DateTime column. Its getter rebinds when the cached column
      ' is not owned by this table.
      If (Me.columnLastModifiedDate Is Nothing OrElse Me.columnLastModifiedDate.Table IsNot Me) Then
        Me.columnLastModifiedDate = CType(Me.FindColumn("LastModifiedDate", True), CCCDataColumn)
      End If
      Return Me.columnLastModifiedDate
    End Get
  End Property

  Public ReadOnly Property LinkedDataSourceDataViewIDColumn() As CCCDataColumn
    Get
      ' LinkedDataSourceDataViewID is an optional Guid column. It is found by name again only when
      ' the field is Nothing or points at another table's column.
      If (Me.columnLinkedDataSourceDataViewID Is Nothing OrElse Me.columnLinkedDataSourceDataViewID.Table IsNot Me) Then
        Me.columnLinkedDataSourceDataViewID = CType(Me.FindColumn("LinkedDataSourceDataViewID", True), CCCDataColumn)
      End If
      Return Me.columnLinkedDataSourceDataViewID
    End Get
  End Property

  Public ReadOnly Property ReplaceOptionColumn() As CCCDataColumn
    Get
      ' ReplaceOption is a String column capped at 128 characters. It uses the lazy rebind path.
      If (Me.columnReplaceOption Is Nothing OrElse Me.columnReplaceOption.Table IsNot Me) Then
        Me.columnReplaceOption = CType(Me.FindColumn("ReplaceOption", True), CCCDataColumn)
      End If
      Return Me.columnReplaceOption
    End Get
  End Property

  Public ReadOnly Property ReportIDColumn() As CCCDataColumn
    Get
      ' ReportID is an optional Guid column resolved lazily by name.
      If (Me.columnReportID Is Nothing OrElse Me.columnReportID.Table IsNot Me) Then
        Me.columnReportID = CType(Me.FindColumn("ReportID", True), CCCDataColumn)
      End If
      Return Me.columnReportID
    End Get
  End Property

  Public ReadOnly Property ShouldHideGroupedColumnsColumn() As CCCDataColumn
    Get
      ' ShouldHideGroupedColumns is the first of three required Should* Boolean columns. All three
      ' are returned directly from their fields.
      Return Me.columnShouldHideGroupedColumns
    End Get
  End Property

  Public ReadOnly Property ShouldSizeColumnstoFitGridColumn() As CCCDataColumn
    Get
      Return Me.columnShouldSizeColumnstoFitGrid
    End Get
  End Property

  Public ReadOnly Property ShouldTurnOffSystemFormattingColumn() As CCCDataColumn
    Get
      Return Me.columnShouldTurnOffSystemFormatting
    End Get
  End Property

  Public ReadOnly Property SystemUserIDColumn() As CCCDataColumn
    Get
      ' SystemUserID is an optional Guid column. Its cached reference is replaced through
      ' FindColumn if it is missing or belongs elsewhere.
      If (Me.columnSystemUserID Is Nothing OrElse Me.columnSystemUserID.Table IsNot Me) Then
        Me.columnSystemUserID = CType(Me.FindColumn("SystemUserID", True), CCCDataColumn)
      End If
      Return Me.columnSystemUserID
    End Get
  End Property

  Public ReadOnly Property UserNameColumn() As CCCDataColumn
    Get
      ' UserName is capped at 50 characters and is refreshed by name when the cached column is
      ' stale.
      If (Me.columnUserName Is Nothing OrElse Me.columnUserName.Table IsNot Me) Then
        Me.columnUserName = CType(Me.FindColumn("UserName", True), CCCDataColumn)
      End If
      Return Me.columnUserName
    End Get
  End Property

  Public ReadOnly Property ViewContextColumn() As CCCDataColumn
    Get
      ' ViewContext is the only column not marked DBIsRequired whose getter returns the field
      ' directly, skipping the FindColumn rebind the other optional columns get. It is a String
      ' column allowing up to 1000 characters.
      Return Me.columnViewContext
    End Get
  End Property

  Public ReadOnly Property ViewPermissionNameColumn() As CCCDataColumn
    Get
      ' ViewPermissionName is a 50-character optional String column resolved lazily.
      If (Me.columnViewPermissionName Is Nothing OrElse Me.columnViewPermissionName.Table IsNot Me) Then
        Me.columnViewPermissionName = CType(Me.FindColumn("ViewPermissionName", True), CCCDataColumn)
      End If
      Return Me.columnViewPermissionName
    End Get
  End Property

  Public ReadOnly Property ViewSearchTypeColumn() As CCCDataColumn
    Get
      ' ViewSearchType is an optional 50-character String column, refreshed through FindColumn
      ' when stale.
      If (Me.columnViewSearchType Is Nothing OrElse Me.columnViewSearchType.Table IsNot Me) Then
        Me.columnViewSearchType = CType(Me.FindColumn("ViewSearchType", True), CCCDataColumn)
      End If
      Return Me.columnViewSearchType
    End Get
  End Property

  Public ReadOnly Property ViewTypeColumn() As CCCDataColumn
    Get
      ' ViewType is the last column InitClass adds. It is optional, capped at 50 characters, and
      ' rebound by name when its cached column belongs to another table.
      If (Me.columnViewType Is Nothing OrElse Me.columnViewType.Table IsNot Me) Then
        Me.columnViewType = CType(Me.FindColumn("ViewType", True), CCCDataColumn)
      End If
      Return Me.columnViewType
    End Get
  End Property
  ''' <summary>
  ''' Rebinds every column field to the column of the same name in this table's Columns and
  ''' re-applies each column's identifier Guid, ColumnType and DBIsRequired. MaxLength and
  ''' AllowDBNull are not set here, so they come only from InitClass. Each Guid assigned here
  ''' matches the one InitClass passes for the same column, and the two must be kept equal when a
  ''' column is changed.
  ''' </summary>
  Public Overrides Sub InitVars()
    ' The AppliesTo field is the only guard for the whole rebind. On the call from InitClass,
    ' Columns.Add has already set its Table to this table, so the block is skipped. The block runs
    ' only when the cached AppliesTo column belongs to a different table. If the AppliesTo field
    ' were Nothing at this point, reading its Table would throw before any rebinding happened.
    If (Me.columnAppliesTo.Table IsNot Me) Then
      ' The string indexer of Columns returns Nothing for a name this table lacks, so each
      ' reassignment is followed by a null check. A missing column leaves its field Nothing, which
      ' the lazy getters then resolve on demand through FindColumn.
      Me.columnAppliesTo = CType(MyBase.Columns("AppliesTo"), CCCDataColumn)
      If (Me.columnAppliesTo IsNot Nothing) Then
        ' Same identifier Guid as InitClass gives AppliesTo. Setting DBIsRequired False mirrors
        ' InitClass, so a rebound column carries identical metadata.
        columnAppliesTo.DataSourceColumnID = New System.Guid("21f89f94-963b-4203-8d0e-72f3bf86785b")
        columnAppliesTo.ColumnType = ColumnType.DBColumn
        columnAppliesTo.DBIsRequired = false
      End If
      Me.columnCreatedBy = CType(MyBase.Columns("CreatedBy"), CCCDataColumn)
      If (Me.columnCreatedBy IsNot Nothing) Then
        columnCreatedBy.DataSourceColumnID = New System.Guid("75dd4b83-2ff7-4bff-ac4c-8cd590c9a293")
        columnCreatedBy.ColumnType = ColumnType.DBColumn
        columnCreatedBy.DBIsRequired = false
      End If
      Me.columnCreatedDate = CType(MyBase.Columns("CreatedDate"), CCCDataColumn)
      If (Me.columnCreatedDate IsNot Nothing) Then
        columnCreatedDate.DataSourceColumnID = New System.Guid("9a45b67f-a603-4d05-91ef-6490e2eac113")
        columnCreatedDate.ColumnType = ColumnType.DBColumn
        columnCreatedDate.DBIsRequired = false
      End If
      Me.columnCustomFilterDescription = CType(MyBase.Columns("CustomFilterDescription"), CCCDataColumn)
      If (Me.columnCustomFilterDescription IsNot Nothing) Then
        columnCustomFilterDescription.DataSourceColumnID = New System.Guid("087db78a-2e7d-45a8-b204-601bf57c1871")
        columnCustomFilterDescription.ColumnType = ColumnType.DBColumn
        columnCustomFilterDescription.DBIsRequired = false
      End If
      Me.columnDataSourceCaption = CType(MyBase.Columns("DataSourceCaption"), CCCDataColumn)
      If (Me.columnDataSourceCaption IsNot Nothing) Then
        columnDataSourceCaption.DataSourceColumnID = New System.Guid("8a05d1c2-a592-4a7e-a735-e6bad370d44e")
        columnDataSourceCaption.ColumnType = ColumnType.DBColumn
        columnDataSourceCaption.DBIsRequired = false
      End If
      Me.columnDataSourceID = CType(MyBase.Columns("DataSourceID"), CCCDataColumn)
      If (Me.columnDataSourceID IsNot Nothing) Then
        columnDataSourceID.DataSourceColumnID = New System.Guid("18fea1fc-5dc0-4137-8c31-e908cedfdd81")
        columnDataSourceID.ColumnType = ColumnType.DBColumn
        ' DataSourceID is one of the columns re-marked required during rebinding. Changing the
        ' flag here without changing InitClass would make a rebound table disagree with a freshly
        ' built one.
        columnDataSourceID.DBIsRequired = true
      End If
      Me.columnDataViewID = CType(MyBase.Columns("DataViewID"), CCCDataColumn)
      If (Me.columnDataViewID IsNot Nothing) Then
        columnDataViewID.DataSourceColumnID = New System.Guid("6a404cbc-fc3b-48c0-b3ef-0fdb2a75c140")
        columnDataViewID.ColumnType = ColumnType.DBColumn
        ' DataViewID is marked required here, but its AllowDBNull = False comes only from
        ' InitClass and from the primary key constraint. It is not re-set by this method.
        columnDataViewID.DBIsRequired = true
      End If
      Me.columnDataViewInfo = CType(MyBase.Columns("DataViewInfo"), CCCDataColumn)
      If (Me.columnDataViewInfo IsNot Nothing) Then
        columnDataViewInfo.DataSourceColumnID = New System.Guid("07d0c58c-8a62-49bb-8737-cc4accbd29c4")
        columnDataViewInfo.ColumnType = ColumnType.DBColumn
        columnDataViewInfo.DBIsRequired = false
      End If
      Me.columnDataViewName = CType(MyBase.Columns("DataViewName"), CCCDataColumn)
      If (Me.columnDataViewName IsNot Nothing) Then
        columnDataViewName.DataSourceColumnID = New System.Guid("95b5e111-94b3-498a-8683-c100436b5d35")
        columnDataViewName.ColumnType = ColumnType.DBColumn
        columnDataViewName.DBIsRequired = true
      End If
      Me.columnFieldLayoutID = CType(MyBase.Columns("FieldLayoutID"), CCCDataColumn)
      If (Me.columnFieldLayoutID IsNot Nothing) Then
        columnFieldLayoutID.DataSourceColumnID = New System.Guid("fa05555e-2147-45b5-a483-0b430fe40f86")
        columnFieldLayoutID.ColumnType = ColumnType.DBColumn
        columnFieldLayoutID.DBIsRequired = false
      End If
      Me.columnFrozenColumns = CType(MyBase.Columns("FrozenColumns"), CCCDataColumn)
      If (Me.columnFrozenColumns IsNot Nothing) Then
        columnFrozenColumns.DataSourceColumnID = New System.Guid("18c8f082-7137-4532-b743-7aac64a05a54")
        columnFrozenColumns.ColumnType = ColumnType.DBColumn
        columnFrozenColumns.DBIsRequired = false
      End If
      Me.columnIncludesColumns = CType(MyBase.Columns("IncludesColumns"), CCCDataColumn)
      If (Me.columnIncludesColumns IsNot Nothing) Then
        columnIncludesColumns.DataSourceColumnID = New System.Guid("a3217531-5b25-43e6-9934-ad17a350d18a")
        columnIncludesColumns.ColumnType = ColumnType.DBColumn
        ' The five Includes* columns, from IncludesColumns through IncludesSortOrder, are all
        ' re-marked required in this order.
        columnIncludesColumns.DBIsRequired = true
      End If
      Me.columnIncludesConditionalFormatting = CType(MyBase.Columns("IncludesConditionalFormatting"), CCCDataColumn)
      If (Me.columnIncludesConditionalFormatting IsNot Nothing) Then
        columnIncludesConditionalFormatting.DataSourceColumnID = New System.Guid("d3fc52d3-7449-4983-a829-abecebaba786")
        columnIncludesConditionalFormatting.ColumnType = ColumnType.DBColumn
        columnIncludesConditionalFormatting.DBIsRequired = true
      End If
      Me.columnIncludesCriteria = CType(MyBase.Columns("IncludesCriteria"), CCCDataColumn)
      If (Me.columnIncludesCriteria IsNot Nothing) Then
        columnIncludesCriteria.DataSourceColumnID = New System.Guid("5ec3739e-bee2-45b4-93dd-73d6b0a30f7e")
        columnIncludesCriteria.ColumnType = ColumnType.DBColumn
        columnIncludesCriteria.DBIsRequired = true
      End If
      Me.columnIncludesFilter = CType(MyBase.Columns("IncludesFilter"), CCCDataColumn)
      If (Me.columnIncludesFilter IsNot Nothing) Then
        columnIncludesFilter.DataSourceColumnID = New System.Guid("a59d3b71-7bee-4995-919f-6653ae52a905")
        columnIncludesFilter.ColumnType = ColumnType.DBColumn
        columnIncludesFilter.DBIsRequired = true
      End If
      Me.columnIncludesSortOrder = CType(MyBase.Columns("IncludesSortOrder"), CCCDataColumn)
      If (Me.columnIncludesSortOrder IsNot Nothing) Then
        columnIncludesSortOrder.DataSourceColumnID = New System.Guid("579db829-649b-4084-aa34-5fcf51cd52fe")
        columnIncludesSortOrder.ColumnType = ColumnType.DBColumn
        columnIncludesSortOrder.DBIsRequired = true
      End If
      Me.columnIsAvailableInViewPicker = CType(MyBase.Columns("IsAvailableInViewPicker"), CCCDataColumn)
      If (Me.columnIsAvailableInViewPicker IsNot Nothing) Then
        columnIsAvailableInViewPicker.DataSourceColumnID = New System.Guid("4ebf1832-2183-40d4-9c96-fd46fe512567")
        columnIsAvailableInViewPicker.ColumnType = ColumnType.DBColumn
        columnIsAvailableInViewPicker.DBIsRequired = true
      End If
      Me.columnIsDefaultView = CType(MyBase.Columns("IsDefaultView"), CCCDataColumn)
      If (Me.columnIsDefaultView IsNot Nothing) Then
        columnIsDefaultView.DataSourceColumnID = New System.Guid("b28d6f8a-2e85-440c-81df-56f4e1732da3")
        columnIsDefaultView.ColumnType = ColumnType.DBColumn
        columnIsDefaultView.DBIsRequired = false
      End If
      Me.columnIsFilterFixed = CType(MyBase.Columns("IsFilterFixed"), CCCDataColumn)
      If (Me.columnIsFilterFixed IsNot Nothing) Then
        columnIsFilterFixed.DataSourceColumnID = New System.Guid("13635f1c-5f45-4313-8e34-3d207eb9d815")
        columnIsFilterFixed.ColumnType = ColumnType.DBColumn
        columnIsFilterFixed.DBIsRequired = true
      End If
      Me.columnIsFixed = CType(MyBase.Columns("IsFixed"), CCCDataColumn)
      If (Me.columnIsFixed IsNot Nothing) Then
        columnIsFixed.DataSourceColumnID = New System.Guid("89ee7000-e751-45b7-b79e-76c8da694d93")
        columnIsFixed.ColumnType = ColumnType.DBColumn
        columnIsFixed.DBIsRequired = true
      End If
      Me.columnIsFixedDefaultView = CType(MyBase.Columns("IsFixedDefaultView"), CCCDataColumn)
      If (Me.columnIsFixedDefaultView IsNot Nothing) Then
        columnIsFixedDefaultView.DataSourceColumnID = New System.Guid("ec3d1c81-287c-4d8d-b1ae-21fa3314e71d")
        columnIsFixedDefaultView.ColumnType = ColumnType.DBColumn
        columnIsFixedDefaultView.DBIsRequired = false
      End If
      Me.columnIsMyDefaultView = CType(MyBase.Columns("IsMyDefaultView"), CCCDataColumn)
      If (Me.columnIsMyDefaultView IsNot Nothing) Then
        columnIsMyDefaultView.DataSourceColumnID = New System.Guid("2a6057c7-4fcb-43cd-bea0-f50c957ec54c")
        columnIsMyDefaultView.ColumnType = ColumnType.DBColumn
        columnIsMyDefaultView.DBIsRequired = false
      End If
      Me.columnIsSavedView = CType(MyBase.Columns("IsSavedView"), CCCDataColumn)
      If (Me.columnIsSavedView IsNot Nothing) Then
        columnIsSavedView.DataSourceColumnID = New System.Guid("8764b1ee-a40e-4964-a65e-375c0775c53c")
        columnIsSavedView.ColumnType = ColumnType.DBColumn
        columnIsSavedView.DBIsRequired = true
      End If
      Me.columnIsSharedDefaultView = CType(MyBase.Columns("IsSharedDefaultView"), CCCDataColumn)
      If (Me.columnIsSharedDefaultView IsNot Nothing) Then
        columnIsSharedDefaultView.DataSourceColumnID = New System.Guid("9ad78855-d6da-498f-ad3b-9d769f198450")
        columnIsSharedDefaultView.ColumnType = ColumnType.DBColumn
        columnIsSharedDefaultView.DBIsRequired = false
      End If
      Me.columnIsSharedView = CType(MyBase.Columns("IsSharedView"), CCCDataColumn)
      If (Me.columnIsSharedView IsNot Nothing) Then
        columnIsSharedView.DataSourceColumnID = New System.Guid("b9a9064b-52b1-4188-b0f3-0062a2e2ad8f")
        columnIsSharedView.ColumnType = ColumnType.DBColumn
        columnIsSharedView.DBIsRequired = false
      End If
      Me.columnIsSystemView = CType(MyBase.Columns("IsSystemView"), CCCDataColumn)
      If (Me.columnIsSystemView IsNot Nothing) Then
        columnIsSystemView.DataSourceColumnID = New System.Guid("e36a44b5-80cc-4d37-b85a-87821873bad2")
        columnIsSystemView.ColumnType = ColumnType.DBColumn
        columnIsSystemView.DBIsRequired = false
      End If
      Me.columnIsUserSpecificView = CType(MyBase.Columns("IsUserSpecificView"), CCCDataColumn)
      If (Me.columnIsUserSpecificView IsNot Nothing) Then
        columnIsUserSpecificView.DataSourceColumnID = New System.Guid("611298f0-718b-4411-b058-a480232d51e7")
        columnIsUserSpecificView.ColumnType = ColumnType.DBColumn
        columnIsUserSpecificView.DBIsRequired = false
      End If
      Me.columnIsVisible = CType(MyBase.Columns("IsVisible"), CCCDataColumn)
      If (Me.columnIsVisible IsNot Nothing) Then
        columnIsVisible.DataSourceColumnID = New System.Guid("2431aa64-0799-40e8-b44b-ae2334f16375")
        columnIsVisible.ColumnType = ColumnType.DBColumn
        ' IsVisible is re-marked required here, matching the direct-return getter it is read
        ' through.
        columnIsVisible.DBIsRequired = true
      End If
      Me.columnLastModifiedBy = CType(MyBase.Columns("LastModifiedBy"), CCCDataColumn)
      If (Me.columnLastModifiedBy IsNot Nothing) Then
        columnLastModifiedBy.DataSourceColumnID = New System.Guid("8298050e-3316-47e0-8620-c80c3f561f31")
        columnLastModifiedBy.ColumnType = ColumnType.DBColumn
        columnLastModifiedBy.DBIsRequired = false
      End If
      Me.columnLastModifiedDate = CType(MyBase.Columns("LastModifiedDate"), CCCDataColumn)
      If (Me.columnLastModifiedDate IsNot Nothing) Then
        columnLastModifiedDate.DataSourceColumnID = New System.Guid("9b970755-d5d7-47aa-b89f-8ede1d0909ad")
        columnLastModifiedDate.ColumnType = ColumnType.DBColumn
        columnLastModifiedDate.DBIsRequired = false
      End If
      Me.columnLinkedDataSourceDataViewID = CType(MyBase.Columns("LinkedDataSourceDataViewID"), CCCDataColumn)
      If (Me.columnLinkedDataSourceDataViewID IsNot Nothing) Then
        columnLinkedDataSourceDataViewID.DataSourceColumnID = New System.Guid("6aed70cc-ed20-4dda-815c-9eac7d71da4b")
        columnLinkedDataSourceDataViewID.ColumnType = ColumnType.DBColumn
        columnLinkedDataSourceDataViewID.DBIsRequired = false
      End If
      Me.columnReplaceOption = CType(MyBase.Columns("ReplaceOption"), CCCDataColumn)
      If (Me.columnReplaceOption IsNot Nothing) Then
        columnReplaceOption.DataSourceColumnID = New System.Guid("7225382d-ccb0-41a5-add5-488d7d3c88c6")
        columnReplaceOption.ColumnType = ColumnType.DBColumn
        columnReplaceOption.DBIsRequired = false
      End If
      Me.columnReportID = CType(MyBase.Columns("ReportID"), CCCDataColumn)
      If (Me.columnReportID IsNot Nothing) Then
        columnReportID.DataSourceColumnID = New System.Guid("1d0406de-4110-4352-9271-08dfe805298f")
        columnReportID.ColumnType = ColumnType.DBColumn
        columnReportID.DBIsRequired = false
      End If
      Me.columnShouldHideGroupedColumns = CType(MyBase.Columns("ShouldHideGroupedColumns"), CCCDataColumn)
      If (Me.columnShouldHideGroupedColumns IsNot Nothing) Then
        columnShouldHideGroupedColumns.DataSourceColumnID = New System.Guid("46639667-2c3b-4f82-91e9-88a38e0a1750")
        columnShouldHideGroupedColumns.ColumnType = ColumnType.DBColumn
        columnShouldHideGroupedColumns.DBIsRequired = true
      End If
      Me.columnShouldSizeColumnstoFitGrid = CType(MyBase.Columns("ShouldSizeColumnstoFitGrid"), CCCDataColumn)
      If (Me.columnShouldSizeColumnstoFitGrid IsNot Nothing) Then
        columnShouldSizeColumnstoFitGrid.DataSourceColumnID = New System.Guid("7211c1a1-c30b-4353-bb10-56873c8866cc")
        columnShouldSizeColumnstoFitGrid.ColumnType = ColumnType.DBColumn
        columnShouldSizeColumnstoFitGrid.DBIsRequired = true
      End If
      Me.columnShouldTurnOffSystemFormatting = CType(MyBase.Columns("ShouldTurnOffSystemFormatting"), CCCDataColumn)
      If (Me.columnShouldTurnOffSystemFormatting IsNot Nothing) Then
        columnShouldTurnOffSystemFormatting.DataSourceColumnID = New System.Guid("d9301825-2983-4760-9669-39fc663a7fa4")
        columnShouldTurnOffSystemFormatting.ColumnType = ColumnType.DBColumn
        ' ShouldTurnOffSystemFormatting is the last required column in the rebind. Every column
        ' after it is re-marked not required.
        columnShouldTurnOffSystemFormatting.DBIsRequired = true
      End If
      Me.columnSystemUserID = CType(MyBase.Columns("SystemUserID"), CCCDataColumn)
      If (Me.columnSystemUserID IsNot Nothing) Then
        columnSystemUserID.DataSourceColumnID = New System.Guid("97d704bb-92ac-4ae3-a6f4-a95ab7561c62")
        columnSystemUserID.ColumnType = ColumnType.DBColumn
        columnSystemUserID.DBIsRequired = false
      End If
      Me.columnUserName = CType(MyBase.Columns("UserName"), CCCDataColumn)
      If (Me.columnUserName IsNot Nothing) Then
        columnUserName.DataSourceColumnID = New System.Guid("52a45f65-a3bc-4eb3-820c-59b02a700a9c")
        columnUserName.ColumnType = ColumnType.DBColumn
        columnUserName.DBIsRequired = false
      End If
      Me.columnViewContext = CType(MyBase.Columns("ViewContext"), CCCDataColumn)
      If (Me.columnViewContext IsNot Nothing) Then
        columnViewContext.DataSourceColumnID = New System.Guid("2ccab338-5f42-4398-a1a6-38b9f3b0ac47")
        columnViewContext.ColumnType = ColumnType.DBColumn
        columnViewContext.DBIsRequired = false
      End If
      Me.columnViewPermissionName = CType(MyBase.Columns("ViewPermissionName"), CCCDataColumn)
      If (Me.columnViewPermissionName IsNot Nothing) Then
        columnViewPermissionName.DataSourceColumnID = New System.Guid("fd83f77b-8d6e-4f9e-82f4-57bb4efb01f3")
        columnViewPermissionName.ColumnType = ColumnType.DBColumn
        columnViewPermissionName.DBIsRequired = false
      End If
      Me.columnViewSearchType = CType(MyBase.Columns("ViewSearchType"), CCCDataColumn)
      If (Me.columnViewSearchType IsNot Nothing) Then
        columnViewSearchType.DataSourceColumnID = New System.Guid("2548a1b6-da67-4f6b-b3de-307aa542be08")
        columnViewSearchType.ColumnType = ColumnType.DBColumn
        columnViewSearchType.DBIsRequired = false
      End If
      Me.columnViewType = CType(MyBase.Columns("ViewType"), CCCDataColumn)
      If (Me.columnViewType IsNot Nothing) Then
        columnViewType.DataSourceColumnID = New System.Guid("40d9dafd-1a2e-4f93-ac3c-cc4b87abfb5f")
        columnViewType.ColumnType = ColumnType.DBColumn
        ' ViewType closes the rebind. Any column added to InitClass also needs a matching block
        ' here, with the same name and Guid, to be rebound.
        columnViewType.DBIsRequired = false
      End If
    End If
  End Sub

  ''' <summary>
  ''' Builds the schema in a fixed order: set the removal flag, then add each column with its type,
  ''' identifier Guid, kind, required flag and optional length limit. It then adds the primary key
  ''' and finally calls InitVars. The columns must exist before the constraint that refers to
  ''' DataViewID is created.
  ''' </summary>
  Private Sub InitClass()
    ' Set before any column is added, so the base class setting is already in place while the
    ' columns are being created.
    Me.CanRemoveColumnsNotNeeded = True
    ' The arguments are the column name, .NET type, a Nothing expression, element mapping for XML,
    ' and the identifier Guid that InitVars re-applies later. Each column is added to Columns
    ' right after construction, which makes this table the owner checked by the column getters.
    Me.columnAppliesTo = New CCCDataColumn("AppliesTo", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("21f89f94-963b-4203-8d0e-72f3bf86785b"))
    MyBase.Columns.Add(columnAppliesTo)
    columnAppliesTo.ColumnType = ColumnType.DBColumn
    columnAppliesTo.DBIsRequired = false
    ' MaxLength limits String values. Setting a 51-character value in AppliesTo raises an error,
    ' while 50 characters are accepted. Only String columns receive a MaxLength here.
    columnAppliesTo.MaxLength = 50
    Me.columnCreatedBy = New CCCDataColumn("CreatedBy", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("75dd4b83-2ff7-4bff-ac4c-8cd590c9a293"))
    MyBase.Columns.Add(columnCreatedBy)
    columnCreatedBy.ColumnType = ColumnType.DBColumn
    columnCreatedBy.DBIsRequired = false
    columnCreatedBy.MaxLength = 50
    ' DateTime column with no length limit. Together with LastModifiedDate, it is one of the two
    ' DateTime columns.
    Me.columnCreatedDate = New CCCDataColumn("CreatedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("9a45b67f-a603-4d05-91ef-6490e2eac113"))
    MyBase.Columns.Add(columnCreatedDate)
    columnCreatedDate.ColumnType = ColumnType.DBColumn
    columnCreatedDate.DBIsRequired = false
    Me.columnCustomFilterDescription = New CCCDataColumn("CustomFilterDescription", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("087db78a-2e7d-45a8-b204-601bf57c1871"))
    MyBase.Columns.Add(columnCustomFilterDescription)
    columnCustomFilterDescription.ColumnType = ColumnType.DBColumn
    ' No MaxLength follows, so CustomFilterDescription keeps the DataColumn default of -1, meaning
    ' unlimited length. The same applies to DataViewInfo.
    columnCustomFilterDescription.DBIsRequired = false
    Me.columnDataSourceCaption = New CCCDataColumn("DataSourceCaption", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("8a05d1c2-a592-4a7e-a735-e6bad370d44e"))
    MyBase.Columns.Add(columnDataSourceCaption)
    columnDataSourceCaption.ColumnType = ColumnType.DBColumn
    columnDataSourceCaption.DBIsRequired = false
    columnDataSourceCaption.MaxLength = 128
    ' Guid-typed and required. This is the first of six Guid columns, alongside DataViewID,
    ' FieldLayoutID, LinkedDataSourceDataViewID, ReportID and SystemUserID.
    Me.columnDataSourceID = New CCCDataColumn("DataSourceID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("18fea1fc-5dc0-4137-8c31-e908cedfdd81"))
    MyBase.Columns.Add(columnDataSourceID)
    columnDataSourceID.ColumnType = ColumnType.DBColumn
    columnDataSourceID.DBIsRequired = true
    Me.columnDataViewID = New CCCDataColumn("DataViewID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("6a404cbc-fc3b-48c0-b3ef-0fdb2a75c140"))
    MyBase.Columns.Add(columnDataViewID)
    columnDataViewID.ColumnType = ColumnType.DBColumn
    columnDataViewID.DBIsRequired = true
    ' The only explicit AllowDBNull = False in this class. A row whose DataViewID is null is
    ' rejected by the table itself, not only by the DBIsRequired metadata.
    columnDataViewID.AllowDBNull = false
    Me.columnDataViewInfo = New CCCDataColumn("DataViewInfo", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("07d0c58c-8a62-49bb-8737-cc4accbd29c4"))
    MyBase.Columns.Add(columnDataViewInfo)
    columnDataViewInfo.ColumnType = ColumnType.DBColumn
    columnDataViewInfo.DBIsRequired = false
    Me.columnDataViewName = New CCCDataColumn("DataViewName", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("95b5e111-94b3-498a-8683-c100436b5d35"))
    MyBase.Columns.Add(columnDataViewName)
    columnDataViewName.ColumnType = ColumnType.DBColumn
    columnDataViewName.DBIsRequired = true
    ' DataViewName allows up to 150 characters, the second longest limit here after ViewContext's
    ' 1000.
    columnDataViewName.MaxLength = 150
    Me.columnFieldLayoutID = New CCCDataColumn("FieldLayoutID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("fa05555e-2147-45b5-a483-0b430fe40f86"))
    MyBase.Columns.Add(columnFieldLayoutID)
    columnFieldLayoutID.ColumnType = ColumnType.DBColumn
    columnFieldLayoutID.DBIsRequired = false
    ' Int32 column with no length limit. Values are stored as boxed integers, or as DBNull when
    ' unset.
    Me.columnFrozenColumns = New CCCDataColumn("FrozenColumns", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New System.Guid("18c8f082-7137-4532-b743-7aac64a05a54"))
    MyBase.Columns.Add(columnFrozenColumns)
    columnFrozenColumns.ColumnType = ColumnType.DBColumn
    columnFrozenColumns.DBIsRequired = false
    ' Boolean columns are created with no default expression, so an unset value in a new row is
    ' DBNull even when DBIsRequired is True.
    Me.columnIncludesColumns = New CCCDataColumn("IncludesColumns", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("a3217531-5b25-43e6-9934-ad17a350d18a"))
    MyBase.Columns.Add(columnIncludesColumns)
    columnIncludesColumns.ColumnType = ColumnType.DBColumn
    columnIncludesColumns.DBIsRequired = true
    Me.columnIncludesConditionalFormatting = New CCCDataColumn("IncludesConditionalFormatting", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("d3fc52d3-7449-4983-a829-abecebaba786"))
    MyBase.Columns.Add(columnIncludesConditionalFormatting)
    columnIncludesConditionalFormatting.ColumnType = ColumnType.DBColumn
    columnIncludesConditionalFormatting.DBIsRequired = true
    Me.columnIncludesCriteria = New CCCDataColumn("IncludesCriteria", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("5ec3739e-bee2-45b4-93dd-73d6b0a30f7e"))
    MyBase.Columns.Add(columnIncludesCriteria)
    columnIncludesCriteria.ColumnType = ColumnType.DBColumn
    columnIncludesCriteria.DBIsRequired = true
    Me.columnIncludesFilter = New CCCDataColumn("IncludesFilter", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("a59d3b71-7bee-4995-919f-6653ae52a905"))
    MyBase.Columns.Add(columnIncludesFilter)
    columnIncludesFilter.ColumnType = ColumnType.DBColumn
    columnIncludesFilter.DBIsRequired = true
    Me.columnIncludesSortOrder = New CCCDataColumn("IncludesSortOrder", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("579db829-649b-4084-aa34-5fcf51cd52fe"))
    MyBase.Columns.Add(columnIncludesSortOrder)
    columnIncludesSortOrder.ColumnType = ColumnType.DBColumn
    columnIncludesSortOrder.DBIsRequired = true
    Me.columnIsAvailableInViewPicker = New CCCDataColumn("IsAvailableInViewPicker", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("4ebf1832-2183-40d4-9c96-fd46fe512567"))
    MyBase.Columns.Add(columnIsAvailableInViewPicker)
    columnIsAvailableInViewPicker.ColumnType = ColumnType.DBColumn
    columnIsAvailableInViewPicker.DBIsRequired = true
    Me.columnIsDefaultView = New CCCDataColumn("IsDefaultView", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("b28d6f8a-2e85-440c-81df-56f4e1732da3"))
    MyBase.Columns.Add(columnIsDefaultView)
    columnIsDefaultView.ColumnType = ColumnType.DBColumn
    columnIsDefaultView.DBIsRequired = false
    Me.columnIsFilterFixed = New CCCDataColumn("IsFilterFixed", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("13635f1c-5f45-4313-8e34-3d207eb9d815"))
    MyBase.Columns.Add(columnIsFilterFixed)
    columnIsFilterFixed.ColumnType = ColumnType.DBColumn
    columnIsFilterFixed.DBIsRequired = true
    ' IsFixed and IsFilterFixed are both required Boolean columns, while IsFixedDefaultView, added
    ' next, is optional.
    Me.columnIsFixed = New CCCDataColumn("IsFixed", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("89ee7000-e751-45b7-b79e-76c8da694d93"))
    MyBase.Columns.Add(columnIsFixed)
    columnIsFixed.ColumnType = ColumnType.DBColumn
    columnIsFixed.DBIsRequired = true
    Me.columnIsFixedDefaultView = New CCCDataColumn("IsFixedDefaultView", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("ec3d1c81-287c-4d8d-b1ae-21fa3314e71d"))
    MyBase.Columns.Add(columnIsFixedDefaultView)
    columnIsFixedDefaultView.ColumnType = ColumnType.DBColumn
    columnIsFixedDefaultView.DBIsRequired = false
    Me.columnIsMyDefaultView = New CCCDataColumn("IsMyDefaultView", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("2a6057c7-4fcb-43cd-bea0-f50c957ec54c"))
    MyBase.Columns.Add(columnIsMyDefaultView)
    columnIsMyDefaultView.ColumnType = ColumnType.DBColumn
    columnIsMyDefaultView.DBIsRequired = false
    Me.columnIsSavedView = New CCCDataColumn("IsSavedView", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("8764b1ee-a40e-4964-a65e-375c0775c53c"))
    MyBase.Columns.Add(columnIsSavedView)
    columnIsSavedView.ColumnType = ColumnType.DBColumn
    columnIsSavedView.DBIsRequired = true
    Me.columnIsSharedDefaultView = New CCCDataColumn("IsSharedDefaultView", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("9ad78855-d6da-498f-ad3b-9d769f198450"))
    MyBase.Columns.Add(columnIsSharedDefaultView)
    columnIsSharedDefaultView.ColumnType = ColumnType.DBColumn
    columnIsSharedDefaultView.DBIsRequired = false
    Me.columnIsSharedView = New CCCDataColumn("IsSharedView", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("b9a9064b-52b1-4188-b0f3-0062a2e2ad8f"))
    MyBase.Columns.Add(columnIsSharedView)
    columnIsSharedView.ColumnType = ColumnType.DBColumn
    columnIsSharedView.DBIsRequired = false
    Me.columnIsSystemView = New CCCDataColumn("IsSystemView", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("e36a44b5-80cc-4d37-b85a-87821873bad2"))
    MyBase.Columns.Add(columnIsSystemView)
    columnIsSystemView.ColumnType = ColumnType.DBColumn
    columnIsSystemView.DBIsRequired = false
    Me.columnIsUserSpecificView = New CCCDataColumn("IsUserSpecificView", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("611298f0-718b-4411-b058-a480232d51e7"))
    MyBase.Columns.Add(columnIsUserSpecificView)
    columnIsUserSpecificView.ColumnType = ColumnType.DBColumn
    columnIsUserSpecificView.DBIsRequired = false
    Me.columnIsVisible = New CCCDataColumn("IsVisible", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("2431aa64-0799-40e8-b44b-ae2334f16375"))
    MyBase.Columns.Add(columnIsVisible)
    columnIsVisible.ColumnType = ColumnType.DBColumn
    columnIsVisible.DBIsRequired = true
    Me.columnLastModifiedBy = New CCCDataColumn("LastModifiedBy", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("8298050e-3316-47e0-8620-c80c3f561f31"))
    MyBase.Columns.Add(columnLastModifiedBy)
    columnLastModifiedBy.ColumnType = ColumnType.DBColumn
    columnLastModifiedBy.DBIsRequired = false
    columnLastModifiedBy.MaxLength = 50
    Me.columnLastModifiedDate = New CCCDataColumn("LastModifiedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("9b970755-d5d7-47aa-b89f-8ede1d0909ad"))
    MyBase.Columns.Add(columnLastModifiedDate)
    columnLastModifiedDate.ColumnType = ColumnType.DBColumn
    columnLastModifiedDate.DBIsRequired = false
    Me.columnLinkedDataSourceDataViewID = New CCCDataColumn("LinkedDataSourceDataViewID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("6aed70cc-ed20-4dda-815c-9eac7d71da4b"))
    MyBase.Columns.Add(columnLinkedDataSourceDataViewID)
    columnLinkedDataSourceDataViewID.ColumnType = ColumnType.DBColumn
    columnLinkedDataSourceDataViewID.DBIsRequired = false
    Me.columnReplaceOption = New CCCDataColumn("ReplaceOption", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("7225382d-ccb0-41a5-add5-488d7d3c88c6"))
    MyBase.Columns.Add(columnReplaceOption)
    columnReplaceOption.ColumnType = ColumnType.DBColumn
    columnReplaceOption.DBIsRequired = false
    ' ReplaceOption shares the 128-character limit with DataSourceCaption.
    columnReplaceOption.MaxLength = 128
    Me.columnReportID = New CCCDataColumn("ReportID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("1d0406de-4110-4352-9271-08dfe805298f"))
    MyBase.Columns.Add(columnReportID)
    columnReportID.ColumnType = ColumnType.DBColumn
    columnReportID.DBIsRequired = false
    Me.columnShouldHideGroupedColumns = New CCCDataColumn("ShouldHideGroupedColumns", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("46639667-2c3b-4f82-91e9-88a38e0a1750"))
    MyBase.Columns.Add(columnShouldHideGroupedColumns)
    columnShouldHideGroupedColumns.ColumnType = ColumnType.DBColumn
    columnShouldHideGroupedColumns.DBIsRequired = true
    Me.columnShouldSizeColumnstoFitGrid = New CCCDataColumn("ShouldSizeColumnstoFitGrid", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("7211c1a1-c30b-4353-bb10-56873c8866cc"))
    MyBase.Columns.Add(columnShouldSizeColumnstoFitGrid)
    columnShouldSizeColumnstoFitGrid.ColumnType = ColumnType.DBColumn
    columnShouldSizeColumnstoFitGrid.DBIsRequired = true
    Me.columnShouldTurnOffSystemFormatting = New CCCDataColumn("ShouldTurnOffSystemFormatting", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("d9301825-2983-4760-9669-39fc663a7fa4"))
    MyBase.Columns.Add(columnShouldTurnOffSystemFormatting)
    columnShouldTurnOffSystemFormatting.ColumnType = ColumnType.DBColumn
    columnShouldTurnOffSystemFormatting.DBIsRequired = true
    Me.columnSystemUserID = New CCCDataColumn("SystemUserID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("97d704bb-92ac-4ae3-a6f4-a95ab7561c62"))
    MyBase.Columns.Add(columnSystemUserID)
    columnSystemUserID.ColumnType = ColumnType.DBColumn
    columnSystemUserID.DBIsRequired = false
    Me.columnUserName = New CCCDataColumn("UserName", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("52a45f65-a3bc-4eb3-820c-59b02a700a9c"))
    MyBase.Columns.Add(columnUserName)
    columnUserName.ColumnType = ColumnType.DBColumn
    columnUserName.DBIsRequired = false
    columnUserName.MaxLength = 50
    Me.columnViewContext = New CCCDataColumn("ViewContext", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("2ccab338-5f42-4398-a1a6-38b9f3b0ac47"))
    MyBase.Columns.Add(columnViewContext)
    columnViewContext.ColumnType = ColumnType.DBColumn
    columnViewContext.DBIsRequired = false
    ' ViewContext has the largest limit in the table, 1000 characters. Text longer than that is
    ' rejected when assigned.
    columnViewContext.MaxLength = 1000
    Me.columnViewPermissionName = New CCCDataColumn("ViewPermissionName", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("fd83f77b-8d6e-4f9e-82f4-57bb4efb01f3"))
    MyBase.Columns.Add(columnViewPermissionName)
    columnViewPermissionName.ColumnType = ColumnType.DBColumn
    columnViewPermissionName.DBIsRequired = false
    columnViewPermissionName.MaxLength = 50
    Me.columnViewSearchType = New CCCDataColumn("ViewSearchType", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("2548a1b6-da67-4f6b-b3de-307aa542be08"))
    MyBase.Columns.Add(columnViewSearchType)
    columnViewSearchType.ColumnType = ColumnType.DBColumn
    columnViewSearchType.DBIsRequired = false
    columnViewSearchType.MaxLength = 50
    Me.columnViewType = New CCCDataColumn("ViewType", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("40d9dafd-1a2e-4f93-ac3c-cc4b87abfb5f"))
    MyBase.Columns.Add(columnViewType)
    columnViewType.ColumnType = ColumnType.DBColumn
    columnViewType.DBIsRequired = false
    columnViewType.MaxLength = 50

    ' The True argument makes this constraint the table's primary key on DataViewID. That enforces
    ' uniqueness, so adding a second row with the same Guid fails, and it enables Rows.Find in
    ' FindByDataViewID.
    Me.Constraints.Add(New System.Data.UniqueConstraint("PK_CCC_DataView", New System.Data.DataColumn() {columnDataViewID}, True))

    ' Runs last so the rebind check sees columns already owned by this table. In practice the call
    ' does no rebinding here, because the AppliesTo column was just added to this table.
    Me.InitVars()
  End Sub

  ''' <summary>
  ''' The DataTable calls this whenever it creates a row, such as through NewRow or when rows are
  ''' loaded. Every row in this table is therefore a CCC_DataViewRow built from the supplied
  ''' builder.
  ''' </summary>
  Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
    Return CType((New CCC_DataViewRow(builder)), CCC_DataViewRow)
  End Function

  ''' <summary>
  ''' Searches by primary key using a one-element key array, because the key has only the DataViewID
  ''' column. Rows.Find returns Nothing when no row has that Guid, so callers must test for Nothing.
  ''' The lookup depends on the primary key constraint added in InitClass.
  ''' </summary>
  Public Overloads Function FindByDataViewID(ByVal DataViewID As System.Guid) As CCC_DataViewRow
    Return CType(Me.Rows.Find(New Object() {DataViewID}), CCC_DataViewRow)
  End Function

  ''' <summary>
  ''' Foreign Key Constraint Link Name: Enumerates ("AppliesTo") CCC_DataView.
  ''' </summary>
  Public Shared ReadOnly Property LinkCCC_AzureAD_DataSource_ObjectToCCC_DataView As System.Guid
    Get
      ' Each shared Link property returns a new Guid structure with the same fixed value on every
      ' call, so the result can be compared by value with = or Equals. No table instance is needed
      ' to read it.
      Return New System.Guid("0f5dab42-6090-4cbf-aa43-54430a51ef22")
    End Get
  End Property
  ''' <summary>
  ''' Foreign Key Constraint Link Name: Enumerates ("DataView") CCC_DataView.
  ''' </summary>
  Public Shared ReadOnly Property LinkCCC_DataViewToCCC_DataSource As System.Guid
    Get
      ' Links this table with CCC_DataSource, named in the summary with the "DataView" role. The
      ' DataSourceID column holds a Guid value for each row.
      Return New System.Guid("349dc966-ba79-4024-885c-621a33f2c45b")
    End Get
  End Property
  ''' <summary>
  ''' Foreign Key Constraint Link Name: Enumerates ("DataView") CCC_DataView_Criteria.
  ''' </summary>
  Public Shared ReadOnly Property LinkCCC_DataView_CriteriaExpressionToCCC_DataView As System.Guid
    Get
      Return New System.Guid("3cf31ee3-e899-4176-b6b8-71eb7118105e")
    End Get
  End Property
  ''' <summary>
  ''' Foreign Key Constraint Link Name: Enumerates ("DefaultView") CCC_DataView_DefaultView.
  ''' </summary>
  Public Shared ReadOnly Property LinkCCC_DataView_DefaultViewToCCC_DataView As System.Guid
    Get
      ' The summary names the "DefaultView" role, unlike most links here, which use "DataView".
      Return New System.Guid("58e6fbbf-dd52-41d7-8fbc-db8c63d0c18c")
    End Get
  End Property
  ''' <summary>
  ''' Foreign Key Constraint Link Name: Enumerates ("DataView") CCC_Report_DataSourceDataView.
  ''' </summary>
  Public Shared ReadOnly Property LinkCCC_Report_DataSourceDataViewIDToCCC_DataView As System.Guid
    Get
      Return New System.Guid("66f00a39-0097-4858-a13b-486def603aea")
    End Get
  End Property
  ''' <summary>
  ''' Foreign Key Constraint Link Name: Enumerates ("DataView") CCC_DataView_ConditionalFormattingExpression.
  ''' </summary>
  Public Shared ReadOnly Property LinkCCC_DataView_ConditionalFormattingExpressionToCCC_DataView As System.Guid
    Get
      Return New System.Guid("7da3e18c-d4cd-408a-97cf-94007113ab1b")
    End Get
  End Property
  ''' <summary>
  ''' Foreign Key Constraint Link Name: Enumerates ("TaskTriggerAfter") CCC_Task_ConfiguredTaskTrigger.
  ''' </summary>
  Public Shared ReadOnly Property LinkCCC_Task_ConfiguredTaskTriggerAfterToCCC_DataView As System.Guid
    Get
      ' This link and LinkCCC_Task_ConfiguredTaskTriggerToCCC_DataView at 931 both target
      ' CCC_Task_ConfiguredTaskTrigger. They differ only in role name, "TaskTriggerAfter" versus
      ' "TaskTrigger", and in Guid.
      Return New System.Guid("84974adc-86e2-48dd-9073-4eb7805def39")
    End Get
  End Property
  ''' <summary>
  ''' Foreign Key Constraint Link Name: Enumerates ("DataView") CCC_ActionWithFilter.
  ''' </summary>
  Public Shared ReadOnly Property LinkCCC_ActionWithFilterToCCC_DataView As System.Guid
    Get
      Return New System.Guid("885959d8-7147-474f-af99-96864f81561e")
    End Get
  End Property
  ''' <summary>
  ''' Foreign Key Constraint Link Name: Enumerates ("AzureAD DataSource") CCC_AzureAD_DataSource.
  ''' </summary>
  Public Shared ReadOnly Property LinkCCC_AzureAD_DataSourceToCCC_DataView As System.Guid
    Get
      ' This link and LinkCCC_AzureAD_DataSource_ObjectToCCC_DataView both involve
      ' CCC_AzureAD_DataSource. They are told apart only by their Guids.
      Return New System.Guid("9f8dba77-ccb2-4d48-84a0-2b753c2f2a21")
    End Get
  End Property
  ''' <summary>
  ''' Foreign Key Constraint Link Name: Enumerates ("TaskTrigger") CCC_Task_ConfiguredTaskTrigger.
  ''' </summary>
  Public Shared ReadOnly Property LinkCCC_Task_ConfiguredTaskTriggerToCCC_DataView As System.Guid
    Get
      Return New System.Guid("a4ace901-4600-4134-862f-ecc75917dc85")
    End Get
  End Property
  ''' <summary>
  ''' Foreign Key Constraint Link Name: Enumerates ("DataView") CCC_DataView_Column.
  ''' </summary>
  Public Shared ReadOnly Property LinkCCC_DataView_ColumnToCCC_DataView As System.Guid
    Get
      Return New System.Guid("c66f6abf-5cca-498b-aa1d-73ddfc199faf")
    End Get
  End Property
  ''' <summary>
  ''' Foreign Key Constraint Link Name: Enumerates ("DataView") CCC_DataView_Usage.
  ''' </summary>
  Public Shared ReadOnly Property LinkCCC_DataView_UsageToCCC_DataView As System.Guid
    Get
      Return New System.Guid("c689596a-4cd7-4bc7-ab40-8d6ac37d918a")
    End Get
  End Property
  ''' <summary>
  ''' Foreign Key Constraint Link Name: Enumerates ("DataView") CCC_DataView_SortOrderExpression.
  ''' </summary>
  Public Shared ReadOnly Property LinkCCC_DataView_SortOrderExpressionToCCC_DataView As System.Guid
    Get
      Return New System.Guid("c7f9fb25-4f8e-4426-9a77-173a16a0def4")
    End Get
  End Property
  ''' <summary>
  ''' Foreign Key Constraint Link Name: Enumerates ("ListItemID") CCC_ListItem.
  ''' </summary>
  Public Shared ReadOnly Property LinkCCC_ListItemToCCC_DataView As System.Guid
    Get
      ' The role named in the summary is "ListItemID", not a "DataView" role like most of the
      ' other links.
      Return New System.Guid("c988d6f4-9f3e-4c00-b89d-25c9290a94e4")
    End Get
  End Property
  ''' <summary>
  ''' Foreign Key Constraint Link Name: Enumerates ("DataView") CCC_DataView_FilterExpression.
  ''' </summary>
  Public Shared ReadOnly Property LinkCCC_DataView_FilterExpressionToCCC_DataView As System.Guid
    Get
      Return New System.Guid("cb48daec-ff26-44fe-bf35-31514ddecc20")
    End Get
  End Property
  ''' <summary>
  ''' Foreign Key Constraint Link Name: Enumerates ("ReportDataView") CCC_Report_ReportDataView.
  ''' </summary>
  Public Shared ReadOnly Property LinkCCC_Report_ReportDataViewIDToCCC_DataView As System.Guid
    Get
      Return New System.Guid("d16d3ca2-5ddc-4f29-ae00-1d74a158a51e")
    End Get
  End Property
  ''' <summary>
  ''' Foreign Key Constraint Link Name: Enumerates ("DataView") CCC_DataValidationRule.
  ''' </summary>
  Public Shared ReadOnly Property LinkCCC_DataValidationRuleToCCC_DataView As System.Guid
    Get
      ' Last of the shared link Guids. Each property's Guid value is distinct, so any of them can
      ' serve as a lookup key among these links.
      Return New System.Guid("fe14c70d-1461-4b85-bc08-1168af04b9a6")
    End Get
  End Property
End Class
