' Defines a typed table for system setting types with four columns, the row class that reads and
' writes them, and an empty adapter class tied to the table through its generic base. The
' constructor builds the columns in InitClass and gives each a fixed column GUID. It marks
' SystemSettingTypeID as the primary key, then calls InitVars, which rebinds the cached column
' fields only when they no longer belong to this table. Row properties reach the columns through
' the table's column properties, so those fields must be set before any row value is read.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Text
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' Concrete system setting type table. The parameterless constructor is marked obsolete so code
''' creates instances through FENSALIXObjectFactory.
''' </summary>
Public Class FENSALIX_SystemSettingTypeDataTable
    Inherits baseFENSALIX_SystemSettingTypeDataTable

    <ObsoleteAttribute("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Runs the same base construction as the public constructor but carries no Obsolete attribute,
    ''' so code deriving from this class can construct without the warning; the Boolean argument
    ''' only selects this overload and is never read.
    ''' </summary>
    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes the built SELECT text to the base unchanged, so the query for this table is exactly
    ''' what the base builds.
    ''' </summary>
    Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)

        MyBase.JustBuiltSelectCommandText(CommandText)

    End Sub

End Class

''' <summary>
''' DebuggerStepThrough makes the debugger step over this class's members instead of into them.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()>
Public Class baseFENSALIX_SystemSettingTypeDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_SystemSettingTypeRow, FENSALIX_SystemSettingTypeDataTableAdapter)

    ''' <summary>
    ''' Cached references to the four columns, created in InitClass and refreshed by InitVars; the
    ''' column properties and the row class read the columns through these fields.
    ''' </summary>
    Private columnCode As FENSALIXDataColumn
    Private columnDescription As FENSALIXDataColumn
    Private columnLastModifiedDate As FENSALIXDataColumn
    Private columnSystemSettingTypeID As FENSALIXDataColumn

    ''' <summary>
    ''' Only forwards to the base, so column-change handling stays entirely the base's.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    Friend Sub New()
        ' InitClass must run here because every column field stays Nothing until it does, and the
        ' column properties and InitVars depend on them.
        MyBase.New("FENSALIX_SystemSettingType")
        InitClass()
    End Sub

    Public Overrides ReadOnly Property DataSourceID() As System.Guid
        Get
            ' A new Guid is built from the same literal on each read, so the data source ID is the
            ' same every time.
            Return New System.Guid("1d86cb88-65b2-4538-84d7-4d61fe80010e")
        End Get
    End Property

    Public ReadOnly Property CodeColumn() As FENSALIXDataColumn
        Get
            ' Re-resolves the column by name when the cache is empty or points at a column of
            ' another table, so a column from a different table is never returned;
            ' DescriptionColumn and SystemSettingTypeIDColumn return their fields as they stand.
            If columnCode Is Nothing OrElse columnCode.Table IsNot Me Then
                columnCode = FindColumn("Code", True)
            End If
            Return columnCode
        End Get
    End Property

    Public ReadOnly Property DescriptionColumn() As FENSALIXDataColumn
        Get
            Return columnDescription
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

    Public ReadOnly Property SystemSettingTypeIDColumn() As FENSALIXDataColumn
        Get
            Return columnSystemSettingTypeID
        End Get
    End Property

    Public Overrides Sub InitVars()
        ' Rebinding happens only when the Code column no longer belongs to this table. Right after
        ' InitClass it does, so the call at the end of InitClass changes nothing. Otherwise each
        ' column is looked up by name and, if present, gets back the same GUID and flags as in
        ' InitClass; an absent column leaves its field Nothing.
        If columnCode.Table IsNot Me Then
            columnCode = CType(Columns("Code"), FENSALIXDataColumn)
            If columnCode IsNot Nothing Then
                columnCode.DataSourceColumnID = New System.Guid("99dd6035-1dbb-43b2-8b1c-2ca8f5482d70")
                columnCode.ColumnType = ColumnType.DBColumn
                columnCode.DBIsRequired = False
            End If
            columnDescription = CType(Columns("Description"), FENSALIXDataColumn)
            If columnDescription IsNot Nothing Then
                columnDescription.DataSourceColumnID = New System.Guid("56994a02-53d3-4c91-89e1-21715b7e2d01")
                columnDescription.ColumnType = ColumnType.DBColumn
                columnDescription.DBIsRequired = True
            End If
            columnLastModifiedDate = CType(Columns("LastModifiedDate"), FENSALIXDataColumn)
            If columnLastModifiedDate IsNot Nothing Then
                columnLastModifiedDate.DataSourceColumnID = New System.Guid("c3118f1a-3995-476d-992f-a303ffe3bcb5")
                columnLastModifiedDate.ColumnType = ColumnType.DBColumn
                columnLastModifiedDate.DBIsRequired = False
            End If
            columnSystemSettingTypeID = CType(Columns("SystemSettingTypeID"), FENSALIXDataColumn)
            If columnSystemSettingTypeID IsNot Nothing Then
                columnSystemSettingTypeID.DataSourceColumnID = New System.Guid("d3953c4d-5ce5-4eb1-adc1-76498b708569")
                columnSystemSettingTypeID.ColumnType = ColumnType.DBColumn
                columnSystemSettingTypeID.DBIsRequired = True
            End If
        End If
    End Sub

    Private Sub InitClass()
        ' Each column is created with the same GUID that InitVars later reapplies, so both methods
        ' must be changed together when a column is added or renamed.
        CanRemoveColumnsNotNeeded = True
        columnCode = New FENSALIXDataColumn("Code", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("99dd6035-1dbb-43b2-8b1c-2ca8f5482d70"))
        Columns.Add(columnCode)
        columnCode.ColumnType = ColumnType.DBColumn
        columnCode.DBIsRequired = False
        ' MaxLength makes the DataTable reject a Code value longer than 50 characters when it is
        ' assigned.
        columnCode.MaxLength = 50
        columnDescription = New FENSALIXDataColumn("Description", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("56994a02-53d3-4c91-89e1-21715b7e2d01"))
        Columns.Add(columnDescription)
        columnDescription.ColumnType = ColumnType.DBColumn
        columnDescription.DBIsRequired = True
        columnDescription.MaxLength = 50
        columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("c3118f1a-3995-476d-992f-a303ffe3bcb5"))
        Columns.Add(columnLastModifiedDate)
        columnLastModifiedDate.ColumnType = ColumnType.DBColumn
        columnLastModifiedDate.DBIsRequired = False
        columnSystemSettingTypeID = New FENSALIXDataColumn("SystemSettingTypeID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("d3953c4d-5ce5-4eb1-adc1-76498b708569"))
        Columns.Add(columnSystemSettingTypeID)
        columnSystemSettingTypeID.ColumnType = ColumnType.DBColumn
        columnSystemSettingTypeID.DBIsRequired = True
        ' Stops a row from being kept without an ID; the primary key added next requires this as
        ' well.
        columnSystemSettingTypeID.AllowDBNull = False
        ' The final True makes this unique constraint the table's primary key, which is what lets
        ' Rows.Find in FindBySystemSettingTypeID search by ID; adding a second row with an
        ' existing ID raises a constraint error.
        Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_SystemSettingType", New System.Data.DataColumn() {columnSystemSettingTypeID}, True))
        InitVars()
    End Sub

    ''' <summary>
    ''' NewRow calls this, so every row the table creates is a FENSALIX_SystemSettingTypeRow and the
    ''' typed properties work on it.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
        Return New FENSALIX_SystemSettingTypeRow(builder)
    End Function

    ''' <summary>
    ''' Searches the primary key index and returns Nothing when no row in the table has that ID.
    ''' </summary>
    Public Function FindBySystemSettingTypeID(ByVal SystemSettingTypeID As System.Guid) As FENSALIX_SystemSettingTypeRow
        Return CType(Rows.Find(New Object() {SystemSettingTypeID}), FENSALIX_SystemSettingTypeRow)
    End Function

End Class

<System.Diagnostics.DebuggerStepThrough()>
Public Class FENSALIX_SystemSettingTypeRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_SystemSettingTypeDataTable)

    Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
        MyBase.New(rb)
    End Sub

    ''' <summary>
    ''' Each getter reads the raw item through the table's column property and converts it to the
    ''' property's type; each setter passes the row, column and value to the library helper instead
    ''' of writing the item directly.
    ''' </summary>
    Public Property Code() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.CodeColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CodeColumn, value)
        End Set
    End Property

    Public Property Description() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.DescriptionColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DescriptionColumn, value)
        End Set
    End Property

    Public Property LastModifiedDate() As Nullable(Of System.DateTime)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of System.DateTime))(GetItemData(Table.LastModifiedDateColumn))
        End Get
        Set(ByVal value As Nullable(Of System.DateTime))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastModifiedDateColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' The property type allows Nothing even though the column refuses nulls, so a row that is
    ''' already in the table always yields a value here.
    ''' </summary>
    Public Property SystemSettingTypeID() As Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of System.Guid))(GetItemData(Table.SystemSettingTypeIDColumn))
        End Get
        Set(ByVal value As Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.SystemSettingTypeIDColumn, value)
        End Set
    End Property

End Class

''' <summary>
''' Adds nothing to its base; it serves as the adapter type argument of the table's generic base.
''' </summary>
Public Class FENSALIX_SystemSettingTypeDataTableAdapter
    Inherits FENSALIXDataTableAdapter
End Class
