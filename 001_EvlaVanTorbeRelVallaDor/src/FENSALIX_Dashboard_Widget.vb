''' <summary>
''' Represents one dashboard widget record as a typed row, and deletes widget records in bulk by
''' report. Each property of the row class reads its column through GetItemData, converts the raw
''' value to the declared type with FENSALIXDataTypeConverter.Convert, and writes back through
''' FENSALIXDataSetLibrary.SetRowItemData. Every accessor therefore depends on the column objects of
''' the owning table, which is the state they share. The adapter class builds a parameterized DELETE
''' statement, binds the report identifier to it and runs it through DataCommandLibrary. The
''' DebuggerStepThrough attribute makes the debugger step over these accessors rather than into
''' them.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_Dashboard_WidgetRow
        Inherits FENSALIXTypedDataRowBase(Of FENSALIX_Dashboard_WidgetDataTable)

    ''' <summary>
    ''' The owning data table builds rows and supplies the DataRowBuilder. Protected Friend scope
    ''' limits direct construction to this assembly and to derived types.
    ''' </summary>
    Protected Friend Sub New(ByVal rb As DataRowBuilder)
        MyBase.New(rb)
    End Sub
    ''' <summary>
    ''' String columns are declared as plain String because a reference type can already be Nothing.
    ''' The value-type columns below use Nullable(Of T) so that their properties can carry Nothing.
    ''' </summary>
    Public Property Caption As String
        Get
            ' Reads go through the converter rather than a direct cast, so every property in this
            ' class turns the stored object into its declared type in one shared place.
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.CaptionColumn))
        End Get
        Set(ByVal value As String)
            ' Writes go through the library helper rather than assigning Item directly. It
            ' receives the row itself and the column, and it decides how the value is stored.
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CaptionColumn, value)
        End Set
    End Property
    Public Property Criteria As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.CriteriaColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CriteriaColumn, value)
        End Set
    End Property
    ''' <summary>
    ''' This Guid and the other Guid properties are nullable. Callers must test HasValue before
    ''' reading Value, because Value on an empty Nullable throws InvalidOperationException.
    ''' </summary>
    Public Property DashboardAlternateReportID As Nullable(Of Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(GetItemData(Table.DashboardAlternateReportIDColumn))
        End Get
        Set(ByVal value As Nullable(Of Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DashboardAlternateReportIDColumn, value)
        End Set
    End Property
    Public Property FormattedName As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.FormattedNameColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.FormattedNameColumn, value)
        End Set
    End Property
    ''' <summary>
    ''' GridHeight, GridWidth, x and y are all Nullable(Of Integer). VB arithmetic on them gives
    ''' Nothing when either side has no value, so GridWidth + 3 is Nothing when GridWidth is empty.
    ''' </summary>
    Public Property GridHeight As Nullable(Of Integer)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Integer))(GetItemData(Table.GridHeightColumn))
        End Get
        Set(ByVal value As Nullable(Of Integer))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.GridHeightColumn, value)
        End Set
    End Property
    Public Property GridWidth As Nullable(Of Integer)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Integer))(GetItemData(Table.GridWidthColumn))
        End Get
        Set(ByVal value As Nullable(Of Integer))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.GridWidthColumn, value)
        End Set
    End Property
    ''' <summary>
    ''' Nullable(Of Boolean) has three states: True, False or no value. An If test on it treats no
    ''' value as False, so check HasValue when an empty value must be told apart from False.
    ''' </summary>
    Public Property IsLocked As Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Boolean))(GetItemData(Table.IsLockedColumn))
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsLockedColumn, value)
        End Set
    End Property
    Public Property LastSnapshotTime As Nullable(Of Date)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Date))(GetItemData(Table.LastSnapshotTimeColumn))
        End Get
        Set(ByVal value As Nullable(Of Date))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastSnapshotTimeColumn, value)
        End Set
    End Property
    ''' <summary>
    ''' MinScale and MaxScale are set independently. This row never checks that MinScale is at most
    ''' MaxScale, so callers that rely on that ordering have to enforce it themselves.
    ''' </summary>
    Public Property MaxScale As Nullable(Of Decimal)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Decimal))(GetItemData(Table.MaxScaleColumn))
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.MaxScaleColumn, value)
        End Set
    End Property
    Public Property MinScale As Nullable(Of Decimal)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Decimal))(GetItemData(Table.MinScaleColumn))
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.MinScaleColumn, value)
        End Set
    End Property
    Public Property ReportID As Nullable(Of Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(GetItemData(Table.ReportIDColumn))
        End Get
        Set(ByVal value As Nullable(Of Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ReportIDColumn, value)
        End Set
    End Property
    Public Property ReportIsFixed As Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Boolean))(GetItemData(Table.ReportIsFixedColumn))
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ReportIsFixedColumn, value)
        End Set
    End Property
    Public Property ReportName As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ReportNameColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ReportNameColumn, value)
        End Set
    End Property
    Public Property ReportTooltip As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ReportTooltipColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ReportTooltipColumn, value)
        End Set
    End Property
    Public Property ReportUseOfflineData As Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Boolean))(GetItemData(Table.ReportUseOfflineDataColumn))
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ReportUseOfflineDataColumn, value)
        End Set
    End Property
    Public Property SettingPath As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.SettingPathColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.SettingPathColumn, value)
        End Set
    End Property
    Public Property SQLReportPath As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.SQLReportPathColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.SQLReportPathColumn, value)
        End Set
    End Property
    Public Property SQLReportServer As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.SQLReportServerColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.SQLReportServerColumn, value)
        End Set
    End Property
    Public Property SystemUserID As Nullable(Of Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(GetItemData(Table.SystemUserIDColumn))
        End Get
        Set(ByVal value As Nullable(Of Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.SystemUserIDColumn, value)
        End Set
    End Property
    Public Property TabID As Nullable(Of Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(GetItemData(Table.TabIDColumn))
        End Get
        Set(ByVal value As Nullable(Of Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.TabIDColumn, value)
        End Set
    End Property
    ''' <summary>
    ''' This value is a Long, while LastSnapshotTime is a Date, and this class never converts
    ''' between the two.
    ''' </summary>
    Public Property TicksLastRefreshed As Nullable(Of Long)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Long))(GetItemData(Table.TicksLastRefreshedColumn))
        End Get
        Set(ByVal value As Nullable(Of Long))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.TicksLastRefreshedColumn, value)
        End Set
    End Property
    Public Property UserName As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.UserNameColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.UserNameColumn, value)
        End Set
    End Property
    Public Property WidgetID As Nullable(Of Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(GetItemData(Table.WidgetIDColumn))
        End Get
        Set(ByVal value As Nullable(Of Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.WidgetIDColumn, value)
        End Set
    End Property
    Public Property WidgetOptions As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.WidgetOptionsColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.WidgetOptionsColumn, value)
        End Set
    End Property
    Public Property WidgetTypeID As Nullable(Of Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(GetItemData(Table.WidgetTypeIDColumn))
        End Get
        Set(ByVal value As Nullable(Of Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.WidgetTypeIDColumn, value)
        End Set
    End Property
    Public Property WidgetTypePath As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.WidgetTypePathColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.WidgetTypePathColumn, value)
        End Set
    End Property
    ''' <summary>
    ''' x and y follow the same read and write path as the other integer columns, through xColumn
    ''' and yColumn of the owning table.
    ''' </summary>
    Public Property x As Nullable(Of Integer)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Integer))(GetItemData(Table.xColumn))
        End Get
        Set(ByVal value As Nullable(Of Integer))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.xColumn, value)
        End Set
    End Property
    Public Property y As Nullable(Of Integer)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Integer))(GetItemData(Table.yColumn))
        End Get
        Set(ByVal value As Nullable(Of Integer))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.yColumn, value)
        End Set
    End Property
End Class
''' <summary>
''' The adapter adds a bulk delete to the shared table adapter base and passes the inherited
''' UserProps into the command parameters it builds.
''' </summary>
Public Class FENSALIX_Dashboard_WidgetDataTableAdapter
    Inherits EvlaVan.TorbeRel.VallaDor.DataAccess.FENSALIXDataTableAdapter

    ''' <summary>
    ''' One statement removes every widget row whose ReportID matches. A report that has no widgets
    ''' affects zero rows, and the SQL itself raises no error for that.
    ''' </summary>
    Public Sub DeleteWidgetsForReportID(ByVal ReportID As Guid)
        ' The returned text holds only the @ReportID placeholder. The Guid is bound as a parameter
        ' below rather than joined into the SQL string.
        Dim CommandText As String = Me.BuildDeleteWidgetChildDataCommandText(ReportID)
        ' CommandType.Text marks the string as a SQL statement, not a stored procedure name.
        Dim Parameters As DataAccess.FENSALIXDataCommandParameters = New DataAccess.FENSALIXDataCommandParameters(CommandText, CommandType.Text, Nothing, Me.UserProps)
        ' The name must match the placeholder in the built text exactly, or the command will have
        ' no value for @ReportID.
        Parameters.AddParameter("@ReportID", ReportID)
        ' The delete runs against the database only. This method touches no loaded data table, so
        ' widget rows for the report that are already held in memory remain there until they are
        ' reloaded.
        DataCommandLibrary.CommandExecute(Parameters)
    End Sub
    ''' <summary>
    ''' Builds the statement as two lines. The trailing space before each line break keeps the SQL
    ''' tokens apart even if the line breaks are removed later.
    ''' </summary>
    Public Function BuildDeleteWidgetChildDataCommandText(ByVal ReportID As Guid) As String
        Dim str As New System.Text.StringBuilder
        ' The dbo schema prefix makes the statement independent of the connecting user's default
        ' schema.
        str.AppendLine("DELETE FROM dbo._FENSALIX_Dashboard_Widget ")
        str.AppendLine("WHERE ReportID = @ReportID ")
        Return str.ToString
    End Function
End Class
