''' <summary>
''' Defines an in-memory table named "CCC_List" with fifteen typed columns, keyed on ListID, on top
''' of FENSALIXTypedDataTableBase. The constructor calls InitClass, which creates each column with
''' its type, length limit and identifier, adds the primary-key constraint and then calls InitVars.
''' InitVars re-reads the cached column fields by name and restores their metadata whenever the
''' cached CreatedBy column belongs to a different table. The column properties hand out those
''' cached fields, some re-resolving them first through FindColumn, while NewRowFromBuilder makes
''' every row a CCC_ListRow that FindByListID can fetch by key. The DebuggerStepThrough attribute
''' makes the debugger step over this code.
''' </summary>
<Global.System.Diagnostics.DebuggerStepThrough()>  _
Public Class baseCCC_ListDataTable
    Inherits FENSALIXTypedDataTableBase(Of CCC_ListRow, CCC_ListDataTableAdapter)

    ''' <summary>
    ''' Besides backing CreatedByColumn, this is the field InitVars tests to decide whether all
    ''' fifteen fields must be rebound; InitVars reads its Table with no null check, so it has to be
    ''' set before InitVars runs.
    ''' </summary>
    Private columnCreatedBy As CCCDataColumn

    Private columnCreatedDate As CCCDataColumn

    Private columnDataSourceCaption As CCCDataColumn

    ''' <summary>
    ''' Holds the DataSourceID column of each row, which is separate from the DataSourceID property
    ''' below that returns one fixed identifier for the whole table.
    ''' </summary>
    Private columnDataSourceID As CCCDataColumn

    Private columnDataSourceName As CCCDataColumn

    Private columnDescription As CCCDataColumn

    Private columnIsShared As CCCDataColumn

    Private columnLastModifiedBy As CCCDataColumn

    Private columnLastModifiedDate As CCCDataColumn

    ''' <summary>
    ''' Backs the only column that forms the primary key and the only one whose AllowDBNull is set
    ''' to False.
    ''' </summary>
    Private columnListID As CCCDataColumn

    Private columnListName As CCCDataColumn

    Private columnListType As CCCDataColumn

    Private columnNumber As CCCDataColumn

    Private columnOwnerSystemUserID As CCCDataColumn

    Private columnOwnerUserName As CCCDataColumn

    ''' <summary>
    ''' Forwards every column change to the base handler unchanged, so any change handling comes
    ''' from the base class.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    ''' <summary>
    ''' Friend limits construction to this assembly; the table name goes to the base constructor
    ''' before InitClass adds any columns.
    ''' </summary>
    Friend Sub New()
        MyBase.New("CCC_List")
        InitClass()
    End Sub

    ''' <summary>
    ''' Parses the same literal on every call, so every instance of this table reports an equal
    ''' identifier.
    ''' </summary>
    Public Overrides ReadOnly Property DataSourceID As Guid
        Get
            Return New Guid("5237a201-93df-4f20-9f9e-c10b14ebc203")
        End Get
    End Property

    ''' <summary>
    ''' Returns the field without checking which table owns it, so it is only current once InitVars
    ''' has rebound it; the six getters written this way (CreatedBy, DataSourceID, IsShared, ListID,
    ''' ListName, OwnerSystemUserID) are exactly the columns marked DBIsRequired.
    ''' </summary>
    Public ReadOnly Property CreatedByColumn() As CCCDataColumn
        Get
            Return Me.columnCreatedBy
        End Get
    End Property

    ''' <summary>
    ''' When the cached field is Nothing or belongs to another table, the column is looked up again
    ''' by name through the base FindColumn and the result is cached; the getters for
    ''' DataSourceCaption, DataSourceName, Description, LastModifiedBy, LastModifiedDate, ListType,
    ''' Number and OwnerUserName follow the same pattern.
    ''' </summary>
    Public ReadOnly Property CreatedDateColumn() As CCCDataColumn
        Get
            If (Me.columnCreatedDate Is Nothing OrElse Me.columnCreatedDate.Table IsNot Me) Then
                Me.columnCreatedDate = MyBase.FindColumn("CreatedDate", True)
            End If
            Return Me.columnCreatedDate
        End Get
    End Property

    Public ReadOnly Property DataSourceCaptionColumn() As CCCDataColumn
        Get
            If (Me.columnDataSourceCaption Is Nothing OrElse Me.columnDataSourceCaption.Table IsNot Me) Then
                Me.columnDataSourceCaption = MyBase.FindColumn("DataSourceCaption", True)
            End If
            Return Me.columnDataSourceCaption
        End Get
    End Property

    Public ReadOnly Property DataSourceIDColumn() As CCCDataColumn
        Get
            Return Me.columnDataSourceID
        End Get
    End Property

    Public ReadOnly Property DataSourceNameColumn() As CCCDataColumn
        Get
            If (Me.columnDataSourceName Is Nothing OrElse Me.columnDataSourceName.Table IsNot Me) Then
                Me.columnDataSourceName = MyBase.FindColumn("DataSourceName", True)
            End If
            Return Me.columnDataSourceName
        End Get
    End Property

    Public ReadOnly Property DescriptionColumn() As CCCDataColumn
        Get
            If (Me.columnDescription Is Nothing OrElse Me.columnDescription.Table IsNot Me) Then
                Me.columnDescription = MyBase.FindColumn("Description", True)
            End If
            Return Me.columnDescription
        End Get
    End Property

    Public ReadOnly Property IsSharedColumn() As CCCDataColumn
        Get
            Return Me.columnIsShared
        End Get
    End Property

    Public ReadOnly Property LastModifiedByColumn() As CCCDataColumn
        Get
            If (Me.columnLastModifiedBy Is Nothing OrElse Me.columnLastModifiedBy.Table IsNot Me) Then
                Me.columnLastModifiedBy = MyBase.FindColumn("LastModifiedBy", True)
            End If
            Return Me.columnLastModifiedBy
        End Get
    End Property

    Public ReadOnly Property LastModifiedDateColumn() As CCCDataColumn
        Get
            If (Me.columnLastModifiedDate Is Nothing OrElse Me.columnLastModifiedDate.Table IsNot Me) Then
                Me.columnLastModifiedDate = MyBase.FindColumn("LastModifiedDate", True)
            End If
            Return Me.columnLastModifiedDate
        End Get
    End Property

    ''' <summary>
    ''' This is the column the PK_CCC_List constraint and FindByListID key on.
    ''' </summary>
    Public ReadOnly Property ListIDColumn() As CCCDataColumn
        Get
            Return Me.columnListID
        End Get
    End Property

    Public ReadOnly Property ListNameColumn() As CCCDataColumn
        Get
            Return Me.columnListName
        End Get
    End Property

    Public ReadOnly Property ListTypeColumn() As CCCDataColumn
        Get
            If (Me.columnListType Is Nothing OrElse Me.columnListType.Table IsNot Me) Then
                Me.columnListType = MyBase.FindColumn("ListType", True)
            End If
            Return Me.columnListType
        End Get
    End Property

    Public ReadOnly Property NumberColumn() As CCCDataColumn
        Get
            If (Me.columnNumber Is Nothing OrElse Me.columnNumber.Table IsNot Me) Then
                Me.columnNumber = MyBase.FindColumn("Number", True)
            End If
            Return Me.columnNumber
        End Get
    End Property

    Public ReadOnly Property OwnerSystemUserIDColumn() As CCCDataColumn
        Get
            Return Me.columnOwnerSystemUserID
        End Get
    End Property

    Public ReadOnly Property OwnerUserNameColumn() As CCCDataColumn
        Get
            If (Me.columnOwnerUserName Is Nothing OrElse Me.columnOwnerUserName.Table IsNot Me) Then
                Me.columnOwnerUserName = MyBase.FindColumn("OwnerUserName", True)
            End If
            Return Me.columnOwnerUserName
        End Get
    End Property

    ''' <summary>
    ''' Only when the cached CreatedBy column is owned by another table is every field re-read from
    ''' this table's Columns by name; a name the collection lacks yields Nothing, and that column's
    ''' metadata step is skipped. Each found column gets back the same DataSourceColumnID,
    ''' ColumnType and DBIsRequired that InitClass set, while MaxLength and AllowDBNull are not
    ''' touched here.
    ''' </summary>
    Public Overrides Sub InitVars()
        If (Me.columnCreatedBy.Table IsNot Me) Then
            ' CType throws InvalidCastException if a column with this name exists but is not a
            ' CCCDataColumn.
            Me.columnCreatedBy = CType(Me.Columns("CreatedBy"), CCCDataColumn)
            If (Not (Me.columnCreatedBy) Is Nothing) Then
                Me.columnCreatedBy.DataSourceColumnID = New Guid("10ed6bab-787b-44fa-afb0-f2d92cec2ba6")
                Me.columnCreatedBy.ColumnType = ColumnType.DBColumn
                Me.columnCreatedBy.DBIsRequired = True
            End If
            ' The remaining fourteen columns repeat the same re-read-and-restore step, in the
            ' order InitClass adds them.
            Me.columnCreatedDate = CType(Me.Columns("CreatedDate"), CCCDataColumn)
            If (Not (Me.columnCreatedDate) Is Nothing) Then
                Me.columnCreatedDate.DataSourceColumnID = New Guid("a5e34b76-1244-46d9-9f8c-64a7547a0b61")
                Me.columnCreatedDate.ColumnType = ColumnType.DBColumn
                Me.columnCreatedDate.DBIsRequired = False
            End If
            Me.columnDataSourceCaption = CType(Me.Columns("DataSourceCaption"), CCCDataColumn)
            If (Not (Me.columnDataSourceCaption) Is Nothing) Then
                Me.columnDataSourceCaption.DataSourceColumnID = New Guid("1c3d08cc-1f79-42cb-96c6-6ce75d0040d1")
                Me.columnDataSourceCaption.ColumnType = ColumnType.DBColumn
                Me.columnDataSourceCaption.DBIsRequired = False
            End If
            Me.columnDataSourceID = CType(Me.Columns("DataSourceID"), CCCDataColumn)
            If (Not (Me.columnDataSourceID) Is Nothing) Then
                Me.columnDataSourceID.DataSourceColumnID = New Guid("470f623f-4b7e-43ca-8e59-958bf2c6c81b")
                Me.columnDataSourceID.ColumnType = ColumnType.DBColumn
                Me.columnDataSourceID.DBIsRequired = True
            End If
            Me.columnDataSourceName = CType(Me.Columns("DataSourceName"), CCCDataColumn)
            If (Not (Me.columnDataSourceName) Is Nothing) Then
                Me.columnDataSourceName.DataSourceColumnID = New Guid("961ef0ab-68b0-4de8-8898-c6e2a32a01a6")
                Me.columnDataSourceName.ColumnType = ColumnType.DBColumn
                Me.columnDataSourceName.DBIsRequired = False
            End If
            Me.columnDescription = CType(Me.Columns("Description"), CCCDataColumn)
            If (Not (Me.columnDescription) Is Nothing) Then
                Me.columnDescription.DataSourceColumnID = New Guid("926abb38-ff0c-400f-a090-da0640f6d486")
                Me.columnDescription.ColumnType = ColumnType.DBColumn
                Me.columnDescription.DBIsRequired = False
            End If
            Me.columnIsShared = CType(Me.Columns("IsShared"), CCCDataColumn)
            If (Not (Me.columnIsShared) Is Nothing) Then
                Me.columnIsShared.DataSourceColumnID = New Guid("e9e06259-2317-45c7-9f12-9ff04e1dacc7")
                Me.columnIsShared.ColumnType = ColumnType.DBColumn
                Me.columnIsShared.DBIsRequired = True
            End If
            Me.columnLastModifiedBy = CType(Me.Columns("LastModifiedBy"), CCCDataColumn)
            If (Not (Me.columnLastModifiedBy) Is Nothing) Then
                Me.columnLastModifiedBy.DataSourceColumnID = New Guid("41b5b8ad-ef0b-4d55-add9-6761cc4062f6")
                Me.columnLastModifiedBy.ColumnType = ColumnType.DBColumn
                Me.columnLastModifiedBy.DBIsRequired = False
            End If
            Me.columnLastModifiedDate = CType(Me.Columns("LastModifiedDate"), CCCDataColumn)
            If (Not (Me.columnLastModifiedDate) Is Nothing) Then
                Me.columnLastModifiedDate.DataSourceColumnID = New Guid("9f077609-e7bb-44ed-b894-4e783b4e5c9c")
                Me.columnLastModifiedDate.ColumnType = ColumnType.DBColumn
                Me.columnLastModifiedDate.DBIsRequired = False
            End If
            Me.columnListID = CType(Me.Columns("ListID"), CCCDataColumn)
            If (Not (Me.columnListID) Is Nothing) Then
                Me.columnListID.DataSourceColumnID = New Guid("947dcd1f-acbf-4865-b4a2-3ac2af6b9f2d")
                Me.columnListID.ColumnType = ColumnType.DBColumn
                Me.columnListID.DBIsRequired = True
            End If
            Me.columnListName = CType(Me.Columns("ListName"), CCCDataColumn)
            If (Not (Me.columnListName) Is Nothing) Then
                Me.columnListName.DataSourceColumnID = New Guid("c7b64578-30fa-4086-ba35-c2ece29a5da3")
                Me.columnListName.ColumnType = ColumnType.DBColumn
                Me.columnListName.DBIsRequired = True
            End If
            Me.columnListType = CType(Me.Columns("ListType"), CCCDataColumn)
            If (Not (Me.columnListType) Is Nothing) Then
                Me.columnListType.DataSourceColumnID = New Guid("2007e7ad-ba2a-481c-98df-368c5fbbb4de")
                Me.columnListType.ColumnType = ColumnType.DBColumn
                Me.columnListType.DBIsRequired = False
            End If
            Me.columnNumber = CType(Me.Columns("Number"), CCCDataColumn)
            If (Not (Me.columnNumber) Is Nothing) Then
                Me.columnNumber.DataSourceColumnID = New Guid("f75ceb6c-3df9-45e7-96db-aafac90e1a2f")
                Me.columnNumber.ColumnType = ColumnType.DBColumn
                Me.columnNumber.DBIsRequired = False
            End If
            Me.columnOwnerSystemUserID = CType(Me.Columns("OwnerSystemUserID"), CCCDataColumn)
            If (Not (Me.columnOwnerSystemUserID) Is Nothing) Then
                Me.columnOwnerSystemUserID.DataSourceColumnID = New Guid("e5bc3fb6-e7d5-41ff-a2ca-570379a6591d")
                Me.columnOwnerSystemUserID.ColumnType = ColumnType.DBColumn
                Me.columnOwnerSystemUserID.DBIsRequired = True
            End If
            Me.columnOwnerUserName = CType(Me.Columns("OwnerUserName"), CCCDataColumn)
            If (Not (Me.columnOwnerUserName) Is Nothing) Then
                Me.columnOwnerUserName.DataSourceColumnID = New Guid("b42c3e4c-901a-4ff0-922c-749a7a15fb97")
                Me.columnOwnerUserName.ColumnType = ColumnType.DBColumn
                Me.columnOwnerUserName.DBIsRequired = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs once from the constructor: creates the fifteen columns in a fixed order, adds each to
    ''' Columns before setting its ColumnType, DBIsRequired and length limit, then declares the key
    ''' and calls InitVars. The GUID passed to each CCCDataColumn constructor is the same value
    ''' InitVars later restores as that column's DataSourceColumnID.
    ''' </summary>
    Private Sub InitClass()
        MyBase.CanRemoveColumnsNotNeeded = True
        Me.columnCreatedBy = New CCCDataColumn("CreatedBy", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("10ed6bab-787b-44fa-afb0-f2d92cec2ba6"))
        MyBase.Columns.Add(Me.columnCreatedBy)
        Me.columnCreatedBy.ColumnType = ColumnType.DBColumn
        Me.columnCreatedBy.DBIsRequired = True
        ' MaxLength caps strings in this column, and ADO.NET rejects a longer value with an
        ' ArgumentException, so assigning a 256-character CreatedBy fails; the string limits used
        ' in this method are 255, 128, 50 and 15 characters.
        Me.columnCreatedBy.MaxLength = 255
        ' Columns of non-string type, such as this Date column and the Guid, Boolean and Integer
        ' columns, get no MaxLength.
        Me.columnCreatedDate = New CCCDataColumn("CreatedDate", GetType(Date), Nothing, System.Data.MappingType.Element, New Guid("a5e34b76-1244-46d9-9f8c-64a7547a0b61"))
        MyBase.Columns.Add(Me.columnCreatedDate)
        Me.columnCreatedDate.ColumnType = ColumnType.DBColumn
        Me.columnCreatedDate.DBIsRequired = False
        Me.columnDataSourceCaption = New CCCDataColumn("DataSourceCaption", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("1c3d08cc-1f79-42cb-96c6-6ce75d0040d1"))
        MyBase.Columns.Add(Me.columnDataSourceCaption)
        Me.columnDataSourceCaption.ColumnType = ColumnType.DBColumn
        Me.columnDataSourceCaption.DBIsRequired = False
        Me.columnDataSourceCaption.MaxLength = 128
        Me.columnDataSourceID = New CCCDataColumn("DataSourceID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("470f623f-4b7e-43ca-8e59-958bf2c6c81b"))
        MyBase.Columns.Add(Me.columnDataSourceID)
        Me.columnDataSourceID.ColumnType = ColumnType.DBColumn
        Me.columnDataSourceID.DBIsRequired = True
        Me.columnDataSourceName = New CCCDataColumn("DataSourceName", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("961ef0ab-68b0-4de8-8898-c6e2a32a01a6"))
        MyBase.Columns.Add(Me.columnDataSourceName)
        Me.columnDataSourceName.ColumnType = ColumnType.DBColumn
        Me.columnDataSourceName.DBIsRequired = False
        Me.columnDataSourceName.MaxLength = 128
        Me.columnDescription = New CCCDataColumn("Description", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("926abb38-ff0c-400f-a090-da0640f6d486"))
        MyBase.Columns.Add(Me.columnDescription)
        Me.columnDescription.ColumnType = ColumnType.DBColumn
        Me.columnDescription.DBIsRequired = False
        Me.columnIsShared = New CCCDataColumn("IsShared", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("e9e06259-2317-45c7-9f12-9ff04e1dacc7"))
        MyBase.Columns.Add(Me.columnIsShared)
        Me.columnIsShared.ColumnType = ColumnType.DBColumn
        Me.columnIsShared.DBIsRequired = True
        Me.columnLastModifiedBy = New CCCDataColumn("LastModifiedBy", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("41b5b8ad-ef0b-4d55-add9-6761cc4062f6"))
        MyBase.Columns.Add(Me.columnLastModifiedBy)
        Me.columnLastModifiedBy.ColumnType = ColumnType.DBColumn
        Me.columnLastModifiedBy.DBIsRequired = False
        Me.columnLastModifiedBy.MaxLength = 50
        Me.columnLastModifiedDate = New CCCDataColumn("LastModifiedDate", GetType(Date), Nothing, System.Data.MappingType.Element, New Guid("9f077609-e7bb-44ed-b894-4e783b4e5c9c"))
        MyBase.Columns.Add(Me.columnLastModifiedDate)
        Me.columnLastModifiedDate.ColumnType = ColumnType.DBColumn
        Me.columnLastModifiedDate.DBIsRequired = False
        Me.columnListID = New CCCDataColumn("ListID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("947dcd1f-acbf-4865-b4a2-3ac2af6b9f2d"))
        MyBase.Columns.Add(Me.columnListID)
        Me.columnListID.ColumnType = ColumnType.DBColumn
        Me.columnListID.DBIsRequired = True
        ' Only ListID rejects DBNull through the DataTable's own checks; the other five
        ' DBIsRequired columns still accept DBNull as far as this setup goes.
        Me.columnListID.AllowDBNull = False
        Me.columnListName = New CCCDataColumn("ListName", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("c7b64578-30fa-4086-ba35-c2ece29a5da3"))
        MyBase.Columns.Add(Me.columnListName)
        Me.columnListName.ColumnType = ColumnType.DBColumn
        Me.columnListName.DBIsRequired = True
        Me.columnListName.MaxLength = 255
        Me.columnListType = New CCCDataColumn("ListType", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("2007e7ad-ba2a-481c-98df-368c5fbbb4de"))
        MyBase.Columns.Add(Me.columnListType)
        Me.columnListType.ColumnType = ColumnType.DBColumn
        Me.columnListType.DBIsRequired = False
        Me.columnListType.MaxLength = 15
        Me.columnNumber = New CCCDataColumn("Number", GetType(Integer), Nothing, System.Data.MappingType.Element, New Guid("f75ceb6c-3df9-45e7-96db-aafac90e1a2f"))
        MyBase.Columns.Add(Me.columnNumber)
        Me.columnNumber.ColumnType = ColumnType.DBColumn
        Me.columnNumber.DBIsRequired = False
        Me.columnOwnerSystemUserID = New CCCDataColumn("OwnerSystemUserID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("e5bc3fb6-e7d5-41ff-a2ca-570379a6591d"))
        MyBase.Columns.Add(Me.columnOwnerSystemUserID)
        Me.columnOwnerSystemUserID.ColumnType = ColumnType.DBColumn
        Me.columnOwnerSystemUserID.DBIsRequired = True
        Me.columnOwnerUserName = New CCCDataColumn("OwnerUserName", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("b42c3e4c-901a-4ff0-922c-749a7a15fb97"))
        MyBase.Columns.Add(Me.columnOwnerUserName)
        Me.columnOwnerUserName.ColumnType = ColumnType.DBColumn
        Me.columnOwnerUserName.DBIsRequired = False
        Me.columnOwnerUserName.MaxLength = 50
        ' Passing True also makes ListID the table's PrimaryKey, which Rows.Find in FindByListID
        ' requires; a row whose ListID duplicates another raises ConstraintException while
        ' constraints are enforced.
        Me.Constraints.Add(New Global.System.Data.UniqueConstraint("PK_CCC_List", New Global.System.Data.DataColumn() {Me.columnListID}, True))
        ' Every cached field already belongs to this table here, so the guard in InitVars is false
        ' and the call returns without rebinding anything.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' DataTable calls this whenever it builds a row, for example through NewRow, so every row here
    ''' is a CCC_ListRow, which the cast in FindByListID relies on.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
        Return New CCC_ListRow(builder)
    End Function

    ''' <summary>
    ''' Looks the value up through the primary key via Rows.Find, wrapping it in a one-element key
    ''' array; the result is Nothing when no row has that ListID.
    ''' </summary>
    Public Function FindByListID(ByVal ListID As Guid) As CCC_ListRow
        Return CType(Me.Rows.Find(New Object() {ListID}), CCC_ListRow)
    End Function

    ''' <summary>
    ''' Shared, so it can be read without a table instance; each call parses the same literal and
    ''' returns an equal GUID.
    ''' </summary>
    Public Shared ReadOnly Property LinkCCC_ListToCCC_DataSource() As Guid
        Get
            Return New Guid("340c1f5f-403a-465b-ad36-16e792769b3f")
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as LinkCCC_ListToCCC_DataSource, with its own fixed value.
    ''' </summary>
    Public Shared ReadOnly Property LinkCCC_ListItemToCCC_List() As Guid
        Get
            Return New Guid("cc8a17b4-2f36-47db-97b4-97fa24a204b1")
        End Get
    End Property
End Class
