''' <summary>
''' Typed data table over web part records: the base class defines nine columns with fixed
''' data-source Guids, makes WebPartID the primary key and produces typed rows, while the derived
''' class adds a shared, cached check of whether a web part title has settings. Construction runs
''' the base constructor, which calls InitClass to build the columns, and InitClass ends by calling
''' InitVars. DoesWebPartHaveSettingsOption reads its cache first; on a miss it builds a fresh table
''' through FENSALIXObjectFactory, filters it by title, loads it, and stores the result only when
''' exactly one row comes back.
''' </summary>
Public Class FENSALIX_WebPartDataTable
    Inherits baseFENSALIX_WebPartDataTable

    ''' <summary>
    ''' Shared by every instance and thread, keyed by title with the default case-sensitive string
    ''' comparison, so "News" and "news" are separate entries. Nothing in this class removes
    ''' entries, so a cached value stays for the life of the process.
    ''' </summary>
    Private Shared m_clnWebPartSettingValues As New System.Collections.Concurrent.ConcurrentDictionary(Of String, Boolean)

    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' The Boolean's value is never read; this overload exists so derived types can construct
    ''' without the Obsolete warning. Both constructors still run the base Friend constructor, so
    ''' the columns are always built.
    ''' </summary>
    Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)

    End Sub

    ''' <summary>
    ''' Adds nothing beyond the base behaviour; it only passes the generated SELECT text on.
    ''' </summary>
    Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)

    End Sub

    ''' <summary>
    ''' Example: the first call for title "Calendar" queries the data layer and, if one row with
    ''' HasSettings True comes back, caches and returns True; later calls for "Calendar" return True
    ''' without a query.
    ''' </summary>
    Public Shared Function DoesWebPartHaveSettingsOption(strWebPartTitle As String) As Boolean
        If m_clnWebPartSettingValues.ContainsKey(strWebPartTitle) Then
            Return m_clnWebPartSettingValues(strWebPartTitle)
        Else
            Dim datWebPart As FENSALIX_WebPartDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_WebPartDataTable)()
            Dim dvwWebPart As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(datWebPart)
            dvwWebPart.Columns.AddAllColumns(False, False)
            dvwWebPart.Filters.SetColumnFilter(datWebPart.TitleColumn, strWebPartTitle)
            datWebPart.TableAdapter.Load(datWebPart, dvwWebPart)
            ' Zero rows and duplicate titles both return False, and neither is cached, so such
            ' titles hit the data layer on every call.
            If datWebPart.Count = 1 Then
                m_clnWebPartSettingValues(strWebPartTitle) = datWebPart(0).HasSettings.Value
                Return datWebPart(0).HasSettings.Value
            Else
                Return False
            End If
        End If
    End Function
End Class

''' <summary>
''' The debugger steps over this class's members instead of into them.
''' </summary>
<System.Diagnostics.DebuggerStepThrough> _
Public Class baseFENSALIX_WebPartDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_WebPartRow, DataAccess.FENSALIXDataTableAdapter)

    ''' <summary>
    ''' Cached column references, first set in InitClass and re-resolved by InitVars or by the two
    ''' checking accessors below.
    ''' </summary>
    Private columnDefaultZoneID As FENSALIXDataColumn
    Private columnHasSettings As FENSALIXDataColumn
    Private columnName As FENSALIXDataColumn
    Private columnPath As FENSALIXDataColumn
    Private columnPermissionObjectName As FENSALIXDataColumn
    Private columnShowByDefault As FENSALIXDataColumn
    Private columnTitle As FENSALIXDataColumn
    Private columnWebPartID As FENSALIXDataColumn
    Private columnWebPartOrder As FENSALIXDataColumn

    Protected Overrides Sub OnColumnChanged(ByVal e As DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    ''' <summary>
    ''' Friend so only code in this assembly can call it; it names the table "FENSALIX_WebPart" and
    ''' builds all columns before the instance is used.
    ''' </summary>
    Friend Sub New()
        MyBase.New("FENSALIX_WebPart")
        InitClass()
    End Sub

    Public Overrides ReadOnly Property DataSourceID() As Guid
        Get
            Return New Guid("b14cb574-ebed-478b-a94c-0bb293d4ea38")
        End Get
    End Property

    ''' <summary>
    ''' Looks the column up again by name when the cached reference is unset or belongs to another
    ''' table; only this accessor and PermissionObjectNameColumn check, and both are the columns
    ''' marked not required.
    ''' </summary>
    Public ReadOnly Property DefaultZoneIDColumn() As FENSALIXDataColumn
        Get
            If (Me.columnDefaultZoneID Is Nothing) OrElse (Not (Me.columnDefaultZoneID.Table Is Me)) Then
                Me.columnDefaultZoneID = Me.FindColumn("DefaultZoneID", True)
            End If
            Return Me.columnDefaultZoneID
        End Get
    End Property

    ''' <summary>
    ''' Returned with no check, so this is Nothing if InitVars ran while the table had no
    ''' HasSettings column.
    ''' </summary>
    Public ReadOnly Property HasSettingsColumn() As FENSALIXDataColumn
        Get
            Return columnHasSettings
        End Get
    End Property

    Public ReadOnly Property NameColumn() As FENSALIXDataColumn
        Get
            Return columnName
        End Get
    End Property

    Public ReadOnly Property PathColumn() As FENSALIXDataColumn
        Get
            Return columnPath
        End Get
    End Property

    Public ReadOnly Property PermissionObjectNameColumn() As FENSALIXDataColumn
        Get
            If (Me.columnPermissionObjectName Is Nothing) OrElse (Not (Me.columnPermissionObjectName.Table Is Me)) Then
                Me.columnPermissionObjectName = Me.FindColumn("PermissionObjectName", True)
            End If
            Return Me.columnPermissionObjectName
        End Get
    End Property

    Public ReadOnly Property ShowByDefaultColumn() As FENSALIXDataColumn
        Get
            Return columnShowByDefault
        End Get
    End Property

    Public ReadOnly Property TitleColumn() As FENSALIXDataColumn
        Get
            Return columnTitle
        End Get
    End Property

    Public ReadOnly Property WebPartIDColumn() As FENSALIXDataColumn
        Get
            Return columnWebPartID
        End Get
    End Property

    Public ReadOnly Property WebPartOrderColumn() As FENSALIXDataColumn
        Get
            Return columnWebPartOrder
        End Get
    End Property

    ''' <summary>
    ''' The lookups run again only when the cached DefaultZoneID column is unset or no longer
    ''' belongs to this table. Each Guid here must match the one given to the same column in InitClass, or
    ''' the data layer maps the wrong column.
    ''' </summary>
    Public Overrides Sub InitVars()
        If (Me.columnDefaultZoneID Is Nothing) OrElse (Me.columnDefaultZoneID.Table IsNot Me) Then
            ' Columns(name) gives Nothing for an absent column, so each block is skipped and its
            ' field becomes Nothing rather than throwing.
            Me.columnDefaultZoneID = CType(Me.Columns("DefaultZoneID"), FENSALIXDataColumn)
            If (Me.columnDefaultZoneID IsNot Nothing) Then
                Me.columnDefaultZoneID.DataSourceColumnID = New Guid("d642cddf-260a-4c3e-bed0-55147a2c9bac")
                Me.columnDefaultZoneID.ColumnType = ColumnType.DBColumn
                ' DefaultZoneID and PermissionObjectName are the only columns with DBIsRequired
                ' False; the other seven are True, matching InitClass.
                Me.columnDefaultZoneID.DBIsRequired = False
            End If

            Me.columnHasSettings = CType(Me.Columns("HasSettings"), FENSALIXDataColumn)
            If (Me.columnHasSettings IsNot Nothing) Then
                Me.columnHasSettings.DataSourceColumnID = New Guid("c7670799-418d-4725-bc68-29d892bc033d")
                Me.columnHasSettings.ColumnType = ColumnType.DBColumn
                Me.columnHasSettings.DBIsRequired = True
            End If

            Me.columnName = CType(Me.Columns("Name"), FENSALIXDataColumn)
            If (Me.columnName IsNot Nothing) Then
                Me.columnName.DataSourceColumnID = New Guid("352718cd-1237-4024-830c-7ad79ee82ba5")
                Me.columnName.ColumnType = ColumnType.DBColumn
                Me.columnName.DBIsRequired = True
            End If

            Me.columnPath = CType(Me.Columns("Path"), FENSALIXDataColumn)
            If (Me.columnPath IsNot Nothing) Then
                Me.columnPath.DataSourceColumnID = New Guid("c046cee5-500d-449c-8bab-e759ce2ca9dd")
                Me.columnPath.ColumnType = ColumnType.DBColumn
                Me.columnPath.DBIsRequired = True
            End If

            Me.columnPermissionObjectName = CType(Me.Columns("PermissionObjectName"), FENSALIXDataColumn)
            If (Me.columnPermissionObjectName IsNot Nothing) Then
                Me.columnPermissionObjectName.DataSourceColumnID = New Guid("6d233155-13c2-41d9-806f-173176a7e229")
                Me.columnPermissionObjectName.ColumnType = ColumnType.DBColumn
                Me.columnPermissionObjectName.DBIsRequired = False
            End If

            Me.columnShowByDefault = CType(Me.Columns("ShowByDefault"), FENSALIXDataColumn)
            If (Me.columnShowByDefault IsNot Nothing) Then
                Me.columnShowByDefault.DataSourceColumnID = New Guid("00fda638-4a39-4f64-aec5-2cdd0eb56ca6")
                Me.columnShowByDefault.ColumnType = ColumnType.DBColumn
                Me.columnShowByDefault.DBIsRequired = True
            End If

            Me.columnTitle = CType(Me.Columns("Title"), FENSALIXDataColumn)
            If (Me.columnTitle IsNot Nothing) Then
                Me.columnTitle.DataSourceColumnID = New Guid("18cd3663-039d-4d4b-92bf-5af0cfee28fb")
                Me.columnTitle.ColumnType = ColumnType.DBColumn
                Me.columnTitle.DBIsRequired = True
            End If

            Me.columnWebPartID = CType(Me.Columns("WebPartID"), FENSALIXDataColumn)
            If (Me.columnWebPartID IsNot Nothing) Then
                Me.columnWebPartID.DataSourceColumnID = New Guid("042708ce-bc1c-43cd-bc0a-5b3bad71a2d6")
                Me.columnWebPartID.ColumnType = ColumnType.DBColumn
                Me.columnWebPartID.DBIsRequired = True
            End If

            Me.columnWebPartOrder = CType(Me.Columns("WebPartOrder"), FENSALIXDataColumn)
            If (Me.columnWebPartOrder IsNot Nothing) Then
                Me.columnWebPartOrder.DataSourceColumnID = New Guid("497552aa-32cf-4e9d-a485-96dc0839972a")
                Me.columnWebPartOrder.ColumnType = ColumnType.DBColumn
                Me.columnWebPartOrder.DBIsRequired = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each column gets a name, CLR type, no expression, element mapping and its data-source Guid,
    ''' is added to Columns, then has its flags and, for strings, a MaxLength set.
    ''' </summary>
    Private Sub InitClass()
        Me.CanRemoveColumnsNotNeeded = True
        Me.columnDefaultZoneID = New FENSALIXDataColumn("DefaultZoneID", GetType(System.String), Nothing, MappingType.Element, New Guid("d642cddf-260a-4c3e-bed0-55147a2c9bac"))
        ' The cast picks the Columns.Add overload that adds this existing column object instead of
        ' creating a new one.
        Me.Columns.Add(CType(Me.columnDefaultZoneID, DataColumn))
        Me.columnDefaultZoneID.ColumnType = ColumnType.DBColumn
        Me.columnDefaultZoneID.DBIsRequired = False
        ' String limits are 255 here and for Path, 64 for Name and Title, 128 for
        ' PermissionObjectName; assigning a longer string to such a column throws.
        Me.columnDefaultZoneID.MaxLength = 255

        Me.columnHasSettings = New FENSALIXDataColumn("HasSettings", GetType(System.Boolean), Nothing, MappingType.Element, New Guid("c7670799-418d-4725-bc68-29d892bc033d"))
        Me.Columns.Add(CType(Me.columnHasSettings, DataColumn))
        Me.columnHasSettings.ColumnType = ColumnType.DBColumn
        Me.columnHasSettings.DBIsRequired = True

        Me.columnName = New FENSALIXDataColumn("Name", GetType(System.String), Nothing, MappingType.Element, New Guid("352718cd-1237-4024-830c-7ad79ee82ba5"))
        Me.Columns.Add(CType(Me.columnName, DataColumn))
        Me.columnName.ColumnType = ColumnType.DBColumn
        Me.columnName.DBIsRequired = True
        Me.columnName.MaxLength = 64
        Me.columnPath = New FENSALIXDataColumn("Path", GetType(System.String), Nothing, MappingType.Element, New Guid("c046cee5-500d-449c-8bab-e759ce2ca9dd"))
        Me.Columns.Add(CType(Me.columnPath, DataColumn))
        Me.columnPath.ColumnType = ColumnType.DBColumn
        Me.columnPath.DBIsRequired = True
        Me.columnPath.MaxLength = 255

        Me.columnPermissionObjectName = New FENSALIXDataColumn("PermissionObjectName", GetType(System.String), Nothing, MappingType.Element, New Guid("6d233155-13c2-41d9-806f-173176a7e229"))
        Me.Columns.Add(CType(Me.columnPermissionObjectName, DataColumn))
        Me.columnPermissionObjectName.ColumnType = ColumnType.DBColumn
        Me.columnPermissionObjectName.DBIsRequired = False
        Me.columnPermissionObjectName.MaxLength = 128

        Me.columnShowByDefault = New FENSALIXDataColumn("ShowByDefault", GetType(System.Boolean), Nothing, MappingType.Element, New Guid("00fda638-4a39-4f64-aec5-2cdd0eb56ca6"))
        Me.Columns.Add(CType(Me.columnShowByDefault, DataColumn))
        Me.columnShowByDefault.ColumnType = ColumnType.DBColumn
        Me.columnShowByDefault.DBIsRequired = True

        Me.columnTitle = New FENSALIXDataColumn("Title", GetType(System.String), Nothing, MappingType.Element, New Guid("18cd3663-039d-4d4b-92bf-5af0cfee28fb"))
        Me.Columns.Add(CType(Me.columnTitle, DataColumn))
        Me.columnTitle.ColumnType = ColumnType.DBColumn
        Me.columnTitle.DBIsRequired = True
        Me.columnTitle.MaxLength = 64

        Me.columnWebPartID = New FENSALIXDataColumn("WebPartID", GetType(System.Guid), Nothing, MappingType.Element, New Guid("042708ce-bc1c-43cd-bc0a-5b3bad71a2d6"))
        Me.Columns.Add(CType(Me.columnWebPartID, DataColumn))
        Me.columnWebPartID.ColumnType = ColumnType.DBColumn
        Me.columnWebPartID.DBIsRequired = True
        ' Only WebPartID forbids DBNull at the DataTable level, so a row cannot be added without a
        ' Guid in it.
        Me.columnWebPartID.AllowDBNull = False

        Me.columnWebPartOrder = New FENSALIXDataColumn("WebPartOrder", GetType(System.Int32), Nothing, MappingType.Element, New Guid("497552aa-32cf-4e9d-a485-96dc0839972a"))
        Me.Columns.Add(CType(Me.columnWebPartOrder, DataColumn))
        Me.columnWebPartOrder.ColumnType = ColumnType.DBColumn
        Me.columnWebPartOrder.DBIsRequired = True
        ' The True argument makes WebPartID the table's PrimaryKey, which Rows.Find in
        ' FindByWebPartID needs; adding a second row with the same WebPartID raises a constraint
        ' error while constraints are enforced.
        Me.Constraints.Add(New UniqueConstraint("PK_FENSALIX_WebPart", New DataColumn() {Me.columnWebPartID}, True))

        ' Here every field already points at a column of this table, so the DefaultZoneID check in
        ' InitVars is false and it changes nothing; the flags set above are the ones in effect.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' The DataTable calls this for every new or loaded row, which is why casts to
    ''' FENSALIX_WebPartRow elsewhere, such as datWebPart(0) and FindByWebPartID, succeed.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        Return New FENSALIX_WebPartRow(builder)
    End Function

    Public Function FindByWebPartID(WebPartID As Guid) As FENSALIX_WebPartRow
        ' The key array has one element because the primary key has one column; with no matching
        ' row Find returns Nothing, and the cast passes Nothing through.
        Return CType(Me.Rows.Find(New Object() {WebPartID}), FENSALIX_WebPartRow)
    End Function

End Class
