''' <summary>
''' Typed table of dashboard widgets. Each column is defined twice, once in InitClass and once in
''' InitVars, with the same name, identifier Guid, ColumnType and DBIsRequired, so a change to any
''' of these has to be made in both places.
''' </summary>
<System.Diagnostics.DebuggerStepThrough>
Public Class baseFENSALIX_Dashboard_WidgetDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_Dashboard_WidgetRow, FENSALIX_Dashboard_WidgetDataTableAdapter)

    ''' <summary>
    ''' Fields for the required columns (Caption, GridHeight, GridWidth, IsLocked, TabID, WidgetID,
    ''' WidgetTypeID) are handed out as stored. The other fields are looked up again by name when
    ''' empty or owned by another table.
    ''' </summary>
    Private columnCaption As FENSALIXDataColumn
    ''' <summary>
    ''' Each optional field works as a cache: its property getter can overwrite it with the result
    ''' of FindColumn, so the field can change on an ordinary read, and not only in InitClass or
    ''' InitVars.
    ''' </summary>
    Private columnCriteria As FENSALIXDataColumn
    Private columnDashboardAlternateReportID As FENSALIXDataColumn
    Private columnFormattedName As FENSALIXDataColumn
    Private columnGridHeight As FENSALIXDataColumn
    Private columnGridWidth As FENSALIXDataColumn
    Private columnIsLocked As FENSALIXDataColumn
    Private columnLastSnapshotTime As FENSALIXDataColumn
    Private columnMaxScale As FENSALIXDataColumn
    Private columnMinScale As FENSALIXDataColumn
    Private columnReportID As FENSALIXDataColumn
    Private columnReportIsFixed As FENSALIXDataColumn
    Private columnReportName As FENSALIXDataColumn
    Private columnReportTooltip As FENSALIXDataColumn
    Private columnReportUseOfflineData As FENSALIXDataColumn
    Private columnSettingPath As FENSALIXDataColumn
    Private columnSQLReportPath As FENSALIXDataColumn
    Private columnSQLReportServer As FENSALIXDataColumn
    Private columnSystemUserID As FENSALIXDataColumn
    Private columnTabID As FENSALIXDataColumn
    ''' <summary>
    ''' TicksLastRefreshed is typed Long in InitClass and marked DBColumn. LastSnapshotTime, the
    ''' other time-related field, is a Date column marked ExpressionColumn.
    ''' </summary>
    Private columnTicksLastRefreshed As FENSALIXDataColumn
    Private columnUserName As FENSALIXDataColumn
    Private columnWidgetID As FENSALIXDataColumn
    Private columnWidgetOptions As FENSALIXDataColumn
    Private columnWidgetTypeID As FENSALIXDataColumn
    Private columnWidgetTypePath As FENSALIXDataColumn
    Private columnx As FENSALIXDataColumn
    Private columny As FENSALIXDataColumn


    ''' <summary>
    ''' Adds no handling of its own. Every change to any column of any row goes to the base class
    ''' unchanged, so this table's column-change behaviour is exactly the base type's.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    ''' <summary>
    ''' Friend, so instances are created only inside this assembly. All columns and the primary key
    ''' are in place before the constructor returns.
    ''' </summary>
    Friend Sub New()
        ' The base constructor gets the table name before InitClass runs. VB requires MyBase.New
        ' to be the first statement, so columns and the key can only be added after the base table
        ' exists.
        MyBase.New("FENSALIX_Dashboard_Widget")
        ' InitClass ends by calling InitVars, so the fields, column settings and primary key are
        ' all set up in one pass before New returns.
        InitClass()
    End Sub

    ''' <summary>
    ''' Fixed identifier of this data source. A new Guid is built on each call, but it always holds
    ''' the same value.
    ''' </summary>
    Public Overrides ReadOnly Property DataSourceID() As Guid
        Get
            ' The string is parsed by the Guid constructor on every read. Guid is a value type, so
            ' results from separate calls compare equal with = or Equals even though each is built
            ' anew.
            Return New Guid("dacee55a-35e7-4f28-861a-93fba8ead51f")
        End Get
    End Property

    ''' <summary>
    ''' Returned without a fresh lookup, unlike the optional columns. This relies on InitVars having
    ''' rebound the field whenever this table's columns change owner.
    ''' </summary>
    Public ReadOnly Property CaptionColumn() As FENSALIXDataColumn
        Get
            ' Gives no fallback lookup, unlike CriteriaColumn. If InitVars rebound to a collection
            ' with no Caption column, this returns Nothing.
            Return columnCaption
        End Get
    End Property

    ''' <summary>
    ''' If the cached column is missing or belongs to another table, it is found again by name. A
    ''' copy of this table therefore never hands out the source table's column.
    ''' </summary>
    Public ReadOnly Property CriteriaColumn() As FENSALIXDataColumn
        Get
            ' OrElse short-circuits, so Table is read only when the field holds a column. A plain
            ' Or would also evaluate columnCriteria.Table when the field is Nothing and throw
            ' NullReferenceException.
            If columnCriteria Is Nothing OrElse columnCriteria.Table IsNot Me Then
                ' The found column is written back into the field. Later reads skip FindColumn for
                ' as long as the cached column's Table is still this table.
                columnCriteria = Me.FindColumn("Criteria", True)
            End If
            Return columnCriteria
        End Get
    End Property

    ''' <summary>
    ''' Same recheck-and-cache pattern as CriteriaColumn. This is a Guid column that InitClass marks
    ''' ExpressionColumn, not DBColumn.
    ''' </summary>
    Public ReadOnly Property DashboardAlternateReportIDColumn() As FENSALIXDataColumn
        Get
            If columnDashboardAlternateReportID Is Nothing OrElse columnDashboardAlternateReportID.Table IsNot Me Then
                columnDashboardAlternateReportID = Me.FindColumn("DashboardAlternateReportID", True)
            End If
            Return columnDashboardAlternateReportID
        End Get
    End Property

    ''' <summary>
    ''' FormattedName is an ExpressionColumn with MaxLength 101, the only length limit in this table
    ''' that is not 50, 100 or 255.
    ''' </summary>
    Public ReadOnly Property FormattedNameColumn() As FENSALIXDataColumn
        Get
            If columnFormattedName Is Nothing OrElse columnFormattedName.Table IsNot Me Then
                columnFormattedName = Me.FindColumn("FormattedName", True)
            End If
            Return columnFormattedName
        End Get
    End Property

    ''' <summary>
    ''' GridHeight is a required Integer column and is returned straight from the field. It is one
    ''' of the seven required columns whose getters do no fresh lookup.
    ''' </summary>
    Public ReadOnly Property GridHeightColumn() As FENSALIXDataColumn
        Get
            Return columnGridHeight
        End Get
    End Property

    ''' <summary>
    ''' GridWidth uses the same direct return as GridHeight. After any rebinding it holds whatever
    ''' Columns("GridWidth") gave InitVars, Nothing included.
    ''' </summary>
    Public ReadOnly Property GridWidthColumn() As FENSALIXDataColumn
        Get
            Return columnGridWidth
        End Get
    End Property

    ''' <summary>
    ''' IsLocked is a required Boolean DBColumn. The value handed out is whatever InitClass or the
    ''' last rebinding in InitVars stored.
    ''' </summary>
    Public ReadOnly Property IsLockedColumn() As FENSALIXDataColumn
        Get
            Return columnIsLocked
        End Get
    End Property

    ''' <summary>
    ''' The name "LastSnapshotTime" appears as a separate string literal here, in InitClass and in
    ''' InitVars. Renaming the column means changing all three, or the lookup here stops finding it.
    ''' </summary>
    Public ReadOnly Property LastSnapshotTimeColumn() As FENSALIXDataColumn
        Get
            If columnLastSnapshotTime Is Nothing OrElse columnLastSnapshotTime.Table IsNot Me Then
                columnLastSnapshotTime = Me.FindColumn("LastSnapshotTime", True)
            End If
            Return columnLastSnapshotTime
        End Get
    End Property

    ''' <summary>
    ''' MaxScale and MinScale are optional Decimal DBColumns. No constraint in this table relates
    ''' the two, so any pair of values, or DBNull in either, is accepted.
    ''' </summary>
    Public ReadOnly Property MaxScaleColumn() As FENSALIXDataColumn
        Get
            If columnMaxScale Is Nothing OrElse columnMaxScale.Table IsNot Me Then
                columnMaxScale = Me.FindColumn("MaxScale", True)
            End If
            Return columnMaxScale
        End Get
    End Property

    ''' <summary>
    ''' Mirrors MaxScaleColumn: a cached MinScale column is reused only while its Table is this
    ''' table.
    ''' </summary>
    Public ReadOnly Property MinScaleColumn() As FENSALIXDataColumn
        Get
            If columnMinScale Is Nothing OrElse columnMinScale.Table IsNot Me Then
                columnMinScale = Me.FindColumn("MinScale", True)
            End If
            Return columnMinScale
        End Get
    End Property

    ''' <summary>
    ''' ReportID is an optional Guid DBColumn. ReportIsFixed, ReportName, ReportTooltip and
    ''' ReportUseOfflineData, which follow, are all ExpressionColumns.
    ''' </summary>
    Public ReadOnly Property ReportIDColumn() As FENSALIXDataColumn
        Get
            If columnReportID Is Nothing OrElse columnReportID.Table IsNot Me Then
                columnReportID = Me.FindColumn("ReportID", True)
            End If
            Return columnReportID
        End Get
    End Property

    ''' <summary>
    ''' ReportIsFixed is a Boolean ExpressionColumn; its getter refinds the column by name when the
    ''' cache is empty or owned by another table.
    ''' </summary>
    Public ReadOnly Property ReportIsFixedColumn() As FENSALIXDataColumn
        Get
            If columnReportIsFixed Is Nothing OrElse columnReportIsFixed.Table IsNot Me Then
                columnReportIsFixed = Me.FindColumn("ReportIsFixed", True)
            End If
            Return columnReportIsFixed
        End Get
    End Property

    ''' <summary>
    ''' ReportName is limited to 100 characters by MaxLength in InitClass, the same limit as
    ''' Caption.
    ''' </summary>
    Public ReadOnly Property ReportNameColumn() As FENSALIXDataColumn
        Get
            If columnReportName Is Nothing OrElse columnReportName.Table IsNot Me Then
                columnReportName = Me.FindColumn("ReportName", True)
            End If
            Return columnReportName
        End Get
    End Property

    ''' <summary>
    ''' ReportTooltip is a String ExpressionColumn with no MaxLength set in InitClass, so this table
    ''' puts no length limit on it.
    ''' </summary>
    Public ReadOnly Property ReportTooltipColumn() As FENSALIXDataColumn
        Get
            If columnReportTooltip Is Nothing OrElse columnReportTooltip.Table IsNot Me Then
                columnReportTooltip = Me.FindColumn("ReportTooltip", True)
            End If
            Return columnReportTooltip
        End Get
    End Property

    ''' <summary>
    ''' ReportUseOfflineData is a Boolean ExpressionColumn and follows the same cached lookup.
    ''' </summary>
    Public ReadOnly Property ReportUseOfflineDataColumn() As FENSALIXDataColumn
        Get
            If columnReportUseOfflineData Is Nothing OrElse columnReportUseOfflineData.Table IsNot Me Then
                columnReportUseOfflineData = Me.FindColumn("ReportUseOfflineData", True)
            End If
            Return columnReportUseOfflineData
        End Get
    End Property

    ''' <summary>
    ''' SettingPath carries MaxLength 255. Assigning a 256-character string to it fails, while a
    ''' 255-character one is stored.
    ''' </summary>
    Public ReadOnly Property SettingPathColumn() As FENSALIXDataColumn
        Get
            If columnSettingPath Is Nothing OrElse columnSettingPath.Table IsNot Me Then
                columnSettingPath = Me.FindColumn("SettingPath", True)
            End If
            Return columnSettingPath
        End Get
    End Property

    ''' <summary>
    ''' SQLReportPath is a String ExpressionColumn limited to 255 characters, like SettingPath.
    ''' </summary>
    Public ReadOnly Property SQLReportPathColumn() As FENSALIXDataColumn
        Get
            If columnSQLReportPath Is Nothing OrElse columnSQLReportPath.Table IsNot Me Then
                columnSQLReportPath = Me.FindColumn("SQLReportPath", True)
            End If
            Return columnSQLReportPath
        End Get
    End Property

    ''' <summary>
    ''' SQLReportServer shares the 255-character limit and ExpressionColumn kind with SQLReportPath.
    ''' </summary>
    Public ReadOnly Property SQLReportServerColumn() As FENSALIXDataColumn
        Get
            If columnSQLReportServer Is Nothing OrElse columnSQLReportServer.Table IsNot Me Then
                columnSQLReportServer = Me.FindColumn("SQLReportServer", True)
            End If
            Return columnSQLReportServer
        End Get
    End Property

    ''' <summary>
    ''' SystemUserID is a Guid ExpressionColumn, not a required DBColumn, so its getter uses the
    ''' refind-by-name pattern.
    ''' </summary>
    Public ReadOnly Property SystemUserIDColumn() As FENSALIXDataColumn
        Get
            If columnSystemUserID Is Nothing OrElse columnSystemUserID.Table IsNot Me Then
                columnSystemUserID = Me.FindColumn("SystemUserID", True)
            End If
            Return columnSystemUserID
        End Get
    End Property

    ''' <summary>
    ''' TabID is a required Guid DBColumn and is returned directly, with no check that the field's
    ''' column still belongs to this table.
    ''' </summary>
    Public ReadOnly Property TabIDColumn() As FENSALIXDataColumn
        Get
            Return columnTabID
        End Get
    End Property

    ''' <summary>
    ''' Refinds TicksLastRefreshed, a Long DBColumn, whenever the cached column is missing or
    ''' belongs elsewhere.
    ''' </summary>
    Public ReadOnly Property TicksLastRefreshedColumn() As FENSALIXDataColumn
        Get
            If columnTicksLastRefreshed Is Nothing OrElse columnTicksLastRefreshed.Table IsNot Me Then
                columnTicksLastRefreshed = Me.FindColumn("TicksLastRefreshed", True)
            End If
            Return columnTicksLastRefreshed
        End Get
    End Property

    ''' <summary>
    ''' UserName is limited to 50 characters, so a 51-character value is rejected on assignment.
    ''' </summary>
    Public ReadOnly Property UserNameColumn() As FENSALIXDataColumn
        Get
            If columnUserName Is Nothing OrElse columnUserName.Table IsNot Me Then
                columnUserName = Me.FindColumn("UserName", True)
            End If
            Return columnUserName
        End Get
    End Property

    ''' <summary>
    ''' Column of the primary key that FindByWidgetID searches on.
    ''' </summary>
    Public ReadOnly Property WidgetIDColumn() As FENSALIXDataColumn
        Get
            ' Returned directly, like the other required columns; this is the same column object
            ' the primary key constraint was built on in InitClass.
            Return columnWidgetID
        End Get
    End Property

    ''' <summary>
    ''' WidgetOptions is a String DBColumn with no MaxLength set in InitClass, so its length is not
    ''' limited by this table.
    ''' </summary>
    Public ReadOnly Property WidgetOptionsColumn() As FENSALIXDataColumn
        Get
            If columnWidgetOptions Is Nothing OrElse columnWidgetOptions.Table IsNot Me Then
                columnWidgetOptions = Me.FindColumn("WidgetOptions", True)
            End If
            Return columnWidgetOptions
        End Get
    End Property

    Public ReadOnly Property WidgetTypeIDColumn() As FENSALIXDataColumn
        Get
            ' WidgetTypeID is a required Guid DBColumn returned straight from the field.
            Return columnWidgetTypeID
        End Get
    End Property

    Public ReadOnly Property WidgetTypePathColumn() As FENSALIXDataColumn
        Get
            ' WidgetTypePath is a String ExpressionColumn limited to 255 characters.
            If columnWidgetTypePath Is Nothing OrElse columnWidgetTypePath.Table IsNot Me Then
                columnWidgetTypePath = Me.FindColumn("WidgetTypePath", True)
            End If
            Return columnWidgetTypePath
        End Get
    End Property

    ''' <summary>
    ''' The one-letter name "x" is used exactly as it stands here, in InitClass and in InitVars.
    ''' </summary>
    Public ReadOnly Property xColumn() As FENSALIXDataColumn
        Get
            If columnx Is Nothing OrElse columnx.Table IsNot Me Then
                columnx = Me.FindColumn("x", True)
            End If
            Return columnx
        End Get
    End Property

    ''' <summary>
    ''' Same as xColumn, for the Integer column named "y".
    ''' </summary>
    Public ReadOnly Property yColumn() As FENSALIXDataColumn
        Get
            If columny Is Nothing OrElse columny.Table IsNot Me Then
                columny = Me.FindColumn("y", True)
            End If
            Return columny
        End Get
    End Property


    ''' <summary>
    ''' Caption acts as the marker for every field. If its column still belongs to this table, all
    ''' fields are taken as current and nothing is rebound.
    ''' </summary>
    Public Overrides Sub InitVars()
        ' columnCaption.Table is read with no Nothing check, so the field must already hold a
        ' column whenever InitVars runs; InitClass assigns it before its own call here. When the
        ' test is true, every field is reassigned, including those whose column did not move.
        If columnCaption.Table IsNot Me Then
            ' Columns(name) returns Nothing for a name not in the table, so each block is guarded.
            ' A missing column leaves its field Nothing; for a required column, its property then
            ' returns Nothing.
            columnCaption = Columns("Caption")
            If columnCaption IsNot Nothing Then
                ' Settings are applied again after rebinding, so the column now held carries this
                ' table's Guid, ColumnType and DBIsRequired. They must match the values in
                ' InitClass.
                columnCaption.DataSourceColumnID = New Guid("ee0c9a71-c4ee-4e18-8415-6987768de7a6")
                columnCaption.ColumnType = TorbeRel.VallaDor.ColumnType.DBColumn
                ' Only DataSourceColumnID, ColumnType and DBIsRequired are reapplied on rebinding.
                ' MaxLength and AllowDBNull are not set here, so a rebound column keeps whatever
                ' limits it already carries.
                columnCaption.DBIsRequired = True
            End If
            columnCriteria = Columns("Criteria")
            If columnCriteria IsNot Nothing Then
                columnCriteria.DataSourceColumnID = New Guid("92312963-5bb7-4256-9266-066c531775c1")
                columnCriteria.ColumnType = TorbeRel.VallaDor.ColumnType.DBColumn
                columnCriteria.DBIsRequired = False
            End If
            columnDashboardAlternateReportID = Columns("DashboardAlternateReportID")
            If columnDashboardAlternateReportID IsNot Nothing Then
                columnDashboardAlternateReportID.DataSourceColumnID = New Guid("1daa8b30-4eb2-4cba-95aa-4964caba344c")
                ' DashboardAlternateReportID gets ExpressionColumn here as in InitClass. If the
                ' two places disagreed, the column's kind would depend on whether it had been
                ' rebound.
                columnDashboardAlternateReportID.ColumnType = TorbeRel.VallaDor.ColumnType.ExpressionColumn
                columnDashboardAlternateReportID.DBIsRequired = False
            End If
            columnFormattedName = Columns("FormattedName")
            If columnFormattedName IsNot Nothing Then
                columnFormattedName.DataSourceColumnID = New Guid("40415fcd-6642-4cb5-a655-633704029c89")
                columnFormattedName.ColumnType = TorbeRel.VallaDor.ColumnType.ExpressionColumn
                columnFormattedName.DBIsRequired = False
            End If
            columnGridHeight = Columns("GridHeight")
            If columnGridHeight IsNot Nothing Then
                columnGridHeight.DataSourceColumnID = New Guid("4e66e041-228c-4bd1-8b06-16a5df27dfe3")
                columnGridHeight.ColumnType = TorbeRel.VallaDor.ColumnType.DBColumn
                columnGridHeight.DBIsRequired = True
            End If
            columnGridWidth = Columns("GridWidth")
            If columnGridWidth IsNot Nothing Then
                columnGridWidth.DataSourceColumnID = New Guid("5e3bf036-093a-4728-8bc9-47e586c77f8b")
                columnGridWidth.ColumnType = TorbeRel.VallaDor.ColumnType.DBColumn
                columnGridWidth.DBIsRequired = True
            End If
            columnIsLocked = Columns("IsLocked")
            If columnIsLocked IsNot Nothing Then
                columnIsLocked.DataSourceColumnID = New Guid("2f5ffa38-7790-4883-abe9-37cefe989ae7")
                columnIsLocked.ColumnType = TorbeRel.VallaDor.ColumnType.DBColumn
                columnIsLocked.DBIsRequired = True
            End If
            columnLastSnapshotTime = Columns("LastSnapshotTime")
            If columnLastSnapshotTime IsNot Nothing Then
                columnLastSnapshotTime.DataSourceColumnID = New Guid("22e4a06c-4fbe-4eef-b76d-e9f15f6b21ab")
                columnLastSnapshotTime.ColumnType = TorbeRel.VallaDor.ColumnType.ExpressionColumn
                columnLastSnapshotTime.DBIsRequired = False
            End If
            columnMaxScale = Columns("MaxScale")
            If columnMaxScale IsNot Nothing Then
                columnMaxScale.DataSourceColumnID = New Guid("640267b7-fb33-41ca-9038-5ba49b3e19d9")
                columnMaxScale.ColumnType = TorbeRel.VallaDor.ColumnType.DBColumn
                columnMaxScale.DBIsRequired = False
            End If
            columnMinScale = Columns("MinScale")
            If columnMinScale IsNot Nothing Then
                columnMinScale.DataSourceColumnID = New Guid("b3594837-12fc-4dab-8224-a30f44366c7e")
                columnMinScale.ColumnType = TorbeRel.VallaDor.ColumnType.DBColumn
                columnMinScale.DBIsRequired = False
            End If
            columnReportID = Columns("ReportID")
            If columnReportID IsNot Nothing Then
                columnReportID.DataSourceColumnID = New Guid("eb66ffed-28b1-4892-90cf-7e19b56c6a4d")
                columnReportID.ColumnType = TorbeRel.VallaDor.ColumnType.DBColumn
                columnReportID.DBIsRequired = False
            End If
            columnReportIsFixed = Columns("ReportIsFixed")
            If columnReportIsFixed IsNot Nothing Then
                columnReportIsFixed.DataSourceColumnID = New Guid("1f6d3ff0-9e84-4cdb-8854-de13c79006ee")
                columnReportIsFixed.ColumnType = TorbeRel.VallaDor.ColumnType.ExpressionColumn
                columnReportIsFixed.DBIsRequired = False
            End If
            columnReportName = Columns("ReportName")
            If columnReportName IsNot Nothing Then
                columnReportName.DataSourceColumnID = New Guid("2f21c4b2-fef0-437e-b96b-527109041150")
                columnReportName.ColumnType = TorbeRel.VallaDor.ColumnType.ExpressionColumn
                columnReportName.DBIsRequired = False
            End If
            columnReportTooltip = Columns("ReportTooltip")
            If columnReportTooltip IsNot Nothing Then
                columnReportTooltip.DataSourceColumnID = New Guid("ae154b21-1baf-4abf-92f3-ba709daab10d")
                columnReportTooltip.ColumnType = TorbeRel.VallaDor.ColumnType.ExpressionColumn
                columnReportTooltip.DBIsRequired = False
            End If
            columnReportUseOfflineData = Columns("ReportUseOfflineData")
            If columnReportUseOfflineData IsNot Nothing Then
                columnReportUseOfflineData.DataSourceColumnID = New Guid("2a2d2d90-b9a5-4084-965d-ad1275b6dcb8")
                columnReportUseOfflineData.ColumnType = TorbeRel.VallaDor.ColumnType.ExpressionColumn
                columnReportUseOfflineData.DBIsRequired = False
            End If
            columnSettingPath = Columns("SettingPath")
            If columnSettingPath IsNot Nothing Then
                columnSettingPath.DataSourceColumnID = New Guid("0d20ffc1-fc34-4f08-9b17-467a0a14e061")
                columnSettingPath.ColumnType = TorbeRel.VallaDor.ColumnType.ExpressionColumn
                columnSettingPath.DBIsRequired = False
            End If
            columnSQLReportPath = Columns("SQLReportPath")
            If columnSQLReportPath IsNot Nothing Then
                columnSQLReportPath.DataSourceColumnID = New Guid("a08796ab-5053-49db-845e-70f61e32e2bc")
                columnSQLReportPath.ColumnType = TorbeRel.VallaDor.ColumnType.ExpressionColumn
                columnSQLReportPath.DBIsRequired = False
            End If
            columnSQLReportServer = Columns("SQLReportServer")
            If columnSQLReportServer IsNot Nothing Then
                columnSQLReportServer.DataSourceColumnID = New Guid("837afcba-0def-4e97-9aea-1246e9fece0c")
                columnSQLReportServer.ColumnType = TorbeRel.VallaDor.ColumnType.ExpressionColumn
                columnSQLReportServer.DBIsRequired = False
            End If
            columnSystemUserID = Columns("SystemUserID")
            If columnSystemUserID IsNot Nothing Then
                columnSystemUserID.DataSourceColumnID = New Guid("afed3c65-951b-425e-8a05-b672c858ea78")
                columnSystemUserID.ColumnType = TorbeRel.VallaDor.ColumnType.ExpressionColumn
                columnSystemUserID.DBIsRequired = False
            End If
            columnTabID = Columns("TabID")
            If columnTabID IsNot Nothing Then
                columnTabID.DataSourceColumnID = New Guid("71d9a831-4654-49c6-b47f-348ebd1f978c")
                columnTabID.ColumnType = TorbeRel.VallaDor.ColumnType.DBColumn
                columnTabID.DBIsRequired = True
            End If
            columnTicksLastRefreshed = Columns("TicksLastRefreshed")
            If columnTicksLastRefreshed IsNot Nothing Then
                columnTicksLastRefreshed.DataSourceColumnID = New Guid("19e54d09-3328-483f-b2d2-509827e0a8e4")
                ' TicksLastRefreshed stays a DBColumn here, matching InitClass, even though the
                ' other time-related field is an ExpressionColumn.
                columnTicksLastRefreshed.ColumnType = TorbeRel.VallaDor.ColumnType.DBColumn
                columnTicksLastRefreshed.DBIsRequired = False
            End If
            columnUserName = Columns("UserName")
            If columnUserName IsNot Nothing Then
                columnUserName.DataSourceColumnID = New Guid("c1b1946c-4e4c-43d5-a73a-5dca233bd60b")
                columnUserName.ColumnType = TorbeRel.VallaDor.ColumnType.ExpressionColumn
                columnUserName.DBIsRequired = False
            End If
            columnWidgetID = Columns("WidgetID")
            If columnWidgetID IsNot Nothing Then
                columnWidgetID.DataSourceColumnID = New Guid("863f3c3b-bf11-4fac-9a01-ae5169dd1a7b")
                columnWidgetID.ColumnType = TorbeRel.VallaDor.ColumnType.DBColumn
                ' DBIsRequired is reset to True, but AllowDBNull = False from InitClass is not
                ' repeated. A rebound WidgetID column keeps its own AllowDBNull setting.
                columnWidgetID.DBIsRequired = True
            End If
            columnWidgetOptions = Columns("WidgetOptions")
            If columnWidgetOptions IsNot Nothing Then
                columnWidgetOptions.DataSourceColumnID = New Guid("4b2f99a3-c60f-4d3e-9cb9-c029bd6ee81c")
                ' WidgetOptions is a DBColumn here and in InitClass, unlike most of the other
                ' optional string columns.
                columnWidgetOptions.ColumnType = TorbeRel.VallaDor.ColumnType.DBColumn
                columnWidgetOptions.DBIsRequired = False
            End If
            columnWidgetTypeID = Columns("WidgetTypeID")
            If columnWidgetTypeID IsNot Nothing Then
                columnWidgetTypeID.DataSourceColumnID = New Guid("830a9baa-102b-4f95-b4d3-d91054077ad2")
                columnWidgetTypeID.ColumnType = TorbeRel.VallaDor.ColumnType.DBColumn
                columnWidgetTypeID.DBIsRequired = True
            End If
            columnWidgetTypePath = Columns("WidgetTypePath")
            If columnWidgetTypePath IsNot Nothing Then
                columnWidgetTypePath.DataSourceColumnID = New Guid("c653176d-f51d-4f36-a25a-de687762e5fa")
                columnWidgetTypePath.ColumnType = TorbeRel.VallaDor.ColumnType.ExpressionColumn
                columnWidgetTypePath.DBIsRequired = False
            End If
            columnx = Columns("x")
            If columnx IsNot Nothing Then
                columnx.DataSourceColumnID = New Guid("9bfde24c-d203-457f-92ac-4bcb91f82d8a")
                ' x and y are both DBColumns and not required, the same in this block and in
                ' InitClass.
                columnx.ColumnType = TorbeRel.VallaDor.ColumnType.DBColumn
                columnx.DBIsRequired = False
            End If
            columny = Columns("y")
            If columny IsNot Nothing Then
                columny.DataSourceColumnID = New Guid("75478377-fe73-4098-bdfe-c8b005c61c21")
                columny.ColumnType = TorbeRel.VallaDor.ColumnType.DBColumn
                columny.DBIsRequired = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Every column follows the same steps: construct it with name, type and identifier Guid, add
    ''' it to the table, then set ColumnType, DBIsRequired and, for some strings, MaxLength. Column
    ''' order here sets the column ordinal positions.
    ''' </summary>
    Private Sub InitClass()
        ' Set before any column is added. Because columns may be absent later, most column
        ' properties look their column up again by name instead of trusting the field.
        CanRemoveColumnsNotNeeded = True

        ' Caption is required and limited to 100 characters. With DataColumn.MaxLength, assigning
        ' a longer string raises an error instead of truncating it.
        columnCaption = New FENSALIXDataColumn("Caption", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("ee0c9a71-c4ee-4e18-8415-6987768de7a6"))
        ' Adding the column sets its Table to this table. That ownership is what the optional
        ' getters and the marker test in InitVars compare against.
        Columns.Add(columnCaption)
        columnCaption.ColumnType = TorbeRel.VallaDor.ColumnType.DBColumn
        columnCaption.DBIsRequired = True
        ' A Caption of 100 characters is accepted and one of 101 is rejected when assigned.
        columnCaption.MaxLength = 100

        ' Criteria is an optional String DBColumn with no MaxLength, so its length is not limited
        ' by this table.
        columnCriteria = New FENSALIXDataColumn("Criteria", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("92312963-5bb7-4256-9266-066c531775c1"))
        Columns.Add(columnCriteria)
        columnCriteria.ColumnType = TorbeRel.VallaDor.ColumnType.DBColumn
        columnCriteria.DBIsRequired = False

        ' Calculated columns such as this one are added alongside the stored Data columns.
        ' ColumnType is what tells them apart, not the column's type or position.
        columnDashboardAlternateReportID = New FENSALIXDataColumn("DashboardAlternateReportID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("1daa8b30-4eb2-4cba-95aa-4964caba344c"))
        MyBase.Columns.Add(columnDashboardAlternateReportID)
        columnDashboardAlternateReportID.ColumnType = TorbeRel.VallaDor.ColumnType.ExpressionColumn
        columnDashboardAlternateReportID.DBIsRequired = False

        columnFormattedName = New FENSALIXDataColumn("FormattedName", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("40415fcd-6642-4cb5-a655-633704029c89"))
        MyBase.Columns.Add(columnFormattedName)
        columnFormattedName.ColumnType = TorbeRel.VallaDor.ColumnType.ExpressionColumn
        columnFormattedName.DBIsRequired = False
        ' FormattedName allows one character more than Caption's 100.
        columnFormattedName.MaxLength = 101

        ' GridHeight and GridWidth are marked required, while x and y further down are not. A row
        ' may therefore carry a size without a stored position.
        columnGridHeight = New FENSALIXDataColumn("GridHeight", GetType(Integer), Nothing, System.Data.MappingType.Element, New Guid("4e66e041-228c-4bd1-8b06-16a5df27dfe3"))
        Columns.Add(columnGridHeight)
        columnGridHeight.ColumnType = TorbeRel.VallaDor.ColumnType.DBColumn
        columnGridHeight.DBIsRequired = True

        columnGridWidth = New FENSALIXDataColumn("GridWidth", GetType(Integer), Nothing, System.Data.MappingType.Element, New Guid("5e3bf036-093a-4728-8bc9-47e586c77f8b"))
        Columns.Add(columnGridWidth)
        columnGridWidth.ColumnType = TorbeRel.VallaDor.ColumnType.DBColumn
        columnGridWidth.DBIsRequired = True

        ' IsLocked is Boolean and required.
        columnIsLocked = New FENSALIXDataColumn("IsLocked", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("2f5ffa38-7790-4883-abe9-37cefe989ae7"))
        Columns.Add(columnIsLocked)
        columnIsLocked.ColumnType = TorbeRel.VallaDor.ColumnType.DBColumn
        columnIsLocked.DBIsRequired = True

        ' LastSnapshotTime is created as a Date column but marked ExpressionColumn, so it is not
        ' one of the DBColumn fields.
        columnLastSnapshotTime = New FENSALIXDataColumn("LastSnapshotTime", GetType(Date), Nothing, System.Data.MappingType.Element, New Guid("22e4a06c-4fbe-4eef-b76d-e9f15f6b21ab"))
        MyBase.Columns.Add(columnLastSnapshotTime)
        columnLastSnapshotTime.ColumnType = TorbeRel.VallaDor.ColumnType.ExpressionColumn
        columnLastSnapshotTime.DBIsRequired = False

        ' MaxScale and MinScale, created here and next, are Decimal columns, so scale values keep
        ' exact decimal digits rather than binary floating-point ones.
        columnMaxScale = New FENSALIXDataColumn("MaxScale", GetType(Decimal), Nothing, System.Data.MappingType.Element, New Guid("640267b7-fb33-41ca-9038-5ba49b3e19d9"))
        Columns.Add(columnMaxScale)
        columnMaxScale.ColumnType = TorbeRel.VallaDor.ColumnType.DBColumn
        columnMaxScale.DBIsRequired = False

        columnMinScale = New FENSALIXDataColumn("MinScale", GetType(Decimal), Nothing, System.Data.MappingType.Element, New Guid("b3594837-12fc-4dab-8224-a30f44366c7e"))
        Columns.Add(columnMinScale)
        columnMinScale.ColumnType = TorbeRel.VallaDor.ColumnType.DBColumn
        columnMinScale.DBIsRequired = False

        columnReportID = New FENSALIXDataColumn("ReportID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("eb66ffed-28b1-4892-90cf-7e19b56c6a4d"))
        Columns.Add(columnReportID)
        columnReportID.ColumnType = TorbeRel.VallaDor.ColumnType.DBColumn
        columnReportID.DBIsRequired = False

        ' ReportIsFixed is a Boolean marked ExpressionColumn, while IsLocked above, also Boolean,
        ' is a DBColumn; ColumnType, not the data type, separates them.
        columnReportIsFixed = New FENSALIXDataColumn("ReportIsFixed", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("1f6d3ff0-9e84-4cdb-8854-de13c79006ee"))
        Columns.Add(columnReportIsFixed)
        columnReportIsFixed.ColumnType = TorbeRel.VallaDor.ColumnType.ExpressionColumn
        columnReportIsFixed.DBIsRequired = False

        columnReportName = New FENSALIXDataColumn("ReportName", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("2f21c4b2-fef0-437e-b96b-527109041150"))
        Columns.Add(columnReportName)
        columnReportName.ColumnType = TorbeRel.VallaDor.ColumnType.ExpressionColumn
        columnReportName.DBIsRequired = False
        columnReportName.MaxLength = 100

        columnReportTooltip = New FENSALIXDataColumn("ReportTooltip", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("ae154b21-1baf-4abf-92f3-ba709daab10d"))
        Columns.Add(columnReportTooltip)
        columnReportTooltip.ColumnType = TorbeRel.VallaDor.ColumnType.ExpressionColumn
        columnReportTooltip.DBIsRequired = False

        columnReportUseOfflineData = New FENSALIXDataColumn("ReportUseOfflineData", GetType(Boolean), Nothing, System.Data.MappingType.Element, New Guid("2a2d2d90-b9a5-4084-965d-ad1275b6dcb8"))
        Columns.Add(columnReportUseOfflineData)
        columnReportUseOfflineData.ColumnType = TorbeRel.VallaDor.ColumnType.ExpressionColumn
        columnReportUseOfflineData.DBIsRequired = False

        columnSettingPath = New FENSALIXDataColumn("SettingPath", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("0d20ffc1-fc34-4f08-9b17-467a0a14e061"))
        Columns.Add(columnSettingPath)
        columnSettingPath.ColumnType = TorbeRel.VallaDor.ColumnType.ExpressionColumn
        columnSettingPath.DBIsRequired = False
        ' SettingPath, SQLReportPath, SQLReportServer and WidgetTypePath share a limit of 255
        ' characters. ReportName is limited to 100 and UserName to 50.
        columnSettingPath.MaxLength = 255

        columnSQLReportPath = New FENSALIXDataColumn("SQLReportPath", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("a08796ab-5053-49db-845e-70f61e32e2bc"))
        Columns.Add(columnSQLReportPath)
        columnSQLReportPath.ColumnType = TorbeRel.VallaDor.ColumnType.ExpressionColumn
        columnSQLReportPath.DBIsRequired = False
        ' SQLReportPath gets the same 255 limit as SettingPath.
        columnSQLReportPath.MaxLength = 255

        columnSQLReportServer = New FENSALIXDataColumn("SQLReportServer", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("837afcba-0def-4e97-9aea-1246e9fece0c"))
        Columns.Add(columnSQLReportServer)
        columnSQLReportServer.ColumnType = TorbeRel.VallaDor.ColumnType.ExpressionColumn
        columnSQLReportServer.DBIsRequired = False
        columnSQLReportServer.MaxLength = 255

        columnSystemUserID = New FENSALIXDataColumn("SystemUserID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("afed3c65-951b-425e-8a05-b672c858ea78"))
        MyBase.Columns.Add(columnSystemUserID)
        columnSystemUserID.ColumnType = TorbeRel.VallaDor.ColumnType.ExpressionColumn
        columnSystemUserID.DBIsRequired = False

        ' TabID is a required Guid DBColumn.
        columnTabID = New FENSALIXDataColumn("TabID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("71d9a831-4654-49c6-b47f-348ebd1f978c"))
        Columns.Add(columnTabID)
        columnTabID.ColumnType = TorbeRel.VallaDor.ColumnType.DBColumn
        columnTabID.DBIsRequired = True

        ' TicksLastRefreshed is typed Long, so whole tick counts fit without truncation.
        columnTicksLastRefreshed = New FENSALIXDataColumn("TicksLastRefreshed", GetType(Long), Nothing, System.Data.MappingType.Element, New Guid("19e54d09-3328-483f-b2d2-509827e0a8e4"))
        Columns.Add(columnTicksLastRefreshed)
        columnTicksLastRefreshed.ColumnType = TorbeRel.VallaDor.ColumnType.DBColumn
        columnTicksLastRefreshed.DBIsRequired = False

        columnUserName = New FENSALIXDataColumn("UserName", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("c1b1946c-4e4c-43d5-a73a-5dca233bd60b"))
        MyBase.Columns.Add(columnUserName)
        columnUserName.ColumnType = TorbeRel.VallaDor.ColumnType.ExpressionColumn
        columnUserName.DBIsRequired = False
        columnUserName.MaxLength = 50

        ' WidgetID is the only column here with AllowDBNull set to False. It must never be DBNull
        ' because it is the key that Rows.Find uses.
        columnWidgetID = New FENSALIXDataColumn("WidgetID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("863f3c3b-bf11-4fac-9a01-ae5169dd1a7b"))
        ' WidgetID must be created and added before the constraint below, which refers to this
        ' same field.
        Columns.Add(columnWidgetID)
        columnWidgetID.ColumnType = TorbeRel.VallaDor.ColumnType.DBColumn
        columnWidgetID.DBIsRequired = True
        columnWidgetID.AllowDBNull = False

        columnWidgetOptions = New FENSALIXDataColumn("WidgetOptions", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("4b2f99a3-c60f-4d3e-9cb9-c029bd6ee81c"))
        MyBase.Columns.Add(columnWidgetOptions)
        columnWidgetOptions.ColumnType = TorbeRel.VallaDor.ColumnType.DBColumn
        columnWidgetOptions.DBIsRequired = False

        columnWidgetTypeID = New FENSALIXDataColumn("WidgetTypeID", GetType(Guid), Nothing, System.Data.MappingType.Element, New Guid("830a9baa-102b-4f95-b4d3-d91054077ad2"))
        Columns.Add(columnWidgetTypeID)
        columnWidgetTypeID.ColumnType = TorbeRel.VallaDor.ColumnType.DBColumn
        columnWidgetTypeID.DBIsRequired = True

        columnWidgetTypePath = New FENSALIXDataColumn("WidgetTypePath", GetType(String), Nothing, System.Data.MappingType.Element, New Guid("c653176d-f51d-4f36-a25a-de687762e5fa"))
        MyBase.Columns.Add(columnWidgetTypePath)
        columnWidgetTypePath.ColumnType = TorbeRel.VallaDor.ColumnType.ExpressionColumn
        columnWidgetTypePath.DBIsRequired = False
        columnWidgetTypePath.MaxLength = 255

        ' x and y, created here and next, are Integer columns.
        columnx = New FENSALIXDataColumn("x", GetType(Integer), Nothing, System.Data.MappingType.Element, New Guid("9bfde24c-d203-457f-92ac-4bcb91f82d8a"))
        Columns.Add(columnx)
        columnx.ColumnType = TorbeRel.VallaDor.ColumnType.DBColumn
        columnx.DBIsRequired = False

        columny = New FENSALIXDataColumn("y", GetType(Integer), Nothing, System.Data.MappingType.Element, New Guid("75478377-fe73-4098-bdfe-c8b005c61c21"))
        Columns.Add(columny)
        columny.ColumnType = TorbeRel.VallaDor.ColumnType.DBColumn
        columny.DBIsRequired = False


        ' The True flag makes this unique constraint the primary key. Without it, Rows.Find in
        ' FindByWidgetID throws MissingPrimaryKeyException. Adding a row whose WidgetID already
        ' exists raises ConstraintException.
        Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_Dashboard_Widget", New System.Data.DataColumn() {columnWidgetID}, True))
        ' Runs after every column and the key are in place. Since Caption already belongs to this
        ' table, the marker test in InitVars is false, and nothing is rebound here.
        InitVars()
    End Sub

    ''' <summary>
    ''' Every row this table creates is a FENSALIX_Dashboard_WidgetRow. That is what lets
    ''' FindByWidgetID cast the result of Rows.Find.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As Data.DataRow
        ' The builder comes from the DataTable machinery when a row is created. Passing it to the
        ' row constructor attaches the new typed row to this table.
        Return New FENSALIX_Dashboard_WidgetRow(builder)
    End Function

    ''' <summary>
    ''' Looks up the row by its primary key and returns Nothing when no row has this WidgetID. The
    ''' Guid is wrapped in a one-element array because the key has exactly one column.
    ''' </summary>
    Public Overloads Function FindByWidgetID(ByVal WidgetID As System.Guid) As FENSALIX_Dashboard_WidgetRow
        ' Rows.Find returns Nothing on a miss, and CType of Nothing to the row type is Nothing, so
        ' a miss raises no exception. For example, with rows keyed A and B, FindByWidgetID(B)
        ' returns the B row and any other Guid returns Nothing.
        Return CType(Me.Rows.Find(New Object() {WidgetID}), FENSALIX_Dashboard_WidgetRow)
    End Function

    ''' <summary>
    ''' Fixed identifier of the link from widgets to widget types. The same value is returned on
    ''' every call.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_Dashboard_WidgetToFENSALIX_Dashboard_WidgetType() As Guid
        Get
            ' Shared, so it can be read without a table instance.
            Return New Guid("369b425e-270c-4baa-be8e-79e9e02f249b")
        End Get
    End Property
    ''' <summary>
    ''' Fixed identifier of the link from widgets to the tab that holds them.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_Dashboard_WidgetToFENSALIX_Dashboard_Tab() As Guid
        Get
            ' Also Shared; it parses its own fixed string on every read, separate from the
            ' widget-type link above.
            Return New Guid("93602fa8-6454-427f-baf1-3fd075d83d62")
        End Get
    End Property

End Class
