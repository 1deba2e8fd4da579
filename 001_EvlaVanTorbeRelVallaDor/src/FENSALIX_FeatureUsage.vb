''' <summary>
''' Defines a typed table of feature-usage records, the matching row class and an adapter that loads
''' and saves those records. The table builds its nine columns in InitClass and sets FeatureUsageID
''' as the primary key. Rows read each value through FENSALIXDataTypeConverter and write it through
''' FENSALIXDataSetLibrary.SetRowItemData. The adapter loads only the current user's rows for today,
''' and only when usage logging is enabled. On save, each row whose name, type, user and source are
''' all filled in is looked up against one stored record with the same key. If one is found, its ID,
''' access count and duration are folded into the local row before the base save runs.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class baseFENSALIX_FeatureUsageDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_FeatureUsageRow, FENSALIX_FeatureUsageDataTableAdapter)
    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    ''' <summary>
    ''' Friend-only constructor. InitClass must run here because every column property except
    ''' DurationColumn returns its cached field without looking it up.
    ''' </summary>
    Friend Sub New()
        MyBase.New("FENSALIX_FeatureUsage")
        Me.InitClass()
    End Sub

    Public Overrides ReadOnly Property DataSourceID() As System.Guid
        Get
            ' A new Guid is parsed from the same literal on each call, so the value never changes.
            ' The per-column identifiers are set separately in InitClass and InitVars.
            Return New System.Guid("fb1f2bda-1eee-4155-a51b-093244686817")
        End Get
    End Property


    ''' <summary>
    ''' Returns the cached field as is. Unlike DurationColumn, it does not check that the column
    ''' still belongs to this table.
    ''' </summary>
    Public ReadOnly Property _DateColumn() As FENSALIXDataColumn
        Get
            Return column_Date
        End Get
    End Property

    Private column_Date As FENSALIXDataColumn

    Public ReadOnly Property DurationColumn() As FENSALIXDataColumn
        Get
            ' Re-resolves lazily when the cached column is Nothing or sits in a different table.
            ' This keeps the row's Duration accessor pointing at this table's own column.
            If (Me.columnDuration Is Nothing) OrElse (Me.columnDuration.Table IsNot Me) Then Me.columnDuration = Me.FindColumn("Duration", True)
            Return columnDuration
        End Get
    End Property


    Private columnDuration As FENSALIXDataColumn

    Public ReadOnly Property FeatureCaptionColumn() As FENSALIXDataColumn
        Get
            Return columnFeatureCaption
        End Get
    End Property


    Private columnFeatureCaption As FENSALIXDataColumn

    Public ReadOnly Property FeatureNameColumn() As FENSALIXDataColumn
        Get
            Return columnFeatureName
        End Get
    End Property


    Private columnFeatureName As FENSALIXDataColumn

    Public ReadOnly Property FeatureSourceColumn() As FENSALIXDataColumn
        Get
            Return columnFeatureSource
        End Get
    End Property


    Private columnFeatureSource As FENSALIXDataColumn

    Public ReadOnly Property FeatureTypeColumn() As FENSALIXDataColumn
        Get
            Return columnFeatureType
        End Get
    End Property


    Private columnFeatureType As FENSALIXDataColumn

    Public ReadOnly Property FeatureUsageIDColumn() As FENSALIXDataColumn
        Get
            Return columnFeatureUsageID
        End Get
    End Property


    Private columnFeatureUsageID As FENSALIXDataColumn

    Public ReadOnly Property TimesAccessedColumn() As FENSALIXDataColumn
        Get
            Return columnTimesAccessed
        End Get
    End Property


    Private columnTimesAccessed As FENSALIXDataColumn

    Public ReadOnly Property UserNameColumn() As FENSALIXDataColumn
        Get
            Return columnUserName
        End Get
    End Property


    Private columnUserName As FENSALIXDataColumn

    ''' <summary>
    ''' Rebinds every cached column field by name, but only when the cached Date column no longer
    ''' belongs to this table. Only the column ID, column type and required flag are reapplied.
    ''' MaxLength and AllowDBNull keep whatever the found columns already carry.
    ''' </summary>
    Public Overrides Sub InitVars()
        If Not Me.column_Date.Table Is Me Then
            ' The name indexer yields Nothing for a missing column, which is why each assignment
            ' is followed by a Nothing check before the column is configured.
            Me.column_Date = CType(MyBase.Columns("Date"), FENSALIXDataColumn)
            If Not (Me.column_Date Is Nothing) Then
                ' These column identifiers and required flags must stay identical to those in
                ' InitClass, or a rebound column would describe a different data source column.
                Me.column_Date.DataSourceColumnID = New System.Guid("40c1657d-a862-4f0d-a0f7-df79ad66c291")
                Me.column_Date.ColumnType = ColumnType.DBColumn
                Me.column_Date.DBIsRequired = True
            End If
            Me.columnDuration = CType(MyBase.Columns("Duration"), FENSALIXDataColumn)
            If Not (Me.columnDuration Is Nothing) Then
                Me.columnDuration.DataSourceColumnID = New System.Guid("b1aa5db6-8fd5-48c0-9215-d03e98b5c6b2")
                Me.columnDuration.ColumnType = ColumnType.DBColumn
                Me.columnDuration.DBIsRequired = False
            End If
            Me.columnFeatureCaption = CType(MyBase.Columns("FeatureCaption"), FENSALIXDataColumn)
            If Not (Me.columnFeatureCaption Is Nothing) Then
                Me.columnFeatureCaption.DataSourceColumnID = New System.Guid("b0aaf02d-5da6-4050-aebe-78c2b51f1523")
                Me.columnFeatureCaption.ColumnType = ColumnType.DBColumn
                Me.columnFeatureCaption.DBIsRequired = False
            End If
            Me.columnFeatureName = CType(MyBase.Columns("FeatureName"), FENSALIXDataColumn)
            If Not (Me.columnFeatureName Is Nothing) Then
                Me.columnFeatureName.DataSourceColumnID = New System.Guid("862160f4-711d-4116-b414-65d1f42a77d7")
                Me.columnFeatureName.ColumnType = ColumnType.DBColumn
                Me.columnFeatureName.DBIsRequired = True
            End If
            Me.columnFeatureSource = CType(MyBase.Columns("FeatureSource"), FENSALIXDataColumn)
            If Not (Me.columnFeatureSource Is Nothing) Then
                Me.columnFeatureSource.DataSourceColumnID = New System.Guid("05383eff-4653-4f39-9fec-2d8a97467db9")
                Me.columnFeatureSource.ColumnType = ColumnType.DBColumn
                Me.columnFeatureSource.DBIsRequired = True
            End If
            Me.columnFeatureType = CType(MyBase.Columns("FeatureType"), FENSALIXDataColumn)
            If Not (Me.columnFeatureType Is Nothing) Then
                Me.columnFeatureType.DataSourceColumnID = New System.Guid("63109a52-0616-4c85-8d15-f236c3e62035")
                Me.columnFeatureType.ColumnType = ColumnType.DBColumn
                Me.columnFeatureType.DBIsRequired = True
            End If
            Me.columnFeatureUsageID = CType(MyBase.Columns("FeatureUsageID"), FENSALIXDataColumn)
            If Not (Me.columnFeatureUsageID Is Nothing) Then
                Me.columnFeatureUsageID.DataSourceColumnID = New System.Guid("95734c87-1b8f-4f8d-811c-218ba0e371fc")
                Me.columnFeatureUsageID.ColumnType = ColumnType.DBColumn
                Me.columnFeatureUsageID.DBIsRequired = True
            End If
            Me.columnTimesAccessed = CType(MyBase.Columns("TimesAccessed"), FENSALIXDataColumn)
            If Not (Me.columnTimesAccessed Is Nothing) Then
                Me.columnTimesAccessed.DataSourceColumnID = New System.Guid("6fb77b1f-f8d8-4737-9aa5-e9709294df2f")
                Me.columnTimesAccessed.ColumnType = ColumnType.DBColumn
                Me.columnTimesAccessed.DBIsRequired = True
            End If
            Me.columnUserName = CType(MyBase.Columns("UserName"), FENSALIXDataColumn)
            If Not (Me.columnUserName Is Nothing) Then
                Me.columnUserName.DataSourceColumnID = New System.Guid("bc04d060-2c22-4a70-94cc-632a0b2b03a1")
                Me.columnUserName.ColumnType = ColumnType.DBColumn
                Me.columnUserName.DBIsRequired = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Creates each column in a fixed order: construct it with its type and identifier, add it to
    ''' Columns, then set its flags. Duration is the only column not marked DB-required. String
    ''' limits are 128 for caption and name, 50 for source and user name, and 20 for type.
    ''' </summary>
    Private Sub InitClass()
        Me.CanRemoveColumnsNotNeeded = True

        Me.column_Date = New FENSALIXDataColumn("Date", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("40c1657d-a862-4f0d-a0f7-df79ad66c291"))
        MyBase.Columns.Add(Me.column_Date)
        Me.column_Date.ColumnType = ColumnType.DBColumn
        Me.column_Date.DBIsRequired = True
        Me.columnDuration = New FENSALIXDataColumn("Duration", GetType(System.Decimal), Nothing, System.Data.MappingType.Element, New System.Guid("b1aa5db6-8fd5-48c0-9215-d03e98b5c6b2"))
        MyBase.Columns.Add(Me.columnDuration)
        Me.columnDuration.ColumnType = ColumnType.DBColumn
        Me.columnDuration.DBIsRequired = False
        Me.columnFeatureCaption = New FENSALIXDataColumn("FeatureCaption", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("b0aaf02d-5da6-4050-aebe-78c2b51f1523"))
        MyBase.Columns.Add(Me.columnFeatureCaption)
        Me.columnFeatureCaption.ColumnType = ColumnType.DBColumn
        Me.columnFeatureCaption.DBIsRequired = False
        Me.columnFeatureCaption.MaxLength = 128
        Me.columnFeatureName = New FENSALIXDataColumn("FeatureName", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("862160f4-711d-4116-b414-65d1f42a77d7"))
        MyBase.Columns.Add(Me.columnFeatureName)
        Me.columnFeatureName.ColumnType = ColumnType.DBColumn
        Me.columnFeatureName.DBIsRequired = True
        Me.columnFeatureName.MaxLength = 128
        Me.columnFeatureSource = New FENSALIXDataColumn("FeatureSource", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("05383eff-4653-4f39-9fec-2d8a97467db9"))
        MyBase.Columns.Add(Me.columnFeatureSource)
        Me.columnFeatureSource.ColumnType = ColumnType.DBColumn
        Me.columnFeatureSource.DBIsRequired = True
        Me.columnFeatureSource.MaxLength = 50
        Me.columnFeatureType = New FENSALIXDataColumn("FeatureType", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("63109a52-0616-4c85-8d15-f236c3e62035"))
        MyBase.Columns.Add(Me.columnFeatureType)
        Me.columnFeatureType.ColumnType = ColumnType.DBColumn
        Me.columnFeatureType.DBIsRequired = True
        Me.columnFeatureType.MaxLength = 20
        Me.columnFeatureUsageID = New FENSALIXDataColumn("FeatureUsageID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("95734c87-1b8f-4f8d-811c-218ba0e371fc"))
        MyBase.Columns.Add(Me.columnFeatureUsageID)
        Me.columnFeatureUsageID.ColumnType = ColumnType.DBColumn
        Me.columnFeatureUsageID.DBIsRequired = True
        ' FeatureUsageID is the only column that refuses null locally. The primary-key constraint
        ' added below depends on that.
        Me.columnFeatureUsageID.AllowDBNull = False
        Me.columnTimesAccessed = New FENSALIXDataColumn("TimesAccessed", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New System.Guid("6fb77b1f-f8d8-4737-9aa5-e9709294df2f"))
        MyBase.Columns.Add(Me.columnTimesAccessed)
        Me.columnTimesAccessed.ColumnType = ColumnType.DBColumn
        Me.columnTimesAccessed.DBIsRequired = True
        Me.columnUserName = New FENSALIXDataColumn("UserName", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("bc04d060-2c22-4a70-94cc-632a0b2b03a1"))
        MyBase.Columns.Add(Me.columnUserName)
        Me.columnUserName.ColumnType = ColumnType.DBColumn
        Me.columnUserName.DBIsRequired = True
        Me.columnUserName.MaxLength = 50

        ' The True argument makes this constraint the table's primary key. Rows.Find in
        ' FindByFeatureUsageID needs a primary key to work.
        Me.Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_FeatureUsage", New System.Data.DataColumn() {Me.columnFeatureUsageID}, True))


        ' At construction every column has just been added, so column_Date.Table is Me. The
        ' condition in InitVars is therefore false, and this call changes nothing.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' Makes every row created by this table a FENSALIX_FeatureUsageRow. The cast in
    ''' FindByFeatureUsageID and the typed loop in the adapter's Save rely on this.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
        Return New FENSALIX_FeatureUsageRow(builder)
    End Function

    Public Function FindByFeatureUsageID(ByVal FeatureUsageID As System.Guid) As FENSALIX_FeatureUsageRow
        ' Rows.Find returns Nothing when no row has that key, and the cast then passes Nothing
        ' through.
        Return CType(Me.Rows.Find(New Object() {FeatureUsageID}), FENSALIX_FeatureUsageRow)
    End Function


End Class

''' <summary>
''' Row class whose properties map one to one onto the table's columns. Value-type columns are
''' exposed as Nullable so a database null reads back as Nothing instead of failing.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_FeatureUsageRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_FeatureUsageDataTable)

    Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
        MyBase.New(rb)
    End Sub

    Public Property _Date() As System.Nullable(Of System.DateTime)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.DateTime))(Me.GetItemData(Me.Table._DateColumn))
        End Get
        Set(ByVal value As System.Nullable(Of System.DateTime))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table._DateColumn, value)
        End Set
    End Property

    Public Property Duration() As System.Nullable(Of System.Decimal)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Decimal))(Me.GetItemData(Me.Table.DurationColumn))
        End Get
        Set(ByVal value As System.Nullable(Of System.Decimal))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DurationColumn, value)
        End Set
    End Property

    Public Property FeatureCaption() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.FeatureCaptionColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.FeatureCaptionColumn, value)
        End Set
    End Property

    Public Property FeatureName() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.FeatureNameColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.FeatureNameColumn, value)
        End Set
    End Property

    Public Property FeatureSource() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.FeatureSourceColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.FeatureSourceColumn, value)
        End Set
    End Property

    Public Property FeatureType() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.FeatureTypeColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.FeatureTypeColumn, value)
        End Set
    End Property

    Public Property FeatureUsageID() As System.Nullable(Of System.Guid)
        Get
            ' Exposed as Nullable even though the column forbids null. A new row that has not been
            ' given an ID can still read as Nothing.
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(Me.GetItemData(Me.Table.FeatureUsageIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.FeatureUsageIDColumn, value)
        End Set
    End Property

    Public Property TimesAccessed() As System.Nullable(Of System.Int32)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Int32))(Me.GetItemData(Me.Table.TimesAccessedColumn))
        End Get
        Set(ByVal value As System.Nullable(Of System.Int32))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.TimesAccessedColumn, value)
        End Set
    End Property

    Public Property UserName() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.UserNameColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.UserNameColumn, value)
        End Set
    End Property


End Class

''' <summary>
''' Adapter that loads and saves feature-usage tables. Save folds each complete row into a matching
''' stored record before handing the rows to the base adapter.
''' </summary>
Public Class FENSALIX_FeatureUsageDataTableAdapter
    Inherits DataAccess.FENSALIXDataTableAdapter

    Public Overridable Sub LoadMyFeatureUsageData(ByVal tbl As FENSALIX_FeatureUsageDataTable)
        ' Clearing runs whether or not logging is enabled. With logging off, the table is left
        ' empty but the timestamp and user name below are still updated.
        tbl.Clear()

        If FENSALIXFeatures.EnableFeatureUsageLogging Then
            Dim dataviewFeatureLoad As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(tbl)
            With tbl
                dataviewFeatureLoad.Columns.AddAllColumns(False, False)
                dataviewFeatureLoad.Filters.SetColumnFilter(.UserNameColumn, tbl.GetCurrentUserName)
                ' The filter value has its time part removed; for example, 14:35 on some day
                ' becomes 00:00 of that day. Only the current user's rows for that day are loaded.
                dataviewFeatureLoad.Filters.SetColumnFilter(._DateColumn, FENSALIX_FeatureUsageDataTable.GetLocalTimeNow.Date)
            End With
            tbl.TableAdapter.Load(tbl, dataviewFeatureLoad)
        End If

        ' Set after a load as well as after a save, so it records the last database round trip of
        ' either kind.
        tbl.LastTimeSavedToDatabase = FENSALIX_FeatureUsageDataTable.GetLocalTimeNow
        tbl.LastUserName = tbl.GetCurrentUserName
    End Sub

    Public Overridable Sub SaveMyFeatureUsageData(ByVal tbl As FENSALIX_FeatureUsageDataTable)
        tbl.TableAdapter.Save(tbl)
        ' After AcceptChanges, added and modified rows become Unchanged and deleted rows leave the
        ' table, so the next save starts from a clean state.
        tbl.AcceptChanges()

        tbl.LastTimeSavedToDatabase = FENSALIX_FeatureUsageDataTable.GetLocalTimeNow
        tbl.LastUserName = tbl.GetCurrentUserName
    End Sub

    Public Overrides Sub Save(ByVal data As FENSALIXDataTable, ByVal rows() As System.Data.DataRow)
        ' Every row passed in must be a FENSALIX_FeatureUsageRow, or the cast in the loop throws.
        For Each currentFeatureUsage As FENSALIX_FeatureUsageRow In rows
            ' Len returns 0 for both Nothing and an empty string, so a missing value in any of the
            ' four key fields sends the row to the Else branch.
            If Len(currentFeatureUsage.FeatureName) > 0 AndAlso
               Len(currentFeatureUsage.FeatureType) > 0 AndAlso
               Len(currentFeatureUsage.UserName) > 0 AndAlso
               Len(currentFeatureUsage.FeatureSource) > 0 Then
                UpdateDataRowChangedIfExist(currentFeatureUsage)
            Else
                ' An incomplete row has its pending changes accepted, which leaves it Unchanged
                ' before the base save sees it.
                currentFeatureUsage.AcceptChanges()
            End If
        Next
        ' The base save gets the same array, including rows just merged (now Modified) and rows
        ' just accepted (now Unchanged).
        MyBase.Save(data, rows)
    End Sub

    Private Shared Sub UpdateDataRowChangedIfExist(ByVal rowLocalRow As FENSALIX_FeatureUsageRow)
        Dim rowOtherUser As FENSALIX_FeatureUsageRow = FindMatchingFeatureUsage(rowLocalRow)

        If rowOtherUser IsNot Nothing Then
            ' If the stored match already has this row's ID, it is the same record and nothing is
            ' changed.
            If Not rowLocalRow.FeatureUsageID.Equals(rowOtherUser.FeatureUsageID) Then
                rowLocalRow.FeatureUsageID = rowOtherUser.FeatureUsageID
                ' The stored count plus one replaces the local count; for example, a stored 4
                ' becomes 5. If the stored count is Nothing, Nullable arithmetic makes the result
                ' Nothing.
                rowLocalRow.TimesAccessed = rowOtherUser.TimesAccessed + 1
                ' Durations add up; for example, a local 2.5 plus a stored 10 gives 12.5. If
                ' either side is Nothing, the sum is Nothing.
                rowLocalRow.Duration += rowOtherUser.Duration
                ' The local source is known to be non-empty here, so Equals can be called on it.
                ' The stored source may be blank, and a blank stored source then replaces the
                ' local one.
                If Not rowLocalRow.FeatureSource.Equals(rowOtherUser.FeatureSource) Then rowLocalRow.FeatureSource = rowOtherUser.FeatureSource
                ' AcceptChanges makes the adopted ID the row's original value. SetModified then
                ' marks the row Modified instead of Added. SetModified is only allowed on an
                ' Unchanged row, which is why AcceptChanges must come first.
                rowLocalRow.AcceptChanges()
                rowLocalRow.SetModified()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Queries a fresh table built by the object factory, so local rows never take part in the
    ''' match. UserProps are copied from the caller's table before loading.
    ''' </summary>
    Public Shared Function FindMatchingFeatureUsage(ByVal rowExisting As FENSALIX_FeatureUsageRow) As FENSALIX_FeatureUsageRow
        Dim tblFeatureUsage As FENSALIX_FeatureUsageDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_FeatureUsageDataTable)()
        tblFeatureUsage.UserProps = rowExisting.Table.UserProps
        Dim dataviewExistingFeatureUsage As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(tblFeatureUsage)
        dataviewExistingFeatureUsage.Columns.AddAllColumns()
        dataviewExistingFeatureUsage.Filters.SetColumnFilter(tblFeatureUsage.FeatureNameColumn, rowExisting.FeatureName)
        dataviewExistingFeatureUsage.Filters.SetColumnFilter(tblFeatureUsage.FeatureTypeColumn, rowExisting.FeatureType)

        'Cloud users don't want to merge historical Feature Usage with Legacy Feature Usage
        dataviewExistingFeatureUsage.Filters.StartBracketBlock()
        ' Inside the bracket, a stored record matches if its source equals the local source or if
        ' its source is blank.
        dataviewExistingFeatureUsage.Filters.AddRow(LogicAndOr.And, tblFeatureUsage.FeatureSourceColumn, FilterOperator.OperatorEquals, rowExisting.FeatureSource, False)
        dataviewExistingFeatureUsage.Filters.AddRow(LogicAndOr.Or, tblFeatureUsage.FeatureSourceColumn, FilterOperator.OperatorIsBlank, Nothing, False)
        dataviewExistingFeatureUsage.Filters.EndBracketBlock()

        ' If the local date is Nothing, GetValueOrDefault filters on DateTime.MinValue.
        dataviewExistingFeatureUsage.Filters.SetColumnFilter(tblFeatureUsage._DateColumn, rowExisting._Date.GetValueOrDefault)
        dataviewExistingFeatureUsage.Filters.SetColumnFilter(tblFeatureUsage.UserNameColumn, rowExisting.UserName)
        tblFeatureUsage.TableAdapter.Load(tblFeatureUsage, dataviewExistingFeatureUsage)

        ' Zero matches and multiple matches both return Nothing, so an ambiguous lookup never
        ' triggers a merge.
        If tblFeatureUsage.Count = 1 Then
            Return tblFeatureUsage(0)
        Else
            Return Nothing
        End If
    End Function
End Class
