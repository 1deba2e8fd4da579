' Defines the typed table, row and adapter for operational statistics: ten string or date columns,
' keyed by a unique Code. The constructor names the table and calls InitClass, which builds each
' column with its ID, required flag and length limit, adds the primary key on Code, and then calls
' InitVars to bind the column fields. The table creates its rows through NewRowFromBuilder as
' FENSALIX_OperationalStatisticRow. Each row property reads and writes through the table's column
' properties, so those fields must stay bound to this table. FindByCode depends on the Code
' primary key, and HasExpired compares LastUpdatedExpiry with the library clock.
Option Explicit On
Option Infer Off
Imports System
Imports System.ComponentModel
Imports System.CodeDom.Compiler
Imports System.Diagnostics
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

<System.Diagnostics.DebuggerStepThrough()> _
Public Partial Class baseFENSALIX_OperationalStatisticDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_OperationalStatisticRow, FENSALIX_OperationalStatisticDataTableAdapter)

    ''' <summary>
    ''' Column fields are created in InitClass and rebound by name in InitVars when they belong to
    ''' another table. The row properties reach them only through the matching column properties
    ''' below.
    ''' </summary>
    Private columnCode As FENSALIXDataColumn
    Private columnCodeDataType As FENSALIXDataColumn
    Private columnDescription As FENSALIXDataColumn
    Private columnHighValue As FENSALIXDataColumn
    Private columnLastUpdated As FENSALIXDataColumn
    Private columnLastUpdatedExpiry As FENSALIXDataColumn
    Private columnLowValue As FENSALIXDataColumn
    Private columnStatus As FENSALIXDataColumn
    Private columnStatusMessage As FENSALIXDataColumn
    Private columnValue As FENSALIXDataColumn

    ''' <summary>
    ''' Only defers to the base class and adds no handling, so column changes behave exactly as
    ''' FENSALIXTypedDataTableBase defines them.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)

    End Sub

    ''' <summary>
    ''' Friend, so only code in this assembly can construct the table. The table name passed to the
    ''' base must come before InitClass, which adds the columns and the named key.
    ''' </summary>
    Friend Sub New()
        MyBase.New("FENSALIX_OperationalStatistic")

        Me.InitClass()

    End Sub



    ''' <summary>
    ''' The same fixed GUID is returned on every read. Changing it makes the table identify as a
    ''' different data source.
    ''' </summary>
    Public Overrides ReadOnly Property DataSourceID() As System.Guid
        Get
            Return New System.Guid("59140a6e-e360-4aeb-9cbe-be421b29c90e")
        End Get
    End Property

    ''' <summary>
    ''' Returns the field directly, with no rebinding. It depends on InitClass, or InitVars when it
    ''' runs, having set the field for this table.
    ''' </summary>
    Public ReadOnly Property CodeColumn() As FENSALIXDataColumn
        Get
            Return Me.columnCode
        End Get
    End Property

    Public ReadOnly Property CodeDataTypeColumn() As FENSALIXDataColumn
        Get
            ' The field is looked up by name again when it is Nothing or still points at a column
            ' owned by another table. This keeps CodeDataType reads and writes on this table's own
            ' column.
            If (Me.columnCodeDataType Is Nothing OrElse Me.columnCodeDataType.Table IsNot Me) Then
                Me.columnCodeDataType = Me.FindColumn("CodeDataType", True)
            End If

            Return Me.columnCodeDataType
        End Get
    End Property

    Public ReadOnly Property DescriptionColumn() As FENSALIXDataColumn
        Get
            Return Me.columnDescription
        End Get
    End Property

    Public ReadOnly Property HighValueColumn() As FENSALIXDataColumn
        Get
            ' Same lazy rebinding as CodeDataTypeColumn, by the name "HighValue".
            If (Me.columnHighValue Is Nothing OrElse Me.columnHighValue.Table IsNot Me) Then
                Me.columnHighValue = Me.FindColumn("HighValue", True)
            End If

            Return Me.columnHighValue
        End Get
    End Property

    Public ReadOnly Property LastUpdatedColumn() As FENSALIXDataColumn
        Get
            Return Me.columnLastUpdated
        End Get
    End Property

    Public ReadOnly Property LastUpdatedExpiryColumn() As FENSALIXDataColumn
        Get
            ' Same lazy rebinding by name. HasExpired reads through this property, so expiry
            ' checks always use this table's column.
            If (Me.columnLastUpdatedExpiry Is Nothing OrElse Me.columnLastUpdatedExpiry.Table IsNot Me) Then
                Me.columnLastUpdatedExpiry = Me.FindColumn("LastUpdatedExpiry", True)
            End If

            Return Me.columnLastUpdatedExpiry
        End Get
    End Property

    Public ReadOnly Property LowValueColumn() As FENSALIXDataColumn
        Get
            ' Same lazy rebinding by name, for "LowValue".
            If (Me.columnLowValue Is Nothing OrElse Me.columnLowValue.Table IsNot Me) Then
                Me.columnLowValue = Me.FindColumn("LowValue", True)
            End If

            Return Me.columnLowValue
        End Get
    End Property

    ''' <summary>
    ''' Unlike the lazily rebound properties, this returns whatever InitClass or InitVars stored.
    ''' </summary>
    Public ReadOnly Property StatusColumn() As FENSALIXDataColumn
        Get
            Return Me.columnStatus
        End Get
    End Property

    Public ReadOnly Property StatusMessageColumn() As FENSALIXDataColumn
        Get
            Return Me.columnStatusMessage
        End Get
    End Property

    Public ReadOnly Property ValueColumn() As FENSALIXDataColumn
        Get
            Return Me.columnValue
        End Get
    End Property

    ''' <summary>
    ''' Runs only when the Code field belongs to a different table. It then rebinds all ten fields
    ''' from Me.Columns by name and reapplies each column's ID, DB column type and required flag.
    ''' </summary>
    Public Overrides Sub InitVars()

        ' The Code field is the single test for the whole block. If Code is still bound to this
        ' table, the other fields are left as they are.
        If (Me.columnCode.Table IsNot Me) Then
            Me.columnCode = CType(Me.Columns("Code"), FENSALIXDataColumn)
            ' A name missing from Columns gives Nothing, so each metadata block is skipped rather
            ' than failing. That field then stays Nothing.
            If (Not Me.columnCode Is Nothing) _
                Then
                Me.columnCode.DataSourceColumnID = New System.Guid("3280bb74-a967-4d84-a74a-cded4889da74")
                Me.columnCode.ColumnType = ColumnType.DBColumn
                Me.columnCode.DBIsRequired = True
            End If

            Me.columnCodeDataType = CType(Me.Columns("CodeDataType"), FENSALIXDataColumn)
            If (Not Me.columnCodeDataType Is Nothing) _
                Then
                Me.columnCodeDataType.DataSourceColumnID = New System.Guid("853a9daa-12f7-4c11-88b6-43aea373535a")
                Me.columnCodeDataType.ColumnType = ColumnType.DBColumn
                Me.columnCodeDataType.DBIsRequired = False
            End If

            Me.columnDescription = CType(Me.Columns("Description"), FENSALIXDataColumn)
            If (Not Me.columnDescription Is Nothing) _
                Then
                Me.columnDescription.DataSourceColumnID = New System.Guid("ff3fe8e4-1f7c-4c1b-82c4-9fc4e87ec183")
                Me.columnDescription.ColumnType = ColumnType.DBColumn
                Me.columnDescription.DBIsRequired = True
            End If

            Me.columnHighValue = CType(Me.Columns("HighValue"), FENSALIXDataColumn)
            If (Not Me.columnHighValue Is Nothing) _
                Then
                Me.columnHighValue.DataSourceColumnID = New System.Guid("8cee5436-d3c4-4039-8db7-eb04d5f083d7")
                Me.columnHighValue.ColumnType = ColumnType.DBColumn
                Me.columnHighValue.DBIsRequired = False
            End If

            Me.columnLastUpdated = CType(Me.Columns("LastUpdated"), FENSALIXDataColumn)
            If (Not Me.columnLastUpdated Is Nothing) _
                Then
                Me.columnLastUpdated.DataSourceColumnID = New System.Guid("e86a26f2-57a7-4d6a-859a-a9ea5301a9b0")
                Me.columnLastUpdated.ColumnType = ColumnType.DBColumn
                Me.columnLastUpdated.DBIsRequired = False
            End If

            Me.columnLastUpdatedExpiry = CType(Me.Columns("LastUpdatedExpiry"), FENSALIXDataColumn)
            If (Not Me.columnLastUpdatedExpiry Is Nothing) _
                Then
                Me.columnLastUpdatedExpiry.DataSourceColumnID = New System.Guid("77332401-01a3-4887-b6ba-01c30bec0fe3")
                Me.columnLastUpdatedExpiry.ColumnType = ColumnType.DBColumn
                Me.columnLastUpdatedExpiry.DBIsRequired = False
            End If

            Me.columnLowValue = CType(Me.Columns("LowValue"), FENSALIXDataColumn)
            If (Not Me.columnLowValue Is Nothing) _
                Then
                Me.columnLowValue.DataSourceColumnID = New System.Guid("b6eff10c-372f-4e11-9e35-d61b81e8da5a")
                Me.columnLowValue.ColumnType = ColumnType.DBColumn
                Me.columnLowValue.DBIsRequired = False
            End If

            Me.columnStatus = CType(Me.Columns("Status"), FENSALIXDataColumn)
            If (Not Me.columnStatus Is Nothing) _
                Then
                Me.columnStatus.DataSourceColumnID = New System.Guid("33e45599-6adf-41f2-88c5-7c9e9b03b0b1")
                Me.columnStatus.ColumnType = ColumnType.DBColumn
                Me.columnStatus.DBIsRequired = False
            End If

            Me.columnStatusMessage = CType(Me.Columns("StatusMessage"), FENSALIXDataColumn)
            If (Not Me.columnStatusMessage Is Nothing) _
                Then
                Me.columnStatusMessage.DataSourceColumnID = New System.Guid("183b1d29-36ba-469f-ba37-52e017626f44")
                Me.columnStatusMessage.ColumnType = ColumnType.DBColumn
                Me.columnStatusMessage.DBIsRequired = False
            End If

            Me.columnValue = CType(Me.Columns("Value"), FENSALIXDataColumn)
            If (Not Me.columnValue Is Nothing) _
                Then
                Me.columnValue.DataSourceColumnID = New System.Guid("cd5a8509-ebc7-45ef-b3db-b5854f23002f")
                Me.columnValue.ColumnType = ColumnType.DBColumn
                Me.columnValue.DBIsRequired = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' The order matters: every column is added before the key constraint that names Code, and
    ''' InitVars runs last, once all fields point at this table's columns.
    ''' </summary>
    Private Sub InitClass()
        Me.CanRemoveColumnsNotNeeded = True
        ' Code is the key column. It has at most 64 characters and is the only column with
        ' AllowDBNull set to False, so a row with no Code is rejected when it is added.
        Me.columnCode = New FENSALIXDataColumn("Code", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("3280bb74-a967-4d84-a74a-cded4889da74"))
        MyBase.Columns.Add(Me.columnCode)
        Me.columnCode.ColumnType = ColumnType.DBColumn
        Me.columnCode.DBIsRequired = True
        Me.columnCode.MaxLength = 64
        Me.columnCode.AllowDBNull = False
        Me.columnCodeDataType = New FENSALIXDataColumn("CodeDataType", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("853a9daa-12f7-4c11-88b6-43aea373535a"))
        MyBase.Columns.Add(Me.columnCodeDataType)
        Me.columnCodeDataType.ColumnType = ColumnType.DBColumn
        Me.columnCodeDataType.DBIsRequired = False
        Me.columnCodeDataType.MaxLength = 50
        ' DBIsRequired is True, but AllowDBNull keeps the DataColumn default of True. The
        ' DataTable itself therefore accepts a null Description.
        Me.columnDescription = New FENSALIXDataColumn("Description", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("ff3fe8e4-1f7c-4c1b-82c4-9fc4e87ec183"))
        MyBase.Columns.Add(Me.columnDescription)
        Me.columnDescription.ColumnType = ColumnType.DBColumn
        Me.columnDescription.DBIsRequired = True
        Me.columnDescription.MaxLength = 200
        Me.columnHighValue = New FENSALIXDataColumn("HighValue", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("8cee5436-d3c4-4039-8db7-eb04d5f083d7"))
        MyBase.Columns.Add(Me.columnHighValue)
        Me.columnHighValue.ColumnType = ColumnType.DBColumn
        Me.columnHighValue.DBIsRequired = False
        Me.columnHighValue.MaxLength = 100
        ' LastUpdated and LastUpdatedExpiry are Date columns with no MaxLength. The row exposes
        ' them as Nullable(Of Date).
        Me.columnLastUpdated = New FENSALIXDataColumn("LastUpdated", GetType(Date), Nothing, System.Data.MappingType.Element, New System.Guid("e86a26f2-57a7-4d6a-859a-a9ea5301a9b0"))
        MyBase.Columns.Add(Me.columnLastUpdated)
        Me.columnLastUpdated.ColumnType = ColumnType.DBColumn
        Me.columnLastUpdated.DBIsRequired = False
        Me.columnLastUpdatedExpiry = New FENSALIXDataColumn("LastUpdatedExpiry", GetType(Date), Nothing, System.Data.MappingType.Element, New System.Guid("77332401-01a3-4887-b6ba-01c30bec0fe3"))
        MyBase.Columns.Add(Me.columnLastUpdatedExpiry)
        Me.columnLastUpdatedExpiry.ColumnType = ColumnType.DBColumn
        Me.columnLastUpdatedExpiry.DBIsRequired = False
        Me.columnLowValue = New FENSALIXDataColumn("LowValue", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("b6eff10c-372f-4e11-9e35-d61b81e8da5a"))
        MyBase.Columns.Add(Me.columnLowValue)
        Me.columnLowValue.ColumnType = ColumnType.DBColumn
        Me.columnLowValue.DBIsRequired = False
        Me.columnLowValue.MaxLength = 100
        ' Stored as a string of at most 10 characters. The row exposes it as a nullable
        ' OperationalStatisticStatus through FENSALIXDataTypeConverter.
        Me.columnStatus = New FENSALIXDataColumn("Status", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("33e45599-6adf-41f2-88c5-7c9e9b03b0b1"))
        MyBase.Columns.Add(Me.columnStatus)
        Me.columnStatus.ColumnType = ColumnType.DBColumn
        Me.columnStatus.DBIsRequired = False
        Me.columnStatus.MaxLength = 10
        Me.columnStatusMessage = New FENSALIXDataColumn("StatusMessage", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("183b1d29-36ba-469f-ba37-52e017626f44"))
        MyBase.Columns.Add(Me.columnStatusMessage)
        Me.columnStatusMessage.ColumnType = ColumnType.DBColumn
        Me.columnStatusMessage.DBIsRequired = False
        ' StatusMessage allows up to 8000 characters, far more than the 100 allowed for Value,
        ' LowValue and HighValue.
        Me.columnStatusMessage.MaxLength = 8000
        Me.columnValue = New FENSALIXDataColumn("Value", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("cd5a8509-ebc7-45ef-b3db-b5854f23002f"))
        MyBase.Columns.Add(Me.columnValue)
        Me.columnValue.ColumnType = ColumnType.DBColumn
        Me.columnValue.DBIsRequired = False
        Me.columnValue.MaxLength = 100

        ' The final True makes this unique constraint the primary key. Adding a second row with an
        ' existing Code raises a ConstraintException, and Rows.Find in FindByCode searches on this
        ' key.
        Me.Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_OperationalStatistic", New System.Data.DataColumn() {Me.columnCode}, True))

        ' Called here to bind the column fields. Because each field was just created for this
        ' table, the Code field already belongs to it and the rebinding block is skipped.
        Me.InitVars()

    End Sub

    ''' <summary>
    ''' Makes every row created by this table, including rows from NewRow, a
    ''' FENSALIX_OperationalStatisticRow.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
        Return New FENSALIX_OperationalStatisticRow(builder)
    End Function

    ''' <summary>
    ''' Searches the Code primary key. It returns Nothing when no row has that Code, for example
    ''' FindByCode("X") on an empty table.
    ''' </summary>
    Public Function FindByCode(ByVal Code As String) As FENSALIX_OperationalStatisticRow
        Return CType(MyBase.Rows.Find(New Object() {Code}), FENSALIX_OperationalStatisticRow)
    End Function

    ''' <summary>
    ''' Shared, so it is read without a table instance. A new Guid with the same fixed value is
    ''' built on each read.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_ListItemToFENSALIX_OperationalStatistic() As System.Guid
        Get
            Return New System.Guid("df0db893-8a05-4449-8cfb-66ec375bb1ad")
        End Get
    End Property

End Class

''' <summary>
'''Represents strongly named DataRow class.
'''</summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Partial Class FENSALIX_OperationalStatisticRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_OperationalStatisticDataTable)

    ''' <summary>
    ''' Protected Friend, so rows are only built through the table's NewRowFromBuilder and not by
    ''' callers directly.
    ''' </summary>
    Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
        MyBase.New(rb)

    End Sub

    Public Property Code() As String
        Get
            ' Reads convert the stored item through FENSALIXDataTypeConverter. Writes go
            ' through FENSALIXDataSetLibrary.SetRowItemData rather than the row indexer. Keep
            ' new properties on the same pair of calls.
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.CodeColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.CodeColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Like every property here, it gets its column through the table property, so the lazy
    ''' rebinding in CodeDataTypeColumn applies on each access.
    ''' </summary>
    Public Property CodeDataType() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.CodeDataTypeColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.CodeDataTypeColumn, value)
        End Set
    End Property

    Public Property Description() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.DescriptionColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DescriptionColumn, value)
        End Set
    End Property

    Public Property HighValue() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.HighValueColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.HighValueColumn, value)
        End Set
    End Property

    Public Property LastUpdated() As System.Nullable(Of Date)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Date))(Me.GetItemData(Me.Table.LastUpdatedColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LastUpdatedColumn, value)
        End Set
    End Property

    Public Property LastUpdatedExpiry() As System.Nullable(Of Date)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Date))(Me.GetItemData(Me.Table.LastUpdatedExpiryColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LastUpdatedExpiryColumn, value)
        End Set
    End Property

    Public Property LowValue() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.LowValueColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LowValueColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Status is stored as text in a 10-character column. The typed value comes back as Nothing
    ''' when the converter yields no enumeration value.
    ''' </summary>
    Public Property Status() As System.Nullable(Of OperationalStatisticStatus)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of OperationalStatisticStatus))(Me.GetItemData(Me.Table.StatusColumn))
        End Get
        Set(ByVal value As System.Nullable(Of OperationalStatisticStatus))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.StatusColumn, value)
        End Set
    End Property

    Public Property StatusMessage() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.StatusMessageColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.StatusMessageColumn, value)
        End Set
    End Property

    Public Property Value() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ValueColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ValueColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' False when there is no expiry. The comparison is strict, so an expiry of 10:00 is not
    ''' expired at exactly 10:00, and is expired at 10:00:01.
    ''' </summary>
    Public ReadOnly Property HasExpired As Boolean
        Get
            If LastUpdatedExpiry.HasValue Then
                ' Now comes from FENSALIXDateTimeLibrary, so stored expiry values must use the
                ' same time basis as that call.
                Return FENSALIXDateTimeLibrary.Now > LastUpdatedExpiry.Value
            End If
            Return False
        End Get
    End Property

End Class

''' <summary>
''' Has no members of its own. It exists to serve as the adapter type argument of the table base,
''' and all load and save behaviour comes from FENSALIXDataTableAdapter.
''' </summary>
Public Class FENSALIX_OperationalStatisticDataTableAdapter
    Inherits FENSALIXDataTableAdapter

    Public Sub New()
    End Sub

End Class
