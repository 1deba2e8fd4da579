' Defines the schema of an in-memory table of AzureAD data-source object records and gives typed
' access to its columns. The Friend constructor names the table and calls InitClass, which creates
' 13 columns with their CLR types, column GUIDs, column kind, required flags and length limits.
' InitClass then makes AzureADDataSourceObjectID the primary key and calls InitVars. InitVars
' rebinds the cached column fields by name when they no longer belong to this table; six column
' accessors also re-resolve lazily, while seven return the cached field as is. Rows come out typed
' through NewRowFromBuilder and are found by key with FindByAzureADDataSourceObjectID, and shared
' properties expose fixed link GUIDs.
Option Explicit On
Option Strict On

Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' Base typed table. FENSALIX_AzureAD_DataSource_ObjectDataTable derives from it, and its
''' constructors reach the Friend constructor below. The generic base ties this table to
''' FENSALIX_AzureAD_DataSource_ObjectRow and its adapter type.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class baseFENSALIX_AzureAD_DataSource_ObjectDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_AzureAD_DataSource_ObjectRow, FENSALIX_AzureAD_DataSource_ObjectDataTableAdapter)

    ''' <summary>
    ''' Cached column references, one per column created in InitClass. They are set when the columns
    ''' are built, rebound by InitVars, and for some accessors refreshed lazily by name.
    ''' </summary>
    Private columnAzureADChannelObjectID As FENSALIXDataColumn
    Private columnAzureADDataSourceID As FENSALIXDataColumn
    Private columnAzureADDataSourceObjectID As FENSALIXDataColumn
    Private columnAzureADDataViewID As FENSALIXDataColumn
    Private columnAzureADObjectNameText As FENSALIXDataColumn
    Private columnAzureADObjectTypeID As FENSALIXDataColumn
    Private columnCreatedBy As FENSALIXDataColumn
    Private columnCreatedDate As FENSALIXDataColumn
    Private columnDataSourceID As FENSALIXDataColumn
    Private columnDataSourceLinkID As FENSALIXDataColumn
    Private columnDataSourceName As FENSALIXDataColumn
    Private columnLastModifiedBy As FENSALIXDataColumn
    Private columnLastModifiedDate As FENSALIXDataColumn
    ''' <summary>
    ''' Passes column-change events straight to the base class and adds no behaviour of its own.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    ''' <summary>
    ''' Names the table FENSALIX_AzureAD_DataSource_Object and builds its schema at once, so every
    ''' instance has all 13 columns and the primary key before any row is added.
    ''' </summary>
    Friend Sub New()
        MyBase.New("FENSALIX_AzureAD_DataSource_Object")
        InitClass()
    End Sub

    ''' <summary>
    ''' Identifies this table's data source with a fixed GUID. A new Guid is parsed from the same
    ''' literal on each read, so callers always get equal values.
    ''' </summary>
    Public Overrides ReadOnly Property DataSourceID As System.Guid
        Get
            Return New System.Guid("2ce02c2f-6eb3-417d-8755-69097e1e04d1")
        End Get
    End Property

    ''' <summary>
    ''' Resolves the column lazily. If the cached field is Nothing or points at a column of another
    ''' table, it is looked up again by name through FindColumn and cached. The accessors for
    ''' AzureADDataViewID, CreatedBy, CreatedDate, LastModifiedBy and LastModifiedDate repeat this
    ''' pattern.
    ''' </summary>
    Public ReadOnly Property AzureADChannelObjectIDColumn As FENSALIXDataColumn
        Get
            If (Me.columnAzureADChannelObjectID Is Nothing OrElse Me.columnAzureADChannelObjectID.Table IsNot Me) Then
                Me.columnAzureADChannelObjectID = Me.FindColumn("AzureADChannelObjectID", True)
            End If
            Return Me.columnAzureADChannelObjectID
        End Get
    End Property

    ''' <summary>
    ''' Returns the cached field directly with no lookup, so it reflects whatever InitClass or the
    ''' last InitVars rebinding stored. The same holds for AzureADDataSourceObjectID,
    ''' AzureADObjectNameText, AzureADObjectTypeID, DataSourceID, DataSourceLinkID and
    ''' DataSourceName.
    ''' </summary>
    Public ReadOnly Property AzureADDataSourceIDColumn As FENSALIXDataColumn
        Get
            Return Me.columnAzureADDataSourceID
        End Get
    End Property

    Public ReadOnly Property AzureADDataSourceObjectIDColumn As FENSALIXDataColumn
        Get
            Return Me.columnAzureADDataSourceObjectID
        End Get
    End Property

    Public ReadOnly Property AzureADDataViewIDColumn As FENSALIXDataColumn
        Get
            If (Me.columnAzureADDataViewID Is Nothing OrElse Me.columnAzureADDataViewID.Table IsNot Me) Then
                Me.columnAzureADDataViewID = Me.FindColumn("AzureADDataViewID", True)
            End If
            Return Me.columnAzureADDataViewID
        End Get
    End Property

    Public ReadOnly Property AzureADObjectNameTextColumn As FENSALIXDataColumn
        Get
            Return Me.columnAzureADObjectNameText
        End Get
    End Property

    Public ReadOnly Property AzureADObjectTypeIDColumn As FENSALIXDataColumn
        Get
            Return Me.columnAzureADObjectTypeID
        End Get
    End Property

    Public ReadOnly Property CreatedByColumn As FENSALIXDataColumn
        Get
            If (Me.columnCreatedBy Is Nothing OrElse Me.columnCreatedBy.Table IsNot Me) Then
                Me.columnCreatedBy = Me.FindColumn("CreatedBy", True)
            End If
            Return Me.columnCreatedBy
        End Get
    End Property

    Public ReadOnly Property CreatedDateColumn As FENSALIXDataColumn
        Get
            If (Me.columnCreatedDate Is Nothing OrElse Me.columnCreatedDate.Table IsNot Me) Then
                Me.columnCreatedDate = Me.FindColumn("CreatedDate", True)
            End If
            Return Me.columnCreatedDate
        End Get
    End Property

    Public ReadOnly Property DataSourceIDColumn As FENSALIXDataColumn
        Get
            Return Me.columnDataSourceID
        End Get
    End Property

    Public ReadOnly Property DataSourceLinkIDColumn As FENSALIXDataColumn
        Get
            Return Me.columnDataSourceLinkID
        End Get
    End Property

    Public ReadOnly Property DataSourceNameColumn As FENSALIXDataColumn
        Get
            Return Me.columnDataSourceName
        End Get
    End Property

    Public ReadOnly Property LastModifiedByColumn As FENSALIXDataColumn
        Get
            If (Me.columnLastModifiedBy Is Nothing OrElse Me.columnLastModifiedBy.Table IsNot Me) Then
                Me.columnLastModifiedBy = Me.FindColumn("LastModifiedBy", True)
            End If
            Return Me.columnLastModifiedBy
        End Get
    End Property

    Public ReadOnly Property LastModifiedDateColumn As FENSALIXDataColumn
        Get
            If (Me.columnLastModifiedDate Is Nothing OrElse Me.columnLastModifiedDate.Table IsNot Me) Then
                Me.columnLastModifiedDate = Me.FindColumn("LastModifiedDate", True)
            End If
            Return Me.columnLastModifiedDate
        End Get
    End Property

    ''' <summary>
    ''' Rebinds every column field to the column of the same name in this table's Columns
    ''' collection. It then reapplies DataSourceColumnID, ColumnType and DBIsRequired with the same
    ''' values InitClass uses; MaxLength and AllowDBNull are not reapplied here. The whole block
    ''' runs only when the AzureADChannelObjectID field belongs to another table, so that one column
    ''' is the test for all 13.
    ''' </summary>
    Public Overrides Sub InitVars()
        ' Trace: when InitClass calls this, columnAzureADChannelObjectID was just added to
        ' Me.Columns, so its Table is Me. The test is False and no field changes.
        If (Me.columnAzureADChannelObjectID.Table IsNot Me) Then
            ' Columns(name) returns Nothing when no column of that name exists. Each IsNot Nothing
            ' check then leaves that field Nothing and skips its metadata.
            Me.columnAzureADChannelObjectID = CType(MyBase.Columns("AzureADChannelObjectID"), FENSALIXDataColumn)
            If (Me.columnAzureADChannelObjectID IsNot Nothing) Then
                ' The column GUID set here must stay equal to the one passed when InitClass
                ' creates the same column, or a rebound column would carry a different identity.
                Me.columnAzureADChannelObjectID.DataSourceColumnID = New System.Guid("a9cfed1f-d517-4b4d-8a60-4c28bba73168")
                Me.columnAzureADChannelObjectID.ColumnType = New Nullable(Of ColumnType)(ColumnType.DBColumn)
                Me.columnAzureADChannelObjectID.DBIsRequired = New Nullable(Of Boolean)(False)
            End If
            Me.columnAzureADDataSourceID = CType(MyBase.Columns("AzureADDataSourceID"), FENSALIXDataColumn)
            If (Me.columnAzureADDataSourceID IsNot Nothing) Then
                Me.columnAzureADDataSourceID.DataSourceColumnID = New System.Guid("972c406c-11eb-4e91-a03c-6cf3df83fce8")
                Me.columnAzureADDataSourceID.ColumnType = New Nullable(Of ColumnType)(ColumnType.DBColumn)
                Me.columnAzureADDataSourceID.DBIsRequired = New Nullable(Of Boolean)(True)
            End If
            Me.columnAzureADDataSourceObjectID = CType(MyBase.Columns("AzureADDataSourceObjectID"), FENSALIXDataColumn)
            If (Me.columnAzureADDataSourceObjectID IsNot Nothing) Then
                Me.columnAzureADDataSourceObjectID.DataSourceColumnID = New System.Guid("4ccfcf7e-6d6c-41ee-b334-b426cea95c9a")
                Me.columnAzureADDataSourceObjectID.ColumnType = New Nullable(Of ColumnType)(ColumnType.DBColumn)
                Me.columnAzureADDataSourceObjectID.DBIsRequired = New Nullable(Of Boolean)(True)
            End If
            Me.columnAzureADDataViewID = CType(MyBase.Columns("AzureADDataViewID"), FENSALIXDataColumn)
            If (Me.columnAzureADDataViewID IsNot Nothing) Then
                Me.columnAzureADDataViewID.DataSourceColumnID = New System.Guid("711f67de-2cd6-4525-a5ad-e6184c331d9c")
                Me.columnAzureADDataViewID.ColumnType = New Nullable(Of ColumnType)(ColumnType.DBColumn)
                Me.columnAzureADDataViewID.DBIsRequired = New Nullable(Of Boolean)(False)
            End If
            Me.columnAzureADObjectNameText = CType(MyBase.Columns("AzureADObjectNameText"), FENSALIXDataColumn)
            If (Me.columnAzureADObjectNameText IsNot Nothing) Then
                Me.columnAzureADObjectNameText.DataSourceColumnID = New System.Guid("63718207-cdc1-417d-a015-34165b70f0e4")
                Me.columnAzureADObjectNameText.ColumnType = New Nullable(Of ColumnType)(ColumnType.DBColumn)
                Me.columnAzureADObjectNameText.DBIsRequired = New Nullable(Of Boolean)(True)
            End If
            Me.columnAzureADObjectTypeID = CType(MyBase.Columns("AzureADObjectTypeID"), FENSALIXDataColumn)
            If (Me.columnAzureADObjectTypeID IsNot Nothing) Then
                Me.columnAzureADObjectTypeID.DataSourceColumnID = New System.Guid("217eb9b5-f13e-4564-a75b-c42019b75961")
                Me.columnAzureADObjectTypeID.ColumnType = New Nullable(Of ColumnType)(ColumnType.DBColumn)
                Me.columnAzureADObjectTypeID.DBIsRequired = New Nullable(Of Boolean)(True)
            End If
            Me.columnCreatedBy = CType(MyBase.Columns("CreatedBy"), FENSALIXDataColumn)
            If (Me.columnCreatedBy IsNot Nothing) Then
                Me.columnCreatedBy.DataSourceColumnID = New System.Guid("abd37410-8f52-4104-9f85-e40eadeafdf2")
                Me.columnCreatedBy.ColumnType = New Nullable(Of ColumnType)(ColumnType.DBColumn)
                Me.columnCreatedBy.DBIsRequired = New Nullable(Of Boolean)(False)
            End If
            Me.columnCreatedDate = CType(MyBase.Columns("CreatedDate"), FENSALIXDataColumn)
            If (Me.columnCreatedDate IsNot Nothing) Then
                Me.columnCreatedDate.DataSourceColumnID = New System.Guid("01ddd579-2915-4365-834f-89d4d9bf4e89")
                Me.columnCreatedDate.ColumnType = New Nullable(Of ColumnType)(ColumnType.DBColumn)
                Me.columnCreatedDate.DBIsRequired = New Nullable(Of Boolean)(False)
            End If
            Me.columnDataSourceID = CType(MyBase.Columns("DataSourceID"), FENSALIXDataColumn)
            If (Me.columnDataSourceID IsNot Nothing) Then
                Me.columnDataSourceID.DataSourceColumnID = New System.Guid("d439c2d2-9cfa-4106-abbc-0642359d6301")
                Me.columnDataSourceID.ColumnType = New Nullable(Of ColumnType)(ColumnType.DBColumn)
                Me.columnDataSourceID.DBIsRequired = New Nullable(Of Boolean)(True)
            End If
            Me.columnDataSourceLinkID = CType(MyBase.Columns("DataSourceLinkID"), FENSALIXDataColumn)
            If (Me.columnDataSourceLinkID IsNot Nothing) Then
                Me.columnDataSourceLinkID.DataSourceColumnID = New System.Guid("95e88a7f-1c08-45eb-a4a1-240ecb13a6e6")
                Me.columnDataSourceLinkID.ColumnType = New Nullable(Of ColumnType)(ColumnType.DBColumn)
                Me.columnDataSourceLinkID.DBIsRequired = New Nullable(Of Boolean)(True)
            End If
            Me.columnDataSourceName = CType(MyBase.Columns("DataSourceName"), FENSALIXDataColumn)
            If (Me.columnDataSourceName IsNot Nothing) Then
                Me.columnDataSourceName.DataSourceColumnID = New System.Guid("a228cd09-b8da-4c2a-931e-fb6e1e7d62d8")
                ' DataSourceName is the only column marked LinkedColumn; every other column in
                ' this table is DBColumn, both here and in InitClass.
                Me.columnDataSourceName.ColumnType = New Nullable(Of ColumnType)(ColumnType.LinkedColumn)
                Me.columnDataSourceName.DBIsRequired = New Nullable(Of Boolean)(False)
            End If
            Me.columnLastModifiedBy = CType(MyBase.Columns("LastModifiedBy"), FENSALIXDataColumn)
            If (Me.columnLastModifiedBy IsNot Nothing) Then
                Me.columnLastModifiedBy.DataSourceColumnID = New System.Guid("5304abc5-eda3-426b-9fea-0251c2e74d6a")
                Me.columnLastModifiedBy.ColumnType = New Nullable(Of ColumnType)(ColumnType.DBColumn)
                Me.columnLastModifiedBy.DBIsRequired = New Nullable(Of Boolean)(False)
            End If
            Me.columnLastModifiedDate = CType(MyBase.Columns("LastModifiedDate"), FENSALIXDataColumn)
            If (Me.columnLastModifiedDate IsNot Nothing) Then
                Me.columnLastModifiedDate.DataSourceColumnID = New System.Guid("9c6e1ca0-fdc1-460e-be76-8fc77bcd9f82")
                Me.columnLastModifiedDate.ColumnType = New Nullable(Of ColumnType)(ColumnType.DBColumn)
                Me.columnLastModifiedDate.DBIsRequired = New Nullable(Of Boolean)(False)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Builds the schema in a fixed order. Each column is created with its name, CLR type, element
    ''' mapping and column GUID, then added to Columns. Only then are ColumnType and DBIsRequired
    ''' set, so the metadata lands on a column already owned by this table.
    ''' </summary>
    Private Sub InitClass()
        Me.CanRemoveColumnsNotNeeded = True
        Me.columnAzureADChannelObjectID = New FENSALIXDataColumn("AzureADChannelObjectID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("a9cfed1f-d517-4b4d-8a60-4c28bba73168"))
        MyBase.Columns.Add(Me.columnAzureADChannelObjectID)
        Me.columnAzureADChannelObjectID.ColumnType = New Nullable(Of ColumnType)(ColumnType.DBColumn)
        Me.columnAzureADChannelObjectID.DBIsRequired = New Nullable(Of Boolean)(False)
        Me.columnAzureADDataSourceID = New FENSALIXDataColumn("AzureADDataSourceID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("972c406c-11eb-4e91-a03c-6cf3df83fce8"))
        MyBase.Columns.Add(Me.columnAzureADDataSourceID)
        Me.columnAzureADDataSourceID.ColumnType = New Nullable(Of ColumnType)(ColumnType.DBColumn)
        Me.columnAzureADDataSourceID.DBIsRequired = New Nullable(Of Boolean)(True)
        Me.columnAzureADDataSourceObjectID = New FENSALIXDataColumn("AzureADDataSourceObjectID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("4ccfcf7e-6d6c-41ee-b334-b426cea95c9a"))
        MyBase.Columns.Add(Me.columnAzureADDataSourceObjectID)
        Me.columnAzureADDataSourceObjectID.ColumnType = New Nullable(Of ColumnType)(ColumnType.DBColumn)
        Me.columnAzureADDataSourceObjectID.DBIsRequired = New Nullable(Of Boolean)(True)
        ' Besides DBIsRequired, this key column alone sets ADO.NET AllowDBNull to False, so the
        ' DataTable itself rejects a row whose AzureADDataSourceObjectID is null.
        Me.columnAzureADDataSourceObjectID.AllowDBNull = False
        Me.columnAzureADDataViewID = New FENSALIXDataColumn("AzureADDataViewID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("711f67de-2cd6-4525-a5ad-e6184c331d9c"))
        MyBase.Columns.Add(Me.columnAzureADDataViewID)
        Me.columnAzureADDataViewID.ColumnType = New Nullable(Of ColumnType)(ColumnType.DBColumn)
        Me.columnAzureADDataViewID.DBIsRequired = New Nullable(Of Boolean)(False)
        Me.columnAzureADObjectNameText = New FENSALIXDataColumn("AzureADObjectNameText", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("63718207-cdc1-417d-a015-34165b70f0e4"))
        MyBase.Columns.Add(Me.columnAzureADObjectNameText)
        Me.columnAzureADObjectNameText.ColumnType = New Nullable(Of ColumnType)(ColumnType.DBColumn)
        Me.columnAzureADObjectNameText.DBIsRequired = New Nullable(Of Boolean)(True)
        ' ADO.NET enforces MaxLength on string columns. A 501-character AzureADObjectNameText is
        ' rejected when set, while 500 characters are accepted. CreatedBy and LastModifiedBy are
        ' capped at 50 and DataSourceName at 128.
        Me.columnAzureADObjectNameText.MaxLength = 500
        ' AzureADObjectTypeID is stored as a Byte, so its values range from 0 to 255.
        Me.columnAzureADObjectTypeID = New FENSALIXDataColumn("AzureADObjectTypeID", GetType(System.Byte), Nothing, System.Data.MappingType.Element, New System.Guid("217eb9b5-f13e-4564-a75b-c42019b75961"))
        MyBase.Columns.Add(Me.columnAzureADObjectTypeID)
        Me.columnAzureADObjectTypeID.ColumnType = New Nullable(Of ColumnType)(ColumnType.DBColumn)
        Me.columnAzureADObjectTypeID.DBIsRequired = New Nullable(Of Boolean)(True)
        Me.columnCreatedBy = New FENSALIXDataColumn("CreatedBy", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("abd37410-8f52-4104-9f85-e40eadeafdf2"))
        MyBase.Columns.Add(Me.columnCreatedBy)
        Me.columnCreatedBy.ColumnType = New Nullable(Of ColumnType)(ColumnType.DBColumn)
        Me.columnCreatedBy.DBIsRequired = New Nullable(Of Boolean)(False)
        Me.columnCreatedBy.MaxLength = 50
        Me.columnCreatedDate = New FENSALIXDataColumn("CreatedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("01ddd579-2915-4365-834f-89d4d9bf4e89"))
        MyBase.Columns.Add(Me.columnCreatedDate)
        Me.columnCreatedDate.ColumnType = New Nullable(Of ColumnType)(ColumnType.DBColumn)
        Me.columnCreatedDate.DBIsRequired = New Nullable(Of Boolean)(False)
        Me.columnDataSourceID = New FENSALIXDataColumn("DataSourceID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("d439c2d2-9cfa-4106-abbc-0642359d6301"))
        MyBase.Columns.Add(Me.columnDataSourceID)
        Me.columnDataSourceID.ColumnType = New Nullable(Of ColumnType)(ColumnType.DBColumn)
        Me.columnDataSourceID.DBIsRequired = New Nullable(Of Boolean)(True)
        Me.columnDataSourceLinkID = New FENSALIXDataColumn("DataSourceLinkID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("95e88a7f-1c08-45eb-a4a1-240ecb13a6e6"))
        MyBase.Columns.Add(Me.columnDataSourceLinkID)
        Me.columnDataSourceLinkID.ColumnType = New Nullable(Of ColumnType)(ColumnType.DBColumn)
        Me.columnDataSourceLinkID.DBIsRequired = New Nullable(Of Boolean)(True)
        Me.columnDataSourceName = New FENSALIXDataColumn("DataSourceName", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("a228cd09-b8da-4c2a-931e-fb6e1e7d62d8"))
        MyBase.Columns.Add(Me.columnDataSourceName)
        Me.columnDataSourceName.ColumnType = New Nullable(Of ColumnType)(ColumnType.LinkedColumn)
        Me.columnDataSourceName.DBIsRequired = New Nullable(Of Boolean)(False)
        Me.columnDataSourceName.MaxLength = 128
        Me.columnLastModifiedBy = New FENSALIXDataColumn("LastModifiedBy", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("5304abc5-eda3-426b-9fea-0251c2e74d6a"))
        MyBase.Columns.Add(Me.columnLastModifiedBy)
        Me.columnLastModifiedBy.ColumnType = New Nullable(Of ColumnType)(ColumnType.DBColumn)
        Me.columnLastModifiedBy.DBIsRequired = New Nullable(Of Boolean)(False)
        Me.columnLastModifiedBy.MaxLength = 50
        Me.columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("9c6e1ca0-fdc1-460e-be76-8fc77bcd9f82"))
        MyBase.Columns.Add(Me.columnLastModifiedDate)
        Me.columnLastModifiedDate.ColumnType = New Nullable(Of ColumnType)(ColumnType.DBColumn)
        Me.columnLastModifiedDate.DBIsRequired = New Nullable(Of Boolean)(False)
        ' The True argument makes this unique constraint the table's primary key on
        ' AzureADDataSourceObjectID, which Rows.Find relies on. Adding a second row with the same
        ' ID raises a ConstraintException.
        Me.Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_AzureAD_DataSource_Object", New System.Data.DataColumn() {Me.columnAzureADDataSourceObjectID}, True))

        ' InitVars runs last, after all columns exist. With every field already bound to this
        ' table, it changes nothing at this point.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' ADO.NET calls this whenever the table creates a row, for example through NewRow, so every
    ''' row in the table is a FENSALIX_AzureAD_DataSource_ObjectRow.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
        Return New FENSALIX_AzureAD_DataSource_ObjectRow(builder)
    End Function

    ''' <summary>
    ''' Looks up by the primary key set in InitClass. Rows.Find returns Nothing when no row has this
    ''' ID, and the CType then yields Nothing rather than throwing.
    ''' </summary>
    Public Function FindByAzureADDataSourceObjectID(ByVal AzureADDataSourceObjectID As System.Guid) As FENSALIX_AzureAD_DataSource_ObjectRow
        Return CType(Me.Rows.Find(New Object() {AzureADDataSourceObjectID}), FENSALIX_AzureAD_DataSource_ObjectRow)
    End Function

    ''' <summary>
    ''' These shared properties each return a fixed GUID naming a link between two tables, parsed
    ''' anew on every read. The values are constant identifiers to compare against, not derived from
    ''' row data.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_AzureADObjectsToFENSALIX_AzureAD_DataSource_Object As System.Guid
        Get
            Return New System.Guid("0a20cac9-3fe3-4afd-9658-e553168489a7")
        End Get
    End Property

    Public Shared ReadOnly Property LinkFENSALIX_AzureAD_DataSource_ObjectToFENSALIX_DataView As System.Guid
        Get
            Return New System.Guid("0f5dab42-6090-4cbf-aa43-54430a51ef22")
        End Get
    End Property

    Public Shared ReadOnly Property LinkFENSALIX_AzureAD_DataSource_ObjectToFENSALIX_AzureAD_DataSource As System.Guid
        Get
            Return New System.Guid("1aa71e73-f2cb-4155-b340-0c4a75f7ad46")
        End Get
    End Property

    Public Shared ReadOnly Property LinkFENSALIX_AzureAD_DataSource_ObjectToFENSALIX_DataSource As System.Guid
        Get
            Return New System.Guid("a1eb016e-d615-4042-b47d-437d65a0722c")
        End Get
    End Property

End Class
