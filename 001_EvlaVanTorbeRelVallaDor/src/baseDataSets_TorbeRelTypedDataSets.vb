' Typed table for FENSALIX_Web_ReportTrace rows and the row class that reads and writes its eight
' columns. The constructor builds each column with its type, identifier, required flag and length
' limit, makes WebReportTraceID the primary key, and then calls InitVars. InitVars rebinds the
' cached column fields by name whenever they no longer belong to this table. Rows are created
' through NewRowFromBuilder, so key lookups return the typed row. Row properties reach their
' column through the table's column properties, three of which re-find the column by name when the
' cached one is missing or belongs elsewhere.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' DebuggerStepThrough makes the debugger step over these members rather than into them.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class baseFENSALIX_Web_ReportTraceDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_Web_ReportTraceRow, FENSALIXDataTableAdapter)

    ''' <summary>
    ''' Cached column objects: InitClass creates them, and InitVars or the lazy lookups in three
    ''' properties rebind them when the table's columns are replaced.
    ''' </summary>
    Private columnDescription As FENSALIXDataColumn
    Private columnLogDate As FENSALIXDataColumn
    Private columnReportDataSessionID As FENSALIXDataColumn
    Private columnReportID As FENSALIXDataColumn
    Private columnReportName As FENSALIXDataColumn
    Private columnTimeElapsed As FENSALIXDataColumn
    Private columnTraceNote As FENSALIXDataColumn
    Private columnWebReportTraceID As FENSALIXDataColumn

    Protected Overrides Sub OnColumnChanged(ByVal e As DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    ''' <summary>
    ''' InitClass must run inside the constructor so every column field is set before any property
    ''' or row reads it.
    ''' </summary>
    Friend Sub New()
        MyBase.New("FENSALIX_Web_ReportTrace")
        InitClass()
    End Sub

    ''' <summary>
    ''' Fixed identifier, the same for every instance of this table.
    ''' </summary>
    Public Overrides ReadOnly Property DataSourceID() As System.Guid
        Get
            Return New Guid("82206755-d446-40b7-9bf9-83109093b022")
        End Get
    End Property

    Public ReadOnly Property DescriptionColumn() As FENSALIXDataColumn
        Get
            Return Me.columnDescription
        End Get
    End Property

    Public ReadOnly Property LogDateColumn() As FENSALIXDataColumn
        Get
            Return Me.columnLogDate
        End Get
    End Property

    ''' <summary>
    ''' Unlike most column properties, this one re-finds the column through FindColumn when the
    ''' field is empty or belongs to another table, so it stays correct even when InitVars has not
    ''' rebound it.
    ''' </summary>
    Public ReadOnly Property ReportDataSessionIDColumn() As FENSALIXDataColumn
        Get
            If Me.columnReportDataSessionID Is Nothing OrElse Me.columnReportDataSessionID.Table IsNot Me Then
                Me.columnReportDataSessionID = MyBase.FindColumn("ReportDataSessionID", True)
            End If
            Return Me.columnReportDataSessionID
        End Get
    End Property

    Public ReadOnly Property ReportIDColumn() As FENSALIXDataColumn
        Get
            Return Me.columnReportID
        End Get
    End Property

    ''' <summary>
    ''' Same lazy re-find as ReportDataSessionIDColumn.
    ''' </summary>
    Public ReadOnly Property ReportNameColumn() As FENSALIXDataColumn
        Get
            If Me.columnReportName Is Nothing OrElse Me.columnReportName.Table IsNot Me Then
                Me.columnReportName = MyBase.FindColumn("ReportName", True)
            End If
            Return Me.columnReportName
        End Get
    End Property

    Public ReadOnly Property TimeElapsedColumn() As FENSALIXDataColumn
        Get
            Return Me.columnTimeElapsed
        End Get
    End Property

    Public ReadOnly Property TraceNoteColumn() As FENSALIXDataColumn
        Get
            ' Same lazy re-find as ReportDataSessionIDColumn.
            If Me.columnTraceNote Is Nothing OrElse Me.columnTraceNote.Table IsNot Me Then
                Me.columnTraceNote = MyBase.FindColumn("TraceNote", True)
            End If
            Return Me.columnTraceNote
        End Get
    End Property

    Public ReadOnly Property WebReportTraceIDColumn() As FENSALIXDataColumn
        Get
            Return Me.columnWebReportTraceID
        End Get
    End Property

    ''' <summary>
    ''' Only the Description column's ownership is tested, and if it still belongs to this table
    ''' nothing is rebound. When called from InitClass the columns have just been added to this
    ''' table, so the body is skipped then.
    ''' </summary>
    Public Overrides Sub InitVars()
        If Me.columnDescription.Table IsNot Me Then
            ' The column collection's indexer returns Nothing for a missing name and DirectCast
            ' passes Nothing through, hence the Nothing check; a column of another class would
            ' make DirectCast throw.
            Me.columnDescription = DirectCast(Columns("Description"), FENSALIXDataColumn)
            If Me.columnDescription IsNot Nothing Then
                ' The identifier, ColumnType and required flag repeat those set in InitClass, so a
                ' rebound column carries the same metadata.
                Me.columnDescription.DataSourceColumnID = New Guid("0dfaea3e-8b6e-4a97-aef8-9973835e86a1")
                Me.columnDescription.ColumnType = New Nullable(Of ColumnType)(CType(1, ColumnType))
                Me.columnDescription.DBIsRequired = New Nullable(Of Boolean)(True)
            End If

            Me.columnLogDate = DirectCast(Columns("LogDate"), FENSALIXDataColumn)
            If Me.columnLogDate IsNot Nothing Then
                Me.columnLogDate.DataSourceColumnID = New Guid("13fbca7e-57e5-493d-95fa-687d9f93f2e4")
                Me.columnLogDate.ColumnType = New Nullable(Of ColumnType)(CType(1, ColumnType))
                Me.columnLogDate.DBIsRequired = New Nullable(Of Boolean)(True)
            End If

            Me.columnReportDataSessionID = DirectCast(Columns("ReportDataSessionID"), FENSALIXDataColumn)
            If Me.columnReportDataSessionID IsNot Nothing Then
                Me.columnReportDataSessionID.DataSourceColumnID = New Guid("babfc1d1-6ac4-465f-9eee-474193b896d9")
                Me.columnReportDataSessionID.ColumnType = New Nullable(Of ColumnType)(CType(1, ColumnType))
                Me.columnReportDataSessionID.DBIsRequired = New Nullable(Of Boolean)(False)
            End If

            Me.columnReportID = DirectCast(Columns("ReportID"), FENSALIXDataColumn)
            If Me.columnReportID IsNot Nothing Then
                Me.columnReportID.DataSourceColumnID = New Guid("c73bb934-09ed-4602-9469-aff666e4cc0f")
                Me.columnReportID.ColumnType = New Nullable(Of ColumnType)(CType(1, ColumnType))
                Me.columnReportID.DBIsRequired = New Nullable(Of Boolean)(True)
            End If

            Me.columnReportName = DirectCast(Columns("ReportName"), FENSALIXDataColumn)
            If Me.columnReportName IsNot Nothing Then
                Me.columnReportName.DataSourceColumnID = New Guid("9bbb2bee-5ed4-4b2b-aff3-cc41426ae48e")
                Me.columnReportName.ColumnType = New Nullable(Of ColumnType)(CType(2, ColumnType))
                Me.columnReportName.DBIsRequired = New Nullable(Of Boolean)(False)
            End If

            Me.columnTimeElapsed = DirectCast(Columns("TimeElapsed"), FENSALIXDataColumn)
            If Me.columnTimeElapsed IsNot Nothing Then
                Me.columnTimeElapsed.DataSourceColumnID = New Guid("2ec01441-9f96-4f09-a066-ee589978e1e4")
                Me.columnTimeElapsed.ColumnType = New Nullable(Of ColumnType)(CType(1, ColumnType))
                Me.columnTimeElapsed.DBIsRequired = New Nullable(Of Boolean)(True)
            End If

            Me.columnTraceNote = DirectCast(Columns("TraceNote"), FENSALIXDataColumn)
            If Me.columnTraceNote IsNot Nothing Then
                Me.columnTraceNote.DataSourceColumnID = New Guid("ffd5e96f-c462-4362-a660-513847fa84dc")
                Me.columnTraceNote.ColumnType = New Nullable(Of ColumnType)(CType(1, ColumnType))
                Me.columnTraceNote.DBIsRequired = New Nullable(Of Boolean)(False)
            End If

            Me.columnWebReportTraceID = DirectCast(Columns("WebReportTraceID"), FENSALIXDataColumn)
            If Me.columnWebReportTraceID IsNot Nothing Then
                Me.columnWebReportTraceID.DataSourceColumnID = New Guid("eac292df-daf8-489f-b45f-a8808a54cf5b")
                Me.columnWebReportTraceID.ColumnType = New Nullable(Of ColumnType)(CType(1, ColumnType))
                Me.columnWebReportTraceID.DBIsRequired = New Nullable(Of Boolean)(True)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Each column gets its name, CLR type and identifier at construction and is added to Columns.
    ''' It then receives its ColumnType and required flag, and some string columns also get a length
    ''' limit.
    ''' </summary>
    Private Sub InitClass()

        Me.CanRemoveColumnsNotNeeded = True

        Me.columnDescription = New FENSALIXDataColumn("Description", GetType(String), Nothing, MappingType.Element, New Guid("0dfaea3e-8b6e-4a97-aef8-9973835e86a1"))
        Columns.Add(Me.columnDescription)
        Me.columnDescription.ColumnType = New Nullable(Of ColumnType)(CType(1, ColumnType))
        Me.columnDescription.DBIsRequired = New Nullable(Of Boolean)(True)
        ' DataColumn.MaxLength rejects strings longer than 50 characters written to this column.
        Me.columnDescription.MaxLength = 50

        Me.columnLogDate = New FENSALIXDataColumn("LogDate", GetType(DateTime), Nothing, MappingType.Element, New Guid("13fbca7e-57e5-493d-95fa-687d9f93f2e4"))
        Columns.Add(Me.columnLogDate)
        Me.columnLogDate.ColumnType = New Nullable(Of ColumnType)(CType(1, ColumnType))
        Me.columnLogDate.DBIsRequired = New Nullable(Of Boolean)(True)

        Me.columnReportDataSessionID = New FENSALIXDataColumn("ReportDataSessionID", GetType(String), Nothing, MappingType.Element, New Guid("babfc1d1-6ac4-465f-9eee-474193b896d9"))
        Columns.Add(Me.columnReportDataSessionID)
        Me.columnReportDataSessionID.ColumnType = New Nullable(Of ColumnType)(CType(1, ColumnType))
        Me.columnReportDataSessionID.DBIsRequired = New Nullable(Of Boolean)(False)
        Me.columnReportDataSessionID.MaxLength = 50

        Me.columnReportID = New FENSALIXDataColumn("ReportID", GetType(System.Guid), Nothing, MappingType.Element, New Guid("c73bb934-09ed-4602-9469-aff666e4cc0f"))
        Columns.Add(Me.columnReportID)
        Me.columnReportID.ColumnType = New Nullable(Of ColumnType)(CType(1, ColumnType))
        Me.columnReportID.DBIsRequired = New Nullable(Of Boolean)(True)

        Me.columnReportName = New FENSALIXDataColumn("ReportName", GetType(String), Nothing, MappingType.Element, New Guid("9bbb2bee-5ed4-4b2b-aff3-cc41426ae48e"))
        Columns.Add(Me.columnReportName)
        Me.columnReportName.ColumnType = New Nullable(Of ColumnType)(CType(2, ColumnType))
        Me.columnReportName.DBIsRequired = New Nullable(Of Boolean)(False)
        ' ReportName allows 100 characters, and TraceNote below has no limit set.
        Me.columnReportName.MaxLength = 100

        Me.columnTimeElapsed = New FENSALIXDataColumn("TimeElapsed", GetType(Integer), Nothing, MappingType.Element, New Guid("2ec01441-9f96-4f09-a066-ee589978e1e4"))
        Columns.Add(Me.columnTimeElapsed)
        Me.columnTimeElapsed.ColumnType = New Nullable(Of ColumnType)(CType(1, ColumnType))
        Me.columnTimeElapsed.DBIsRequired = New Nullable(Of Boolean)(True)

        Me.columnTraceNote = New FENSALIXDataColumn("TraceNote", GetType(String), Nothing, MappingType.Element, New Guid("ffd5e96f-c462-4362-a660-513847fa84dc"))
        Columns.Add(Me.columnTraceNote)
        Me.columnTraceNote.ColumnType = New Nullable(Of ColumnType)(CType(1, ColumnType))
        Me.columnTraceNote.DBIsRequired = New Nullable(Of Boolean)(False)

        Me.columnWebReportTraceID = New FENSALIXDataColumn("WebReportTraceID", GetType(System.Guid), Nothing, MappingType.Element, New Guid("eac292df-daf8-489f-b45f-a8808a54cf5b"))
        Columns.Add(Me.columnWebReportTraceID)
        Me.columnWebReportTraceID.ColumnType = New Nullable(Of ColumnType)(CType(1, ColumnType))
        Me.columnWebReportTraceID.DBIsRequired = New Nullable(Of Boolean)(True)
        ' Only the key column disallows null at the DataTable level; the other columns carry just
        ' their DBIsRequired setting.
        Me.columnWebReportTraceID.AllowDBNull = False

        ' The final True makes this constraint the table's primary key, which Rows.Find in
        ' FindByWebReportTraceID depends on.
        Me.Constraints.Add(New UniqueConstraint("PK_FENSALIX_Web_ReportTrace", New DataColumn() {Me.columnWebReportTraceID}, True))

        ' Runs after all columns exist, where it changes nothing (see InitVars).
        InitVars()
    End Sub

    ''' <summary>
    ''' Makes the rows of this table FENSALIX_Web_ReportTraceRow instances, which
    ''' FindByWebReportTraceID casts to.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        Return New FENSALIX_Web_ReportTraceRow(builder)
    End Function

    ''' <summary>
    ''' Returns Nothing when no row has that key; the cast succeeds because NewRowFromBuilder builds
    ''' the table's rows as this type.
    ''' </summary>
    Public Function FindByWebReportTraceID(ByVal WebReportTraceID As System.Guid) As FENSALIX_Web_ReportTraceRow
        Return DirectCast(Me.Rows.Find(New Object() {WebReportTraceID}), FENSALIX_Web_ReportTraceRow)
    End Function

End Class

''' <summary>
''' Row wrapper whose getters pass raw item data through FENSALIXDataTypeConverter and whose
''' setters go through FENSALIXDataSetLibrary.SetRowItemData. Value-type columns are exposed as
''' Nullable.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()>
Public Class FENSALIX_Web_ReportTraceRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_Web_ReportTraceDataTable)

    ''' <summary>
    ''' Called through the table's NewRowFromBuilder when a row is created.
    ''' </summary>
    Protected Friend Sub New(ByVal rb As DataRowBuilder)
        MyBase.New(rb)
    End Sub

    Public Property Description() As String
        Get
            ' Each getter fetches its column through the table's column property, so lazily
            ' re-found columns are used here too.
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.DescriptionColumn))
        End Get
        Set(ByVal Value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DescriptionColumn, Value)
        End Set
    End Property

    Public Property LogDate() As Nullable(Of DateTime)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of DateTime))(Me.GetItemData(Me.Table.LogDateColumn))
        End Get
        Set(ByVal Value As Nullable(Of DateTime))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LogDateColumn, Value)
        End Set
    End Property

    Public Property ReportDataSessionID() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ReportDataSessionIDColumn))
        End Get
        Set(ByVal Value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ReportDataSessionIDColumn, Value)
        End Set
    End Property

    Public Property ReportID() As Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of System.Guid))(Me.GetItemData(Me.Table.ReportIDColumn))
        End Get
        Set(ByVal Value As Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ReportIDColumn, Value)
        End Set
    End Property

    Public Property ReportName() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ReportNameColumn))
        End Get
        Set(ByVal Value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ReportNameColumn, Value)
        End Set
    End Property

    Public Property TimeElapsed() As Nullable(Of Integer)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Integer))(Me.GetItemData(Me.Table.TimeElapsedColumn))
        End Get
        Set(ByVal Value As Nullable(Of Integer))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.TimeElapsedColumn, Value)
        End Set
    End Property

    Public Property TraceNote() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.TraceNoteColumn))
        End Get
        Set(ByVal Value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.TraceNoteColumn, Value)
        End Set
    End Property

    Public Property WebReportTraceID() As Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of System.Guid))(Me.GetItemData(Me.Table.WebReportTraceIDColumn))
        End Get
        Set(ByVal Value As Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.WebReportTraceIDColumn, Value)
        End Set
    End Property

End Class
