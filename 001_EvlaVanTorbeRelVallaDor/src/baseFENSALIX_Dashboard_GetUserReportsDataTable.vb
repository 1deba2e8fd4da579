'''<summary>
'''Represents the strongly named DataTable class.
'''</summary>
<Global.System.Diagnostics.DebuggerStepThrough()> _
Public Class baseFENSALIX_Dashboard_GetUserReportsDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_Dashboard_GetUserReportsRow, DataAccess.FENSALIXDataTableAdapter)

#Region "Private variable Declarations"

    ''' <summary>
    ''' Cached column references, filled by InitClass and rebound by InitVars; most column
    ''' properties below return these after re-looking them up by name when the cache no longer
    ''' belongs to this table.
    ''' </summary>
    Private columnDashboardAlternateReportID As FENSALIXDataColumn
    Private columnIsSSRSReport As FENSALIXDataColumn
    Private columnReplacementReportID As FENSALIXDataColumn
    Private columnReportID As FENSALIXDataColumn
    Private columnReportName As FENSALIXDataColumn
    Private columnSQLReportPath As FENSALIXDataColumn
    Private columnSQLReportServer As FENSALIXDataColumn
    Private columnWidgetTypeID As FENSALIXDataColumn

#End Region

#Region "OnColumnChanged override"

    ''' <summary>
    ''' Forwards unchanged to the base handler, so column changes get only the base class behaviour.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)

    End Sub
#End Region

#Region "Constructors"

    ''' <summary>
    ''' Friend, so only code in this assembly can construct the table; the string is the table name,
    ''' and InitClass must run here because it creates every column and the key before the instance
    ''' is used.
    ''' </summary>
    Friend Sub New()
        MyBase.New("FENSALIX_Dashboard_GetUserReports")

        InitClass()

    End Sub

#End Region

#Region "DataSourceID Property Override"
    ''' <summary>
    ''' Fixed identifier of the data source behind this table; a new Guid is parsed on each read,
    ''' but its value never changes.
    ''' </summary>
    Public Overrides ReadOnly Property DataSourceID() As System.Guid
        Get
            Return New Guid("27b0b328-4255-4cf4-aca3-bf13b2a68bd7")
        End Get
    End Property

#End Region

#Region "Column Properties and Methods"

    '''<summary>
    '''This property represents the DataTable column "DashboardAlternateReportID".
    '''</summary>
    Public ReadOnly Property DashboardAlternateReportIDColumn() As FENSALIXDataColumn
        Get
            ' Re-resolve the column by name when the cached field is empty or points at a column
            ' owned by another table instance, so a stale reference is not returned; the other
            ' column properties repeat this, except ReportIDColumn and ReportNameColumn.
            If System.Object.ReferenceEquals(columnDashboardAlternateReportID, Nothing) OrElse Not System.Object.ReferenceEquals(columnDashboardAlternateReportID.Table, Me) Then
                columnDashboardAlternateReportID = FindColumn("DashboardAlternateReportID", True)
            End If

            Return columnDashboardAlternateReportID
        End Get
    End Property

    '''<summary>
    '''This property represents the DataTable column "IsSSRSReport".
    '''</summary>
    Public ReadOnly Property IsSSRSReportColumn() As FENSALIXDataColumn
        Get
            ' Same re-resolve-by-name check as DashboardAlternateReportIDColumn, applied to the
            ' IsSSRSReport column.
            If System.Object.ReferenceEquals(columnIsSSRSReport, Nothing) OrElse Not System.Object.ReferenceEquals(columnIsSSRSReport.Table, Me) Then
                columnIsSSRSReport = FindColumn("IsSSRSReport", True)
            End If

            Return columnIsSSRSReport
        End Get
    End Property

    '''<summary>
    '''This property represents the DataTable column "ReplacementReportID".
    '''</summary>
    Public ReadOnly Property ReplacementReportIDColumn() As FENSALIXDataColumn
        Get
            If System.Object.ReferenceEquals(columnReplacementReportID, Nothing) OrElse Not System.Object.ReferenceEquals(columnReplacementReportID.Table, Me) Then
                columnReplacementReportID = FindColumn("ReplacementReportID", True)
            End If

            Return columnReplacementReportID
        End Get
    End Property

    '''<summary>
    '''This property represents the DataTable column "ReportID".
    '''</summary>
    Public ReadOnly Property ReportIDColumn() As FENSALIXDataColumn
        Get
            ' Unlike most column properties, this returns the cached field as is, with no
            ' ownership check or re-lookup, so it depends on InitClass or InitVars having set it
            ' for this instance.
            Return Me.columnReportID
        End Get
    End Property

    '''<summary>
    '''This property represents the DataTable column "ReportName".
    '''</summary>
    Public ReadOnly Property ReportNameColumn() As FENSALIXDataColumn
        Get
            ' Same as ReportIDColumn: the cached field is returned without checking which table
            ' owns it.
            Return Me.columnReportName
        End Get
    End Property

    '''<summary>
    '''This property represents the DataTable column "SQLReportPath".
    '''</summary>
    Public ReadOnly Property SQLReportPathColumn() As FENSALIXDataColumn
        Get
            If System.Object.ReferenceEquals(columnSQLReportPath, Nothing) OrElse Not System.Object.ReferenceEquals(columnSQLReportPath.Table, Me) Then
                columnSQLReportPath = FindColumn("SQLReportPath", True)
            End If

            Return columnSQLReportPath
        End Get
    End Property

    '''<summary>
    '''This property represents the DataTable column "SQLReportServer".
    '''</summary>
    Public ReadOnly Property SQLReportServerColumn() As FENSALIXDataColumn
        Get
            If System.Object.ReferenceEquals(columnSQLReportServer, Nothing) OrElse Not System.Object.ReferenceEquals(columnSQLReportServer.Table, Me) Then
                columnSQLReportServer = FindColumn("SQLReportServer", True)
            End If

            Return columnSQLReportServer
        End Get
    End Property

    '''<summary>
    '''This property represents the DataTable column "WidgetTypeID".
    '''</summary>
    Public ReadOnly Property WidgetTypeIDColumn() As FENSALIXDataColumn
        Get
            If System.Object.ReferenceEquals(columnWidgetTypeID, Nothing) OrElse Not System.Object.ReferenceEquals(columnWidgetTypeID.Table, Me) Then
                columnWidgetTypeID = FindColumn("WidgetTypeID", True)
            End If

            Return columnWidgetTypeID
        End Get
    End Property

#End Region

#Region "Initialize column Properties"
    ''' <summary>
    ''' Rebinds the cached fields to the columns found by name in this table and reapplies the
    ''' DataSourceColumnID, ColumnType and DBIsRequired values that InitClass sets; AllowDBNull and
    ''' MaxLength are not reapplied here, so a change to column metadata must be made in both
    ''' methods.
    ''' </summary>
    Public Overrides Sub InitVars()
        ' Only the first column's owner decides whether anything is rebound: if it already belongs
        ' to this table, every field is taken as current. When called at the end of InitClass, the
        ' columns were just added here, so the block is skipped.
        If Not System.Object.ReferenceEquals(columnDashboardAlternateReportID.Table, Me) Then
            Me.columnDashboardAlternateReportID = MyBase.Columns("DashboardAlternateReportID")
            ' Columns(name) gives Nothing when this table has no column of that name, so each
            ' column is configured only if present, and its field is left Nothing otherwise.
            If Not Me.columnDashboardAlternateReportID Is Nothing Then
                Me.columnDashboardAlternateReportID.DataSourceColumnID = New Guid("126bc883-71f5-468b-928a-be16012d0a43")
                Me.columnDashboardAlternateReportID.ColumnType = ColumnType.DBColumn
                Me.columnDashboardAlternateReportID.DBIsRequired = False
            End If

            Me.columnIsSSRSReport = MyBase.Columns("IsSSRSReport")
            If Not Me.columnIsSSRSReport Is Nothing Then
                Me.columnIsSSRSReport.DataSourceColumnID = New Guid("bedbec39-0b90-4d21-923c-1017f480074c")
                Me.columnIsSSRSReport.ColumnType = ColumnType.DBColumn
                Me.columnIsSSRSReport.DBIsRequired = False
            End If

            Me.columnReplacementReportID = MyBase.Columns("ReplacementReportID")
            If Not Me.columnReplacementReportID Is Nothing Then
                Me.columnReplacementReportID.DataSourceColumnID = New Guid("a12fc300-9ceb-49f0-bb6e-214d31163e86")
                Me.columnReplacementReportID.ColumnType = ColumnType.DBColumn
                Me.columnReplacementReportID.DBIsRequired = False
            End If

            Me.columnReportID = MyBase.Columns("ReportID")
            If Not Me.columnReportID Is Nothing Then
                Me.columnReportID.DataSourceColumnID = New Guid("7a870aac-d6b2-4aa9-b764-9a77892c03b5")
                Me.columnReportID.ColumnType = ColumnType.DBColumn
                Me.columnReportID.DBIsRequired = False
            End If

            Me.columnReportName = MyBase.Columns("ReportName")
            If Not Me.columnReportName Is Nothing Then
                Me.columnReportName.DataSourceColumnID = New Guid("80c91a7a-8809-491e-b03c-333b2b360305")
                Me.columnReportName.ColumnType = ColumnType.DBColumn
                Me.columnReportName.DBIsRequired = False
            End If

            Me.columnSQLReportPath = MyBase.Columns("SQLReportPath")
            If Not Me.columnSQLReportPath Is Nothing Then
                Me.columnSQLReportPath.DataSourceColumnID = New Guid("6a91018b-0746-481b-a68d-32b59a69a9bd")
                Me.columnSQLReportPath.ColumnType = ColumnType.DBColumn
                Me.columnSQLReportPath.DBIsRequired = False
            End If

            Me.columnSQLReportServer = MyBase.Columns("SQLReportServer")
            If Not Me.columnSQLReportServer Is Nothing Then
                Me.columnSQLReportServer.DataSourceColumnID = New Guid("6a181961-b590-4f70-aa91-1e0b3d2521d7")
                Me.columnSQLReportServer.ColumnType = ColumnType.DBColumn
                Me.columnSQLReportServer.DBIsRequired = False
            End If

            Me.columnWidgetTypeID = MyBase.Columns("WidgetTypeID")
            If Not Me.columnWidgetTypeID Is Nothing Then
                Me.columnWidgetTypeID.DataSourceColumnID = New Guid("710bb6bf-51a7-4de5-882a-c084e53222c8")
                Me.columnWidgetTypeID.ColumnType = ColumnType.DBColumn
                Me.columnWidgetTypeID.DBIsRequired = False
            End If

        End If

    End Sub
#End Region

#Region "Initialize DataTable"
    ''' <summary>
    ''' Builds the schema for this instance. Each column is created with its name, .NET type and
    ''' data source column Guid, added to the table, and marked as a DB column that is not required.
    ''' The key constraint comes last because it needs the ReportID column to be in place.
    ''' </summary>
    Private Sub InitClass()
        CanRemoveColumnsNotNeeded = True

        ' The last constructor argument is the same Guid that InitVars later assigns to
        ' DataSourceColumnID, so the two must be kept equal.
        Me.columnDashboardAlternateReportID = New FENSALIXDataColumn("DashboardAlternateReportID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("126bc883-71f5-468b-928a-be16012d0a43"))
        MyBase.Columns.Add(Me.columnDashboardAlternateReportID)
        Me.columnDashboardAlternateReportID.ColumnType = ColumnType.DBColumn
        Me.columnDashboardAlternateReportID.DBIsRequired = False

        Me.columnIsSSRSReport = New FENSALIXDataColumn("IsSSRSReport", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New Guid("bedbec39-0b90-4d21-923c-1017f480074c"))
        MyBase.Columns.Add(Me.columnIsSSRSReport)
        Me.columnIsSSRSReport.ColumnType = ColumnType.DBColumn
        Me.columnIsSSRSReport.DBIsRequired = False

        Me.columnReplacementReportID = New FENSALIXDataColumn("ReplacementReportID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("a12fc300-9ceb-49f0-bb6e-214d31163e86"))
        MyBase.Columns.Add(Me.columnReplacementReportID)
        Me.columnReplacementReportID.ColumnType = ColumnType.DBColumn
        Me.columnReplacementReportID.DBIsRequired = False

        Me.columnReportID = New FENSALIXDataColumn("ReportID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("7a870aac-d6b2-4aa9-b764-9a77892c03b5"))
        MyBase.Columns.Add(Me.columnReportID)
        Me.columnReportID.ColumnType = ColumnType.DBColumn
        Me.columnReportID.DBIsRequired = False
        ' ReportID rejects DBNull because it is the primary key column declared below.
        Me.columnReportID.AllowDBNull = False
        Me.columnReportName = New FENSALIXDataColumn("ReportName", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("80c91a7a-8809-491e-b03c-333b2b360305"))
        MyBase.Columns.Add(Me.columnReportName)
        Me.columnReportName.ColumnType = ColumnType.DBColumn
        Me.columnReportName.DBIsRequired = False
        ' The DataColumn rejects string values longer than MaxLength when they are set: 100
        ' characters for ReportName here, and 255 for the two SQL report columns below.
        Me.columnReportName.MaxLength = 100
        Me.columnSQLReportPath = New FENSALIXDataColumn("SQLReportPath", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("6a91018b-0746-481b-a68d-32b59a69a9bd"))
        MyBase.Columns.Add(Me.columnSQLReportPath)
        Me.columnSQLReportPath.ColumnType = ColumnType.DBColumn
        Me.columnSQLReportPath.DBIsRequired = False
        Me.columnSQLReportPath.MaxLength = 255
        Me.columnSQLReportServer = New FENSALIXDataColumn("SQLReportServer", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("6a181961-b590-4f70-aa91-1e0b3d2521d7"))
        MyBase.Columns.Add(Me.columnSQLReportServer)
        Me.columnSQLReportServer.ColumnType = ColumnType.DBColumn
        Me.columnSQLReportServer.DBIsRequired = False
        Me.columnSQLReportServer.MaxLength = 255
        Me.columnWidgetTypeID = New FENSALIXDataColumn("WidgetTypeID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("710bb6bf-51a7-4de5-882a-c084e53222c8"))
        MyBase.Columns.Add(Me.columnWidgetTypeID)
        Me.columnWidgetTypeID.ColumnType = ColumnType.DBColumn
        Me.columnWidgetTypeID.DBIsRequired = False


        ' The True argument makes ReportID the table's primary key, which Rows.Find in
        ' FindByReportID requires; it also rejects two rows with the same ReportID.
        Me.Constraints.Add(New UniqueConstraint("PK_FENSALIX_Dashboard_GetUserReports", New DataColumn() {Me.columnReportID}, True))

        InitVars()
    End Sub
#End Region

#Region "NewRowFromBuilder"
    ''' <summary>
    ''' Makes every row this table creates a FENSALIX_Dashboard_GetUserReportsRow, so casts to that
    ''' type, such as the one in FindByReportID, succeed.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        Return New FENSALIX_Dashboard_GetUserReportsRow(builder)
    End Function

#End Region

#Region "Find row methods"
    ''' <summary>
    ''' Looks up the row by primary key. Rows.Find returns Nothing when no row has this ReportID and
    ''' CType passes Nothing through, so callers must check for Nothing.
    ''' </summary>
    Public Function FindByReportID(ByVal ReportID As System.Guid) As FENSALIX_Dashboard_GetUserReportsRow
        Return CType(Me.Rows.Find(New Object() {ReportID}), FENSALIX_Dashboard_GetUserReportsRow)
    End Function

#End Region

#Region "Link Properties"
    ''' <summary>
    ''' Shared constant Guid that can be read without an instance; a new Guid with the same value is
    ''' parsed on each read.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_ReportToFENSALIX_Dashboard_GetUserReports() As System.Guid
        Get
            Return New Guid("56679ff7-bc0f-4532-a452-25b15fe271a2")
        End Get
    End Property

#End Region

End Class
