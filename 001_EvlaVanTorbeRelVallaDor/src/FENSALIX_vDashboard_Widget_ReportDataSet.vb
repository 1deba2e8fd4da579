' Defines a typed in-memory table for widget report rows and the row class that reads and writes
' them. The table has twelve columns, each with a fixed GUID, a .NET type and a required flag. The
' constructor runs InitClass, which builds and adds the columns and then calls InitVars. InitVars
' rebinds the cached column fields by name only when they no longer belong to this table. Row
' properties resolve their column through the table's accessor properties, then convert values on
' read with FENSALIXDataTypeConverter and write them through
' FENSALIXDataSetLibrary.SetRowItemData. Option Strict Off allows implicit narrowing and late
' binding anywhere in the file, and Option Infer Off means every local needs an explicit type.
Option Strict Off
Option Explicit On
Option Infer Off

Imports System.Runtime.CompilerServices

''' <summary>
''' DebuggerStepThrough makes the debugger step over this class's members. The table keeps its
''' twelve column objects in private fields, so lookups by name happen only when a field is empty or
''' stale.
''' </summary>
<Global.System.Diagnostics.DebuggerStepThrough()> _
Public Class baseFENSALIX_vDashboard_Widget_ReportDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_vDashboard_Widget_ReportRow, EvlaVan.TorbeRel.VallaDor.DataAccess.FENSALIXDataTableAdapter)

    ''' <summary>
    ''' Each column field holds the object added in InitClass. The table must own that object for
    ''' the Column properties to return it without a fresh lookup.
    ''' </summary>
    Private columnAltLinkedReportDatabase As FENSALIXDataColumn

    Private columnAltReportSourceID As FENSALIXDataColumn

    Private columnAltSQLReportPath As FENSALIXDataColumn

    Private columnAltSQLReportServer As FENSALIXDataColumn

    Private columnCriteria As FENSALIXDataColumn

    Private columnDashboardAlternateReportID As FENSALIXDataColumn

    Private columnLinkedReportDatabase As FENSALIXDataColumn

    Private columnMaxScale As FENSALIXDataColumn

    Private columnMinScale As FENSALIXDataColumn

    Private columnReportID As FENSALIXDataColumn

    Private columnReportSourceID As FENSALIXDataColumn

    Private columnWidgetID As FENSALIXDataColumn

    ''' <summary>
    ''' Adds nothing to the base handling; any per-column reaction to edits would belong here,
    ''' around the base call.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(ByVal e As Global.System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    ''' <summary>
    ''' Friend limits construction to this assembly. The name passed to the base is the table name.
    ''' InitClass must run here so the column fields are set before any property or row uses them.
    ''' </summary>
    Friend Sub New()
        MyBase.New("FENSALIX_vDashboard_Widget_Report")
        Me.InitClass()
    End Sub

    ''' <summary>
    ''' The same fixed GUID is returned for every instance and is separate from the per-column GUIDs
    ''' used in InitClass and InitVars.
    ''' </summary>
    Public Overrides ReadOnly Property DataSourceID As Guid
        Get
            Return New Guid("ab4534c2-03fa-4beb-b640-65fa69e848d1")
        End Get
    End Property

    ''' <summary>
    ''' The field is re-resolved by name when it is Nothing or its Table is a different table;
    ''' otherwise the cached object is returned. For example, if the field refers to a column from
    ''' another table, FindColumn("AltLinkedReportDatabase", True) is called and its result replaces
    ''' the field. The following accessors, up to ReportIDColumn, follow the same pattern.
    ''' </summary>
    Public ReadOnly Property AltLinkedReportDatabaseColumn() As FENSALIXDataColumn
        Get
            If (Me.columnAltLinkedReportDatabase Is Nothing OrElse Not (Object.ReferenceEquals(Me.columnAltLinkedReportDatabase.Table, Me))) Then
                Me.columnAltLinkedReportDatabase = CType(MyBase.FindColumn("AltLinkedReportDatabase", True), FENSALIXDataColumn)
            End If
            Return Me.columnAltLinkedReportDatabase
        End Get
    End Property

    Public ReadOnly Property AltReportSourceIDColumn() As FENSALIXDataColumn
        Get
            If (Me.columnAltReportSourceID Is Nothing OrElse Not (Object.ReferenceEquals(Me.columnAltReportSourceID.Table, Me))) Then
                Me.columnAltReportSourceID = CType(MyBase.FindColumn("AltReportSourceID", True), FENSALIXDataColumn)
            End If
            Return Me.columnAltReportSourceID
        End Get
    End Property

    Public ReadOnly Property AltSQLReportPathColumn() As FENSALIXDataColumn
        Get
            If (Me.columnAltSQLReportPath Is Nothing OrElse Not (Object.ReferenceEquals(Me.columnAltSQLReportPath.Table, Me))) Then
                Me.columnAltSQLReportPath = CType(MyBase.FindColumn("AltSQLReportPath", True), FENSALIXDataColumn)
            End If
            Return Me.columnAltSQLReportPath
        End Get
    End Property

    Public ReadOnly Property AltSQLReportServerColumn() As FENSALIXDataColumn
        Get
            If (Me.columnAltSQLReportServer Is Nothing OrElse Not (Object.ReferenceEquals(Me.columnAltSQLReportServer.Table, Me))) Then
                Me.columnAltSQLReportServer = CType(MyBase.FindColumn("AltSQLReportServer", True), FENSALIXDataColumn)
            End If
            Return Me.columnAltSQLReportServer
        End Get
    End Property

    Public ReadOnly Property CriteriaColumn() As FENSALIXDataColumn
        Get
            If (Me.columnCriteria Is Nothing OrElse Not (Object.ReferenceEquals(Me.columnCriteria.Table, Me))) Then
                Me.columnCriteria = CType(MyBase.FindColumn("Criteria", True), FENSALIXDataColumn)
            End If
            Return Me.columnCriteria
        End Get
    End Property

    Public ReadOnly Property DashboardAlternateReportIDColumn() As FENSALIXDataColumn
        Get
            If (Me.columnDashboardAlternateReportID Is Nothing OrElse Not (Object.ReferenceEquals(Me.columnDashboardAlternateReportID.Table, Me))) Then
                Me.columnDashboardAlternateReportID = CType(MyBase.FindColumn("DashboardAlternateReportID", True), FENSALIXDataColumn)
            End If
            Return Me.columnDashboardAlternateReportID
        End Get
    End Property

    Public ReadOnly Property LinkedReportDatabaseColumn() As FENSALIXDataColumn
        Get
            If (Me.columnLinkedReportDatabase Is Nothing OrElse Not (Object.ReferenceEquals(Me.columnLinkedReportDatabase.Table, Me))) Then
                Me.columnLinkedReportDatabase = CType(MyBase.FindColumn("LinkedReportDatabase", True), FENSALIXDataColumn)
            End If
            Return Me.columnLinkedReportDatabase
        End Get
    End Property

    Public ReadOnly Property MaxScaleColumn() As FENSALIXDataColumn
        Get
            If (Me.columnMaxScale Is Nothing OrElse Not (Object.ReferenceEquals(Me.columnMaxScale.Table, Me))) Then
                Me.columnMaxScale = CType(MyBase.FindColumn("MaxScale", True), FENSALIXDataColumn)
            End If
            Return Me.columnMaxScale
        End Get
    End Property

    Public ReadOnly Property MinScaleColumn() As FENSALIXDataColumn
        Get
            If (Me.columnMinScale Is Nothing OrElse Not (Object.ReferenceEquals(Me.columnMinScale.Table, Me))) Then
                Me.columnMinScale = CType(MyBase.FindColumn("MinScale", True), FENSALIXDataColumn)
            End If
            Return Me.columnMinScale
        End Get
    End Property

    Public ReadOnly Property ReportIDColumn() As FENSALIXDataColumn
        Get
            If (Me.columnReportID Is Nothing OrElse Not (Object.ReferenceEquals(Me.columnReportID.Table, Me))) Then
                Me.columnReportID = CType(MyBase.FindColumn("ReportID", True), FENSALIXDataColumn)
            End If
            Return Me.columnReportID
        End Get
    End Property

    ''' <summary>
    ''' Unlike the accessors above, this returns the field as it stands, with no ownership check or
    ''' lookup by name. It therefore relies on InitClass or InitVars having bound the field to this
    ''' table's column.
    ''' </summary>
    Public ReadOnly Property ReportSourceIDColumn() As FENSALIXDataColumn
        Get
            Return Me.columnReportSourceID
        End Get
    End Property

    ''' <summary>
    ''' Like ReportSourceIDColumn, this returns the cached field directly and depends on InitClass
    ''' or InitVars having set it.
    ''' </summary>
    Public ReadOnly Property WidgetIDColumn() As FENSALIXDataColumn
        Get
            Return Me.columnWidgetID
        End Get
    End Property

    ''' <summary>
    ''' Rebinds all twelve column fields by name from the Columns collection and sets each column's
    ''' GUID, column type and required flag again. MaxLength is not set here, so it stays whatever
    ''' the found column already carries.
    ''' </summary>
    Public Overrides Sub InitVars()
        ' The whole rebind depends on this single check of the first column. If
        ' AltLinkedReportDatabase already belongs to this table, no field is touched, even if
        ' another field is stale. When InitVars is called from InitClass, the column was just
        ' added, so its Table is Me and nothing happens.
        If (Not (Me.columnAltLinkedReportDatabase.Table Is Me)) Then
            Me.columnAltLinkedReportDatabase = CType(MyBase.Columns("AltLinkedReportDatabase"), FENSALIXDataColumn)
            ' The null check covers a name that the Columns collection cannot supply. In that case
            ' the field stays Nothing and that column's metadata is skipped, while the other
            ' columns are still processed.
            If (Not (Me.columnAltLinkedReportDatabase) Is Nothing) Then
                ' Each GUID here must match the one passed for the same column in InitClass, so a
                ' column keeps one identity whether it was built or rebound.
                columnAltLinkedReportDatabase.DataSourceColumnID = New Guid("5fd81b54-8e20-47e7-b591-ed21294e2e49")
                columnAltLinkedReportDatabase.ColumnType = ColumnType.DBColumn
                columnAltLinkedReportDatabase.DBIsRequired = False
            End If
            Me.columnAltReportSourceID = CType(MyBase.Columns("AltReportSourceID"), FENSALIXDataColumn)
            If (Not (Me.columnAltReportSourceID) Is Nothing) Then
                columnAltReportSourceID.DataSourceColumnID = New Guid("55737fb1-294f-40b8-9304-1fe0cdebbda5")
                columnAltReportSourceID.ColumnType = ColumnType.DBColumn
                columnAltReportSourceID.DBIsRequired = False
            End If
            Me.columnAltSQLReportPath = CType(MyBase.Columns("AltSQLReportPath"), FENSALIXDataColumn)
            If (Not (Me.columnAltSQLReportPath) Is Nothing) Then
                columnAltSQLReportPath.DataSourceColumnID = New Guid("4ce81ca7-41af-43fc-8e6a-7ca48067fe66")
                columnAltSQLReportPath.ColumnType = ColumnType.DBColumn
                columnAltSQLReportPath.DBIsRequired = False
            End If
            Me.columnAltSQLReportServer = CType(MyBase.Columns("AltSQLReportServer"), FENSALIXDataColumn)
            If (Not (Me.columnAltSQLReportServer) Is Nothing) Then
                columnAltSQLReportServer.DataSourceColumnID = New Guid("869d718c-2678-4512-9432-6cdcfcb9482d")
                columnAltSQLReportServer.ColumnType = ColumnType.DBColumn
                columnAltSQLReportServer.DBIsRequired = False
            End If
            Me.columnCriteria = CType(MyBase.Columns("Criteria"), FENSALIXDataColumn)
            If (Not (Me.columnCriteria) Is Nothing) Then
                columnCriteria.DataSourceColumnID = New Guid("7cfc040c-e51a-436c-b8eb-be7d54875617")
                columnCriteria.ColumnType = ColumnType.DBColumn
                columnCriteria.DBIsRequired = False
            End If
            Me.columnDashboardAlternateReportID = CType(MyBase.Columns("DashboardAlternateReportID"), FENSALIXDataColumn)
            If (Not (Me.columnDashboardAlternateReportID) Is Nothing) Then
                columnDashboardAlternateReportID.DataSourceColumnID = New Guid("c91c82df-b80f-4569-9905-d7a14bbdd0e8")
                columnDashboardAlternateReportID.ColumnType = ColumnType.DBColumn
                columnDashboardAlternateReportID.DBIsRequired = False
            End If
            Me.columnLinkedReportDatabase = CType(MyBase.Columns("LinkedReportDatabase"), FENSALIXDataColumn)
            If (Not (Me.columnLinkedReportDatabase) Is Nothing) Then
                columnLinkedReportDatabase.DataSourceColumnID = New Guid("d23dfef6-6510-4b94-a09a-52b8160c3cc5")
                columnLinkedReportDatabase.ColumnType = ColumnType.DBColumn
                columnLinkedReportDatabase.DBIsRequired = False
            End If
            Me.columnMaxScale = CType(MyBase.Columns("MaxScale"), FENSALIXDataColumn)
            If (Not (Me.columnMaxScale) Is Nothing) Then
                columnMaxScale.DataSourceColumnID = New Guid("c71657b1-bd49-44c8-8863-346f2b57df57")
                columnMaxScale.ColumnType = ColumnType.DBColumn
                columnMaxScale.DBIsRequired = False
            End If
            Me.columnMinScale = CType(MyBase.Columns("MinScale"), FENSALIXDataColumn)
            If (Not (Me.columnMinScale) Is Nothing) Then
                columnMinScale.DataSourceColumnID = New Guid("58b95131-2c9f-4e68-b9ee-ea3b618e957a")
                columnMinScale.ColumnType = ColumnType.DBColumn
                columnMinScale.DBIsRequired = False
            End If
            Me.columnReportID = CType(MyBase.Columns("ReportID"), FENSALIXDataColumn)
            If (Not (Me.columnReportID) Is Nothing) Then
                columnReportID.DataSourceColumnID = New Guid("7d217a03-9acb-4d40-b446-a96236a84d79")
                columnReportID.ColumnType = ColumnType.DBColumn
                columnReportID.DBIsRequired = False
            End If
            Me.columnReportSourceID = CType(MyBase.Columns("ReportSourceID"), FENSALIXDataColumn)
            If (Not (Me.columnReportSourceID) Is Nothing) Then
                columnReportSourceID.DataSourceColumnID = New Guid("ef2df31f-660d-47b9-8352-61ca8c3df224")
                columnReportSourceID.ColumnType = ColumnType.DBColumn
                ' ReportSourceID and WidgetID are the only columns marked DBIsRequired = True,
                ' both here and in InitClass. The other ten are False.
                columnReportSourceID.DBIsRequired = True
            End If
            Me.columnWidgetID = CType(MyBase.Columns("WidgetID"), FENSALIXDataColumn)
            If (Not (Me.columnWidgetID) Is Nothing) Then
                columnWidgetID.DataSourceColumnID = New Guid("217e5a35-0aa6-4e2b-bd98-b3fa760beb69")
                columnWidgetID.ColumnType = ColumnType.DBColumn
                columnWidgetID.DBIsRequired = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Creates the twelve columns in a fixed order, adds each to Columns and then sets its type and
    ''' required flag. The order in which columns are added is the order of the collection.
    ''' </summary>
    Private Sub InitClass()
        ' Set before any column is added, so it is already in effect when the columns are built.
        Me.CanRemoveColumnsNotNeeded = True
        ' Arguments are the column name, the .NET type, Nothing, the XML mapping and the column
        ' GUID. MappingType.Element writes the value as a child element when the table is
        ' serialized to XML.
        Me.columnAltLinkedReportDatabase = New FENSALIXDataColumn("AltLinkedReportDatabase", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("5fd81b54-8e20-47e7-b591-ed21294e2e49"))
        MyBase.Columns.Add(Me.columnAltLinkedReportDatabase)
        Me.columnAltLinkedReportDatabase.ColumnType = ColumnType.DBColumn
        Me.columnAltLinkedReportDatabase.DBIsRequired = False
        ' Only the four string columns that have a limit get MaxLength: the two linked-database
        ' names get 128 and the two SQL report path and server columns get 255. Criteria is a
        ' string with no MaxLength set.
        Me.columnAltLinkedReportDatabase.MaxLength = 128
        ' Stored as Integer, so the row property exposes it as Nullable(Of Integer) to allow for
        ' an empty value.
        Me.columnAltReportSourceID = New FENSALIXDataColumn("AltReportSourceID", GetType(Integer), Nothing, System.Data.MappingType.Element, New Guid("55737fb1-294f-40b8-9304-1fe0cdebbda5"))
        MyBase.Columns.Add(Me.columnAltReportSourceID)
        Me.columnAltReportSourceID.ColumnType = ColumnType.DBColumn
        Me.columnAltReportSourceID.DBIsRequired = False
        Me.columnAltSQLReportPath = New FENSALIXDataColumn("AltSQLReportPath", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("4ce81ca7-41af-43fc-8e6a-7ca48067fe66"))
        MyBase.Columns.Add(Me.columnAltSQLReportPath)
        Me.columnAltSQLReportPath.ColumnType = ColumnType.DBColumn
        Me.columnAltSQLReportPath.DBIsRequired = False
        Me.columnAltSQLReportPath.MaxLength = 255
        Me.columnAltSQLReportServer = New FENSALIXDataColumn("AltSQLReportServer", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("869d718c-2678-4512-9432-6cdcfcb9482d"))
        MyBase.Columns.Add(Me.columnAltSQLReportServer)
        Me.columnAltSQLReportServer.ColumnType = ColumnType.DBColumn
        Me.columnAltSQLReportServer.DBIsRequired = False
        Me.columnAltSQLReportServer.MaxLength = 255
        Me.columnCriteria = New FENSALIXDataColumn("Criteria", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("7cfc040c-e51a-436c-b8eb-be7d54875617"))
        MyBase.Columns.Add(Me.columnCriteria)
        Me.columnCriteria.ColumnType = ColumnType.DBColumn
        Me.columnCriteria.DBIsRequired = False
        ' Guid-typed. The row exposes this column, and ReportID and WidgetID, as Nullable(Of
        ' Guid).
        Me.columnDashboardAlternateReportID = New FENSALIXDataColumn("DashboardAlternateReportID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("c91c82df-b80f-4569-9905-d7a14bbdd0e8"))
        MyBase.Columns.Add(Me.columnDashboardAlternateReportID)
        Me.columnDashboardAlternateReportID.ColumnType = ColumnType.DBColumn
        Me.columnDashboardAlternateReportID.DBIsRequired = False
        Me.columnLinkedReportDatabase = New FENSALIXDataColumn("LinkedReportDatabase", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("d23dfef6-6510-4b94-a09a-52b8160c3cc5"))
        MyBase.Columns.Add(Me.columnLinkedReportDatabase)
        Me.columnLinkedReportDatabase.ColumnType = ColumnType.DBColumn
        Me.columnLinkedReportDatabase.DBIsRequired = False
        Me.columnLinkedReportDatabase.MaxLength = 128
        ' MaxScale and MinScale are Decimal columns. Nothing here ties one to the other, so a row
        ' can hold a MinScale larger than its MaxScale.
        Me.columnMaxScale = New FENSALIXDataColumn("MaxScale", GetType(Decimal), Nothing, System.Data.MappingType.Element, New Guid("c71657b1-bd49-44c8-8863-346f2b57df57"))
        MyBase.Columns.Add(Me.columnMaxScale)
        Me.columnMaxScale.ColumnType = ColumnType.DBColumn
        Me.columnMaxScale.DBIsRequired = False
        Me.columnMinScale = New FENSALIXDataColumn("MinScale", GetType(Decimal), Nothing, System.Data.MappingType.Element, New Guid("58b95131-2c9f-4e68-b9ee-ea3b618e957a"))
        MyBase.Columns.Add(Me.columnMinScale)
        Me.columnMinScale.ColumnType = ColumnType.DBColumn
        Me.columnMinScale.DBIsRequired = False
        Me.columnReportID = New FENSALIXDataColumn("ReportID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("7d217a03-9acb-4d40-b446-a96236a84d79"))
        MyBase.Columns.Add(Me.columnReportID)
        Me.columnReportID.ColumnType = ColumnType.DBColumn
        Me.columnReportID.DBIsRequired = False
        ' ReportSourceID and AltReportSourceID share the Integer type. Only this one is required.
        Me.columnReportSourceID = New FENSALIXDataColumn("ReportSourceID", GetType(Integer), Nothing, System.Data.MappingType.Element, New Guid("ef2df31f-660d-47b9-8352-61ca8c3df224"))
        MyBase.Columns.Add(Me.columnReportSourceID)
        Me.columnReportSourceID.ColumnType = ColumnType.DBColumn
        Me.columnReportSourceID.DBIsRequired = True
        ' WidgetID is the last column added. It and ReportSourceID are the two required columns.
        Me.columnWidgetID = New FENSALIXDataColumn("WidgetID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("217e5a35-0aa6-4e2b-bd98-b3fa760beb69"))
        MyBase.Columns.Add(Me.columnWidgetID)
        Me.columnWidgetID.ColumnType = ColumnType.DBColumn
        Me.columnWidgetID.DBIsRequired = True
        ' All columns now belong to this table, so the check at the top of InitVars finds
        ' AltLinkedReportDatabase owned by Me and returns without changes. The call only rebinds
        ' fields when those columns have been replaced.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' Makes rows created by this table typed as FENSALIX_vDashboard_Widget_ReportRow, so the
    ''' properties below are available on them.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As Global.System.Data.DataRow
        Return New FENSALIX_vDashboard_Widget_ReportRow(builder)
    End Function

End Class

''' <summary>
''' DebuggerStepThrough applies here too. Each property maps one column to a typed value and reaches
''' the column through the table's accessor properties, so the lookup and caching rules of the table
''' apply to every read and write.
''' </summary>
<Global.System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_vDashboard_Widget_ReportRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_vDashboard_Widget_ReportDataTable)

    ''' <summary>
    ''' The table's NewRowFromBuilder calls this constructor, and the builder ties the new row to
    ''' its table. Other code in the assembly or in derived classes can also reach it.
    ''' </summary>
    Protected Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
        MyBase.New(rb)
    End Sub

    ''' <summary>
    ''' A read fetches the stored item with GetItemData and converts it to String through
    ''' FENSALIXDataTypeConverter. A write passes the row, the column and the new value to
    ''' SetRowItemData. Each property below uses the same read and write pair.
    ''' </summary>
    Public Property AltLinkedReportDatabase() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(MyBase.Table.AltLinkedReportDatabaseColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, MyBase.Table.AltLinkedReportDatabaseColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Nullable(Of Integer) lets the property carry an empty value for this optional column without
    ''' relying on a sentinel number.
    ''' </summary>
    Public Property AltReportSourceID() As Nullable(Of Integer)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Integer))(Me.GetItemData(MyBase.Table.AltReportSourceIDColumn))
        End Get
        Set(ByVal value As Nullable(Of Integer))
            FENSALIXDataSetLibrary.SetRowItemData(Me, MyBase.Table.AltReportSourceIDColumn, value)
        End Set
    End Property

    Public Property AltSQLReportPath() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(MyBase.Table.AltSQLReportPathColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, MyBase.Table.AltSQLReportPathColumn, value)
        End Set
    End Property

    Public Property AltSQLReportServer() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(MyBase.Table.AltSQLReportServerColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, MyBase.Table.AltSQLReportServerColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Criteria has no MaxLength on its column, unlike the other string properties of this row.
    ''' </summary>
    Public Property Criteria() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(MyBase.Table.CriteriaColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, MyBase.Table.CriteriaColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Returned as Nullable(Of Guid), so an empty column can come back as Nothing rather than a
    ''' default Guid.
    ''' </summary>
    Public Property DashboardAlternateReportID() As Nullable(Of Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(Me.GetItemData(MyBase.Table.DashboardAlternateReportIDColumn))
        End Get
        Set(ByVal value As Nullable(Of Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, MyBase.Table.DashboardAlternateReportIDColumn, value)
        End Set
    End Property

    Public Property LinkedReportDatabase() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(MyBase.Table.LinkedReportDatabaseColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, MyBase.Table.LinkedReportDatabaseColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' MaxScale and MinScale are read and written separately; setting one never changes the other.
    ''' </summary>
    Public Property MaxScale() As Nullable(Of Decimal)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Decimal))(Me.GetItemData(MyBase.Table.MaxScaleColumn))
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            FENSALIXDataSetLibrary.SetRowItemData(Me, MyBase.Table.MaxScaleColumn, value)
        End Set
    End Property

    Public Property MinScale() As Nullable(Of Decimal)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Decimal))(Me.GetItemData(MyBase.Table.MinScaleColumn))
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            FENSALIXDataSetLibrary.SetRowItemData(Me, MyBase.Table.MinScaleColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' ReportID is optional at column level (DBIsRequired False), so Nothing is an expected value
    ''' here.
    ''' </summary>
    Public Property ReportID() As Nullable(Of Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(Me.GetItemData(MyBase.Table.ReportIDColumn))
        End Get
        Set(ByVal value As Nullable(Of Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, MyBase.Table.ReportIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' The column is marked required, but the property type still allows Nothing. The column comes
    ''' from ReportSourceIDColumn, which returns the cached field without an ownership check.
    ''' </summary>
    Public Property ReportSourceID() As Nullable(Of Integer)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Integer))(Me.GetItemData(MyBase.Table.ReportSourceIDColumn))
        End Get
        Set(ByVal value As Nullable(Of Integer))
            FENSALIXDataSetLibrary.SetRowItemData(Me, MyBase.Table.ReportSourceIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' WidgetID is also required yet typed as Nullable(Of Guid). Its column comes from
    ''' WidgetIDColumn, which returns the cached field as is.
    ''' </summary>
    Public Property WidgetID() As Nullable(Of Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(Me.GetItemData(MyBase.Table.WidgetIDColumn))
        End Get
        Set(ByVal value As Nullable(Of Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, MyBase.Table.WidgetIDColumn, value)
        End Set
    End Property

End Class
