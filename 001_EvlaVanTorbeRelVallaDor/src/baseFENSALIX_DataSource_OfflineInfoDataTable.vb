' Defines a typed table of 22 columns that hold snapshot records per data source; each column
' carries a fixed Guid, a column kind and a required flag. The constructor names the table and
' runs InitClass. InitClass reuses any column that FindColumn already returns by name, or else
' creates and adds the column with its type and length limit; it then makes DataSourceID plus
' SnapshotID the primary key and calls InitVars. InitVars re-binds the cached column fields from
' the Columns collection and restamps their metadata, but only when the DailySnapshot field points
' at another table. Column getters either return the cached field or re-resolve it by name on
' demand.
Option Strict Off
Option Explicit On

Imports System.Data

#If Not VallaDor Then
Imports VallaDor
#End If

''' <summary>
''' The debugger steps over every member of this class instead of into it, so a breakpoint is needed
''' to stop inside InitClass or a getter.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()>
Public Class baseFENSALIX_DataSource_OfflineInfoDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_DataSource_OfflineInfoRow, FENSALIX_DataSource_OfflineInfoDataTableAdapter)

    ''' <summary>
    ''' Cached references to the table's columns, filled by InitClass and rebound by InitVars. Nine
    ''' of these 22 fields are returned as they are by their getters. The other thirteen are checked
    ''' on each read and looked up again by name when they are Nothing or belong to another table.
    ''' </summary>
    Private columnDailySnapshot As FENSALIXDataColumn
    Private columnDataSourceCaption As FENSALIXDataColumn
    Private columnDataSourceID As FENSALIXDataColumn
    Private columnDataSourceSnapshotDescription As FENSALIXDataColumn
    Private columnDuration As FENSALIXDataColumn
    Private columnIsManualSnapshot As FENSALIXDataColumn
    Private columnLastSnapshotTime As FENSALIXDataColumn
    Private columnManualSnapshotDescription As FENSALIXDataColumn
    Private columnManualSnapshotName As FENSALIXDataColumn
    Private columnMonthlySnapshot As FENSALIXDataColumn
    Private columnSnapshotCreatedBy As FENSALIXDataColumn
    Private columnSnapshotCreatedDate As FENSALIXDataColumn
    Private columnSnapshotDate As FENSALIXDataColumn
    Private columnSnapshotDescription As FENSALIXDataColumn
    Private columnSnapshotID As FENSALIXDataColumn
    Private columnSnapshotLastModifiedBy As FENSALIXDataColumn
    Private columnSnapshotLastModifiedDate As FENSALIXDataColumn
    Private columnSnapshotSize As FENSALIXDataColumn
    Private columnSnapshotStatus As FENSALIXDataColumn
    Private columnStatusMessage As FENSALIXDataColumn
    Private columnWasSnapshotCompleted As FENSALIXDataColumn
    Private columnWeeklySnapshot As FENSALIXDataColumn

    ''' <summary>
    ''' Passes each column change to the base unchanged. Any per-column reaction belongs after the
    ''' MyBase call, so that the base handling still runs first.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(ByVal e As DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    ''' <summary>
    ''' Declared Friend, so only code in the same assembly can build this table.
    ''' </summary>
    Friend Sub New()
        ' The name given to the base differs from the class name. Code that looks this table up by
        ' name in a DataSet must use this string.
        MyBase.New("CCC_DataSource_OfflineInfo")
        ' Must run after the base constructor, because InitClass reads and adds to the Columns and
        ' Constraints collections that the base sets up.
        InitClass()
    End Sub

    ''' <summary>
    ''' A constant per class, parsed into a new Guid on each read. It is unrelated to the
    ''' DataSourceID column, whose value differs from row to row.
    ''' </summary>
    Public Overrides ReadOnly Property DataSourceID As System.Guid
        Get
            Return New System.Guid("6490b51e-d67a-4692-8d88-e522852ade60")
        End Get
    End Property

    ''' <summary>
    ''' Returns the field that InitClass set, with no re-resolve. After the field is rebound
    ''' elsewhere, this property relies on InitVars having run.
    ''' </summary>
    Public ReadOnly Property DailySnapshotColumn() As FENSALIXDataColumn
        Get
            Return columnDailySnapshot
        End Get
    End Property

    ''' <summary>
    ''' String column limited to 128 characters when InitClass creates it; the cached field is
    ''' returned without any check.
    ''' </summary>
    Public ReadOnly Property DataSourceCaptionColumn() As FENSALIXDataColumn
        Get
            Return columnDataSourceCaption
        End Get
    End Property

    ''' <summary>
    ''' Guid half of the composite primary key. It is returned from the cached field, which
    ''' FindByDataSourceID also reads directly.
    ''' </summary>
    Public ReadOnly Property DataSourceIDColumn() As FENSALIXDataColumn
        Get
            Return columnDataSourceID
        End Get
    End Property

    Public ReadOnly Property DataSourceSnapshotDescriptionColumn() As FENSALIXDataColumn
        Get
            ' Lazy re-resolve: the lookup runs when the field was never set or when it holds a
            ' column whose Table is not this instance. The result is written back into the field,
            ' so later reads skip the lookup. Here FindColumn is called with True, while InitClass
            ' calls it with False and then tests for Nothing.
            If columnDataSourceSnapshotDescription Is Nothing OrElse columnDataSourceSnapshotDescription.Table IsNot Me Then columnDataSourceSnapshotDescription = FindColumn("DataSourceSnapshotDescription", True)
            Return columnDataSourceSnapshotDescription
        End Get
    End Property

    Public ReadOnly Property DurationColumn() As FENSALIXDataColumn
        Get
            ' Same re-resolve pattern as DataSourceSnapshotDescriptionColumn, for the Decimal
            ' column InitClass creates.
            If columnDuration Is Nothing OrElse columnDuration.Table IsNot Me Then columnDuration = FindColumn("Duration", True)
            Return columnDuration
        End Get
    End Property

    ''' <summary>
    ''' Boolean column marked DBIsRequired; this getter returns the cached field with no re-resolve.
    ''' </summary>
    Public ReadOnly Property IsManualSnapshotColumn() As FENSALIXDataColumn
        Get
            Return columnIsManualSnapshot
        End Get
    End Property

    Public ReadOnly Property LastSnapshotTimeColumn() As FENSALIXDataColumn
        Get
            ' Re-resolves the DateTime column by name when the cached field is empty or belongs to
            ' another table.
            If columnLastSnapshotTime Is Nothing OrElse columnLastSnapshotTime.Table IsNot Me Then columnLastSnapshotTime = FindColumn("LastSnapshotTime", True)
            Return columnLastSnapshotTime
        End Get
    End Property

    Public ReadOnly Property ManualSnapshotDescriptionColumn() As FENSALIXDataColumn
        Get
            ' String column capped at 1000 characters on creation. It is re-resolved by name when
            ' the field is stale.
            If columnManualSnapshotDescription Is Nothing OrElse columnManualSnapshotDescription.Table IsNot Me Then columnManualSnapshotDescription = FindColumn("ManualSnapshotDescription", True)
            Return columnManualSnapshotDescription
        End Get
    End Property

    Public ReadOnly Property ManualSnapshotNameColumn() As FENSALIXDataColumn
        Get
            ' Re-resolves the 20-character name column. The cap comes from InitClass and is not
            ' reapplied when an existing column is found.
            If columnManualSnapshotName Is Nothing OrElse columnManualSnapshotName.Table IsNot Me Then columnManualSnapshotName = FindColumn("ManualSnapshotName", True)
            Return columnManualSnapshotName
        End Get
    End Property

    Public ReadOnly Property MonthlySnapshotColumn() As FENSALIXDataColumn
        Get
            ' Returns the cached Boolean field directly, like the other Daily, Weekly and Monthly
            ' getters.
            Return columnMonthlySnapshot
        End Get
    End Property

    Public ReadOnly Property SnapshotCreatedByColumn() As FENSALIXDataColumn
        Get
            ' Re-resolves the 50-character creator column on demand. SnapshotLastModifiedByColumn
            ' uses the same cap.
            If columnSnapshotCreatedBy Is Nothing OrElse columnSnapshotCreatedBy.Table IsNot Me Then columnSnapshotCreatedBy = FindColumn("SnapshotCreatedBy", True)
            Return columnSnapshotCreatedBy
        End Get
    End Property

    Public ReadOnly Property SnapshotCreatedDateColumn() As FENSALIXDataColumn
        Get
            ' Re-resolves the DateTime creation column when the field is Nothing or belongs to
            ' another table.
            If columnSnapshotCreatedDate Is Nothing OrElse columnSnapshotCreatedDate.Table IsNot Me Then columnSnapshotCreatedDate = FindColumn("SnapshotCreatedDate", True)
            Return columnSnapshotCreatedDate
        End Get
    End Property

    Public ReadOnly Property SnapshotDateColumn() As FENSALIXDataColumn
        Get
            ' Returns the cached DateTime field directly. Unlike SnapshotCreatedDateColumn, it is
            ' never looked up again here.
            Return columnSnapshotDate
        End Get
    End Property

    Public ReadOnly Property SnapshotDescriptionColumn() As FENSALIXDataColumn
        Get
            ' Re-resolves the 20-character snapshot description column by name when the field is
            ' stale.
            If columnSnapshotDescription Is Nothing OrElse columnSnapshotDescription.Table IsNot Me Then columnSnapshotDescription = FindColumn("SnapshotDescription", True)
            Return columnSnapshotDescription
        End Get
    End Property

    Public ReadOnly Property SnapshotIDColumn() As FENSALIXDataColumn
        Get
            ' Int32 half of the composite primary key; this getter returns the cached field as it
            ' is.
            Return columnSnapshotID
        End Get
    End Property

    Public ReadOnly Property SnapshotLastModifiedByColumn() As FENSALIXDataColumn
        Get
            ' Re-resolves the 50-character modifier column on demand.
            If columnSnapshotLastModifiedBy Is Nothing OrElse columnSnapshotLastModifiedBy.Table IsNot Me Then columnSnapshotLastModifiedBy = FindColumn("SnapshotLastModifiedBy", True)
            Return columnSnapshotLastModifiedBy
        End Get
    End Property

    Public ReadOnly Property SnapshotLastModifiedDateColumn() As FENSALIXDataColumn
        Get
            ' Re-resolves the DateTime last-modified column when the field is empty or belongs to
            ' another table.
            If columnSnapshotLastModifiedDate Is Nothing OrElse columnSnapshotLastModifiedDate.Table IsNot Me Then columnSnapshotLastModifiedDate = FindColumn("SnapshotLastModifiedDate", True)
            Return columnSnapshotLastModifiedDate
        End Get
    End Property

    Public ReadOnly Property SnapshotSizeColumn() As FENSALIXDataColumn
        Get
            ' Re-resolves the Int32 size column by name when the field is stale.
            If columnSnapshotSize Is Nothing OrElse columnSnapshotSize.Table IsNot Me Then columnSnapshotSize = FindColumn("SnapshotSize", True)
            Return columnSnapshotSize
        End Get
    End Property

    Public ReadOnly Property SnapshotStatusColumn() As FENSALIXDataColumn
        Get
            ' Re-resolves the Int32 status column. The meaning of its values is not set in this
            ' class.
            If columnSnapshotStatus Is Nothing OrElse columnSnapshotStatus.Table IsNot Me Then columnSnapshotStatus = FindColumn("SnapshotStatus", True)
            Return columnSnapshotStatus
        End Get
    End Property

    Public ReadOnly Property StatusMessageColumn() As FENSALIXDataColumn
        Get
            ' Re-resolves the 1000-character message column by name when needed.
            If columnStatusMessage Is Nothing OrElse columnStatusMessage.Table IsNot Me Then columnStatusMessage = FindColumn("StatusMessage", True)
            Return columnStatusMessage
        End Get
    End Property

    Public ReadOnly Property WasSnapshotCompletedColumn() As FENSALIXDataColumn
        Get
            ' Returns the cached Boolean field directly; the column is marked DBIsRequired in both
            ' InitClass and InitVars.
            Return columnWasSnapshotCompleted
        End Get
    End Property

    Public ReadOnly Property WeeklySnapshotColumn() As FENSALIXDataColumn
        Get
            ' Returns the cached Boolean field directly, with no check against this table.
            Return columnWeeklySnapshot
        End Get
    End Property

    ''' <summary>
    ''' The whole rebind is gated on one field. If columnDailySnapshot already belongs to this
    ''' table, no field is refreshed, even when another field still points elsewhere. The method
    ''' needs columnDailySnapshot to be set before the call, as InitClass leaves it, because reading
    ''' Table on Nothing would throw. For columns that InitClass created and added to this table,
    ''' Table is Me, so the block is skipped on that path.
    ''' </summary>
    Public Overrides Sub InitVars()
        If columnDailySnapshot.Table IsNot Me Then
            ' The Columns indexer yields Nothing for an unknown name, and the IsNot Nothing check
            ' then skips the stamping. CType throws if the column exists but is a plain DataColumn
            ' rather than a FENSALIXDataColumn.
            columnDailySnapshot = CType(Columns("DailySnapshot"), FENSALIXDataColumn)
            If columnDailySnapshot IsNot Nothing Then
                ' The Guid, ColumnType and DBIsRequired values in this method repeat those in
                ' InitClass and must be changed in both places. If they are changed in only one, a
                ' column gets a different ID depending on which path set it. MaxLength and
                ' AllowDBNull are not reapplied here.
                columnDailySnapshot.DataSourceColumnID = New System.Guid("0bae82a8-27b9-4529-8046-9a021d6b2c2f")
                columnDailySnapshot.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
                columnDailySnapshot.DBIsRequired = True
            End If
            columnDataSourceCaption = CType(Columns("DataSourceCaption"), FENSALIXDataColumn)
            If columnDataSourceCaption IsNot Nothing Then
                columnDataSourceCaption.DataSourceColumnID = New System.Guid("6d369222-0d80-4a3a-b796-3a4ec46a7b32")
                columnDataSourceCaption.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
                columnDataSourceCaption.DBIsRequired = False
            End If
            ' Key column, rebound with DBIsRequired True. Its AllowDBNull setting is left as the
            ' found column already has it.
            columnDataSourceID = CType(Columns("DataSourceID"), FENSALIXDataColumn)
            If columnDataSourceID IsNot Nothing Then
                columnDataSourceID.DataSourceColumnID = New System.Guid("533a56aa-f3ef-43d9-b3fc-9cdb16f68504")
                columnDataSourceID.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
                columnDataSourceID.DBIsRequired = True
            End If
            columnDataSourceSnapshotDescription = CType(Columns("DataSourceSnapshotDescription"), FENSALIXDataColumn)
            If columnDataSourceSnapshotDescription IsNot Nothing Then
                columnDataSourceSnapshotDescription.DataSourceColumnID = New System.Guid("20fa7259-bf10-4eb9-8225-ed8a35c709bb")
                columnDataSourceSnapshotDescription.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
                columnDataSourceSnapshotDescription.DBIsRequired = False
            End If
            columnDuration = CType(Columns("Duration"), FENSALIXDataColumn)
            If columnDuration IsNot Nothing Then
                columnDuration.DataSourceColumnID = New System.Guid("b044577e-f028-4ae0-a751-59b05e0cf62b")
                columnDuration.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
                columnDuration.DBIsRequired = False
            End If
            columnIsManualSnapshot = CType(Columns("IsManualSnapshot"), FENSALIXDataColumn)
            If columnIsManualSnapshot IsNot Nothing Then
                columnIsManualSnapshot.DataSourceColumnID = New System.Guid("10baa98e-30bc-4bb6-a167-87b55edc024e")
                columnIsManualSnapshot.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
                columnIsManualSnapshot.DBIsRequired = True
            End If
            columnLastSnapshotTime = CType(Columns("LastSnapshotTime"), FENSALIXDataColumn)
            If columnLastSnapshotTime IsNot Nothing Then
                columnLastSnapshotTime.DataSourceColumnID = New System.Guid("138a1a8f-4f2a-4a88-9877-7e1989c4b367")
                columnLastSnapshotTime.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
                columnLastSnapshotTime.DBIsRequired = False
            End If
            columnManualSnapshotDescription = CType(Columns("ManualSnapshotDescription"), FENSALIXDataColumn)
            If columnManualSnapshotDescription IsNot Nothing Then
                columnManualSnapshotDescription.DataSourceColumnID = New System.Guid("d0f7556e-1a4d-430b-8625-d7256caabf8d")
                columnManualSnapshotDescription.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
                columnManualSnapshotDescription.DBIsRequired = False
            End If
            columnManualSnapshotName = CType(Columns("ManualSnapshotName"), FENSALIXDataColumn)
            If columnManualSnapshotName IsNot Nothing Then
                columnManualSnapshotName.DataSourceColumnID = New System.Guid("ca9ed0ba-650e-4811-9d03-7e3dab6f060c")
                columnManualSnapshotName.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
                columnManualSnapshotName.DBIsRequired = False
            End If
            columnMonthlySnapshot = CType(Columns("MonthlySnapshot"), FENSALIXDataColumn)
            If columnMonthlySnapshot IsNot Nothing Then
                columnMonthlySnapshot.DataSourceColumnID = New System.Guid("b4313c3a-53da-442c-ba5c-b01c2fc0a1a0")
                columnMonthlySnapshot.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
                columnMonthlySnapshot.DBIsRequired = True
            End If
            columnSnapshotCreatedBy = CType(Columns("SnapshotCreatedBy"), FENSALIXDataColumn)
            If columnSnapshotCreatedBy IsNot Nothing Then
                columnSnapshotCreatedBy.DataSourceColumnID = New System.Guid("4bf50c87-db4e-4760-8dfc-ad27685129a9")
                columnSnapshotCreatedBy.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
                columnSnapshotCreatedBy.DBIsRequired = False
            End If
            columnSnapshotCreatedDate = CType(Columns("SnapshotCreatedDate"), FENSALIXDataColumn)
            If columnSnapshotCreatedDate IsNot Nothing Then
                columnSnapshotCreatedDate.DataSourceColumnID = New System.Guid("0805fa5b-1c7f-4357-a063-ec4938af0234")
                columnSnapshotCreatedDate.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
                columnSnapshotCreatedDate.DBIsRequired = False
            End If
            columnSnapshotDate = CType(Columns("SnapshotDate"), FENSALIXDataColumn)
            If columnSnapshotDate IsNot Nothing Then
                columnSnapshotDate.DataSourceColumnID = New System.Guid("5e6d7e43-ffce-4a2e-a4e2-06da1300df3f")
                columnSnapshotDate.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
                columnSnapshotDate.DBIsRequired = False
            End If
            columnSnapshotDescription = CType(Columns("SnapshotDescription"), FENSALIXDataColumn)
            If columnSnapshotDescription IsNot Nothing Then
                columnSnapshotDescription.DataSourceColumnID = New System.Guid("607cec7f-1a75-475e-aa15-9c1078ba0c6f")
                columnSnapshotDescription.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
                columnSnapshotDescription.DBIsRequired = False
            End If
            ' The second key column is rebound the same way; the pair is what the primary key made
            ' in InitClass covers.
            columnSnapshotID = CType(Columns("SnapshotID"), FENSALIXDataColumn)
            If columnSnapshotID IsNot Nothing Then
                columnSnapshotID.DataSourceColumnID = New System.Guid("b1577d0e-9258-4dad-b095-93c247bf5411")
                columnSnapshotID.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
                columnSnapshotID.DBIsRequired = True
            End If
            columnSnapshotLastModifiedBy = CType(Columns("SnapshotLastModifiedBy"), FENSALIXDataColumn)
            If columnSnapshotLastModifiedBy IsNot Nothing Then
                columnSnapshotLastModifiedBy.DataSourceColumnID = New System.Guid("172f1619-2112-46e4-a659-84d9ddc77460")
                columnSnapshotLastModifiedBy.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
                columnSnapshotLastModifiedBy.DBIsRequired = False
            End If
            columnSnapshotLastModifiedDate = CType(Columns("SnapshotLastModifiedDate"), FENSALIXDataColumn)
            If columnSnapshotLastModifiedDate IsNot Nothing Then
                columnSnapshotLastModifiedDate.DataSourceColumnID = New System.Guid("2d30906b-e660-4069-b85f-6df5e84035cd")
                columnSnapshotLastModifiedDate.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
                columnSnapshotLastModifiedDate.DBIsRequired = False
            End If
            columnSnapshotSize = CType(Columns("SnapshotSize"), FENSALIXDataColumn)
            If columnSnapshotSize IsNot Nothing Then
                columnSnapshotSize.DataSourceColumnID = New System.Guid("27aab2b1-5c29-4396-9ced-941e323e86c6")
                columnSnapshotSize.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
                columnSnapshotSize.DBIsRequired = False
            End If
            columnSnapshotStatus = CType(Columns("SnapshotStatus"), FENSALIXDataColumn)
            If columnSnapshotStatus IsNot Nothing Then
                columnSnapshotStatus.DataSourceColumnID = New System.Guid("193ad5cf-c22c-452c-9a31-e2b9f8c78dd6")
                columnSnapshotStatus.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
                columnSnapshotStatus.DBIsRequired = False
            End If
            columnStatusMessage = CType(Columns("StatusMessage"), FENSALIXDataColumn)
            If columnStatusMessage IsNot Nothing Then
                columnStatusMessage.DataSourceColumnID = New System.Guid("05a481f0-49b2-48d7-bc2c-dd5cdcfdce2c")
                columnStatusMessage.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
                columnStatusMessage.DBIsRequired = False
            End If
            ' Seven columns are stamped DBIsRequired True in this method: the four Boolean
            ' schedule and completion flags, IsManualSnapshot and the two key columns. This
            ' matches InitClass one for one.
            columnWasSnapshotCompleted = CType(Columns("WasSnapshotCompleted"), FENSALIXDataColumn)
            If columnWasSnapshotCompleted IsNot Nothing Then
                columnWasSnapshotCompleted.DataSourceColumnID = New System.Guid("fdad2e7d-fc7a-421a-9968-cf613ae5b3fa")
                columnWasSnapshotCompleted.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
                columnWasSnapshotCompleted.DBIsRequired = True
            End If
            columnWeeklySnapshot = CType(Columns("WeeklySnapshot"), FENSALIXDataColumn)
            If columnWeeklySnapshot IsNot Nothing Then
                columnWeeklySnapshot.DataSourceColumnID = New System.Guid("6adebda2-6d9d-4b13-adbf-6bec5d7d46ea")
                columnWeeklySnapshot.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
                columnWeeklySnapshot.DBIsRequired = True
            End If
        End If
    End Sub

    Private Sub InitClass()
        ' Set before any column is looked up or created.
        CanRemoveColumnsNotNeeded = True
        ' Each block follows the same order: find by name, and only if that returns Nothing,
        ' construct, add to Columns, then set the metadata. A column that is found keeps whatever
        ' type, length and flags it already has, because nothing below the If touches it.
        columnDailySnapshot = FindColumn("DailySnapshot", False)
        If columnDailySnapshot Is Nothing Then
            ' The constructor receives the name, the CLR type, Nothing, Element mapping and the
            ' column's fixed Guid. That Guid matches the one InitVars stamps.
            columnDailySnapshot = New FENSALIXDataColumn("DailySnapshot", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("0bae82a8-27b9-4529-8046-9a021d6b2c2f"))
            Me.Columns.Add(columnDailySnapshot)
            columnDailySnapshot.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
            ' DBIsRequired is a separate flag from AllowDBNull. This Boolean column still accepts
            ' DBNull at the DataTable level, because AllowDBNull is left at its default.
            columnDailySnapshot.DBIsRequired = True
        End If
        columnDataSourceCaption = FindColumn("DataSourceCaption", False)
        If columnDataSourceCaption Is Nothing Then
            columnDataSourceCaption = New FENSALIXDataColumn("DataSourceCaption", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("6d369222-0d80-4a3a-b796-3a4ec46a7b32"))
            Me.Columns.Add(columnDataSourceCaption)
            columnDataSourceCaption.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
            columnDataSourceCaption.DBIsRequired = False
            ' DataColumn enforces MaxLength on strings: assigning a 129-character caption throws,
            ' while 128 characters are accepted.
            columnDataSourceCaption.MaxLength = 128
        End If
        columnDataSourceID = FindColumn("DataSourceID", False)
        If columnDataSourceID Is Nothing Then
            columnDataSourceID = New FENSALIXDataColumn("DataSourceID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("533a56aa-f3ef-43d9-b3fc-9cdb16f68504"))
            Me.Columns.Add(columnDataSourceID)
            columnDataSourceID.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
            columnDataSourceID.DBIsRequired = True
            ' With AllowDBNull False, a new row whose DataSourceID is still DBNull is rejected
            ' when it is added. The Guid must therefore be set before Rows.Add.
            columnDataSourceID.AllowDBNull = False
        End If
        columnDataSourceSnapshotDescription = FindColumn("DataSourceSnapshotDescription", False)
        If columnDataSourceSnapshotDescription Is Nothing Then
            columnDataSourceSnapshotDescription = New FENSALIXDataColumn("DataSourceSnapshotDescription", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("20fa7259-bf10-4eb9-8225-ed8a35c709bb"))
            Me.Columns.Add(columnDataSourceSnapshotDescription)
            columnDataSourceSnapshotDescription.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
            columnDataSourceSnapshotDescription.DBIsRequired = False
            ' A 20-character limit; a 21-character description is rejected on assignment.
            columnDataSourceSnapshotDescription.MaxLength = 20
        End If
        columnDuration = FindColumn("Duration", False)
        If columnDuration Is Nothing Then
            ' Decimal type, so fractional values such as 1.5 are kept exactly rather than rounded
            ' as a Double might.
            columnDuration = New FENSALIXDataColumn("Duration", GetType(System.Decimal), Nothing, System.Data.MappingType.Element, New System.Guid("b044577e-f028-4ae0-a751-59b05e0cf62b"))
            Me.Columns.Add(columnDuration)
            columnDuration.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
            columnDuration.DBIsRequired = False
        End If
        columnIsManualSnapshot = FindColumn("IsManualSnapshot", False)
        If columnIsManualSnapshot Is Nothing Then
            columnIsManualSnapshot = New FENSALIXDataColumn("IsManualSnapshot", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("10baa98e-30bc-4bb6-a167-87b55edc024e"))
            Me.Columns.Add(columnIsManualSnapshot)
            columnIsManualSnapshot.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
            columnIsManualSnapshot.DBIsRequired = True
        End If
        columnLastSnapshotTime = FindColumn("LastSnapshotTime", False)
        If columnLastSnapshotTime Is Nothing Then
            columnLastSnapshotTime = New FENSALIXDataColumn("LastSnapshotTime", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("138a1a8f-4f2a-4a88-9877-7e1989c4b367"))
            Me.Columns.Add(columnLastSnapshotTime)
            columnLastSnapshotTime.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
            columnLastSnapshotTime.DBIsRequired = False
        End If
        columnManualSnapshotDescription = FindColumn("ManualSnapshotDescription", False)
        If columnManualSnapshotDescription Is Nothing Then
            columnManualSnapshotDescription = New FENSALIXDataColumn("ManualSnapshotDescription", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("d0f7556e-1a4d-430b-8625-d7256caabf8d"))
            Me.Columns.Add(columnManualSnapshotDescription)
            columnManualSnapshotDescription.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
            columnManualSnapshotDescription.DBIsRequired = False
            ' A 1000-character limit on the free-text description, the same as StatusMessage.
            columnManualSnapshotDescription.MaxLength = 1000
        End If
        columnManualSnapshotName = FindColumn("ManualSnapshotName", False)
        If columnManualSnapshotName Is Nothing Then
            columnManualSnapshotName = New FENSALIXDataColumn("ManualSnapshotName", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("ca9ed0ba-650e-4811-9d03-7e3dab6f060c"))
            Me.Columns.Add(columnManualSnapshotName)
            columnManualSnapshotName.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
            columnManualSnapshotName.DBIsRequired = False
            ' The name is capped at 20 characters, the same as both snapshot description columns.
            columnManualSnapshotName.MaxLength = 20
        End If
        columnMonthlySnapshot = FindColumn("MonthlySnapshot", False)
        If columnMonthlySnapshot Is Nothing Then
            columnMonthlySnapshot = New FENSALIXDataColumn("MonthlySnapshot", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("b4313c3a-53da-442c-ba5c-b01c2fc0a1a0"))
            Me.Columns.Add(columnMonthlySnapshot)
            columnMonthlySnapshot.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
            columnMonthlySnapshot.DBIsRequired = True
        End If
        columnSnapshotCreatedBy = FindColumn("SnapshotCreatedBy", False)
        If columnSnapshotCreatedBy Is Nothing Then
            columnSnapshotCreatedBy = New FENSALIXDataColumn("SnapshotCreatedBy", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("4bf50c87-db4e-4760-8dfc-ad27685129a9"))
            Me.Columns.Add(columnSnapshotCreatedBy)
            columnSnapshotCreatedBy.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
            columnSnapshotCreatedBy.DBIsRequired = False
            ' 50 characters for the creator, matching SnapshotLastModifiedBy.
            columnSnapshotCreatedBy.MaxLength = 50
        End If
        columnSnapshotCreatedDate = FindColumn("SnapshotCreatedDate", False)
        If columnSnapshotCreatedDate Is Nothing Then
            columnSnapshotCreatedDate = New FENSALIXDataColumn("SnapshotCreatedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("0805fa5b-1c7f-4357-a063-ec4938af0234"))
            Me.Columns.Add(columnSnapshotCreatedDate)
            columnSnapshotCreatedDate.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
            columnSnapshotCreatedDate.DBIsRequired = False
        End If
        columnSnapshotDate = FindColumn("SnapshotDate", False)
        If columnSnapshotDate Is Nothing Then
            columnSnapshotDate = New FENSALIXDataColumn("SnapshotDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("5e6d7e43-ffce-4a2e-a4e2-06da1300df3f"))
            Me.Columns.Add(columnSnapshotDate)
            columnSnapshotDate.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
            columnSnapshotDate.DBIsRequired = False
        End If
        columnSnapshotDescription = FindColumn("SnapshotDescription", False)
        If columnSnapshotDescription Is Nothing Then
            columnSnapshotDescription = New FENSALIXDataColumn("SnapshotDescription", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("607cec7f-1a75-475e-aa15-9c1078ba0c6f"))
            Me.Columns.Add(columnSnapshotDescription)
            columnSnapshotDescription.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
            columnSnapshotDescription.DBIsRequired = False
            columnSnapshotDescription.MaxLength = 20
        End If
        columnSnapshotID = FindColumn("SnapshotID", False)
        If columnSnapshotID Is Nothing Then
            ' Int32 key part. Together with DataSourceID it must be unique per row once the
            ' constraint below is added.
            columnSnapshotID = New FENSALIXDataColumn("SnapshotID", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New System.Guid("b1577d0e-9258-4dad-b095-93c247bf5411"))
            Me.Columns.Add(columnSnapshotID)
            columnSnapshotID.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
            columnSnapshotID.DBIsRequired = True
            ' The second key column is also made non-null on creation, so both parts of the key
            ' must be filled before a row is added.
            columnSnapshotID.AllowDBNull = False
        End If
        columnSnapshotLastModifiedBy = FindColumn("SnapshotLastModifiedBy", False)
        If columnSnapshotLastModifiedBy Is Nothing Then
            columnSnapshotLastModifiedBy = New FENSALIXDataColumn("SnapshotLastModifiedBy", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("172f1619-2112-46e4-a659-84d9ddc77460"))
            Me.Columns.Add(columnSnapshotLastModifiedBy)
            columnSnapshotLastModifiedBy.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
            columnSnapshotLastModifiedBy.DBIsRequired = False
            columnSnapshotLastModifiedBy.MaxLength = 50
        End If
        columnSnapshotLastModifiedDate = FindColumn("SnapshotLastModifiedDate", False)
        If columnSnapshotLastModifiedDate Is Nothing Then
            columnSnapshotLastModifiedDate = New FENSALIXDataColumn("SnapshotLastModifiedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("2d30906b-e660-4069-b85f-6df5e84035cd"))
            Me.Columns.Add(columnSnapshotLastModifiedDate)
            columnSnapshotLastModifiedDate.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
            columnSnapshotLastModifiedDate.DBIsRequired = False
        End If
        columnSnapshotSize = FindColumn("SnapshotSize", False)
        If columnSnapshotSize Is Nothing Then
            columnSnapshotSize = New FENSALIXDataColumn("SnapshotSize", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New System.Guid("27aab2b1-5c29-4396-9ced-941e323e86c6"))
            Me.Columns.Add(columnSnapshotSize)
            columnSnapshotSize.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
            columnSnapshotSize.DBIsRequired = False
        End If
        columnSnapshotStatus = FindColumn("SnapshotStatus", False)
        If columnSnapshotStatus Is Nothing Then
            columnSnapshotStatus = New FENSALIXDataColumn("SnapshotStatus", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New System.Guid("193ad5cf-c22c-452c-9a31-e2b9f8c78dd6"))
            Me.Columns.Add(columnSnapshotStatus)
            columnSnapshotStatus.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
            columnSnapshotStatus.DBIsRequired = False
        End If
        columnStatusMessage = FindColumn("StatusMessage", False)
        If columnStatusMessage Is Nothing Then
            columnStatusMessage = New FENSALIXDataColumn("StatusMessage", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("05a481f0-49b2-48d7-bc2c-dd5cdcfdce2c"))
            Me.Columns.Add(columnStatusMessage)
            columnStatusMessage.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
            columnStatusMessage.DBIsRequired = False
            ' Status text may be up to 1000 characters; a longer value throws on assignment.
            columnStatusMessage.MaxLength = 1000
        End If
        columnWasSnapshotCompleted = FindColumn("WasSnapshotCompleted", False)
        If columnWasSnapshotCompleted Is Nothing Then
            columnWasSnapshotCompleted = New FENSALIXDataColumn("WasSnapshotCompleted", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("fdad2e7d-fc7a-421a-9968-cf613ae5b3fa"))
            Me.Columns.Add(columnWasSnapshotCompleted)
            columnWasSnapshotCompleted.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
            columnWasSnapshotCompleted.DBIsRequired = True
        End If
        columnWeeklySnapshot = FindColumn("WeeklySnapshot", False)
        If columnWeeklySnapshot Is Nothing Then
            columnWeeklySnapshot = New FENSALIXDataColumn("WeeklySnapshot", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("6adebda2-6d9d-4b13-adbf-6bec5d7d46ea"))
            Me.Columns.Add(columnWeeklySnapshot)
            columnWeeklySnapshot.ColumnType = Global.EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn
            columnWeeklySnapshot.DBIsRequired = True
        End If
        ' Runs after all columns exist, since it references columnDataSourceID and
        ' columnSnapshotID. True marks this as the primary key. Uniqueness covers the pair: rows
        ' (G, 1) and (G, 2) can both exist, but adding (G, 1) a second time raises a constraint
        ' error.
        Me.Constraints.Add(New UniqueConstraint("PK_FENSALIX_DataSource_OfflineInfo", New DataColumn() {columnDataSourceID, columnSnapshotID}, True))
        ' Called last, so that InitVars sees the final fields and the constraint already in place.
        InitVars()
    End Sub

    ''' <summary>
    ''' Rows made through NewRow are created as FENSALIX_DataSource_OfflineInfoRow. That lets
    ''' lookups cast the rows they return to this type.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(builder As DataRowBuilder) As DataRow
        ' The builder from the base row-creation path is passed straight to the typed row's
        ' constructor, so every row in this table shares one concrete type.
        Return New FENSALIX_DataSource_OfflineInfoRow(builder)
    End Function

    Public Function FindByDataSourceID(ByVal DataSourceID As System.Guid) As FENSALIX_DataSource_OfflineInfoRow
        ' A linear scan in the order the table enumerates rows, returning Nothing when no row
        ' matches. Because the key also includes SnapshotID, several rows can share a
        ' DataSourceID. For example, with (G, 1) and (G, 2) present, whichever row comes first is
        ' returned. A DBNull cell never equals the Guid and is skipped.
        Return Me.FirstOrDefault(Function(row) DataSourceID.Equals(row(columnDataSourceID)))
    End Function

    ''' <summary>
    ''' A fixed ID for the link from this table to FENSALIX_DataSource_Snapshot. It is Shared, so no
    ''' table instance is needed to read it.
    ''' </summary>
    Public ReadOnly Shared Property LinkFENSALIX_DataSource_OfflineInfoToFENSALIX_DataSource_Snapshot As System.Guid
        Get
            ' Parsed from the string on every read, so a caller using it in a loop can hold it in
            ' a local. Like the other link ID below, it touches no instance state.
            Return New System.Guid("af5efdf7-87cc-4521-b554-56505b8e6e2e")
        End Get
    End Property

    ''' <summary>
    ''' A fixed ID for the link from this table to FENSALIX_DataSource. A new Guid with the same
    ''' value is returned on every read.
    ''' </summary>
    Public ReadOnly Shared Property LinkFENSALIX_DataSource_OfflineInfoToFENSALIX_DataSource As System.Guid
        Get
            ' The target differs from the Snapshot link above. Guid is a value type, so compare
            ' the two with Equals or =.
            Return New System.Guid("d0585673-a775-4d2b-ae2c-970ea0183423")
        End Get
    End Property
End Class
