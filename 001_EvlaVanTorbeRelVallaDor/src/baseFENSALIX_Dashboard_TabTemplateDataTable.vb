' Defines a typed data table for dashboard tab templates and its typed row class. The constructor
' calls InitClass, which creates seven columns with their data-source GUIDs and limits, makes
' TabTemplateID the primary key, and then calls InitVars. InitVars rebinds the cached column
' fields by name only when they have come to belong to another table. The column properties hand
' these cached fields to callers, and each row property reads and writes its value through
' converter and library helpers keyed by those columns. Shared link properties expose fixed GUIDs
' for the relationships to the tab and dashboard-tab-template tables.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' DebuggerStepThrough makes the debugger step over this class's members instead of into them.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class baseFENSALIX_Dashboard_TabTemplateDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_Dashboard_TabTemplateRow, FENSALIXDataTableAdapter)

#Region " Columns "

    ''' <summary>
    ''' Cached column references, assigned by InitClass and rebound by InitVars; the four audit
    ''' fields are also re-resolved lazily by their properties.
    ''' </summary>
    Private columnCreatedBy As FENSALIXDataColumn
    Private columnCreatedDate As FENSALIXDataColumn
    Private columnLastModifiedBy As FENSALIXDataColumn
    Private columnLastModifiedDate As FENSALIXDataColumn
    Private columnName As FENSALIXDataColumn
    Private columnTabID As FENSALIXDataColumn
    Private columnTabTemplateID As FENSALIXDataColumn

#End Region

    ''' <summary>
    ''' Forwards every column change to the base handler and adds nothing of its own.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)

    End Sub

#Region " Constructors "

    ''' <summary>
    ''' Friend keeps construction inside this assembly, and InitClass runs after the base
    ''' constructor so the columns are added to an already built table.
    ''' </summary>
    Friend Sub New()

        MyBase.New("FENSALIX_Dashboard_TabTemplate")

        'Initialize the class.
        InitClass()

    End Sub

#End Region

    ''' <summary>
    ''' Built from a constant string on each call, so every call returns an equal GUID that can be
    ''' compared by value.
    ''' </summary>
    Public Overrides ReadOnly Property DataSourceID() As System.Guid
        Get
            Return New System.Guid("395f07f5-bdec-46d5-81d4-b15a66d1f6f1")
        End Get
    End Property

#Region " Public Properties' "

    ''' <summary>
    ''' Unlike NameColumn, TabIDColumn and TabTemplateIDColumn, the four audit-column properties
    ''' repair a stale cache on every read: if the field is Nothing or points at a column of another
    ''' table, FindColumn looks the column up by name on this table and stores it again.
    ''' </summary>
    Public ReadOnly Property CreatedByColumn() As FENSALIXDataColumn
        Get
            If columnCreatedBy Is Nothing OrElse columnCreatedBy.Table IsNot Me Then
                columnCreatedBy = FindColumn("CreatedBy", True)
            End If
            Return columnCreatedBy
        End Get
    End Property

    Public ReadOnly Property CreatedDateColumn() As FENSALIXDataColumn
        Get
            If columnCreatedDate Is Nothing OrElse columnCreatedDate.Table IsNot Me Then
                columnCreatedDate = FindColumn("CreatedDate", True)
            End If
            Return columnCreatedDate
        End Get
    End Property

    Public ReadOnly Property LastModifiedByColumn() As FENSALIXDataColumn
        Get
            If columnLastModifiedBy Is Nothing OrElse columnLastModifiedBy.Table IsNot Me Then
                columnLastModifiedBy = FindColumn("LastModifiedBy", True)
            End If
            Return columnLastModifiedBy
        End Get
    End Property

    Public ReadOnly Property LastModifiedDateColumn() As FENSALIXDataColumn
        Get
            If columnLastModifiedDate Is Nothing OrElse columnLastModifiedDate.Table IsNot Me Then
                columnLastModifiedDate = FindColumn("LastModifiedDate", True)
            End If
            Return columnLastModifiedDate
        End Get
    End Property

    ''' <summary>
    ''' Returns the field exactly as InitClass or InitVars left it, with no re-lookup, so it can
    ''' still point at another table's column until InitVars rebinds it.
    ''' </summary>
    Public ReadOnly Property NameColumn() As FENSALIXDataColumn
        Get
            Return columnName
        End Get
    End Property

    Public ReadOnly Property TabIDColumn() As FENSALIXDataColumn
        Get
            Return columnTabID
        End Get
    End Property

    Public ReadOnly Property TabTemplateIDColumn() As FENSALIXDataColumn
        Get
            Return columnTabTemplateID
        End Get
    End Property

#End Region

    ''' <summary>
    ''' The single test on columnCreatedBy decides for all seven fields, and columnCreatedBy must
    ''' already be set because its Table is read directly. When InitClass calls this right after
    ''' adding the columns, every field already belongs to Me, so the block is skipped; it only does
    ''' work on a later call after the columns have moved to another table.
    ''' </summary>
    Public Overrides Sub InitVars()
        ' Only call this function if the columns
        ' are not initialized
        ' The way to tell is if any one of the
        ' data column's Tables are not this one.
        If columnCreatedBy.Table IsNot Me Then
            ' Columns(name) yields Nothing for a missing column, hence each guard, and the GUID
            ' and DBIsRequired values repeat those in InitClass so a rebound column carries the
            ' same metadata.
            columnCreatedBy = CType(Columns("CreatedBy"), FENSALIXDataColumn)
            If columnCreatedBy IsNot Nothing Then
                columnCreatedBy.DataSourceColumnID = New System.Guid("aa6cce0e-b4b6-4c87-b62c-7df29b4d2bb3")
                columnCreatedBy.ColumnType = ColumnType.DBColumn
                columnCreatedBy.DBIsRequired = False
            End If

            columnCreatedDate = CType(Columns("CreatedDate"), FENSALIXDataColumn)
            If columnCreatedDate IsNot Nothing Then
                columnCreatedDate.DataSourceColumnID = New System.Guid("7b8b43ba-e31e-4d04-9e6c-9f9f48b9e7c8")
                columnCreatedDate.ColumnType = ColumnType.DBColumn
                columnCreatedDate.DBIsRequired = False
            End If

            columnLastModifiedBy = CType(Columns("LastModifiedBy"), FENSALIXDataColumn)
            If columnLastModifiedBy IsNot Nothing Then
                columnLastModifiedBy.DataSourceColumnID = New System.Guid("d0c84208-1892-4164-9f7e-9fe86507a3a0")
                columnLastModifiedBy.ColumnType = ColumnType.DBColumn
                columnLastModifiedBy.DBIsRequired = False
            End If

            columnLastModifiedDate = CType(Columns("LastModifiedDate"), FENSALIXDataColumn)
            If columnLastModifiedDate IsNot Nothing Then
                columnLastModifiedDate.DataSourceColumnID = New System.Guid("e7a6d3ad-dc16-4afa-b84d-094d53a5ecc3")
                columnLastModifiedDate.ColumnType = ColumnType.DBColumn
                columnLastModifiedDate.DBIsRequired = False
            End If

            columnName = CType(Columns("Name"), FENSALIXDataColumn)
            If columnName IsNot Nothing Then
                columnName.DataSourceColumnID = New System.Guid("9194b8f2-3383-4f82-82dd-4794f20d016d")
                columnName.ColumnType = ColumnType.DBColumn
                ' Name, TabID and TabTemplateID are marked required; the four audit columns are
                ' not.
                columnName.DBIsRequired = True
            End If

            columnTabID = CType(Columns("TabID"), FENSALIXDataColumn)
            If columnTabID IsNot Nothing Then
                columnTabID.DataSourceColumnID = New System.Guid("1fd37821-0208-4408-868d-7c371e702aca")
                columnTabID.ColumnType = ColumnType.DBColumn
                columnTabID.DBIsRequired = True
            End If

            columnTabTemplateID = CType(Columns("TabTemplateID"), FENSALIXDataColumn)
            If columnTabTemplateID IsNot Nothing Then
                columnTabTemplateID.DataSourceColumnID = New System.Guid("0e90cc54-da14-44d9-8feb-611f9657441b")
                columnTabTemplateID.ColumnType = ColumnType.DBColumn
                columnTabTemplateID.DBIsRequired = True
            End If

        End If
    End Sub

    ''' <summary>
    ''' Each column is created with its data-source GUID, added to Columns, and then given
    ''' ColumnType and DBIsRequired; the two string audit columns and Name also get a MaxLength.
    ''' </summary>
    Private Sub InitClass()
        CanRemoveColumnsNotNeeded = True

        columnCreatedBy = New FENSALIXDataColumn("CreatedBy", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("aa6cce0e-b4b6-4c87-b62c-7df29b4d2bb3"))
        Columns.Add(columnCreatedBy)
        columnCreatedBy.ColumnType = ColumnType.DBColumn
        columnCreatedBy.DBIsRequired = False
        ' DataColumn.MaxLength makes the table reject a CreatedBy value longer than 50 characters
        ' with an ArgumentException when it is assigned.
        columnCreatedBy.MaxLength = 50

        columnCreatedDate = New FENSALIXDataColumn("CreatedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New Guid("7b8b43ba-e31e-4d04-9e6c-9f9f48b9e7c8"))
        Columns.Add(columnCreatedDate)
        columnCreatedDate.ColumnType = ColumnType.DBColumn
        columnCreatedDate.DBIsRequired = False

        columnLastModifiedBy = New FENSALIXDataColumn("LastModifiedBy", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("d0c84208-1892-4164-9f7e-9fe86507a3a0"))
        Columns.Add(columnLastModifiedBy)
        columnLastModifiedBy.ColumnType = ColumnType.DBColumn
        columnLastModifiedBy.DBIsRequired = False
        columnLastModifiedBy.MaxLength = 50

        columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New Guid("e7a6d3ad-dc16-4afa-b84d-094d53a5ecc3"))
        Columns.Add(columnLastModifiedDate)
        columnLastModifiedDate.ColumnType = ColumnType.DBColumn
        columnLastModifiedDate.DBIsRequired = False

        columnName = New FENSALIXDataColumn("Name", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("9194b8f2-3383-4f82-82dd-4794f20d016d"))
        Columns.Add(columnName)
        columnName.ColumnType = ColumnType.DBColumn
        columnName.DBIsRequired = True
        ' Name is capped at 25 characters, so assigning a 26-character name fails.
        columnName.MaxLength = 25

        columnTabID = New FENSALIXDataColumn("TabID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("1fd37821-0208-4408-868d-7c371e702aca"))
        Columns.Add(columnTabID)
        columnTabID.ColumnType = ColumnType.DBColumn
        columnTabID.DBIsRequired = True

        columnTabTemplateID = New FENSALIXDataColumn("TabTemplateID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("0e90cc54-da14-44d9-8feb-611f9657441b"))
        Columns.Add(columnTabTemplateID)
        columnTabTemplateID.ColumnType = ColumnType.DBColumn
        columnTabTemplateID.DBIsRequired = True
        ' AllowDBNull is set on TabTemplateID alone, so the in-memory table rejects a null key
        ' while still accepting a null Name or TabID.
        columnTabTemplateID.AllowDBNull = False

        ' Passing True makes this constraint the table's PrimaryKey, which Rows.Find in
        ' FindByTabTemplateID requires; adding a second row with the same TabTemplateID throws
        ' ConstraintException.
        Constraints.Add(New UniqueConstraint("PK_FENSALIX_Dashboard_TabTemplate", New DataColumn() {columnTabTemplateID}, True))

        ' Set the values of all the Local Variables
        InitVars()
    End Sub

#Region " Row Factory "

    ''' <summary>
    ''' DataTable calls this whenever it creates a row, so every row is a
    ''' FENSALIX_Dashboard_TabTemplateRow and casts to that type on this table's rows succeed.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        Return New FENSALIX_Dashboard_TabTemplateRow(builder)
    End Function

#End Region

#Region " Find By Primary Key "

    ''' <summary>
    ''' Searches by the primary key set up in InitClass and returns Nothing when no row matches.
    ''' </summary>
    Public Function FindByTabTemplateID(ByVal TabTemplateID As System.Guid) As FENSALIX_Dashboard_TabTemplateRow
        Return CType(Rows.Find(New Object() {TabTemplateID}), FENSALIX_Dashboard_TabTemplateRow)
    End Function

#End Region

#Region "Parent & Child Constraint Links"

    ''' <summary>
    '''   Link to Tab. 
    '''   Role Name: FENSALIX_Tab_FENSALIX_Dashboard_TabTemplate
    '''   TabTemplate.TabTemplateID = FENSALIX_Dashboard_TabTemplate.TabTemplateID
    '''   ONE-TO-ONE Child-Parent
    '''   Relationship to Table "FENSALIX_Dashboard_Tab"
    '''   for Columns(s): "FENSALIX_Dashboard_Tab"."TabID"
    '''                -> "FENSALIX_Dashboard_TabTemplate"."TabID"
    '''   -> ON UPDATE CASCADE
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_Dashboard_TabTemplateToFENSALIX_Dashboard_Tab() As Guid
        Get
            Return New Guid("04749244-9975-47e5-87f4-f7adbc38f610")
        End Get
    End Property

    ''' <summary>
    '''   Link to Tab. 
    '''   Role Name: FENSALIX_Dashboard_TabTemplate
    '''   Tab.TabTemplateID = FENSALIX_Dashboard_Tab.TabTemplateID
    '''   MANY-TO-ONE Parent-Child
    '''   Relationship to Table "FENSALIX_Dashboard_Tab"
    '''   for Columns(s): "FENSALIX_Dashboard_Tab"."TabTemplateID"
    '''                -> "FENSALIX_Dashboard_TabTemplate"."TabTemplateID"
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_Dashboard_TabToFENSALIX_Dashboard_TabTemplate() As Guid
        Get
            Return New Guid("0945828f-c56b-4b63-851b-d5ac06806ab2")
        End Get
    End Property

    ''' <summary>
    '''   Link to Tab. 
    '''   Role Name: FENSALIX_Dashboard_TabTemplate
    '''   DashboardTabTemplate.TabTemplateID = FENSALIX_Dashboard_DashboardTabTemplate.TabTemplateID
    '''   ONE-TO-MANY Parent-Child
    '''   Relationship to Table "FENSALIX_Dashboard_DashboardTabTemplate"
    '''   for Columns(s): "FENSALIX_Dashboard_DashboardTabTemplate"."TabTemplateID"
    '''                -> "FENSALIX_Dashboard_TabTemplate"."TabTemplateID"
    '''   ON DELETE CASCADE
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_Dashboard_DashboardTabTemplateToFENSALIX_Dashboard_TabTemplate() As Guid
        Get
            Return New Guid("852c32e4-cc97-4eaa-bda6-1a92fd53c5df")
        End Get
    End Property

#End Region

End Class

''' <summary>
''' Typed row whose properties locate their values through the owning table's column properties, so
''' those columns must have been initialized.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_Dashboard_TabTemplateRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_Dashboard_TabTemplateDataTable)

#Region " Constructors "

    ''' <summary>
    ''' Protected Friend allows NewRowFromBuilder to create rows while code outside the assembly
    ''' must go through the table.
    ''' </summary>
    Protected Friend Sub New(ByVal rb As DataRowBuilder)
        MyBase.New(rb)

    End Sub

#End Region

#Region " Public Properties' "

    Public Property CreatedBy As String
        Get
            ' Reads the raw item and converts it to String with FENSALIXDataTypeConverter instead
            ' of casting it directly.
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.CreatedByColumn))
        End Get
        Set(Value As String)
            ' Writes go through FENSALIXDataSetLibrary.SetRowItemData, so any value handling it
            ' applies is shared by every property of this row.
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CreatedByColumn, Value)
        End Set
    End Property

    Public Property CreatedDate As System.Nullable(Of DateTime)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of DateTime))(Me.GetItemData(Table.CreatedDateColumn))
        End Get
        Set(Value As System.Nullable(Of DateTime))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CreatedDateColumn, Value)
        End Set
    End Property

    Public Property LastModifiedBy As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.LastModifiedByColumn))
        End Get
        Set(Value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastModifiedByColumn, Value)
        End Set
    End Property

    Public Property LastModifiedDate As System.Nullable(Of DateTime)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of DateTime))(Me.GetItemData(Table.LastModifiedDateColumn))
        End Get
        Set(Value As System.Nullable(Of DateTime))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastModifiedDateColumn, Value)
        End Set
    End Property

    Public Property Name As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.NameColumn))
        End Get
        Set(Value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.NameColumn, Value)
        End Set
    End Property

    ''' <summary>
    ''' Declared Nullable(Of Guid) although the column is marked DBIsRequired;
    ''' GetTabIDForTabTemplate returns this nullable value unchanged.
    ''' </summary>
    Public Property TabID As System.Nullable(Of Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Guid))(Me.GetItemData(Table.TabIDColumn))
        End Get
        Set(Value As System.Nullable(Of Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.TabIDColumn, Value)
        End Set
    End Property

    Public Property TabTemplateID As System.Nullable(Of Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Guid))(Me.GetItemData(Table.TabTemplateIDColumn))
        End Get
        Set(Value As System.Nullable(Of Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.TabTemplateIDColumn, Value)
        End Set
    End Property

#End Region

End Class
