' Defines a typed table of email addresses keyed by EmailAddress, with Description, IsFixed and
' LastModifiedDate columns, together with its typed row class. The constructor runs InitClass,
' which creates the four columns, makes EmailAddress the primary key and then calls InitVars.
' InitVars later rebinds the cached column fields by name when they no longer belong to this
' table. The row class gets its columns through the table's column getters, reads values through
' GetItemData and FENSALIXDataTypeConverter, and writes them through SetRowItemData.
' FindByEmailAddress looks a row up by the key.
Option Compare Binary
Option Explicit On
Option Strict On
Imports System.Runtime.InteropServices.Marshal
Imports System.Text
Imports EvlaVan.TorbeRel.DataDictionary
Imports [Try] = EvlaVan.TorbeRel.VallaDor.FENSALIXExceptionsGeneric

''''<summary>
''''Displays DataTable for table FENSALIX_EmailFromAddress. 
''''</summary>
<System.Diagnostics.DebuggerStepThrough()>
Public Class baseFENSALIX_EmailFromAddressDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_EmailFromAddressRow, DataAccess.FENSALIXDataTableAdapter)
    ''' <summary>
    ''' This override only forwards to the base handler, so all column-change handling stays with
    ''' the base class.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(e As DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    ''' <summary>
    ''' Because the constructor is Friend, only code in the same assembly can construct this table
    ''' directly. The base receives the table name, and InitClass then builds the columns, the
    ''' primary key and the field bindings.
    ''' </summary>
    Friend Sub New()
        MyBase.New("FENSALIX_EmailFromAddress")
        InitClass()
    End Sub

    ''''<summary>
    ''''Retrieves the Unique Identifier for the datasource (furnished in the schema) associated with this result set.
    ''''</summary>
    Public Overrides ReadOnly Property DataSourceID As System.Guid
        Get
            ' The GUID is parsed from the same literal on each call, so every instance reports an
            ' equal value.
            Return New System.Guid("def32167-f796-4f56-9f68-ee50f29ab07c")
        End Get
    End Property
    ''''<summary>
    ''''Returns the Description column for this datatable. 
    ''''</summary>
    Public ReadOnly Property DescriptionColumn() As FENSALIXDataColumn
        Get
            ' This getter returns the cached field with no lookup. If InitVars rebinds while the
            ' table has no Description column, the field becomes Nothing.
            Return m_DescriptionColumn
        End Get
    End Property
    Private m_DescriptionColumn As FENSALIXDataColumn

    ''''<summary>
    ''''Returns the EmailAddress column for this datatable. This is a primary key column. 
    ''''</summary>
    Public ReadOnly Property EmailAddressColumn() As FENSALIXDataColumn
        Get
            Return m_EmailAddressColumn
        End Get
    End Property
    Private m_EmailAddressColumn As FENSALIXDataColumn

    ''''<summary>
    ''''Returns the IsFixed column for this datatable. 
    ''''</summary>
    Public ReadOnly Property IsFixedColumn() As FENSALIXDataColumn
        Get
            Return m_IsFixedColumn
        End Get
    End Property
    Private m_IsFixedColumn As FENSALIXDataColumn

    ''''<summary>
    ''''Returns the LastModifiedDate column for this datatable. 
    ''''</summary>
    Public ReadOnly Property LastModifiedDateColumn() As FENSALIXDataColumn
        Get
            ' Unlike the other three column getters, this one finds its column again by name
            ' whenever the cached field is unset or no longer reports this table as its Table.
            If m_LastModifiedDateColumn Is Nothing OrElse Not m_LastModifiedDateColumn.Table Is Me Then
                m_LastModifiedDateColumn = Me.FindColumn("LastModifiedDate", True)
            End If
            Return m_LastModifiedDateColumn
        End Get
    End Property
    Private m_LastModifiedDateColumn As FENSALIXDataColumn

    Public Overrides Sub InitVars()
        ' Fields are rebound only when the Description field no longer belongs to this table.
        ' InitClass sets every field before it calls InitVars, so on that first call nothing is
        ' changed. An unset m_DescriptionColumn also causes every field to be rebound.
        If m_DescriptionColumn Is Nothing OrElse Not m_DescriptionColumn.Table Is Me Then
            ' The name indexer of the column collection gives Nothing for a missing column. The
            ' guard below then skips setup and leaves the field Nothing.
            Me.m_DescriptionColumn = CType(Me.Columns("Description"), FENSALIXDataColumn)
            If Not Me.m_DescriptionColumn Is Nothing Then
                ' Each block re-applies the column ID and required flag that InitClass used, so a
                ' rebound column matches a freshly built one. EmailAddress and IsFixed are
                ' required, while Description and LastModifiedDate are not.
                m_DescriptionColumn.DataSourceColumnID = New System.Guid("2487b3e4-a473-4860-8db7-1ab8bd5443d8")
                m_DescriptionColumn.ColumnType = ColumnType.DBColumn
                m_DescriptionColumn.DBIsRequired = False
            End If
            Me.m_EmailAddressColumn = CType(Me.Columns("EmailAddress"), FENSALIXDataColumn)
            If Not Me.m_EmailAddressColumn Is Nothing Then
                m_EmailAddressColumn.DataSourceColumnID = New System.Guid("64a7e8cd-2f95-4e93-9056-89db1e825e61")
                m_EmailAddressColumn.ColumnType = ColumnType.DBColumn
                m_EmailAddressColumn.DBIsRequired = True
            End If
            Me.m_IsFixedColumn = CType(Me.Columns("IsFixed"), FENSALIXDataColumn)
            If Not Me.m_IsFixedColumn Is Nothing Then
                m_IsFixedColumn.DataSourceColumnID = New System.Guid("96b96daa-0e8c-4bdb-9f87-693ced111954")
                m_IsFixedColumn.ColumnType = ColumnType.DBColumn
                m_IsFixedColumn.DBIsRequired = True
            End If
            Me.m_LastModifiedDateColumn = CType(Me.Columns("LastModifiedDate"), FENSALIXDataColumn)
            If Not Me.m_LastModifiedDateColumn Is Nothing Then
                m_LastModifiedDateColumn.DataSourceColumnID = New System.Guid("b6ceea5a-253e-4368-a7ed-ba9e9cca1257")
                m_LastModifiedDateColumn.ColumnType = ColumnType.DBColumn
                m_LastModifiedDateColumn.DBIsRequired = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds Description, EmailAddress, IsFixed and LastModifiedDate in that order, adding each to
    ''' the table before setting its ColumnType and DBIsRequired. It then adds the primary key and
    ''' calls InitVars last.
    ''' </summary>
    Private Sub InitClass()
        Me.CanRemoveColumnsNotNeeded = True
        m_DescriptionColumn = New FENSALIXDataColumn("Description", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("2487b3e4-a473-4860-8db7-1ab8bd5443d8"))
        MyBase.Columns.Add(Me.m_DescriptionColumn)
        m_DescriptionColumn.ColumnType = ColumnType.DBColumn
        m_DescriptionColumn.DBIsRequired = False
        m_EmailAddressColumn = New FENSALIXDataColumn("EmailAddress", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("64a7e8cd-2f95-4e93-9056-89db1e825e61"))
        MyBase.Columns.Add(Me.m_EmailAddressColumn)
        m_EmailAddressColumn.ColumnType = ColumnType.DBColumn
        m_EmailAddressColumn.DBIsRequired = True
        ' These are standard DataColumn rules: storing a string longer than 100 characters, such
        ' as one of 101 characters, or a null in this column throws rather than being trimmed or
        ' accepted.
        m_EmailAddressColumn.MaxLength = 100
        m_EmailAddressColumn.AllowDBNull = False
        m_IsFixedColumn = New FENSALIXDataColumn("IsFixed", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("96b96daa-0e8c-4bdb-9f87-693ced111954"))
        MyBase.Columns.Add(Me.m_IsFixedColumn)
        m_IsFixedColumn.ColumnType = ColumnType.DBColumn
        m_IsFixedColumn.DBIsRequired = True
        m_LastModifiedDateColumn = New FENSALIXDataColumn("LastModifiedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("b6ceea5a-253e-4368-a7ed-ba9e9cca1257"))
        MyBase.Columns.Add(Me.m_LastModifiedDateColumn)
        m_LastModifiedDateColumn.ColumnType = ColumnType.DBColumn
        m_LastModifiedDateColumn.DBIsRequired = False
        ' Passing True makes this unique constraint the table's primary key, which Rows.Find in
        ' FindByEmailAddress relies on.
        Dim PK_FENSALIX_EmailFromAddress As System.Data.UniqueConstraint = New System.Data.UniqueConstraint("PK_FENSALIX_EmailFromAddress", New System.Data.DataColumn() {Me.m_EmailAddressColumn}, True)
        MyBase.Constraints.Add(PK_FENSALIX_EmailFromAddress)
        Me.InitVars()
    End Sub

    Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
        ' Every row created by this table is a typed FENSALIX_EmailFromAddressRow.
        Return New FENSALIX_EmailFromAddressRow(builder)
    End Function
    ''''<summary>
    ''''Finds a row using the table's primary key. It returns the row of the primary key values that you specified.
    ''''</summary>
    ''''<param name="EmailAddress">The primary key value to search for.</param>
    Public Function FindByEmailAddress(ByVal EmailAddress As System.String) As FENSALIX_EmailFromAddressRow
        ' Rows.Find searches on the primary key set in InitClass and returns Nothing when no row
        ' holds that address.
        Return CType(Me.Rows.Find(New Object() {EmailAddress}), FENSALIX_EmailFromAddressRow)
    End Function
End Class
''''<summary>
''''Represents strongly named DataRow class with columns for  this datatable.
''''</summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_EmailFromAddressRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_EmailFromAddressDataTable)
    ''' <summary>
    ''' Rows reach this constructor through the table's NewRowFromBuilder, which passes the builder
    ''' in.
    ''' </summary>
    Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
        MyBase.New(rb)
    End Sub
    Public Property Description() As System.String
        Get
            ' Each getter reads the raw item with GetItemData and converts it to the property's
            ' type. Each setter writes through SetRowItemData, using the column from the owning
            ' table's getter.
            Return FENSALIXDataTypeConverter.Convert(Of System.String)(MyBase.GetItemData(Table.DescriptionColumn))
        End Get
        Set(Value As System.String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DescriptionColumn, Value)
        End Set
    End Property
    Public Property EmailAddress() As System.String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.String)(MyBase.GetItemData(Table.EmailAddressColumn))
        End Get
        Set(Value As System.String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.EmailAddressColumn, Value)
        End Set
    End Property
    ''' <summary>
    ''' Value-typed columns are exposed as Nullable so that the property type can carry no value;
    ''' String columns need no such wrapper.
    ''' </summary>
    Public Property IsFixed() As System.Nullable(Of System.Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Boolean))(MyBase.GetItemData(Table.IsFixedColumn))
        End Get
        Set(Value As System.Nullable(Of System.Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsFixedColumn, Value)
        End Set
    End Property
    ''' <summary>
    ''' Table.LastModifiedDateColumn is the getter that binds again, so this property still finds
    ''' the column after it is replaced in the table.
    ''' </summary>
    Public Property LastModifiedDate() As System.Nullable(Of System.DateTime)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.DateTime))(MyBase.GetItemData(Table.LastModifiedDateColumn))
        End Get
        Set(Value As System.Nullable(Of System.DateTime))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastModifiedDateColumn, Value)
        End Set
    End Property

End Class
