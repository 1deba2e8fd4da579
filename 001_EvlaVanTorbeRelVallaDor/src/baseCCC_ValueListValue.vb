' Defines a typed ADO.NET table for value-list entries and its matching row class. The constructor
' names the table and runs InitClass, which builds the seven columns with their CLR types, length
' limits and database flags, makes ValueListValueID the primary key, then calls InitVars. InitVars
' rebinds the cached column fields by name only when the Description field belongs to a different
' table, and the typed column properties hand those fields to the row class. Each row property
' reads a column through GetItemData and CCCDataTypeConverter and writes it through
' CCCDataSetLibrary.SetRowItemData.
Imports System
Imports System.Data
Imports System.ComponentModel
Imports System.Diagnostics

''' <summary>
''' DebuggerStepThrough makes the debugger step over this class's members instead of into them.
''' </summary>
<DebuggerStepThrough()> _
Public Class baseCCC_ValueListValueDataTable

    Inherits FENSALIXTypedDataTableBase(Of CCC_ValueListValueRow, DataAccess.FENSALIXDataTableAdapter)

    ''' <summary>
    ''' Cached column references, set in InitClass and rebound by InitVars; the typed column
    ''' properties and the row class read them.
    ''' </summary>
    Private columnDescription As CCCDataColumn
    Private columnIsEnabled As CCCDataColumn
    Private columnLastModifiedDate As CCCDataColumn
    Private columnValue As CCCDataColumn
    Private columnValueDescription As CCCDataColumn
    Private columnValueListID As CCCDataColumn
    Private columnValueListValueID As CCCDataColumn

    ''' <summary>
    ''' Runs on every column change in this table; code placed after the base call sees the base
    ''' handling already done.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(ByVal e As DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    ''' <summary>
    ''' Friend, so only code in the same assembly can construct the table; InitClass must run here
    ''' so the columns exist before any row is made.
    ''' </summary>
    Friend Sub New()
        MyBase.New("CCC_ValueListValue")
        InitClass()
    End Sub

    ''' <summary>
    ''' Fixed identifier of this table's data source, the same Guid value on every call.
    ''' </summary>
    Public Overrides ReadOnly Property DataSourceID() As System.Guid
        Get
            Return New Guid("d8541a33-a1f4-4104-897e-990f6651d9ab")
        End Get
    End Property

    ''' <summary>
    ''' If the cached field is Nothing or owned by another table, it is looked up again by name
    ''' through FindColumn before being returned. Description, LastModifiedDate and Value use this
    ''' pattern; the other column properties return the cached field as it stands, so they depend on
    ''' InitVars having rebound it.
    ''' </summary>
    Public ReadOnly Property DescriptionColumn() As CCCDataColumn
        Get
            If (Me.columnDescription Is Nothing) OrElse (Not Object.ReferenceEquals(Me.columnDescription.Table, Me)) Then Me.columnDescription = MyBase.FindColumn("Description", True)
            Return Me.columnDescription
        End Get
    End Property

    Public ReadOnly Property IsEnabledColumn() As CCCDataColumn
        Get
            Return Me.columnIsEnabled
        End Get
    End Property

    Public ReadOnly Property LastModifiedDateColumn() As CCCDataColumn
        Get
            If (Me.columnLastModifiedDate Is Nothing) OrElse (Not Object.ReferenceEquals(Me.columnLastModifiedDate.Table, Me)) Then Me.columnLastModifiedDate = MyBase.FindColumn("LastModifiedDate", True)
            Return Me.columnLastModifiedDate
        End Get
    End Property

    Public ReadOnly Property ValueColumn() As CCCDataColumn
        Get
            If (Me.columnValue Is Nothing) OrElse (Not Object.ReferenceEquals(Me.columnValue.Table, Me)) Then Me.columnValue = MyBase.FindColumn("Value", True)
            Return Me.columnValue
        End Get
    End Property

    Public ReadOnly Property ValueDescriptionColumn() As CCCDataColumn
        Get
            Return Me.columnValueDescription
        End Get
    End Property

    Public ReadOnly Property ValueListIDColumn() As CCCDataColumn
        Get
            Return Me.columnValueListID
        End Get
    End Property

    Public ReadOnly Property ValueListValueIDColumn() As CCCDataColumn
        Get
            Return Me.columnValueListValueID
        End Get
    End Property

    ''' <summary>
    ''' Only columnDescription is checked: when it already belongs to Me, as right after InitClass,
    ''' nothing happens. Otherwise each column is looked up by name, and a name missing from Columns
    ''' yields Nothing, so that column is skipped. Only DataSourceColumnID, ColumnType and
    ''' DBIsRequired are set here; MaxLength, AllowDBNull and the key constraint are not touched.
    ''' </summary>
    Public Overloads Overrides Sub InitVars()
        If (Not Object.ReferenceEquals(Me.columnDescription.Table, Me)) Then
            Me.columnDescription = MyBase.Columns("Description")
            If (Not Me.columnDescription Is Nothing) Then
                Me.columnDescription.DataSourceColumnID = New Guid("ea56fd8e-9cb4-4672-9523-2d6f8028ae26")

                Me.columnDescription.ColumnType = ColumnType.DBColumn
                Me.columnDescription.DBIsRequired = False

            End If
            ' The required flags match InitClass: IsEnabled, ValueListID and ValueListValueID are
            ' DBIsRequired True, the rest False.
            Me.columnIsEnabled = MyBase.Columns("IsEnabled")
            If (Not Me.columnIsEnabled Is Nothing) Then
                Me.columnIsEnabled.DataSourceColumnID = New Guid("ff74508c-e07f-4f75-8eb6-9537d6a78116")

                Me.columnIsEnabled.ColumnType = ColumnType.DBColumn
                Me.columnIsEnabled.DBIsRequired = True

            End If
            Me.columnLastModifiedDate = MyBase.Columns("LastModifiedDate")
            If (Not Me.columnLastModifiedDate Is Nothing) Then
                Me.columnLastModifiedDate.DataSourceColumnID = New Guid("e80cef71-f660-4c0a-8653-3066ce374db5")

                Me.columnLastModifiedDate.ColumnType = ColumnType.DBColumn
                Me.columnLastModifiedDate.DBIsRequired = False

            End If
            Me.columnValue = MyBase.Columns("Value")
            If (Not Me.columnValue Is Nothing) Then
                Me.columnValue.DataSourceColumnID = New Guid("d0c978fe-bfac-4280-9f6c-c450d6fbc2f9")

                Me.columnValue.ColumnType = ColumnType.DBColumn
                Me.columnValue.DBIsRequired = False

            End If
            Me.columnValueDescription = MyBase.Columns("ValueDescription")
            If (Not Me.columnValueDescription Is Nothing) Then
                Me.columnValueDescription.DataSourceColumnID = New Guid("54d94fea-0d0e-47e6-8cfc-912733e1f1f2")

                Me.columnValueDescription.ColumnType = ColumnType.DBColumn
                Me.columnValueDescription.DBIsRequired = False

            End If
            Me.columnValueListID = MyBase.Columns("ValueListID")
            If (Not Me.columnValueListID Is Nothing) Then
                Me.columnValueListID.DataSourceColumnID = New Guid("c1367be1-982f-419f-9485-64bdac573943")

                Me.columnValueListID.ColumnType = ColumnType.DBColumn
                Me.columnValueListID.DBIsRequired = True

            End If
            Me.columnValueListValueID = MyBase.Columns("ValueListValueID")
            If (Not Me.columnValueListValueID Is Nothing) Then
                Me.columnValueListValueID.DataSourceColumnID = New Guid("76dfd0bc-9e86-40ee-baa7-103e3004f337")

                Me.columnValueListValueID.ColumnType = ColumnType.DBColumn
                Me.columnValueListValueID.DBIsRequired = True

            End If
        End If
    End Sub

    ''' <summary>
    ''' Each column is created with its name, type and id, added to Columns, then given its database
    ''' flags; the constraint is added only after its column is in the table, and InitVars runs
    ''' last.
    ''' </summary>
    Private Sub InitClass()
        CanRemoveColumnsNotNeeded = True
        Me.columnDescription = New CCCDataColumn("Description", GetType(String), Nothing, MappingType.Element, New Guid("ea56fd8e-9cb4-4672-9523-2d6f8028ae26"))
        MyBase.Columns.Add(Me.columnDescription)

        Me.columnDescription.ColumnType = ColumnType.DBColumn
        Me.columnDescription.DBIsRequired = False

        ' A longer string is rejected when assigned: a 151-character Description fails while 150
        ' fits; Value allows only 50.
        Me.columnDescription.MaxLength = 150
        Me.columnIsEnabled = New CCCDataColumn("IsEnabled", GetType(Boolean), Nothing, MappingType.Element, New Guid("ff74508c-e07f-4f75-8eb6-9537d6a78116"))
        MyBase.Columns.Add(Me.columnIsEnabled)

        Me.columnIsEnabled.ColumnType = ColumnType.DBColumn
        Me.columnIsEnabled.DBIsRequired = True

        Me.columnLastModifiedDate = New CCCDataColumn("LastModifiedDate", GetType(DateTime), Nothing, MappingType.Element, New Guid("e80cef71-f660-4c0a-8653-3066ce374db5"))
        MyBase.Columns.Add(Me.columnLastModifiedDate)

        Me.columnLastModifiedDate.ColumnType = ColumnType.DBColumn
        Me.columnLastModifiedDate.DBIsRequired = False

        Me.columnValue = New CCCDataColumn("Value", GetType(String), Nothing, MappingType.Element, New Guid("d0c978fe-bfac-4280-9f6c-c450d6fbc2f9"))
        MyBase.Columns.Add(Me.columnValue)

        Me.columnValue.ColumnType = ColumnType.DBColumn
        Me.columnValue.DBIsRequired = False

        Me.columnValue.MaxLength = 50
        Me.columnValueDescription = New CCCDataColumn("ValueDescription", GetType(String), Nothing, MappingType.Element, New Guid("54d94fea-0d0e-47e6-8cfc-912733e1f1f2"))
        MyBase.Columns.Add(Me.columnValueDescription)

        Me.columnValueDescription.ColumnType = ColumnType.DBColumn
        Me.columnValueDescription.DBIsRequired = False

        Me.columnValueDescription.MaxLength = 150
        Me.columnValueListID = New CCCDataColumn("ValueListID", GetType(Guid), Nothing, MappingType.Element, New Guid("c1367be1-982f-419f-9485-64bdac573943"))
        MyBase.Columns.Add(Me.columnValueListID)

        Me.columnValueListID.ColumnType = ColumnType.DBColumn
        Me.columnValueListID.DBIsRequired = True

        Me.columnValueListValueID = New CCCDataColumn("ValueListValueID", GetType(Guid), Nothing, MappingType.Element, New Guid("76dfd0bc-9e86-40ee-baa7-103e3004f337"))
        MyBase.Columns.Add(Me.columnValueListValueID)

        Me.columnValueListValueID.ColumnType = ColumnType.DBColumn
        Me.columnValueListValueID.DBIsRequired = True

        ' The key column refuses DBNull, which the primary key below also requires.
        Me.columnValueListValueID.AllowDBNull = False
        ' True makes this unique constraint the primary key, which FindByValueListValueID relies
        ' on through Rows.Find; a second row with the same ValueListValueID is rejected.
        Me.Constraints.Add(New UniqueConstraint("PK_CCC_ValueListValue", New DataColumn() {Me.columnValueListValueID}, True))
        ' Here columnDescription already belongs to Me, so InitVars skips its body.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' ADO.NET calls this whenever the table creates a row, so every row is a CCC_ValueListValueRow
    ''' and the CType cast in FindByValueListValueID holds.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        Return New CCC_ValueListValueRow(builder)
    End Function

    ''' <summary>
    ''' Searches only rows already in this table by primary key; returns Nothing when no row has
    ''' that id.
    ''' </summary>
    Public Function FindByValueListValueID(ByVal ValueListValueID As System.Guid) As CCC_ValueListValueRow
        Return CType(Me.Rows.Find(New Object() {ValueListValueID}), CCC_ValueListValueRow)
    End Function

    ''' <summary>
    ''' Shared fixed Guid for this link, the same value on every call, with no instance needed.
    ''' </summary>
    Public Shared ReadOnly Property LinkCCC_ValueListValueToCCC_ValueList() As Guid
        Get
            Return New Guid("b47b6899-37cb-4acd-bd04-c043cc79ffd4")
        End Get
    End Property

End Class

''' <summary>
''' Typed row whose properties reach their columns through the column properties of its Table.
''' </summary>
<DebuggerStepThrough()> _
Public Class CCC_ValueListValueRow
    Inherits FENSALIXTypedDataRowBase(Of CCC_ValueListValueDataTable)

    Protected Friend Sub New(ByVal rb As DataRowBuilder)
        MyBase.New(rb)
    End Sub

    ''' <summary>
    ''' The getter converts the stored item with CCCDataTypeConverter; the setter goes through
    ''' CCCDataSetLibrary.SetRowItemData rather than assigning the item, so handling there applies
    ''' to every property.
    ''' </summary>
    Public Property Description() As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.DescriptionColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.DescriptionColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Value-type columns are exposed as Nullable so the property can carry an absent value; how
    ''' DBNull maps is up to CCCDataTypeConverter.
    ''' </summary>
    Public Property IsEnabled() As Global.System.Nullable(Of Boolean)
        Get
            Return CCCDataTypeConverter.Convert(Of Global.System.Nullable(Of Boolean))(Me.GetItemData(Me.Table.IsEnabledColumn))
        End Get
        Set(ByVal value As Global.System.Nullable(Of Boolean))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.IsEnabledColumn, value)
        End Set
    End Property

    Public Property LastModifiedDate() As Global.System.Nullable(Of Date)
        Get
            Return CCCDataTypeConverter.Convert(Of Global.System.Nullable(Of Date))(Me.GetItemData(Me.Table.LastModifiedDateColumn))
        End Get
        Set(ByVal value As Global.System.Nullable(Of Date))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LastModifiedDateColumn, value)
        End Set
    End Property

    Public Property Value() As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ValueColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ValueColumn, value)
        End Set
    End Property

    Public Property ValueDescription() As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ValueDescriptionColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ValueDescriptionColumn, value)
        End Set
    End Property

    Public Property ValueListID() As Global.System.Nullable(Of System.Guid)
        Get
            Return CCCDataTypeConverter.Convert(Of Global.System.Nullable(Of System.Guid))(Me.GetItemData(Me.Table.ValueListIDColumn))
        End Get
        Set(ByVal value As Global.System.Nullable(Of System.Guid))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ValueListIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Typed as Nullable like the other Guid columns even though the table sets AllowDBNull False
    ''' on this key column.
    ''' </summary>
    Public Property ValueListValueID() As Global.System.Nullable(Of System.Guid)
        Get
            Return CCCDataTypeConverter.Convert(Of Global.System.Nullable(Of System.Guid))(Me.GetItemData(Me.Table.ValueListValueIDColumn))
        End Get
        Set(ByVal value As Global.System.Nullable(Of System.Guid))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ValueListValueIDColumn, value)
        End Set
    End Property

End Class
