Option Strict Off
Option Explicit On


Public Class FENSALIX_Dashboard_WidgetTypeDataTable
    Inherits baseFENSALIX_Dashboard_WidgetTypeDataTable

    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
        MyBase.New()
    End Sub
    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.New()
    End Sub
    Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub

    Public Shared Function GetChartWidgetTypeID() As Guid
        Return New Guid("B3B3876F-A2C6-4D8A-AF91-4A0279D3DE26")
    End Function
    Public Shared Function GetGoogleChartWidgetTypeID() As Guid
        Return New Guid("76729950-94FA-4E3D-AA51-36EFEF2F18A5")
    End Function
    Public Shared Function GetSSRSWidgetTypeID() As Guid
        Return New Guid("23b4c29a-ba8e-4d20-9bdf-eeadd9fb57ed")
    End Function
    Public Shared Function GetCustomWidgetTypeID() As Guid
        Return New Guid("e3d93754-f3ee-4a9c-a9f8-f22651c74a2a")
    End Function

    Public Shared Function FindWidgetType(ByVal WidgetTypeID As Guid) As FENSALIX_Dashboard_WidgetTypeRow
        Dim WidgetTypeDataTable As FENSALIX_Dashboard_WidgetTypeDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Dashboard_WidgetTypeDataTable)
        Dim WidgetTypeDataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(WidgetTypeDataTable)
        WidgetTypeDataView.Columns.AddAllColumns(False, True)
        WidgetTypeDataView.Filters.SetColumnFilter(WidgetTypeDataTable.WidgetTypeIDColumn, WidgetTypeID)
        WidgetTypeDataTable.TableAdapter.Load(WidgetTypeDataTable, WidgetTypeDataView)
        If WidgetTypeDataTable.Rows.Count = 1 Then
            Return WidgetTypeDataTable.Item(0)
        End If
        Return Nothing
    End Function
    Public Shared Function GetWidgetTypeDataTable() As FENSALIX_Dashboard_WidgetTypeDataTable
        Dim WidgetTypeDataTable As FENSALIX_Dashboard_WidgetTypeDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Dashboard_WidgetTypeDataTable)
        Dim WidgetTypeDataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(WidgetTypeDataTable)
        WidgetTypeDataView.Columns.AddAllColumns(False, True)
        WidgetTypeDataView.SortOrders.SetColumnSortOrder(SortDirection.Ascending, WidgetTypeDataTable.TitleColumn)
        WidgetTypeDataTable.TableAdapter.Load(WidgetTypeDataTable, WidgetTypeDataView)
        Return WidgetTypeDataTable
    End Function
End Class
<System.Diagnostics.DebuggerStepThrough()> _
Public Class baseFENSALIX_Dashboard_WidgetTypeDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_Dashboard_WidgetTypeRow, DataAccess.FENSALIXDataTableAdapter)

    Private columnGridHeight As FENSALIXDataColumn
    Private columnGridWidth As FENSALIXDataColumn
    Private columnName As FENSALIXDataColumn
    Private columnOldPath As FENSALIXDataColumn
    Private columnPath As FENSALIXDataColumn
    Private columnSettingPath As FENSALIXDataColumn
    Private columnTitle As FENSALIXDataColumn
    Private columnWidgetTypeID As FENSALIXDataColumn

    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    Friend Sub New()
        MyBase.New("FENSALIX_Dashboard_WidgetType")
        Me.InitClass()
    End Sub
    Public Overrides ReadOnly Property DataSourceID() As System.Guid
        Get
            Return New System.Guid("17cf716f-b9ca-4b72-a351-77e7348ec140")
        End Get
    End Property
    Public ReadOnly Property GridHeightColumn() As FENSALIXDataColumn
        Get
            If (columnGridHeight Is Nothing OrElse Not ReferenceEquals(columnGridHeight.Table, Me)) Then
                columnGridHeight = Me.FindColumn("GridHeight", True)
            End If
            Return columnGridHeight
        End Get
    End Property
    Public ReadOnly Property GridWidthColumn() As FENSALIXDataColumn
        Get
            If (columnGridWidth Is Nothing OrElse Not ReferenceEquals(columnGridWidth.Table, Me)) Then
                columnGridWidth = Me.FindColumn("GridWidth", True)
            End If
            Return columnGridWidth
        End Get
    End Property
    Public ReadOnly Property NameColumn() As FENSALIXDataColumn
        Get
            Return Me.columnName
        End Get
    End Property
    Public ReadOnly Property OldPathColumn() As FENSALIXDataColumn
        Get
            If (columnOldPath Is Nothing OrElse Not ReferenceEquals(columnOldPath.Table, Me)) Then
                columnOldPath = Me.FindColumn("OldPath", True)
            End If
            Return columnOldPath
        End Get
    End Property
    Public ReadOnly Property PathColumn() As FENSALIXDataColumn
        Get
            If (columnPath Is Nothing OrElse Not ReferenceEquals(columnPath.Table, Me)) Then
                columnPath = Me.FindColumn("Path", True)
            End If
            Return columnPath
        End Get
    End Property
    Public ReadOnly Property SettingPathColumn() As FENSALIXDataColumn
        Get
            If (columnSettingPath Is Nothing OrElse Not ReferenceEquals(columnSettingPath.Table, Me)) Then
                columnSettingPath = Me.FindColumn("SettingPath", True)
            End If
            Return columnSettingPath
        End Get
    End Property
    Public ReadOnly Property TitleColumn() As FENSALIXDataColumn
        Get
            If (columnTitle Is Nothing OrElse Not ReferenceEquals(columnTitle.Table, Me)) Then
                columnTitle = Me.FindColumn("Title", True)
            End If
            Return columnTitle
        End Get
    End Property
    Public ReadOnly Property WidgetTypeIDColumn() As FENSALIXDataColumn
        Get
            Return Me.columnWidgetTypeID
        End Get
    End Property

    Public Overrides Sub InitVars()
        If Not ReferenceEquals(columnGridHeight.Table, Me) Then
            Me.columnGridHeight = MyBase.Columns("GridHeight")
            If (Not columnGridHeight Is Nothing) Then
                columnGridHeight.DataSourceColumnID = New System.Guid("84e6f2e9-8451-42fc-8f5c-e345e65673bf")
                columnGridHeight.ColumnType = New Nullable(Of ColumnType)(ColumnType.DBColumn)
                columnGridHeight.DBIsRequired = New Nullable(Of Boolean)(False)
            End If
            Me.columnGridWidth = MyBase.Columns("GridWidth")
            If (Not columnGridWidth Is Nothing) Then
                columnGridWidth.DataSourceColumnID = New System.Guid("d1296138-5350-41a4-96b8-62f9d4905bd7")
                columnGridWidth.ColumnType = New Nullable(Of ColumnType)(ColumnType.DBColumn)
                columnGridWidth.DBIsRequired = New Nullable(Of Boolean)(False)
            End If
            Me.columnName = MyBase.Columns("Name")
            If (Not columnName Is Nothing) Then
                columnName.DataSourceColumnID = New System.Guid("75adb051-2944-457f-9187-2e0b44c575ea")
                columnName.ColumnType = New Nullable(Of ColumnType)(ColumnType.DBColumn)
                columnName.DBIsRequired = New Nullable(Of Boolean)(True)
            End If
            Me.columnOldPath = MyBase.Columns("OldPath")
            If (Not columnOldPath Is Nothing) Then
                columnOldPath.DataSourceColumnID = New System.Guid("f0212e06-670e-45ba-8dfd-3d787e76f2ff")
                columnOldPath.ColumnType = New Nullable(Of ColumnType)(ColumnType.DBColumn)
                columnOldPath.DBIsRequired = New Nullable(Of Boolean)(False)
            End If
            Me.columnPath = MyBase.Columns("Path")
            If (Not columnPath Is Nothing) Then
                columnPath.DataSourceColumnID = New System.Guid("73cadb76-ea4a-4145-a6ec-872db77a96ce")
                columnPath.ColumnType = New Nullable(Of ColumnType)(ColumnType.DBColumn)
                columnPath.DBIsRequired = New Nullable(Of Boolean)(False)
            End If
            Me.columnSettingPath = MyBase.Columns("SettingPath")
            If (Not columnSettingPath Is Nothing) Then
                columnSettingPath.DataSourceColumnID = New System.Guid("eac529cb-61bc-41fc-afc7-e7f22a158037")
                columnSettingPath.ColumnType = New Nullable(Of ColumnType)(ColumnType.DBColumn)
                columnSettingPath.DBIsRequired = New Nullable(Of Boolean)(False)
            End If
            Me.columnTitle = MyBase.Columns("Title")
            If (Not columnTitle Is Nothing) Then
                columnTitle.DataSourceColumnID = New System.Guid("2d04fc8d-d11e-4eb3-8ccf-64c41b793e91")
                columnTitle.ColumnType = New Nullable(Of ColumnType)(ColumnType.DBColumn)
                columnTitle.DBIsRequired = New Nullable(Of Boolean)(False)
            End If
            Me.columnWidgetTypeID = MyBase.Columns("WidgetTypeID")
            If (Not columnWidgetTypeID Is Nothing) Then
                columnWidgetTypeID.DataSourceColumnID = New System.Guid("c1d3077f-6b65-4269-8c0f-8342eb14e988")
                columnWidgetTypeID.ColumnType = New Nullable(Of ColumnType)(ColumnType.DBColumn)
                columnWidgetTypeID.DBIsRequired = New Nullable(Of Boolean)(True)
            End If
        End If
    End Sub
    Private Sub InitClass()
        Me.CanRemoveColumnsNotNeeded = True
        Me.columnGridHeight = New FENSALIXDataColumn("GridHeight", GetType(Integer), Nothing, System.Data.MappingType.Element, New System.Guid("84e6f2e9-8451-42fc-8f5c-e345e65673bf"))
        MyBase.Columns.Add(Me.columnGridHeight)
        Me.columnGridHeight.ColumnType = New Nullable(Of ColumnType)(ColumnType.DBColumn)
        Me.columnGridHeight.DBIsRequired = New Nullable(Of Boolean)(False)
        Me.columnGridWidth = New FENSALIXDataColumn("GridWidth", GetType(Integer), Nothing, System.Data.MappingType.Element, New System.Guid("d1296138-5350-41a4-96b8-62f9d4905bd7"))
        MyBase.Columns.Add(Me.columnGridWidth)
        Me.columnGridWidth.ColumnType = New Nullable(Of ColumnType)(ColumnType.DBColumn)
        Me.columnGridWidth.DBIsRequired = New Nullable(Of Boolean)(False)
        Me.columnName = New FENSALIXDataColumn("Name", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("75adb051-2944-457f-9187-2e0b44c575ea"))
        MyBase.Columns.Add(Me.columnName)
        Me.columnName.ColumnType = New Nullable(Of ColumnType)(ColumnType.DBColumn)
        Me.columnName.DBIsRequired = New Nullable(Of Boolean)(True)
        Me.columnName.MaxLength = 64
        Me.columnOldPath = New FENSALIXDataColumn("OldPath", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("f0212e06-670e-45ba-8dfd-3d787e76f2ff"))
        MyBase.Columns.Add(Me.columnOldPath)
        Me.columnOldPath.ColumnType = New Nullable(Of ColumnType)(ColumnType.DBColumn)
        Me.columnOldPath.DBIsRequired = New Nullable(Of Boolean)(False)
        Me.columnOldPath.MaxLength = 255
        Me.columnPath = New FENSALIXDataColumn("Path", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("73cadb76-ea4a-4145-a6ec-872db77a96ce"))
        MyBase.Columns.Add(Me.columnPath)
        Me.columnPath.ColumnType = New Nullable(Of ColumnType)(ColumnType.DBColumn)
        Me.columnPath.DBIsRequired = New Nullable(Of Boolean)(False)
        Me.columnPath.MaxLength = 255
        Me.columnSettingPath = New FENSALIXDataColumn("SettingPath", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("eac529cb-61bc-41fc-afc7-e7f22a158037"))
        MyBase.Columns.Add(Me.columnSettingPath)
        Me.columnSettingPath.ColumnType = New Nullable(Of ColumnType)(ColumnType.DBColumn)
        Me.columnSettingPath.DBIsRequired = New Nullable(Of Boolean)(False)
        Me.columnSettingPath.MaxLength = 255
        Me.columnTitle = New FENSALIXDataColumn("Title", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("2d04fc8d-d11e-4eb3-8ccf-64c41b793e91"))
        MyBase.Columns.Add(Me.columnTitle)
        Me.columnTitle.ColumnType = New Nullable(Of ColumnType)(ColumnType.DBColumn)
        Me.columnTitle.DBIsRequired = New Nullable(Of Boolean)(False)
        Me.columnTitle.MaxLength = 64
        Me.columnWidgetTypeID = New FENSALIXDataColumn("WidgetTypeID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("c1d3077f-6b65-4269-8c0f-8342eb14e988"))
        MyBase.Columns.Add(Me.columnWidgetTypeID)
        Me.columnWidgetTypeID.ColumnType = New Nullable(Of ColumnType)(ColumnType.DBColumn)
        Me.columnWidgetTypeID.DBIsRequired = New Nullable(Of Boolean)(True)
        Me.columnWidgetTypeID.AllowDBNull = False
        MyBase.Constraints.Add(New UniqueConstraint("PK_FENSALIX_Dashboard_WidgetType", New DataColumn() {Me.columnWidgetTypeID}, True))
        Me.InitVars()
    End Sub
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        Return New FENSALIX_Dashboard_WidgetTypeRow(builder)
    End Function
    Public Function FindByWidgetTypeID(ByVal WidgetTypeID As Guid) As FENSALIX_Dashboard_WidgetTypeRow
        Return CType(MyBase.Rows.Find(New Object() {WidgetTypeID}), FENSALIX_Dashboard_WidgetTypeRow)
    End Function
    Public Shared ReadOnly Property LinkFENSALIX_Dashboard_WidgetToFENSALIX_Dashboard_WidgetType() As System.Guid
        Get
            Return New System.Guid("369b425e-270c-4baa-be8e-79e9e02f249b")
        End Get
    End Property
End Class
<System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_Dashboard_WidgetTypeRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_Dashboard_WidgetTypeDataTable)
    Protected Friend Sub New(ByVal rb As DataRowBuilder)
        MyBase.New(rb)
    End Sub

    Public Property GridHeight() As Nullable(Of Integer)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Integer))(GetItemData(Me.Table.GridHeightColumn))
        End Get
        Set(ByVal value As Nullable(Of Integer))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.GridHeightColumn, value)
        End Set
    End Property
    Public Property GridWidth() As Nullable(Of Integer)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Integer))(GetItemData(Me.Table.GridWidthColumn))
        End Get
        Set(ByVal value As Nullable(Of Integer))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.GridWidthColumn, value)
        End Set
    End Property
    Public Property Name() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.NameColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.NameColumn, value)
        End Set
    End Property
    Public Property OldPath() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.OldPathColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.OldPathColumn, value)
        End Set
    End Property
    Public Property Path() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.PathColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.PathColumn, value)
        End Set
    End Property
    Public Property SettingPath() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.SettingPathColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.SettingPathColumn, value)
        End Set
    End Property
    Public Property Title() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.TitleColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.TitleColumn, value)
        End Set
    End Property
    Public Property WidgetTypeID() As Nullable(Of Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(GetItemData(Me.Table.WidgetTypeIDColumn))
        End Get
        Set(ByVal value As Nullable(Of Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.WidgetTypeIDColumn, value)
        End Set
    End Property
End Class
