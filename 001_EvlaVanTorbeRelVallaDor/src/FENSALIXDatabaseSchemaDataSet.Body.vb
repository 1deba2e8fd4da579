Option Strict Off
Option Explicit On

''' <summary>
''' The database schema: tables and views (DBTables), their columns (DBColumns), foreign keys
''' (DBForeignKeys) and the columns of each foreign key and of each key it refers to. The
''' tables and rows are declared in the Designer files; this part holds the data set itself,
''' the relations, the rows and members those files leave out, and the row change events.
''' </summary>
Partial Public Class FENSALIXDatabaseSchemaDataSet

    Private tableDBColumns As DBColumnsDataTable
    Private tableDBTables As DBTablesDataTable
    Private tableDBForeignKeys As DBForeignKeysDataTable
    Private tableDBForeignKeysFKColumns As DBForeignKeysFKColumnsDataTable
    Private tableDBForeignKeysPKColumns As DBForeignKeysPKColumnsDataTable

    Private relationDBColumns_DBTables As Global.System.Data.DataRelation
    Private relationDBTables_DBForeignKeys As Global.System.Data.DataRelation
    Private relationDBForeignKeys_DBForiegnKeysFKColumns As Global.System.Data.DataRelation
    Private relationDBForeignKeys_DBForeignKeysPKColumns As Global.System.Data.DataRelation

    Public Sub New()
        MyBase.New()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    Public ReadOnly Property DBColumns() As DBColumnsDataTable
        Get
            Return Me.tableDBColumns
        End Get
    End Property

    Public ReadOnly Property DBTables() As DBTablesDataTable
        Get
            Return Me.tableDBTables
        End Get
    End Property

    Public ReadOnly Property DBForeignKeys() As DBForeignKeysDataTable
        Get
            Return Me.tableDBForeignKeys
        End Get
    End Property

    Public ReadOnly Property DBForeignKeysFKColumns() As DBForeignKeysFKColumnsDataTable
        Get
            Return Me.tableDBForeignKeysFKColumns
        End Get
    End Property

    Public ReadOnly Property DBForeignKeysPKColumns() As DBForeignKeysPKColumnsDataTable
        Get
            Return Me.tableDBForeignKeysPKColumns
        End Get
    End Property

    Public Overrides Function Clone() As Global.System.Data.DataSet
        Dim cln As FENSALIXDatabaseSchemaDataSet = CType(MyBase.Clone(), FENSALIXDatabaseSchemaDataSet)
        cln.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' Points the table and relation fields at the tables and relations the data set holds.
    ''' </summary>
    Friend Sub InitVars()
        Me.tableDBColumns = CType(MyBase.Tables("DBColumns"), DBColumnsDataTable)
        If Me.tableDBColumns IsNot Nothing Then Me.tableDBColumns.InitVars()
        Me.tableDBTables = CType(MyBase.Tables("DBTables"), DBTablesDataTable)
        If Me.tableDBTables IsNot Nothing Then Me.tableDBTables.InitVars()
        Me.tableDBForeignKeys = CType(MyBase.Tables("DBForeignKeys"), DBForeignKeysDataTable)
        If Me.tableDBForeignKeys IsNot Nothing Then Me.tableDBForeignKeys.InitVars()
        Me.tableDBForeignKeysFKColumns = CType(MyBase.Tables("DBForeignKeysFKColumns"), DBForeignKeysFKColumnsDataTable)
        If Me.tableDBForeignKeysFKColumns IsNot Nothing Then Me.tableDBForeignKeysFKColumns.InitVars()
        Me.tableDBForeignKeysPKColumns = CType(MyBase.Tables("DBForeignKeysPKColumns"), DBForeignKeysPKColumnsDataTable)
        If Me.tableDBForeignKeysPKColumns IsNot Nothing Then Me.tableDBForeignKeysPKColumns.InitVars()
        Me.relationDBColumns_DBTables = Me.Relations("DBColumns_DBTables")
        Me.relationDBTables_DBForeignKeys = Me.Relations("DBTables_DBForeignKeys")
        Me.relationDBForeignKeys_DBForiegnKeysFKColumns = Me.Relations("DBForeignKeys_DBForiegnKeysFKColumns")
        Me.relationDBForeignKeys_DBForeignKeysPKColumns = Me.Relations("DBForeignKeys_DBForeignKeysPKColumns")
    End Sub

    Private Sub InitClass()
        Me.DataSetName = "FENSALIXDatabaseSchemaDataSet"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/FENSALIXDatabaseSchemaDataSet.xsd"
        Me.EnforceConstraints = True
        Me.tableDBColumns = New DBColumnsDataTable()
        MyBase.Tables.Add(Me.tableDBColumns)
        Me.tableDBTables = New DBTablesDataTable()
        MyBase.Tables.Add(Me.tableDBTables)
        Me.tableDBForeignKeys = New DBForeignKeysDataTable()
        MyBase.Tables.Add(Me.tableDBForeignKeys)
        Me.tableDBForeignKeysFKColumns = New DBForeignKeysFKColumnsDataTable()
        MyBase.Tables.Add(Me.tableDBForeignKeysFKColumns)
        Me.tableDBForeignKeysPKColumns = New DBForeignKeysPKColumnsDataTable()
        MyBase.Tables.Add(Me.tableDBForeignKeysPKColumns)
        ' The relations create no constraints: a table name stands once per column in DBColumns,
        ' and one unique key is referred to by many foreign keys.
        Me.relationDBColumns_DBTables = New Global.System.Data.DataRelation("DBColumns_DBTables", New Global.System.Data.DataColumn() {Me.tableDBColumns.ObjectNameColumn}, New Global.System.Data.DataColumn() {Me.tableDBTables.ObjectNameColumn}, False)
        Me.Relations.Add(Me.relationDBColumns_DBTables)
        Me.relationDBTables_DBForeignKeys = New Global.System.Data.DataRelation("DBTables_DBForeignKeys", New Global.System.Data.DataColumn() {Me.tableDBTables.ObjectNameColumn}, New Global.System.Data.DataColumn() {Me.tableDBForeignKeys.ForeignKeyTableNameColumn}, False)
        Me.Relations.Add(Me.relationDBTables_DBForeignKeys)
        Me.relationDBForeignKeys_DBForiegnKeysFKColumns = New Global.System.Data.DataRelation("DBForeignKeys_DBForiegnKeysFKColumns", New Global.System.Data.DataColumn() {Me.tableDBForeignKeys.ForeignKeyNameColumn}, New Global.System.Data.DataColumn() {Me.tableDBForeignKeysFKColumns.ForeignKeyNameColumn}, False)
        Me.Relations.Add(Me.relationDBForeignKeys_DBForiegnKeysFKColumns)
        Me.relationDBForeignKeys_DBForeignKeysPKColumns = New Global.System.Data.DataRelation("DBForeignKeys_DBForeignKeysPKColumns", New Global.System.Data.DataColumn() {Me.tableDBForeignKeys.UniqueKeyNameColumn}, New Global.System.Data.DataColumn() {Me.tableDBForeignKeysPKColumns.UniqueKeyNameColumn}, False)
        Me.Relations.Add(Me.relationDBForeignKeys_DBForeignKeysPKColumns)
    End Sub

    ''' <summary>
    ''' The members of DBColumnsDataTable the Designer file leaves out: constructors, column
    ''' properties, count and indexer.
    ''' </summary>
    <Global.System.Serializable(), _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")> _
    Partial Public Class DBColumnsDataTable

        Public Sub New()
            MyBase.New()
            Me.TableName = "DBColumns"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Public ReadOnly Property ObjectNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnObjectName
            End Get
        End Property

        Public ReadOnly Property IsViewColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIsView
            End Get
        End Property

        Public ReadOnly Property ColumnNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnColumnName
            End Get
        End Property

        Public ReadOnly Property DefaultValueColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDefaultValue
            End Get
        End Property

        Public ReadOnly Property MaxTextLengthColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMaxTextLength
            End Get
        End Property

        Public ReadOnly Property IsNullableColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIsNullable
            End Get
        End Property

        Public ReadOnly Property IsPKColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIsPK
            End Get
        End Property

        Public ReadOnly Property IsIdentityColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIsIdentity
            End Get
        End Property

        Public ReadOnly Property CodeDataTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCodeDataType
            End Get
        End Property

        Public ReadOnly Property ShouldTrimTextColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnShouldTrimText
            End Get
        End Property

        Public ReadOnly Property LookupNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLookupName
            End Get
        End Property

        Public ReadOnly Property LookupPKColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLookupPK
            End Get
        End Property

        Public ReadOnly Property DBColumnTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDBColumnType
            End Get
        End Property

        <Global.System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Public Default ReadOnly Property Item(ByVal index As Integer) As DBColumnsRow
            Get
                Return CType(Me.Rows(index), DBColumnsRow)
            End Get
        End Property

    End Class

    ''' <summary>
    ''' The comma-separated column lists of a foreign key and of the key it refers to, built by
    ''' FENSALIXDatabaseSchemaLibrary.FillDBForeignKeys; an unset list reads as an empty string.
    ''' </summary>
    Partial Public Class DBForeignKeysRow

        Public Property ForeignKeyColumns() As String
            Get
                If Me.IsNull(Me.tableDBForeignKeys.ForeignKeyColumnsColumn) Then Return String.Empty
                Return CType(Me(Me.tableDBForeignKeys.ForeignKeyColumnsColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.tableDBForeignKeys.ForeignKeyColumnsColumn) = value
            End Set
        End Property

        Public Property UniqueKeyColumns() As String
            Get
                If Me.IsNull(Me.tableDBForeignKeys.UniqueKeyColumnsColumn) Then Return String.Empty
                Return CType(Me(Me.tableDBForeignKeys.UniqueKeyColumnsColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.tableDBForeignKeys.UniqueKeyColumnsColumn) = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' One column of a foreign key.
    ''' </summary>
    Public Class DBForeignKeysFKColumnsRow
        Inherits Global.System.Data.DataRow

        Private tableDBForeignKeysFKColumns As DBForeignKeysFKColumnsDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableDBForeignKeysFKColumns = CType(Me.Table, DBForeignKeysFKColumnsDataTable)
        End Sub

        Public Property ForeignKeyName() As String
            Get
                Return CType(Me(Me.tableDBForeignKeysFKColumns.ForeignKeyNameColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.tableDBForeignKeysFKColumns.ForeignKeyNameColumn) = value
            End Set
        End Property

        Public Property COLUMN_NAME() As String
            Get
                Try
                    Return CType(Me(Me.tableDBForeignKeysFKColumns.COLUMN_NAMEColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'COLUMN_NAME' in table 'DBForeignKeysFKColumns' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableDBForeignKeysFKColumns.COLUMN_NAMEColumn) = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' One column of a primary or unique key that foreign keys may refer to.
    ''' </summary>
    Public Class DBForeignKeysPKColumnsRow
        Inherits Global.System.Data.DataRow

        Private tableDBForeignKeysPKColumns As DBForeignKeysPKColumnsDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableDBForeignKeysPKColumns = CType(Me.Table, DBForeignKeysPKColumnsDataTable)
        End Sub

        Public Property COLUMN_NAME() As String
            Get
                Try
                    Return CType(Me(Me.tableDBForeignKeysPKColumns.COLUMN_NAMEColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'COLUMN_NAME' in table 'DBForeignKeysPKColumns' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableDBForeignKeysPKColumns.COLUMN_NAMEColumn) = value
            End Set
        End Property

        Public Property TABLE_NAME() As String
            Get
                Try
                    Return CType(Me(Me.tableDBForeignKeysPKColumns.TABLE_NAMEColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TABLE_NAME' in table 'DBForeignKeysPKColumns' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableDBForeignKeysPKColumns.TABLE_NAMEColumn) = value
            End Set
        End Property

        Public Property UniqueKeyName() As String
            Get
                Return CType(Me(Me.tableDBForeignKeysPKColumns.UniqueKeyNameColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.tableDBForeignKeysPKColumns.UniqueKeyNameColumn) = value
            End Set
        End Property

    End Class

    Public Delegate Sub DBColumnsRowChangeEventHandler(ByVal sender As Object, ByVal e As DBColumnsRowChangeEvent)

    ''' <summary>
    ''' The row and action of a change to a DBColumns row.
    ''' </summary>
    Public Class DBColumnsRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As DBColumnsRow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As DBColumnsRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As DBColumnsRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    Public Delegate Sub DBTablesRowChangeEventHandler(ByVal sender As Object, ByVal e As DBTablesRowChangeEvent)

    ''' <summary>
    ''' The row and action of a change to a DBTables row.
    ''' </summary>
    Public Class DBTablesRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As DBTablesRow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As DBTablesRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As DBTablesRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    Public Delegate Sub DBForeignKeysRowChangeEventHandler(ByVal sender As Object, ByVal e As DBForeignKeysRowChangeEvent)

    ''' <summary>
    ''' The row and action of a change to a DBForeignKeys row.
    ''' </summary>
    Public Class DBForeignKeysRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As DBForeignKeysRow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As DBForeignKeysRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As DBForeignKeysRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    Public Delegate Sub DBForeignKeysFKColumnsRowChangeEventHandler(ByVal sender As Object, ByVal e As DBForeignKeysFKColumnsRowChangeEvent)

    ''' <summary>
    ''' The row and action of a change to a DBForeignKeysFKColumns row.
    ''' </summary>
    Public Class DBForeignKeysFKColumnsRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As DBForeignKeysFKColumnsRow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As DBForeignKeysFKColumnsRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As DBForeignKeysFKColumnsRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    Public Delegate Sub DBForeignKeysPKColumnsRowChangeEventHandler(ByVal sender As Object, ByVal e As DBForeignKeysPKColumnsRowChangeEvent)

    ''' <summary>
    ''' The row and action of a change to a DBForeignKeysPKColumns row.
    ''' </summary>
    Public Class DBForeignKeysPKColumnsRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As DBForeignKeysPKColumnsRow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As DBForeignKeysPKColumnsRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As DBForeignKeysPKColumnsRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

End Class
