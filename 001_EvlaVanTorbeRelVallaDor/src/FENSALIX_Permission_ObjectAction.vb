' Defines a typed ADO.NET table and row pair for permission object-action records. The constructor
' passes the table name to the base class, and InitClass then builds eighteen columns, each with a
' CLR type, a column Guid and a required flag, plus a length limit on some. InitClass also adds a
' primary-key constraint on PermissionObjectActionID and calls InitVars, which re-reads the column
' fields by name whenever they are no longer bound to this table. Each row property reads its
' value through the table's column properties and FENSALIXDataTypeConverter, and writes through
' FENSALIXDataSetLibrary.SetRowItemData. Option Strict Off allows implicit narrowing and late
' binding throughout the file.
Option Strict Off

''' <summary>
''' With DebuggerStepThrough, a step-into in the debugger passes over this class's members instead
''' of entering them.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class baseFENSALIX_Permission_ObjectActionDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_Permission_ObjectActionRow, FENSALIX_Permission_ObjectActionDataTableAdapter)

    ''' <summary>
    ''' Each field caches one column. InitClass sets it, and it is replaced only by InitVars or, for
    ''' some columns, by the lazy check in its property getter.
    ''' </summary>
    Private columnActionName As FENSALIXDataColumn
    Private columnDataSource As FENSALIXDataColumn
    Private columnDataSourceID As FENSALIXDataColumn
    Private columnDescription As FENSALIXDataColumn
    Private columnDescriptionCaption As FENSALIXDataColumn
    Private columnIsCAF As FENSALIXDataColumn
    Private columnIsFixed As FENSALIXDataColumn
    Private columnLastModifiedDate As FENSALIXDataColumn
    Private columnLocation As FENSALIXDataColumn
    Private columnObjectCaption As FENSALIXDataColumn
    Private columnObjectCaptionInner As FENSALIXDataColumn
    Private columnObjectDescription As FENSALIXDataColumn
    Private columnObjectName As FENSALIXDataColumn
    Private columnObjectType As FENSALIXDataColumn
    Private columnPermissionObjectActionID As FENSALIXDataColumn
    Private columnRecordAttachmentCaption As FENSALIXDataColumn
    Private columnScreen As FENSALIXDataColumn
    Private columnScreenID As FENSALIXDataColumn

    ''' <summary>
    ''' Only forwards to the base. Keep the MyBase call: in DataTable, that chain is what raises the
    ''' ColumnChanged event, so dropping it would silence every column-change listener.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    ''' <summary>
    ''' Friend restricts construction to this assembly. The name passed to the base becomes the
    ''' table name, and InitClass must run before anything reads a column field, because every field
    ''' is Nothing until then.
    ''' </summary>
    Friend Sub New()
        MyBase.New("FENSALIX_Permission_ObjectAction")
        Me.InitClass()
    End Sub

    ''' <summary>
    ''' Builds a new Guid from a constant string on each call, so every call returns an equal value
    ''' that identifies this table to the base class.
    ''' </summary>
    Public Overrides ReadOnly Property DataSourceID As Guid
        Get
            Return New Guid("851e5d81-e3ac-4d9c-9cc8-4bc9744a1426")
        End Get
    End Property

    ''' <summary>
    ''' Returns the cached field directly, with no check that it belongs to this table, so it
    ''' reflects whatever InitClass or the last InitVars run left there.
    ''' </summary>
    Public ReadOnly Property ActionNameColumn As FENSALIXDataColumn
        Get
            Return Me.columnActionName
        End Get
    End Property

    ''' <summary>
    ''' Lazy rebind: when the field is Nothing or points at a column owned by another table, the
    ''' getter looks the column up by name, stores it, and returns it. Later calls skip the lookup
    ''' as long as the stored column's Table is this instance.
    ''' </summary>
    Public ReadOnly Property DataSourceColumn As FENSALIXDataColumn
        Get
            If (Me.columnDataSource Is Nothing OrElse Me.columnDataSource.Table IsNot Me) Then
                Me.columnDataSource = Me.FindColumn("DataSource", True)
            End If

            Return Me.columnDataSource
        End Get
    End Property

    ''' <summary>
    ''' Like the other direct getters, it does no rebinding, so it relies on InitVars having run
    ''' after any change to the table's columns.
    ''' </summary>
    Public ReadOnly Property DataSourceIDColumn As FENSALIXDataColumn
        Get
            Return Me.columnDataSourceID
        End Get
    End Property

    ''' <summary>
    ''' Same lazy pattern as DataSourceColumn. Only some columns use it; the rest return their field
    ''' directly.
    ''' </summary>
    Public ReadOnly Property DescriptionColumn As FENSALIXDataColumn
        Get
            If (Me.columnDescription Is Nothing OrElse Me.columnDescription.Table IsNot Me) Then
                Me.columnDescription = Me.FindColumn("Description", True)
            End If

            Return Me.columnDescription
        End Get
    End Property

    Public ReadOnly Property DescriptionCaptionColumn As FENSALIXDataColumn
        Get
            If (Me.columnDescriptionCaption Is Nothing OrElse Me.columnDescriptionCaption.Table IsNot Me) Then
                Me.columnDescriptionCaption = Me.FindColumn("DescriptionCaption", True)
            End If

            Return Me.columnDescriptionCaption
        End Get
    End Property

    Public ReadOnly Property IsCAFColumn As FENSALIXDataColumn
        Get
            Return Me.columnIsCAF
        End Get
    End Property

    Public ReadOnly Property IsFixedColumn As FENSALIXDataColumn
        Get
            Return Me.columnIsFixed
        End Get
    End Property

    ''' <summary>
    ''' Lazy rebind by name, like the other looked-up columns. This is the only date-typed column.
    ''' </summary>
    Public ReadOnly Property LastModifiedDateColumn As FENSALIXDataColumn
        Get
            If (Me.columnLastModifiedDate Is Nothing OrElse Me.columnLastModifiedDate.Table IsNot Me) Then
                Me.columnLastModifiedDate = Me.FindColumn("LastModifiedDate", True)
            End If

            Return Me.columnLastModifiedDate
        End Get
    End Property

    Public ReadOnly Property LocationColumn As FENSALIXDataColumn
        Get
            Return Me.columnLocation
        End Get
    End Property

    Public ReadOnly Property ObjectCaptionColumn As FENSALIXDataColumn
        Get
            Return Me.columnObjectCaption
        End Get
    End Property

    ''' <summary>
    ''' Lazy rebind. The cached column carries the unusual length limit that InitClass gives it.
    ''' </summary>
    Public ReadOnly Property ObjectCaptionInnerColumn As FENSALIXDataColumn
        Get
            If (Me.columnObjectCaptionInner Is Nothing OrElse Me.columnObjectCaptionInner.Table IsNot Me) Then
                Me.columnObjectCaptionInner = Me.FindColumn("ObjectCaptionInner", True)
            End If

            Return Me.columnObjectCaptionInner
        End Get
    End Property

    Public ReadOnly Property ObjectDescriptionColumn As FENSALIXDataColumn
        Get
            If (Me.columnObjectDescription Is Nothing OrElse Me.columnObjectDescription.Table IsNot Me) Then
                Me.columnObjectDescription = Me.FindColumn("ObjectDescription", True)
            End If

            Return Me.columnObjectDescription
        End Get
    End Property

    Public ReadOnly Property ObjectNameColumn As FENSALIXDataColumn
        Get
            Return Me.columnObjectName
        End Get
    End Property

    Public ReadOnly Property ObjectTypeColumn As FENSALIXDataColumn
        Get
            Return Me.columnObjectType
        End Get
    End Property

    Public ReadOnly Property PermissionObjectActionIDColumn As FENSALIXDataColumn
        Get
            Return Me.columnPermissionObjectActionID
        End Get
    End Property

    ''' <summary>
    ''' Lazy rebind for a string column that InitClass leaves without a length limit.
    ''' </summary>
    Public ReadOnly Property RecordAttachmentCaptionColumn As FENSALIXDataColumn
        Get
            If (Me.columnRecordAttachmentCaption Is Nothing OrElse Me.columnRecordAttachmentCaption.Table IsNot Me) Then
                Me.columnRecordAttachmentCaption = Me.FindColumn("RecordAttachmentCaption", True)
            End If

            Return Me.columnRecordAttachmentCaption
        End Get
    End Property

    ''' <summary>
    ''' Lazy rebind. The column is limited to 100 characters.
    ''' </summary>
    Public ReadOnly Property ScreenColumn As FENSALIXDataColumn
        Get
            If (Me.columnScreen Is Nothing OrElse Me.columnScreen.Table IsNot Me) Then
                Me.columnScreen = Me.FindColumn("Screen", True)
            End If

            Return Me.columnScreen
        End Get
    End Property

    Public ReadOnly Property ScreenIDColumn As FENSALIXDataColumn
        Get
            Return Me.columnScreenID
        End Get
    End Property

    ''' <summary>
    ''' Rebinds every column field to the column of the same name in this table's Columns, but only
    ''' when the ActionName field is bound to a different table. That field serves as the sentinel
    ''' for all eighteen, so it must be non-Nothing before any call. At the end of InitClass the
    ''' fields are already bound, so the guard is false and nothing changes.
    ''' </summary>
    Public Overrides Sub InitVars()
        If Me.columnActionName.Table IsNot Me Then
            ' The DataColumnCollection indexer returns Nothing for an unknown name. The If that
            ' follows then skips the settings and leaves the field Nothing.
            Me.columnActionName = CType(Me.Columns("ActionName"), FENSALIXDataColumn)
            If Me.columnActionName IsNot Nothing Then
                ' Reapplies the same Guid, ColumnType and required flag that InitClass gave this
                ' column; MaxLength and AllowDBNull are properties of the column itself and are
                ' not reset here. When a column Guid is changed in one method, it has to change in
                ' the other too, or a rebound column will carry a different identity than a
                ' freshly built one.
                Me.columnActionName.DataSourceColumnID = New Guid("e4d0d880-5b72-44fd-ae76-a013c67512ae")
                Me.columnActionName.ColumnType = ColumnType.DBColumn
                Me.columnActionName.DBIsRequired = True
            End If
            ' DataSource and the other looked-up columns are rebound here as well. The getters'
            ' lazy check covers any access made before the next InitVars run.
            Me.columnDataSource = CType(Me.Columns("DataSource"), FENSALIXDataColumn)
            If Me.columnDataSource IsNot Nothing Then
                Me.columnDataSource.DataSourceColumnID = New Guid("321f88d5-67df-4c7f-a7de-4b4810abcf03")
                Me.columnDataSource.ColumnType = ColumnType.DBColumn
                Me.columnDataSource.DBIsRequired = False
            End If
            Me.columnDataSourceID = CType(Me.Columns("DataSourceID"), FENSALIXDataColumn)
            If Me.columnDataSourceID IsNot Nothing Then
                Me.columnDataSourceID.DataSourceColumnID = New Guid("8d684f02-6929-44ba-8a4c-d08b72ca8c66")
                Me.columnDataSourceID.ColumnType = ColumnType.DBColumn
                Me.columnDataSourceID.DBIsRequired = True
            End If
            Me.columnDescription = CType(Me.Columns("Description"), FENSALIXDataColumn)
            If Me.columnDescription IsNot Nothing Then
                Me.columnDescription.DataSourceColumnID = New Guid("a47ad579-ba8d-448f-a4a1-4ac3a54f40a0")
                Me.columnDescription.ColumnType = ColumnType.DBColumn
                Me.columnDescription.DBIsRequired = False
            End If
            Me.columnDescriptionCaption = CType(Me.Columns("DescriptionCaption"), FENSALIXDataColumn)
            If Me.columnDescriptionCaption IsNot Nothing Then
                Me.columnDescriptionCaption.DataSourceColumnID = New Guid("275b1534-93fa-4861-b7f2-de859c836894")
                Me.columnDescriptionCaption.ColumnType = ColumnType.DBColumn
                Me.columnDescriptionCaption.DBIsRequired = False
            End If
            Me.columnIsCAF = CType(Me.Columns("IsCAF"), FENSALIXDataColumn)
            If Me.columnIsCAF IsNot Nothing Then
                Me.columnIsCAF.DataSourceColumnID = New Guid("164de2f0-f311-4f5a-84dc-8a1c6bb14f7a")
                Me.columnIsCAF.ColumnType = ColumnType.DBColumn
                Me.columnIsCAF.DBIsRequired = True
            End If
            Me.columnIsFixed = CType(Me.Columns("IsFixed"), FENSALIXDataColumn)
            If Me.columnIsFixed IsNot Nothing Then
                Me.columnIsFixed.DataSourceColumnID = New Guid("fd6c43b9-f04e-4d1e-a9ed-5e7cbb96d861")
                Me.columnIsFixed.ColumnType = ColumnType.DBColumn
                Me.columnIsFixed.DBIsRequired = True
            End If
            Me.columnLastModifiedDate = CType(Me.Columns("LastModifiedDate"), FENSALIXDataColumn)
            If Me.columnLastModifiedDate IsNot Nothing Then
                Me.columnLastModifiedDate.DataSourceColumnID = New Guid("5da47e1f-994c-47c4-be23-b0cc671f0230")
                Me.columnLastModifiedDate.ColumnType = ColumnType.DBColumn
                Me.columnLastModifiedDate.DBIsRequired = False
            End If
            Me.columnLocation = CType(Me.Columns("Location"), FENSALIXDataColumn)
            If Me.columnLocation IsNot Nothing Then
                Me.columnLocation.DataSourceColumnID = New Guid("64dc08b3-684b-4a6e-ae40-00c0e4deede8")
                Me.columnLocation.ColumnType = ColumnType.DBColumn
                Me.columnLocation.DBIsRequired = False
            End If
            Me.columnObjectCaption = CType(Me.Columns("ObjectCaption"), FENSALIXDataColumn)
            If Me.columnObjectCaption IsNot Nothing Then
                Me.columnObjectCaption.DataSourceColumnID = New Guid("3d4b2d03-0461-4111-9939-29b1f9403ddc")
                Me.columnObjectCaption.ColumnType = ColumnType.DBColumn
                Me.columnObjectCaption.DBIsRequired = False
            End If
            Me.columnObjectCaptionInner = CType(Me.Columns("ObjectCaptionInner"), FENSALIXDataColumn)
            If Me.columnObjectCaptionInner IsNot Nothing Then
                Me.columnObjectCaptionInner.DataSourceColumnID = New Guid("67c909e9-9b98-4462-891b-e73b52d9928d")
                Me.columnObjectCaptionInner.ColumnType = ColumnType.DBColumn
                Me.columnObjectCaptionInner.DBIsRequired = False
            End If
            Me.columnObjectDescription = CType(Me.Columns("ObjectDescription"), FENSALIXDataColumn)
            If Me.columnObjectDescription IsNot Nothing Then
                Me.columnObjectDescription.DataSourceColumnID = New Guid("f5395bb2-eafc-45f5-b023-63738734ec97")
                Me.columnObjectDescription.ColumnType = ColumnType.DBColumn
                Me.columnObjectDescription.DBIsRequired = False
            End If
            Me.columnObjectName = CType(Me.Columns("ObjectName"), FENSALIXDataColumn)
            If Me.columnObjectName IsNot Nothing Then
                Me.columnObjectName.DataSourceColumnID = New Guid("b2ce2941-161e-4c08-b72f-fa5097f6d9f3")
                Me.columnObjectName.ColumnType = ColumnType.DBColumn
                Me.columnObjectName.DBIsRequired = True
            End If
            Me.columnObjectType = CType(Me.Columns("ObjectType"), FENSALIXDataColumn)
            If Me.columnObjectType IsNot Nothing Then
                Me.columnObjectType.DataSourceColumnID = New Guid("d302c502-9b5d-40b9-8c60-3b96a68b2389")
                Me.columnObjectType.ColumnType = ColumnType.DBColumn
                Me.columnObjectType.DBIsRequired = True
            End If
            ' The key column gets DBIsRequired here, but AllowDBNull False comes only from
            ' InitClass and stays on the column object.
            Me.columnPermissionObjectActionID = CType(Me.Columns("PermissionObjectActionID"), FENSALIXDataColumn)
            If Me.columnPermissionObjectActionID IsNot Nothing Then
                Me.columnPermissionObjectActionID.DataSourceColumnID = New Guid("bb047b47-3ba2-4d17-9c26-3a0610ee5e18")
                Me.columnPermissionObjectActionID.ColumnType = ColumnType.DBColumn
                Me.columnPermissionObjectActionID.DBIsRequired = True
            End If
            Me.columnRecordAttachmentCaption = CType(Me.Columns("RecordAttachmentCaption"), FENSALIXDataColumn)
            If Me.columnRecordAttachmentCaption IsNot Nothing Then
                Me.columnRecordAttachmentCaption.DataSourceColumnID = New Guid("6ee9290b-aa29-4796-96c4-fce19dacb199")
                Me.columnRecordAttachmentCaption.ColumnType = ColumnType.DBColumn
                Me.columnRecordAttachmentCaption.DBIsRequired = False
            End If
            Me.columnScreen = CType(Me.Columns("Screen"), FENSALIXDataColumn)
            If Me.columnScreen IsNot Nothing Then
                Me.columnScreen.DataSourceColumnID = New Guid("6adfbf02-1ec3-4254-9833-7ea8be9ae097")
                Me.columnScreen.ColumnType = ColumnType.DBColumn
                Me.columnScreen.DBIsRequired = False
            End If
            Me.columnScreenID = CType(Me.Columns("ScreenID"), FENSALIXDataColumn)
            If Me.columnScreenID IsNot Nothing Then
                Me.columnScreenID.DataSourceColumnID = New Guid("0a339e33-f0f8-4ae6-95c4-09a1408c9a50")
                Me.columnScreenID.ColumnType = ColumnType.DBColumn
                Me.columnScreenID.DBIsRequired = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the schema in a fixed order: each column is created, added to Columns, and then
    ''' flagged. The key constraint can only follow its column, and InitVars must come last, because
    ''' its sentinel check reads the ActionName field.
    ''' </summary>
    Private Sub InitClass()
        Me.CanRemoveColumnsNotNeeded = True

        ' Constructor arguments: the column name, its CLR type, Nothing, the XML mapping (Element
        ' means the column is serialized as a child element) and the column Guid. MaxLength 50 is
        ' enforced by DataColumn when a value is stored: a 50-character name is accepted and a
        ' 51-character one is rejected with an exception.
        Me.columnActionName = New FENSALIXDataColumn("ActionName", GetType(String), Nothing, MappingType.Element, New Guid("e4d0d880-5b72-44fd-ae76-a013c67512ae"))
        Me.Columns.Add(Me.columnActionName)
        Me.columnActionName.ColumnType = ColumnType.DBColumn
        Me.columnActionName.DBIsRequired = True
        Me.columnActionName.MaxLength = 50

        Me.columnDataSource = New FENSALIXDataColumn("DataSource", GetType(String), Nothing, MappingType.Element, New Guid("321f88d5-67df-4c7f-a7de-4b4810abcf03"))
        Me.Columns.Add(Me.columnDataSource)
        Me.columnDataSource.ColumnType = ColumnType.DBColumn
        Me.columnDataSource.DBIsRequired = False
        Me.columnDataSource.MaxLength = 128

        ' A Guid column has no MaxLength, since DataColumn applies length limits only to strings.
        Me.columnDataSourceID = New FENSALIXDataColumn("DataSourceID", GetType(Guid), Nothing, MappingType.Element, New Guid("8d684f02-6929-44ba-8a4c-d08b72ca8c66"))
        Me.Columns.Add(Me.columnDataSourceID)
        Me.columnDataSourceID.ColumnType = ColumnType.DBColumn
        Me.columnDataSourceID.DBIsRequired = True

        ' No MaxLength is set, so the DataColumn default of -1 applies and the text length is
        ' unlimited.
        Me.columnDescription = New FENSALIXDataColumn("Description", GetType(String), Nothing, MappingType.Element, New Guid("a47ad579-ba8d-448f-a4a1-4ac3a54f40a0"))
        Me.Columns.Add(Me.columnDescription)
        Me.columnDescription.ColumnType = ColumnType.DBColumn
        Me.columnDescription.DBIsRequired = False

        ' The 4000-character cap is enforced in memory by DataColumn on every assignment. Location
        ' shares the same cap.
        Me.columnDescriptionCaption = New FENSALIXDataColumn("DescriptionCaption", GetType(String), Nothing, MappingType.Element, New Guid("275b1534-93fa-4861-b7f2-de859c836894"))
        Me.Columns.Add(Me.columnDescriptionCaption)
        Me.columnDescriptionCaption.ColumnType = ColumnType.DBColumn
        Me.columnDescriptionCaption.DBIsRequired = False
        Me.columnDescriptionCaption.MaxLength = 4000

        ' DBIsRequired True is a flag on FENSALIXDataColumn and is separate from ADO.NET's
        ' AllowDBNull, which keeps its default of True here. The DataTable itself therefore still
        ' accepts DBNull in this column.
        Me.columnIsCAF = New FENSALIXDataColumn("IsCAF", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New Guid("164de2f0-f311-4f5a-84dc-8a1c6bb14f7a"))
        Me.Columns.Add(Me.columnIsCAF)
        Me.columnIsCAF.ColumnType = ColumnType.DBColumn
        Me.columnIsCAF.DBIsRequired = True

        Me.columnIsFixed = New FENSALIXDataColumn("IsFixed", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New Guid("fd6c43b9-f04e-4d1e-a9ed-5e7cbb96d861"))
        Me.Columns.Add(Me.columnIsFixed)
        Me.columnIsFixed.ColumnType = ColumnType.DBColumn
        Me.columnIsFixed.DBIsRequired = True

        ' DateTime column with no required flag, exposed on the row as Nullable(Of DateTime).
        Me.columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New Guid("5da47e1f-994c-47c4-be23-b0cc671f0230"))
        Me.Columns.Add(Me.columnLastModifiedDate)
        Me.columnLastModifiedDate.ColumnType = ColumnType.DBColumn
        Me.columnLastModifiedDate.DBIsRequired = False

        Me.columnLocation = New FENSALIXDataColumn("Location", GetType(String), Nothing, MappingType.Element, New Guid("64dc08b3-684b-4a6e-ae40-00c0e4deede8"))
        Me.Columns.Add(Me.columnLocation)
        Me.columnLocation.ColumnType = ColumnType.DBColumn
        Me.columnLocation.DBIsRequired = False
        Me.columnLocation.MaxLength = 4000

        ' Capped at 500 characters; the next column has a different cap, so the two are not
        ' interchangeable when values are copied between them.
        Me.columnObjectCaption = New FENSALIXDataColumn("ObjectCaption", GetType(String), Nothing, MappingType.Element, New Guid("3d4b2d03-0461-4111-9939-29b1f9403ddc"))
        Me.Columns.Add(Me.columnObjectCaption)
        Me.columnObjectCaption.ColumnType = ColumnType.DBColumn
        Me.columnObjectCaption.DBIsRequired = False
        Me.columnObjectCaption.MaxLength = 500

        Me.columnObjectCaptionInner = New FENSALIXDataColumn("ObjectCaptionInner", GetType(String), Nothing, MappingType.Element, New Guid("67c909e9-9b98-4462-891b-e73b52d9928d"))
        Me.Columns.Add(Me.columnObjectCaptionInner)
        Me.columnObjectCaptionInner.ColumnType = ColumnType.DBColumn
        Me.columnObjectCaptionInner.DBIsRequired = False
        Me.columnObjectCaptionInner.MaxLength = 437

        Me.columnObjectDescription = New FENSALIXDataColumn("ObjectDescription", GetType(String), Nothing, MappingType.Element, New Guid("f5395bb2-eafc-45f5-b023-63738734ec97"))
        Me.Columns.Add(Me.columnObjectDescription)
        Me.columnObjectDescription.ColumnType = ColumnType.DBColumn
        Me.columnObjectDescription.DBIsRequired = False

        ' ObjectName and ObjectType are both required strings, capped at 128 and 20 characters. A
        ' 21-character ObjectType is rejected when stored.
        Me.columnObjectName = New FENSALIXDataColumn("ObjectName", GetType(String), Nothing, MappingType.Element, New Guid("b2ce2941-161e-4c08-b72f-fa5097f6d9f3"))
        Me.Columns.Add(Me.columnObjectName)
        Me.columnObjectName.ColumnType = ColumnType.DBColumn
        Me.columnObjectName.DBIsRequired = True
        Me.columnObjectName.MaxLength = 128

        Me.columnObjectType = New FENSALIXDataColumn("ObjectType", GetType(String), Nothing, MappingType.Element, New Guid("d302c502-9b5d-40b9-8c60-3b96a68b2389"))
        Me.Columns.Add(Me.columnObjectType)
        Me.columnObjectType.ColumnType = ColumnType.DBColumn
        Me.columnObjectType.DBIsRequired = True
        Me.columnObjectType.MaxLength = 20

        ' The only column where AllowDBNull is turned off. Because of that, ADO.NET throws
        ' NoNullAllowedException when a row with DBNull here is added or ended, whatever
        ' DBIsRequired says.
        Me.columnPermissionObjectActionID = New FENSALIXDataColumn("PermissionObjectActionID", GetType(Guid), Nothing, MappingType.Element, New Guid("bb047b47-3ba2-4d17-9c26-3a0610ee5e18"))
        Me.Columns.Add(Me.columnPermissionObjectActionID)
        Me.columnPermissionObjectActionID.ColumnType = ColumnType.DBColumn
        Me.columnPermissionObjectActionID.DBIsRequired = True
        Me.columnPermissionObjectActionID.AllowDBNull = False

        Me.columnRecordAttachmentCaption = New FENSALIXDataColumn("RecordAttachmentCaption", GetType(String), Nothing, MappingType.Element, New Guid("6ee9290b-aa29-4796-96c4-fce19dacb199"))
        Me.Columns.Add(Me.columnRecordAttachmentCaption)
        Me.columnRecordAttachmentCaption.ColumnType = ColumnType.DBColumn
        Me.columnRecordAttachmentCaption.DBIsRequired = False

        Me.columnScreen = New FENSALIXDataColumn("Screen", GetType(String), Nothing, MappingType.Element, New Guid("6adfbf02-1ec3-4254-9833-7ea8be9ae097"))
        Me.Columns.Add(Me.columnScreen)
        Me.columnScreen.ColumnType = ColumnType.DBColumn
        Me.columnScreen.DBIsRequired = False
        Me.columnScreen.MaxLength = 100

        ' ScreenID is a required Guid, while the related Screen text column is optional and
        ' limited to 100 characters.
        Me.columnScreenID = New FENSALIXDataColumn("ScreenID", GetType(Guid), Nothing, MappingType.Element, New Guid("0a339e33-f0f8-4ae6-95c4-09a1408c9a50"))
        Me.Columns.Add(Me.columnScreenID)
        Me.columnScreenID.ColumnType = ColumnType.DBColumn
        Me.columnScreenID.DBIsRequired = True

        ' Passing True makes this unique constraint the table's PrimaryKey. That is what lets
        ' Rows.Find work in FindByPermissionObjectActionID, and a second row with an equal Guid
        ' raises ConstraintException.
        Me.Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_Permission_ObjectAction", New System.Data.DataColumn() {Me.columnPermissionObjectActionID}, True))

        ' Called last so that its sentinel sees fully built fields. Here the guard is false, so
        ' the call leaves the fields as they are.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' ADO.NET calls this whenever the table creates a row. This makes every row a
    ''' FENSALIX_Permission_ObjectActionRow, whose accessors reach the typed columns.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
        Return New FENSALIX_Permission_ObjectActionRow(builder)
    End Function

    ''' <summary>
    ''' Rows.Find searches the primary key that the constraint in InitClass sets. It returns Nothing
    ''' when no row matches, and CType passes Nothing through, so callers must check the result.
    ''' </summary>
    Public Function FindByPermissionObjectActionID(PermissionObjectActionID As Guid) As FENSALIX_Permission_ObjectActionRow
        Return CType(Me.Rows.Find(New Object() {PermissionObjectActionID}), FENSALIX_Permission_ObjectActionRow)
    End Function

    ''' <summary>
    ''' Shared constant: a new Guid is built from the same string on each call, so results compare
    ''' equal but are separate values.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_ListItemToFENSALIX_Permission_ObjectAction As Guid
        Get
            Return New Guid("2fb5ae83-b8d9-4db6-9a22-7b722acc0c14")
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as the property above, with its own fixed Guid.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_Permission_GroupObjectActionToFENSALIX_Permission_ObjectAction As Guid
        Get
            Return New Guid("7b1ac9cc-f6f4-4b6b-9725-26d06eeb8bc5")
        End Get
    End Property
End Class


''' <summary>
'''Represents strongly named DataRow class.
'''</summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_Permission_ObjectActionRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_Permission_ObjectActionDataTable)

    ''' <summary>
    ''' Only the table's NewRowFromBuilder calls this, passing the DataRowBuilder that ADO.NET
    ''' supplies, so rows are never created outside a table.
    ''' </summary>
    Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
        MyBase.New(rb)
    End Sub

    ''' <summary>
    ''' Each getter reads through the table's column property, so for the looked-up columns the
    ''' binding check runs on every access. The value goes through FENSALIXDataTypeConverter rather
    ''' than a direct cast.
    ''' </summary>
    Public Property ActionName As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ActionNameColumn))
        End Get
        Set(value As String)
            ' The setter goes through FENSALIXDataSetLibrary.SetRowItemData instead of assigning
            ' the DataRow item directly. When the value reaches the column, DataColumn still
            ' enforces the 50-character MaxLength.
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ActionNameColumn, value)
        End Set
    End Property

    Public Property DataSource As String
        Get
            ' Reading this property calls DataSourceColumn, so the first read after the column
            ' field has gone stale performs the by-name lookup and rebinds it.
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.DataSourceColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceColumn, value)
        End Set
    End Property

    Public Property DataSourceID As Nullable(Of Guid)
        Get
            ' The type is Nullable(Of Guid) even though the column is flagged DBIsRequired, so
            ' callers must handle a missing value themselves.
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(Me.GetItemData(Me.Table.DataSourceIDColumn))
        End Get
        Set(value As Nullable(Of Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceIDColumn, value)
        End Set
    End Property

    Public Property Description As String
        Get
            ' Goes through the lazy DescriptionColumn getter. There is no length limit, so any
            ' string length can be stored.
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.DescriptionColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DescriptionColumn, value)
        End Set
    End Property

    Public Property DescriptionCaption As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.DescriptionCaptionColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DescriptionCaptionColumn, value)
        End Set
    End Property

    Public Property IsCAF As Nullable(Of System.Boolean)
        Get
            ' IsCAF and IsFixed are both required in the column flags but Nullable here, because
            ' AllowDBNull stays True on their columns.
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of System.Boolean))(Me.GetItemData(Me.Table.IsCAFColumn))
        End Get
        Set(value As Nullable(Of System.Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsCAFColumn, value)
        End Set
    End Property

    Public Property IsFixed As Nullable(Of System.Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of System.Boolean))(Me.GetItemData(Me.Table.IsFixedColumn))
        End Get
        Set(value As Nullable(Of System.Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsFixedColumn, value)
        End Set
    End Property

    Public Property LastModifiedDate As Nullable(Of System.DateTime)
        Get
            ' The only date property. It goes through the lazy getter and returns Nullable(Of
            ' DateTime).
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of System.DateTime))(Me.GetItemData(Me.Table.LastModifiedDateColumn))
        End Get
        Set(value As Nullable(Of System.DateTime))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LastModifiedDateColumn, value)
        End Set
    End Property

    Public Property Location As String
        Get
            ' Location uses a direct getter, so no rebinding happens on access; its 4000-character
            ' cap applies when the value is stored.
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.LocationColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LocationColumn, value)
        End Set
    End Property

    Public Property ObjectCaption As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ObjectCaptionColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ObjectCaptionColumn, value)
        End Set
    End Property

    Public Property ObjectCaptionInner As String
        Get
            ' Lazy getter; storing text longer than the column's MaxLength is rejected by
            ' DataColumn.
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ObjectCaptionInnerColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ObjectCaptionInnerColumn, value)
        End Set
    End Property

    Public Property ObjectDescription As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ObjectDescriptionColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ObjectDescriptionColumn, value)
        End Set
    End Property

    Public Property ObjectName As String
        Get
            ' ObjectName uses a direct getter; the 128-character cap applies on write.
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ObjectNameColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ObjectNameColumn, value)
        End Set
    End Property

    Public Property ObjectType As String
        Get
            ' ObjectType allows at most 20 characters; a longer value fails when it reaches the
            ' column.
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ObjectTypeColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ObjectTypeColumn, value)
        End Set
    End Property

    Public Property PermissionObjectActionID As Nullable(Of System.Guid)
        Get
            ' Reads the primary key. It is Nullable here, although the column rejects DBNull once
            ' the row is in the table.
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of System.Guid))(Me.GetItemData(Me.Table.PermissionObjectActionIDColumn))
        End Get
        Set(value As Nullable(Of System.Guid))
            ' Writing a Guid that another row in the table already uses breaks the primary-key
            ' constraint and throws ConstraintException.
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.PermissionObjectActionIDColumn, value)
        End Set
    End Property

    Public Property RecordAttachmentCaption As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.RecordAttachmentCaptionColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.RecordAttachmentCaptionColumn, value)
        End Set
    End Property

    Public Property Screen As String
        Get
            ' Lazy getter, like the other looked-up columns; the 100-character cap applies on
            ' write.
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ScreenColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ScreenColumn, value)
        End Set
    End Property

    Public Property ScreenID As Nullable(Of System.Guid)
        Get
            ' ScreenID is required in the column flags yet exposed as Nullable(Of Guid), the same
            ' as the other required Guid columns.
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of System.Guid))(Me.GetItemData(Me.Table.ScreenIDColumn))
        End Get
        Set(value As Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ScreenIDColumn, value)
        End Set
    End Property
End Class
