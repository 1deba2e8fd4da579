''' <summary>
''' Defines the typed DataTable for help topic rows. InitClass creates each column with its CLR
''' type, an identifying GUID, a column type, a required flag and, for several string columns, a
''' maximum length. It then makes HelpTopicID the primary key and calls InitVars, which rebinds the
''' cached column fields by name and reapplies their GUIDs and flags, but only when the first cached
''' field points at a column outside this table. Most column getters re-resolve their field through
''' FindColumn on demand, while six return the stored field as it is. NewRowFromBuilder makes every
''' row a FENSALIX_HelpTopicRow, which FindByHelpTopicID depends on when it looks a row up by its
''' primary key, and shared properties expose fixed GUIDs for links into this table.
''' </summary>
<DebuggerStepThrough()>
Public Class baseFENSALIX_HelpTopicDataTable
  Inherits FENSALIXTypedDataTableBase(Of FENSALIX_HelpTopicRow, FENSALIX_HelpTopicDataTableAdapter)

  ''' <summary>
  ''' Each field caches the column whose name follows the "column" prefix. InitClass creates and
  ''' assigns all of them, InitVars may rebind them by name, and most public getters refresh them
  ''' when they are Nothing or belong to another table, so a field read directly can differ from
  ''' what its getter would return.
  ''' </summary>
  Private columnCodeCheckerIgnoreChildItems As FENSALIXDataColumn
  Private columnCodeCheckerIgnoreThis As FENSALIXDataColumn
  ''' <summary>
  ''' CompleteSortOrder is created as Decimal, whereas SortOrder is Integer, so values read from the
  ''' two columns come back boxed as different types.
  ''' </summary>
  Private columnCompleteSortOrder As FENSALIXDataColumn
  Private columnContentText As FENSALIXDataColumn
  Private columnContext As FENSALIXDataColumn
  Private columnCreatedBy As FENSALIXDataColumn
  Private columnCreatedDate As FENSALIXDataColumn
  Private columnFolder As FENSALIXDataColumn
  Private columnHasALinkToABadHelpTopicID As FENSALIXDataColumn
  Private columnHelpContextLevel As FENSALIXDataColumn
  ''' <summary>
  ''' Holds the primary-key column, which both the unique constraint at the end of InitClass and
  ''' FindByHelpTopicID refer to.
  ''' </summary>
  Private columnHelpTopicID As FENSALIXDataColumn
  Private columnHelpTopicLevel As FENSALIXDataColumn
  Private columnIsCAF As FENSALIXDataColumn
  Private columnIsDeleted As FENSALIXDataColumn
  Private columnIsDevelOnly As FENSALIXDataColumn
  Private columnIsFixed As FENSALIXDataColumn
  Private columnLastModifiedBy As FENSALIXDataColumn
  Private columnLastModifiedDate As FENSALIXDataColumn
  Private columnOriginalFileName As FENSALIXDataColumn
  ''' <summary>
  ''' A Guid column that is not marked required, so a topic row may have DBNull here, meaning it has
  ''' no parent.
  ''' </summary>
  Private columnParentHelpTopicID As FENSALIXDataColumn
  ''' <summary>
  ''' A separate String column, capped at 184 characters in InitClass, distinct from the single Guid
  ''' held in ParentHelpTopicID.
  ''' </summary>
  Private columnParentHelpTopicIDs As FENSALIXDataColumn
  Private columnParentHelpTopicTitle As FENSALIXDataColumn
  Private columnPlainText As FENSALIXDataColumn
  Private columnSortOrder As FENSALIXDataColumn
  Private columnTitle As FENSALIXDataColumn

  ''' <summary>
  ''' Forwards every column change to the base class and adds no handling of its own, so
  ''' column-change behaviour for this table is whatever the base provides.
  ''' </summary>
  Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
    MyBase.OnColumnChanged(e)
  End Sub

  ''' <summary>
  ''' Friend, so only code in the same assembly can create the table. The base constructor receives
  ''' the table name first, and InitClass must run here because the direct-field getters and
  ''' FindByHelpTopicID expect the columns and the primary key to exist already.
  ''' </summary>
  Friend Sub New()
    MyBase.New("FENSALIX_HelpTopic")
    InitClass()
  End Sub

  Public Overrides ReadOnly Property DataSourceID() As System.Guid
    Get
      ' A new Guid is parsed from the same literal on every call; Guid is a structure, so callers
      ' compare results by value.
      Return New Guid("e288d7e7-212b-4f51-8105-0c450496d464")
    End Get
  End Property

  ''' <summary>
  ''' Returns the cached column, first re-resolving it by name through the base FindColumn whenever
  ''' the field is Nothing or its Table is a different table instance. The other lazy getters below
  ''' follow the same pattern with their own names.
  ''' </summary>
  Public ReadOnly Property CodeCheckerIgnoreChildItemsColumn() As FENSALIXDataColumn
    Get
      ' OrElse short-circuits, so the Table property is read only when the field is not Nothing;
      ' an Or here would throw a NullReferenceException on the first call with an empty field.
      If columnCodeCheckerIgnoreChildItems Is Nothing OrElse columnCodeCheckerIgnoreChildItems.Table IsNot Me Then
        ' The result is stored back in the field, so later calls skip the lookup for as long as
        ' the column stays in this table.
        columnCodeCheckerIgnoreChildItems = MyBase.FindColumn("CodeCheckerIgnoreChildItems", True)
      End If
      Return columnCodeCheckerIgnoreChildItems
    End Get
  End Property
  ''' <summary>
  ''' The name literal passed to FindColumn must match the name InitClass gives the column, or the
  ''' lookup searches for a column that was never created.
  ''' </summary>
  Public ReadOnly Property CodeCheckerIgnoreThisColumn() As FENSALIXDataColumn
    Get
      If columnCodeCheckerIgnoreThis Is Nothing OrElse columnCodeCheckerIgnoreThis.Table IsNot Me Then
        columnCodeCheckerIgnoreThis = MyBase.FindColumn("CodeCheckerIgnoreThis", True)
      End If
      Return columnCodeCheckerIgnoreThis
    End Get
  End Property
  Public ReadOnly Property CompleteSortOrderColumn() As FENSALIXDataColumn
    Get
      If columnCompleteSortOrder Is Nothing OrElse columnCompleteSortOrder.Table IsNot Me Then
        columnCompleteSortOrder = MyBase.FindColumn("CompleteSortOrder", True)
      End If
      Return columnCompleteSortOrder
    End Get
  End Property
  Public ReadOnly Property ContentTextColumn() As FENSALIXDataColumn
    Get
      If columnContentText Is Nothing OrElse columnContentText.Table IsNot Me Then
        columnContentText = MyBase.FindColumn("ContentText", True)
      End If
      Return columnContentText
    End Get
  End Property
  ''' <summary>
  ''' Context values are strings limited to 50 characters by InitClass; the getter returns the
  ''' column object, not a value.
  ''' </summary>
  Public ReadOnly Property ContextColumn() As FENSALIXDataColumn
    Get
      If columnContext Is Nothing OrElse columnContext.Table IsNot Me Then
        columnContext = MyBase.FindColumn("Context", True)
      End If
      Return columnContext
    End Get
  End Property
  Public ReadOnly Property CreatedByColumn() As FENSALIXDataColumn
    Get
      If columnCreatedBy Is Nothing OrElse columnCreatedBy.Table IsNot Me Then
        columnCreatedBy = MyBase.FindColumn("CreatedBy", True)
      End If
      Return columnCreatedBy
    End Get
  End Property
  Public ReadOnly Property CreatedDateColumn() As FENSALIXDataColumn
    Get
      If columnCreatedDate Is Nothing OrElse columnCreatedDate.Table IsNot Me Then
        columnCreatedDate = MyBase.FindColumn("CreatedDate", True)
      End If
      Return columnCreatedDate
    End Get
  End Property
  Public ReadOnly Property FolderColumn() As FENSALIXDataColumn
    Get
      If columnFolder Is Nothing OrElse columnFolder.Table IsNot Me Then
        columnFolder = MyBase.FindColumn("Folder", True)
      End If
      Return columnFolder
    End Get
  End Property
  ''' <summary>
  ''' The column is Boolean and not marked required, so a row holds True, False or DBNull, and
  ''' readers must test for DBNull before converting.
  ''' </summary>
  Public ReadOnly Property HasALinkToABadHelpTopicIDColumn() As FENSALIXDataColumn
    Get
      If columnHasALinkToABadHelpTopicID Is Nothing OrElse columnHasALinkToABadHelpTopicID.Table IsNot Me Then
        columnHasALinkToABadHelpTopicID = MyBase.FindColumn("HasALinkToABadHelpTopicID", True)
      End If
      Return columnHasALinkToABadHelpTopicID
    End Get
  End Property
  ''' <summary>
  ''' HelpContextLevel and HelpTopicLevel are both Integer columns that may hold DBNull.
  ''' </summary>
  Public ReadOnly Property HelpContextLevelColumn() As FENSALIXDataColumn
    Get
      If columnHelpContextLevel Is Nothing OrElse columnHelpContextLevel.Table IsNot Me Then
        columnHelpContextLevel = MyBase.FindColumn("HelpContextLevel", True)
      End If
      Return columnHelpContextLevel
    End Get
  End Property
  ''' <summary>
  ''' Unlike the lazily re-resolved getters, this returns the field exactly as InitClass or InitVars
  ''' last left it, with no check that the column belongs to this table. The IsCAF, IsDeleted,
  ''' IsDevelOnly, IsFixed and Title getters do the same, and these six are exactly the columns
  ''' marked DBIsRequired True.
  ''' </summary>
  Public ReadOnly Property HelpTopicIDColumn() As FENSALIXDataColumn
    Get
      Return columnHelpTopicID
    End Get
  End Property
  Public ReadOnly Property HelpTopicLevelColumn() As FENSALIXDataColumn
    Get
      If columnHelpTopicLevel Is Nothing OrElse columnHelpTopicLevel.Table IsNot Me Then
        columnHelpTopicLevel = MyBase.FindColumn("HelpTopicLevel", True)
      End If
      Return columnHelpTopicLevel
    End Get
  End Property
  ''' <summary>
  ''' Returns the stored field directly, with no re-resolution, like HelpTopicIDColumn.
  ''' </summary>
  Public ReadOnly Property IsCAFColumn() As FENSALIXDataColumn
    Get
      Return columnIsCAF
    End Get
  End Property
  Public ReadOnly Property IsDeletedColumn() As FENSALIXDataColumn
    Get
      Return columnIsDeleted
    End Get
  End Property
  Public ReadOnly Property IsDevelOnlyColumn() As FENSALIXDataColumn
    Get
      Return columnIsDevelOnly
    End Get
  End Property
  Public ReadOnly Property IsFixedColumn() As FENSALIXDataColumn
    Get
      Return columnIsFixed
    End Get
  End Property
  Public ReadOnly Property LastModifiedByColumn() As FENSALIXDataColumn
    Get
      If columnLastModifiedBy Is Nothing OrElse columnLastModifiedBy.Table IsNot Me Then
        columnLastModifiedBy = MyBase.FindColumn("LastModifiedBy", True)
      End If
      Return columnLastModifiedBy
    End Get
  End Property
  Public ReadOnly Property LastModifiedDateColumn() As FENSALIXDataColumn
    Get
      If columnLastModifiedDate Is Nothing OrElse columnLastModifiedDate.Table IsNot Me Then
        columnLastModifiedDate = MyBase.FindColumn("LastModifiedDate", True)
      End If
      Return columnLastModifiedDate
    End Get
  End Property
  Public ReadOnly Property OriginalFileNameColumn() As FENSALIXDataColumn
    Get
      If columnOriginalFileName Is Nothing OrElse columnOriginalFileName.Table IsNot Me Then
        columnOriginalFileName = MyBase.FindColumn("OriginalFileName", True)
      End If
      Return columnOriginalFileName
    End Get
  End Property
  ''' <summary>
  ''' The column holds a Guid of the same type as HelpTopicID, so a parent value read from a row can
  ''' be passed to FindByHelpTopicID; that call returns Nothing if the parent row is not loaded in
  ''' this table.
  ''' </summary>
  Public ReadOnly Property ParentHelpTopicIDColumn() As FENSALIXDataColumn
    Get
      If columnParentHelpTopicID Is Nothing OrElse columnParentHelpTopicID.Table IsNot Me Then
        columnParentHelpTopicID = MyBase.FindColumn("ParentHelpTopicID", True)
      End If
      Return columnParentHelpTopicID
    End Get
  End Property
  Public ReadOnly Property ParentHelpTopicIDsColumn() As FENSALIXDataColumn
    Get
      If columnParentHelpTopicIDs Is Nothing OrElse columnParentHelpTopicIDs.Table IsNot Me Then
        columnParentHelpTopicIDs = MyBase.FindColumn("ParentHelpTopicIDs", True)
      End If
      Return columnParentHelpTopicIDs
    End Get
  End Property
  Public ReadOnly Property ParentHelpTopicTitleColumn() As FENSALIXDataColumn
    Get
      If columnParentHelpTopicTitle Is Nothing OrElse columnParentHelpTopicTitle.Table IsNot Me Then
        columnParentHelpTopicTitle = MyBase.FindColumn("ParentHelpTopicTitle", True)
      End If
      Return columnParentHelpTopicTitle
    End Get
  End Property
  Public ReadOnly Property PlainTextColumn() As FENSALIXDataColumn
    Get
      If columnPlainText Is Nothing OrElse columnPlainText.Table IsNot Me Then
        columnPlainText = MyBase.FindColumn("PlainText", True)
      End If
      Return columnPlainText
    End Get
  End Property
  ''' <summary>
  ''' SortOrder is Integer, while CompleteSortOrder is Decimal.
  ''' </summary>
  Public ReadOnly Property SortOrderColumn() As FENSALIXDataColumn
    Get
      If columnSortOrder Is Nothing OrElse columnSortOrder.Table IsNot Me Then
        columnSortOrder = MyBase.FindColumn("SortOrder", True)
      End If
      Return columnSortOrder
    End Get
  End Property
  ''' <summary>
  ''' Returns the stored field directly, like the other required columns.
  ''' </summary>
  Public ReadOnly Property TitleColumn() As FENSALIXDataColumn
    Get
      Return columnTitle
    End Get
  End Property
  ''' <summary>
  ''' The whole body runs only when the CodeCheckerIgnoreChildItems field's column is not owned by
  ''' this table. When InitClass calls this method at the end of construction, every field already
  ''' belongs to this table, so nothing is reassigned at that point.
  ''' </summary>
  Public Overrides Sub InitVars()
    ' The state of this single field decides for all 25 columns whether they are rebound; the
    ' condition reads its Table directly, so the field must already be set when the method is
    ' called.
    If columnCodeCheckerIgnoreChildItems.Table IsNot Me Then
      ' Looks each column up by name in this table's own Columns collection. The collection
      ' returns Nothing for an unknown name; the IsNot Nothing guard then skips the setup and
      ' leaves the field Nothing.
      columnCodeCheckerIgnoreChildItems = CType(MyBase.Columns("CodeCheckerIgnoreChildItems"), FENSALIXDataColumn)
      If columnCodeCheckerIgnoreChildItems IsNot Nothing Then
        ' The GUID, column type and required flag set here repeat what InitClass gives the same
        ' column, so a change to one of them in InitClass needs the matching change here.
        ' MaxLength and AllowDBNull are not reapplied by this method.
        columnCodeCheckerIgnoreChildItems.DataSourceColumnID = New Guid("df54b635-e98a-4b5a-8b9e-56f65697ecec")
        columnCodeCheckerIgnoreChildItems.ColumnType = ColumnType.DBColumn
        columnCodeCheckerIgnoreChildItems.DBIsRequired = False
      End If
      columnCodeCheckerIgnoreThis = CType(MyBase.Columns("CodeCheckerIgnoreThis"), FENSALIXDataColumn)
      If columnCodeCheckerIgnoreThis IsNot Nothing Then
        columnCodeCheckerIgnoreThis.DataSourceColumnID = New Guid("c3a5e831-96bf-4186-88fa-d0915b3cd2dd")
        columnCodeCheckerIgnoreThis.ColumnType = ColumnType.DBColumn
        columnCodeCheckerIgnoreThis.DBIsRequired = False
      End If
      columnCompleteSortOrder = CType(MyBase.Columns("CompleteSortOrder"), FENSALIXDataColumn)
      If columnCompleteSortOrder IsNot Nothing Then
        columnCompleteSortOrder.DataSourceColumnID = New Guid("dcdec2e2-aa76-419d-bfca-b96749f1ebc5")
        columnCompleteSortOrder.ColumnType = ColumnType.DBColumn
        columnCompleteSortOrder.DBIsRequired = False
      End If
      columnContentText = CType(MyBase.Columns("ContentText"), FENSALIXDataColumn)
      If columnContentText IsNot Nothing Then
        columnContentText.DataSourceColumnID = New Guid("98f38975-c3b4-401a-89ad-a58182f66164")
        columnContentText.ColumnType = ColumnType.DBColumn
        columnContentText.DBIsRequired = False
      End If
      columnContext = CType(MyBase.Columns("Context"), FENSALIXDataColumn)
      If columnContext IsNot Nothing Then
        columnContext.DataSourceColumnID = New Guid("6f2fb64e-3369-4793-bb00-edec5419b46b")
        columnContext.ColumnType = ColumnType.DBColumn
        columnContext.DBIsRequired = False
      End If
      columnCreatedBy = CType(MyBase.Columns("CreatedBy"), FENSALIXDataColumn)
      If columnCreatedBy IsNot Nothing Then
        columnCreatedBy.DataSourceColumnID = New Guid("5fd35f65-817e-4b40-aa3a-7a9bd4125cab")
        columnCreatedBy.ColumnType = ColumnType.DBColumn
        columnCreatedBy.DBIsRequired = False
      End If
      columnCreatedDate = CType(MyBase.Columns("CreatedDate"), FENSALIXDataColumn)
      If columnCreatedDate IsNot Nothing Then
        columnCreatedDate.DataSourceColumnID = New Guid("7d22a5f3-3e89-4b96-9c27-8866d7f971f5")
        columnCreatedDate.ColumnType = ColumnType.DBColumn
        columnCreatedDate.DBIsRequired = False
      End If
      columnFolder = CType(MyBase.Columns("Folder"), FENSALIXDataColumn)
      If columnFolder IsNot Nothing Then
        columnFolder.DataSourceColumnID = New Guid("4458d88c-f4e3-4df6-a7fa-7cd47755fd87")
        columnFolder.ColumnType = ColumnType.DBColumn
        columnFolder.DBIsRequired = False
      End If
      columnHasALinkToABadHelpTopicID = CType(MyBase.Columns("HasALinkToABadHelpTopicID"), FENSALIXDataColumn)
      If columnHasALinkToABadHelpTopicID IsNot Nothing Then
        columnHasALinkToABadHelpTopicID.DataSourceColumnID = New Guid("9d838ab0-ca0a-4609-bbf2-29900ea9bc11")
        columnHasALinkToABadHelpTopicID.ColumnType = ColumnType.DBColumn
        columnHasALinkToABadHelpTopicID.DBIsRequired = False
      End If
      columnHelpContextLevel = CType(MyBase.Columns("HelpContextLevel"), FENSALIXDataColumn)
      If columnHelpContextLevel IsNot Nothing Then
        columnHelpContextLevel.DataSourceColumnID = New Guid("89884f7d-1d4b-498a-899a-b0ebf8764ae1")
        columnHelpContextLevel.ColumnType = ColumnType.DBColumn
        columnHelpContextLevel.DBIsRequired = False
      End If
      ' HelpTopicID is again marked required here. The primary-key constraint and the AllowDBNull
      ' setting from InitClass belong to the column and table objects and are not re-created by
      ' this block.
      columnHelpTopicID = CType(MyBase.Columns("HelpTopicID"), FENSALIXDataColumn)
      If columnHelpTopicID IsNot Nothing Then
        columnHelpTopicID.DataSourceColumnID = New Guid("4df06dd4-07b5-49c8-b103-41b1aef08650")
        columnHelpTopicID.ColumnType = ColumnType.DBColumn
        columnHelpTopicID.DBIsRequired = True
      End If
      columnHelpTopicLevel = CType(MyBase.Columns("HelpTopicLevel"), FENSALIXDataColumn)
      If columnHelpTopicLevel IsNot Nothing Then
        columnHelpTopicLevel.DataSourceColumnID = New Guid("60337978-875c-4a2b-bc33-81814936ca10")
        columnHelpTopicLevel.ColumnType = ColumnType.DBColumn
        columnHelpTopicLevel.DBIsRequired = False
      End If
      columnIsCAF = CType(MyBase.Columns("IsCAF"), FENSALIXDataColumn)
      If columnIsCAF IsNot Nothing Then
        columnIsCAF.DataSourceColumnID = New Guid("cce86548-3dcf-4934-b496-bc1bb8b3dc88")
        columnIsCAF.ColumnType = ColumnType.DBColumn
        columnIsCAF.DBIsRequired = True
      End If
      columnIsDeleted = CType(MyBase.Columns("IsDeleted"), FENSALIXDataColumn)
      If columnIsDeleted IsNot Nothing Then
        columnIsDeleted.DataSourceColumnID = New Guid("d8876e0f-da60-4410-9f3c-e2d5b4b45645")
        columnIsDeleted.ColumnType = ColumnType.DBColumn
        columnIsDeleted.DBIsRequired = True
      End If
      columnIsDevelOnly = CType(MyBase.Columns("IsDevelOnly"), FENSALIXDataColumn)
      If columnIsDevelOnly IsNot Nothing Then
        columnIsDevelOnly.DataSourceColumnID = New Guid("c98c3d4e-f26d-4647-baeb-4b12ad79a619")
        columnIsDevelOnly.ColumnType = ColumnType.DBColumn
        columnIsDevelOnly.DBIsRequired = True
      End If
      columnIsFixed = CType(MyBase.Columns("IsFixed"), FENSALIXDataColumn)
      If columnIsFixed IsNot Nothing Then
        columnIsFixed.DataSourceColumnID = New Guid("c4ec80f4-518f-4084-b255-8b2f8097fc42")
        columnIsFixed.ColumnType = ColumnType.DBColumn
        columnIsFixed.DBIsRequired = True
      End If
      columnLastModifiedBy = CType(MyBase.Columns("LastModifiedBy"), FENSALIXDataColumn)
      If columnLastModifiedBy IsNot Nothing Then
        columnLastModifiedBy.DataSourceColumnID = New Guid("bb7b3959-12b4-45d4-9fe4-cebb9a1024e8")
        columnLastModifiedBy.ColumnType = ColumnType.DBColumn
        columnLastModifiedBy.DBIsRequired = False
      End If
      columnLastModifiedDate = CType(MyBase.Columns("LastModifiedDate"), FENSALIXDataColumn)
      If columnLastModifiedDate IsNot Nothing Then
        columnLastModifiedDate.DataSourceColumnID = New Guid("2eea5feb-2303-4d6e-bb44-d03d34091c47")
        columnLastModifiedDate.ColumnType = ColumnType.DBColumn
        columnLastModifiedDate.DBIsRequired = False
      End If
      columnOriginalFileName = CType(MyBase.Columns("OriginalFileName"), FENSALIXDataColumn)
      If columnOriginalFileName IsNot Nothing Then
        columnOriginalFileName.DataSourceColumnID = New Guid("8d680ae8-5b54-40d7-b689-6f9fbd63c00e")
        columnOriginalFileName.ColumnType = ColumnType.DBColumn
        columnOriginalFileName.DBIsRequired = False
      End If
      columnParentHelpTopicID = CType(MyBase.Columns("ParentHelpTopicID"), FENSALIXDataColumn)
      If columnParentHelpTopicID IsNot Nothing Then
        columnParentHelpTopicID.DataSourceColumnID = New Guid("a3e8f713-f831-4db8-9ed6-cbebd09f67e9")
        columnParentHelpTopicID.ColumnType = ColumnType.DBColumn
        columnParentHelpTopicID.DBIsRequired = False
      End If
      columnParentHelpTopicIDs = CType(MyBase.Columns("ParentHelpTopicIDs"), FENSALIXDataColumn)
      If columnParentHelpTopicIDs IsNot Nothing Then
        columnParentHelpTopicIDs.DataSourceColumnID = New Guid("8b08c5f8-402d-4324-8c0e-db7ec423b01f")
        columnParentHelpTopicIDs.ColumnType = ColumnType.DBColumn
        columnParentHelpTopicIDs.DBIsRequired = False
      End If
      columnParentHelpTopicTitle = CType(MyBase.Columns("ParentHelpTopicTitle"), FENSALIXDataColumn)
      If columnParentHelpTopicTitle IsNot Nothing Then
        columnParentHelpTopicTitle.DataSourceColumnID = New Guid("88f64e8b-e82b-43e7-a46c-91a8e97125ca")
        columnParentHelpTopicTitle.ColumnType = ColumnType.DBColumn
        columnParentHelpTopicTitle.DBIsRequired = False
      End If
      columnPlainText = CType(MyBase.Columns("PlainText"), FENSALIXDataColumn)
      If columnPlainText IsNot Nothing Then
        columnPlainText.DataSourceColumnID = New Guid("f68755a2-54aa-4535-8ad7-ca6be456a501")
        columnPlainText.ColumnType = ColumnType.DBColumn
        columnPlainText.DBIsRequired = False
      End If
      columnSortOrder = CType(MyBase.Columns("SortOrder"), FENSALIXDataColumn)
      If columnSortOrder IsNot Nothing Then
        columnSortOrder.DataSourceColumnID = New Guid("15b316da-2f80-437c-9a6c-7ae459c1ff10")
        columnSortOrder.ColumnType = ColumnType.DBColumn
        columnSortOrder.DBIsRequired = False
      End If
      ' Title is the last column rebound. In this method the required flag is True for exactly six
      ' columns: HelpTopicID, IsCAF, IsDeleted, IsDevelOnly, IsFixed and Title, which matches
      ' InitClass.
      columnTitle = CType(MyBase.Columns("Title"), FENSALIXDataColumn)
      If columnTitle IsNot Nothing Then
        columnTitle.DataSourceColumnID = New Guid("070de9d2-6aeb-4d72-b266-e92e7db94126")
        columnTitle.ColumnType = ColumnType.DBColumn
        columnTitle.DBIsRequired = True
      End If
    End If
  End Sub
  ''' <summary>
  ''' Builds the schema in a fixed order: each column is created, added to Columns and then given
  ''' its column type, required flag and, where set, MaxLength. The primary key is added only after
  ''' its column exists, and InitVars is called last.
  ''' </summary>
  Private Sub InitClass()
    CanRemoveColumnsNotNeeded = True
    ' The GUID passed to the constructor is the same literal that InitVars assigns to
    ' DataSourceColumnID for this column, so the two must stay in step. Nothing and
    ' MappingType.Element sit in the places of the usual DataColumn expression and mapping
    ' arguments.
    columnCodeCheckerIgnoreChildItems = New FENSALIXDataColumn("CodeCheckerIgnoreChildItems", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("df54b635-e98a-4b5a-8b9e-56f65697ecec"))
    MyBase.Columns.Add(columnCodeCheckerIgnoreChildItems)
    columnCodeCheckerIgnoreChildItems.ColumnType = ColumnType.DBColumn
    columnCodeCheckerIgnoreChildItems.DBIsRequired = False
    columnCodeCheckerIgnoreThis = New FENSALIXDataColumn("CodeCheckerIgnoreThis", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("c3a5e831-96bf-4186-88fa-d0915b3cd2dd"))
    MyBase.Columns.Add(columnCodeCheckerIgnoreThis)
    columnCodeCheckerIgnoreThis.ColumnType = ColumnType.DBColumn
    columnCodeCheckerIgnoreThis.DBIsRequired = False
    ' Decimal, unlike the Integer SortOrder column created near the end.
    columnCompleteSortOrder = New FENSALIXDataColumn("CompleteSortOrder", GetType(Decimal), Nothing, System.Data.MappingType.Element, New Guid("dcdec2e2-aa76-419d-bfca-b96749f1ebc5"))
    MyBase.Columns.Add(columnCompleteSortOrder)
    columnCompleteSortOrder.ColumnType = ColumnType.DBColumn
    columnCompleteSortOrder.DBIsRequired = False
    columnContentText = New FENSALIXDataColumn("ContentText", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("98f38975-c3b4-401a-89ad-a58182f66164"))
    MyBase.Columns.Add(columnContentText)
    columnContentText.ColumnType = ColumnType.DBColumn
    columnContentText.DBIsRequired = False
    columnContext = New FENSALIXDataColumn("Context", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("6f2fb64e-3369-4793-bb00-edec5419b46b"))
    MyBase.Columns.Add(columnContext)
    columnContext.ColumnType = ColumnType.DBColumn
    columnContext.DBIsRequired = False
    ' MaxLength makes the DataTable reject longer strings: assigning a 51-character Context throws
    ' an ArgumentException, while 50 characters is accepted. CreatedBy and LastModifiedBy use the
    ' same limit of 50.
    columnContext.MaxLength = 50
    columnCreatedBy = New FENSALIXDataColumn("CreatedBy", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("5fd35f65-817e-4b40-aa3a-7a9bd4125cab"))
    MyBase.Columns.Add(columnCreatedBy)
    columnCreatedBy.ColumnType = ColumnType.DBColumn
    columnCreatedBy.DBIsRequired = False
    columnCreatedBy.MaxLength = 50
    ' CreatedDate and LastModifiedDate are Date columns that are not marked required, so either
    ' may hold DBNull.
    columnCreatedDate = New FENSALIXDataColumn("CreatedDate", GetType(Date), Nothing, System.Data.MappingType.Element, New Guid("7d22a5f3-3e89-4b96-9c27-8866d7f971f5"))
    MyBase.Columns.Add(columnCreatedDate)
    columnCreatedDate.ColumnType = ColumnType.DBColumn
    columnCreatedDate.DBIsRequired = False
    columnFolder = New FENSALIXDataColumn("Folder", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("4458d88c-f4e3-4df6-a7fa-7cd47755fd87"))
    MyBase.Columns.Add(columnFolder)
    columnFolder.ColumnType = ColumnType.DBColumn
    columnFolder.DBIsRequired = False
    ' Folder uses a 150-character limit, the same as ParentHelpTopicTitle and Title.
    columnFolder.MaxLength = 150
    columnHasALinkToABadHelpTopicID = New FENSALIXDataColumn("HasALinkToABadHelpTopicID", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("9d838ab0-ca0a-4609-bbf2-29900ea9bc11"))
    MyBase.Columns.Add(columnHasALinkToABadHelpTopicID)
    columnHasALinkToABadHelpTopicID.ColumnType = ColumnType.DBColumn
    columnHasALinkToABadHelpTopicID.DBIsRequired = False
    columnHelpContextLevel = New FENSALIXDataColumn("HelpContextLevel", GetType(Integer), Nothing, System.Data.MappingType.Element, New Guid("89884f7d-1d4b-498a-899a-b0ebf8764ae1"))
    MyBase.Columns.Add(columnHelpContextLevel)
    columnHelpContextLevel.ColumnType = ColumnType.DBColumn
    columnHelpContextLevel.DBIsRequired = False
    ' Guid column that serves as the primary key once the constraint below is added.
    columnHelpTopicID = New FENSALIXDataColumn("HelpTopicID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("4df06dd4-07b5-49c8-b103-41b1aef08650"))
    MyBase.Columns.Add(columnHelpTopicID)
    columnHelpTopicID.ColumnType = ColumnType.DBColumn
    columnHelpTopicID.DBIsRequired = True
    ' This is the only column in the table with AllowDBNull False, so the DataTable throws
    ' NoNullAllowedException when a row is added or ended without a HelpTopicID.
    columnHelpTopicID.AllowDBNull = False
    columnHelpTopicLevel = New FENSALIXDataColumn("HelpTopicLevel", GetType(Integer), Nothing, System.Data.MappingType.Element, New Guid("60337978-875c-4a2b-bc33-81814936ca10"))
    MyBase.Columns.Add(columnHelpTopicLevel)
    columnHelpTopicLevel.ColumnType = ColumnType.DBColumn
    columnHelpTopicLevel.DBIsRequired = False
    ' Marked required through DBIsRequired, but AllowDBNull keeps its default, so the DataTable
    ' itself still accepts DBNull in this column; the same holds for IsDeleted, IsDevelOnly,
    ' IsFixed and Title.
    columnIsCAF = New FENSALIXDataColumn("IsCAF", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("cce86548-3dcf-4934-b496-bc1bb8b3dc88"))
    MyBase.Columns.Add(columnIsCAF)
    columnIsCAF.ColumnType = ColumnType.DBColumn
    columnIsCAF.DBIsRequired = True
    columnIsDeleted = New FENSALIXDataColumn("IsDeleted", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("d8876e0f-da60-4410-9f3c-e2d5b4b45645"))
    MyBase.Columns.Add(columnIsDeleted)
    columnIsDeleted.ColumnType = ColumnType.DBColumn
    columnIsDeleted.DBIsRequired = True
    columnIsDevelOnly = New FENSALIXDataColumn("IsDevelOnly", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("c98c3d4e-f26d-4647-baeb-4b12ad79a619"))
    MyBase.Columns.Add(columnIsDevelOnly)
    columnIsDevelOnly.ColumnType = ColumnType.DBColumn
    columnIsDevelOnly.DBIsRequired = True
    columnIsFixed = New FENSALIXDataColumn("IsFixed", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("c4ec80f4-518f-4084-b255-8b2f8097fc42"))
    MyBase.Columns.Add(columnIsFixed)
    columnIsFixed.ColumnType = ColumnType.DBColumn
    columnIsFixed.DBIsRequired = True
    columnLastModifiedBy = New FENSALIXDataColumn("LastModifiedBy", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("bb7b3959-12b4-45d4-9fe4-cebb9a1024e8"))
    MyBase.Columns.Add(columnLastModifiedBy)
    columnLastModifiedBy.ColumnType = ColumnType.DBColumn
    columnLastModifiedBy.DBIsRequired = False
    columnLastModifiedBy.MaxLength = 50
    columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(Date), Nothing, System.Data.MappingType.Element, New Guid("2eea5feb-2303-4d6e-bb44-d03d34091c47"))
    MyBase.Columns.Add(columnLastModifiedDate)
    columnLastModifiedDate.ColumnType = ColumnType.DBColumn
    columnLastModifiedDate.DBIsRequired = False
    columnOriginalFileName = New FENSALIXDataColumn("OriginalFileName", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("8d680ae8-5b54-40d7-b689-6f9fbd63c00e"))
    MyBase.Columns.Add(columnOriginalFileName)
    columnOriginalFileName.ColumnType = ColumnType.DBColumn
    columnOriginalFileName.DBIsRequired = False
    ' At 250 characters, OriginalFileName has the largest string limit in the table.
    columnOriginalFileName.MaxLength = 250
    ' Same Guid type as HelpTopicID, which allows a parent lookup through FindByHelpTopicID.
    columnParentHelpTopicID = New FENSALIXDataColumn("ParentHelpTopicID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("a3e8f713-f831-4db8-9ed6-cbebd09f67e9"))
    MyBase.Columns.Add(columnParentHelpTopicID)
    columnParentHelpTopicID.ColumnType = ColumnType.DBColumn
    columnParentHelpTopicID.DBIsRequired = False
    columnParentHelpTopicIDs = New FENSALIXDataColumn("ParentHelpTopicIDs", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("8b08c5f8-402d-4324-8c0e-db7ec423b01f"))
    MyBase.Columns.Add(columnParentHelpTopicIDs)
    columnParentHelpTopicIDs.ColumnType = ColumnType.DBColumn
    columnParentHelpTopicIDs.DBIsRequired = False
    ' Strings longer than 184 characters are rejected with an ArgumentException.
    columnParentHelpTopicIDs.MaxLength = 184
    columnParentHelpTopicTitle = New FENSALIXDataColumn("ParentHelpTopicTitle", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("88f64e8b-e82b-43e7-a46c-91a8e97125ca"))
    MyBase.Columns.Add(columnParentHelpTopicTitle)
    columnParentHelpTopicTitle.ColumnType = ColumnType.DBColumn
    columnParentHelpTopicTitle.DBIsRequired = False
    columnParentHelpTopicTitle.MaxLength = 150
    columnPlainText = New FENSALIXDataColumn("PlainText", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("f68755a2-54aa-4535-8ad7-ca6be456a501"))
    MyBase.Columns.Add(columnPlainText)
    columnPlainText.ColumnType = ColumnType.DBColumn
    columnPlainText.DBIsRequired = False
    columnSortOrder = New FENSALIXDataColumn("SortOrder", GetType(Integer), Nothing, System.Data.MappingType.Element, New Guid("15b316da-2f80-437c-9a6c-7ae459c1ff10"))
    MyBase.Columns.Add(columnSortOrder)
    columnSortOrder.ColumnType = ColumnType.DBColumn
    columnSortOrder.DBIsRequired = False
    ' Title is the last column added; it is required and limited to 150 characters.
    columnTitle = New FENSALIXDataColumn("Title", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("070de9d2-6aeb-4d72-b266-e92e7db94126"))
    MyBase.Columns.Add(columnTitle)
    columnTitle.ColumnType = ColumnType.DBColumn
    columnTitle.DBIsRequired = True
    columnTitle.MaxLength = 150
    ' Passing True for isPrimaryKey makes HelpTopicID the table's PrimaryKey. Adding a second row
    ' with the same Guid then raises a ConstraintException, and Rows.Find in FindByHelpTopicID can
    ' search by this column; without a primary key, Find would throw MissingPrimaryKeyException.
    MyBase.Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_HelpTopic", New System.Data.DataColumn() {columnHelpTopicID}, True))
    InitVars()
  End Sub

  ''' <summary>
  ''' The DataTable calls this whenever it needs a new row object, both for NewRow and when rows are
  ''' loaded, so the builder is handed straight to the typed row constructor.
  ''' </summary>
  Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
    Return New FENSALIX_HelpTopicRow(builder)
  End Function
  ''' <summary>
  ''' Rows.Find returns Nothing when no row has the given Guid, so a missing topic yields Nothing
  ''' rather than an exception, and Guid.Empty is looked up like any other value.
  ''' </summary>
  Public Function FindByHelpTopicID(ByVal HelpTopicID As Guid) As FENSALIX_HelpTopicRow
    ' The cast relies on NewRowFromBuilder, which makes every row in this table a
    ' FENSALIX_HelpTopicRow.
    Return CType(Rows.Find(New Object() {HelpTopicID}), FENSALIX_HelpTopicRow)
  End Function
  ''' <summary>
  ''' Each of these shared properties needs no table instance and parses a fixed literal on every
  ''' call; this one identifies the link from FENSALIX_ListItem to this table.
  ''' </summary>
  Public Shared ReadOnly Property LinkFENSALIX_ListItemToFENSALIX_HelpTopic() As System.Guid
    Get
      Return New Guid("0db18969-f413-42b5-acf4-cf87b7fab4ef")
    End Get
  End Property
  ''' <summary>
  ''' Fixed identifier for the link from FENSALIX_HelpTopicContext to this table.
  ''' </summary>
  Public Shared ReadOnly Property LinkFENSALIX_HelpTopicContextToFENSALIX_HelpTopic() As System.Guid
    Get
      Return New Guid("e288d7e7-212b-4f51-8105-0c450496d467")
    End Get
  End Property
  ''' <summary>
  ''' Fixed identifier for the link from FENSALIX_HelpTopicContextDataSource to this table.
  ''' </summary>
  Public Shared ReadOnly Property LinkFENSALIX_HelpTopicContextDataSourceToFENSALIX_HelpTopic() As System.Guid
    Get
      Return New Guid("e288d7e7-212b-4f51-8105-0c450496d468")
    End Get
  End Property
End Class
