' Exposes one configured-task record as typed properties over the row's columns, covering alert
' settings, trigger sources, schedule fields, ownership and last-run figures. It also turns the
' record's two stored filter data-view IDs into WHERE-clause text. Each Get...FilterExpression
' function calls its matching Find...FilterDataView function, which loads the data view by ID with
' the owning table's UserProps, then passes the view to a SQL writer shared by every row of this
' class. The resulting text is cached in a per-row field on the first call, and no property setter
' clears those caches, so the filter IDs need to be set before the first Get call.
Imports System.Data.SqlClient
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' Typed row for one configured task, read and written through its owning
''' FENSALIX_Task_ConfiguredTaskDataTable. DebuggerStepThrough makes the debugger step over
''' every member here, so stepping through a caller does not stop inside these property wrappers
''' or the filter-building functions.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_Task_ConfiguredTaskRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_Task_ConfiguredTaskDataTable)

    ''' <summary>
    ''' Shared, so one writer serves every row of this class in the process; it stays Nothing until
    ''' the sqlWriter property first runs, so code should read it through that property and not
    ''' directly.
    ''' </summary>
    Private Shared m_sqlWriter As CCCSQLLanguageWriter
    ''' <summary>
    ''' Callers cannot build a DataRowBuilder themselves, since ADO.NET creates it internally, so
    ''' rows of this type come from the owning table (for example through NewRow), which passes the
    ''' builder down to the DataRow base.
    ''' </summary>
    Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
        MyBase.New(rb)

    End Sub

    ''' <summary>
    ''' Every property below follows one pattern. The getter reads the column through
    ''' GetItemData and converts it with FENSALIXDataTypeConverter to the declared type. The
    ''' setter hands the value to FENSALIXDataSetLibrary.SetRowItemData. Adding a column means
    ''' adding its Column member to the table and a matching property here, with the same type
    ''' on both the Convert call and the setter.
    ''' </summary>
    Public Property AdditionalMessageText() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.AdditionalMessageTextColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.AdditionalMessageTextColumn, value)
        End Set
    End Property
    ''' <summary>
    ''' AlertLevel holds text while AlertLevelID below holds the enum value; each setter writes only
    ''' its own column, so nothing in this class keeps the two in step when one of them changes.
    ''' </summary>
    Public Property AlertLevel() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.AlertLevelColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.AlertLevelColumn, value)
        End Set
    End Property
    ''' <summary>
    ''' Wrapping the enum in Nullable lets a caller tell an unset value apart from the enum's zero
    ''' member, which a plain enum would return as an ordinary value.
    ''' </summary>
    Public Property AlertLevelID() As System.Nullable(Of VallaDor.TaskAlertLevel)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of VallaDor.TaskAlertLevel))(GetItemData(Table.AlertLevelIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of VallaDor.TaskAlertLevel))
            ' A Nothing value is passed to SetRowItemData as it is; how an empty Nullable ends up
            ' stored in the column is decided there, not here.
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.AlertLevelIDColumn, value)
        End Set
    End Property
    ''' <summary>
    ''' ApplicationTrigger, ApplicationTriggerDatabase and ApplicationTriggerID are three
    ''' independent columns; setting the ID does not fill in either text column.
    ''' </summary>
    Public Property ApplicationTrigger() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ApplicationTriggerColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ApplicationTriggerColumn, value)
        End Set
    End Property
    Public Property ApplicationTriggerDatabase() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ApplicationTriggerDatabaseColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ApplicationTriggerDatabaseColumn, value)
        End Set
    End Property
    Public Property ApplicationTriggerID() As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Table.ApplicationTriggerIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ApplicationTriggerIDColumn, value)
        End Set
    End Property
    Public Property Categories() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.CategoriesColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CategoriesColumn, value)
        End Set
    End Property
    ''' <summary>
    ''' This class never generates the key; it is typed as Nullable, so callers should check
    ''' HasValue before reading Value, as FindTriggerBeforeFilterDataView does for its own ID.
    ''' </summary>
    Public Property ConfiguredTaskID() As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Table.ConfiguredTaskIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ConfiguredTaskIDColumn, value)
        End Set
    End Property
    ''' <summary>
    ''' CreatedBy, CreatedDate, LastModifiedBy and LastModifiedDate are plain columns here; no
    ''' setter in this class stamps them, so any audit values must be assigned by the caller.
    ''' </summary>
    Public Property CreatedBy() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.CreatedByColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CreatedByColumn, value)
        End Set
    End Property
    Public Property CreatedDate() As System.Nullable(Of Date)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Date))(GetItemData(Table.CreatedDateColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CreatedDateColumn, value)
        End Set
    End Property
    ''' <summary>
    ''' DataSourceColumnChanged and DataSourceColumnNameToCheckForChange are stored separately; this
    ''' class does not check that a column name is present when the flag is set.
    ''' </summary>
    Public Property DataSourceColumnChanged() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Table.DataSourceColumnChangedColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataSourceColumnChangedColumn, value)
        End Set
    End Property
    Public Property DataSourceColumnNameToCheckForChange() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.DataSourceColumnNameToCheckForChangeColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataSourceColumnNameToCheckForChangeColumn, value)
        End Set
    End Property
    ''' <summary>
    ''' DataSourceDelete, DataSourceEdit and DataSourceNew are three independent Nullable flags,
    ''' each True, False or Nothing, so together they can take 3 x 3 x 3 = 27 combinations and this
    ''' class rules none of them out.
    ''' </summary>
    Public Property DataSourceDelete() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Table.DataSourceDeleteColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataSourceDeleteColumn, value)
        End Set
    End Property
    Public Property DataSourceEdit() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Table.DataSourceEditColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataSourceEditColumn, value)
        End Set
    End Property
    Public Property DataSourceNew() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Table.DataSourceNewColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataSourceNewColumn, value)
        End Set
    End Property
    ''' <summary>
    ''' Delay is stored as a Decimal with no unit or range applied in this class; zero or negative
    ''' values pass straight to SetRowItemData.
    ''' </summary>
    Public Property Delay() As System.Nullable(Of Decimal)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Decimal))(GetItemData(Table.DelayColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DelayColumn, value)
        End Set
    End Property
    Public Property Description() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.DescriptionColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DescriptionColumn, value)
        End Set
    End Property
    Public Property DisplayMessageToUseWhenTriggered() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Table.DisplayMessageToUseWhenTriggeredColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DisplayMessageToUseWhenTriggeredColumn, value)
        End Set
    End Property
    ''' <summary>
    ''' In a Visual Basic If statement a Nullable Boolean holding Nothing counts as False, so "If
    ''' row.IsEnabled Then" skips both an explicit False and an unset column; check HasValue where
    ''' the two cases must be told apart.
    ''' </summary>
    Public Property IsEnabled() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Table.IsEnabledColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsEnabledColumn, value)
        End Set
    End Property
    Public Property IsFixed() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Table.IsFixedColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsFixedColumn, value)
        End Set
    End Property
    Public Property LastExecutedDate() As System.Nullable(Of Date)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Date))(GetItemData(Table.LastExecutedDateColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastExecutedDateColumn, value)
        End Set
    End Property
    ''' <summary>
    ''' LastExecutedDuration, MaxAllowedDuration and MaxExpectedDuration share the Decimal type but
    ''' are never compared here; for example a MaxExpectedDuration of 10 with a MaxAllowedDuration
    ''' of 5 is stored without complaint.
    ''' </summary>
    Public Property LastExecutedDuration() As System.Nullable(Of Decimal)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Decimal))(GetItemData(Table.LastExecutedDurationColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastExecutedDurationColumn, value)
        End Set
    End Property
    Public Property LastExecutedStatus() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.LastExecutedStatusColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastExecutedStatusColumn, value)
        End Set
    End Property
    ''' <summary>
    ''' Paired with the text column LastExecutedStatus above; as with the alert level, the two are
    ''' written separately and not kept in step.
    ''' </summary>
    Public Property LastExecutedStatusID() As System.Nullable(Of VallaDor.TaskStatus)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of VallaDor.TaskStatus))(GetItemData(Table.LastExecutedStatusIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of VallaDor.TaskStatus))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastExecutedStatusIDColumn, value)
        End Set
    End Property
    Public Property LastModifiedBy() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.LastModifiedByColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastModifiedByColumn, value)
        End Set
    End Property
    Public Property LastModifiedDate() As System.Nullable(Of Date)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Date))(GetItemData(Table.LastModifiedDateColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastModifiedDateColumn, value)
        End Set
    End Property
    Public Property MaxAllowedDuration() As System.Nullable(Of Decimal)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Decimal))(GetItemData(Table.MaxAllowedDurationColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.MaxAllowedDurationColumn, value)
        End Set
    End Property
    Public Property MaxExpectedDuration() As System.Nullable(Of Decimal)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Decimal))(GetItemData(Table.MaxExpectedDurationColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Decimal))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.MaxExpectedDurationColumn, value)
        End Set
    End Property
    Public Property Priority() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.PriorityColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.PriorityColumn, value)
        End Set
    End Property
    ''' <summary>
    ''' PriorityID holds the enum while Priority above holds text; each setter writes only its own
    ''' column.
    ''' </summary>
    Public Property PriorityID() As System.Nullable(Of VallaDor.TaskPriority)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of VallaDor.TaskPriority))(GetItemData(Table.PriorityIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of VallaDor.TaskPriority))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.PriorityIDColumn, value)
        End Set
    End Property
    ''' <summary>
    ''' No range check is made, so a day of 0 or 31 reaches SetRowItemData unchanged; whether a
    ''' given month has that day is left to whoever reads the schedule.
    ''' </summary>
    Public Property ScheduleDayOfMonth() As System.Nullable(Of Integer)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Integer))(GetItemData(Table.ScheduleDayOfMonthColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ScheduleDayOfMonthColumn, value)
        End Set
    End Property
    ''' <summary>
    ''' The seven weekday flags run in alphabetical order (Fri, Mon, Sat, Sun, Thu, Tue, Wed), not
    ''' week order; each is its own column, so choosing Monday and Wednesday means setting
    ''' ScheduleDayOfWeekMon and ScheduleDayOfWeekWed to True separately.
    ''' </summary>
    Public Property ScheduleDayOfWeekFri() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Table.ScheduleDayOfWeekFriColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ScheduleDayOfWeekFriColumn, value)
        End Set
    End Property
    Public Property ScheduleDayOfWeekMon() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Table.ScheduleDayOfWeekMonColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ScheduleDayOfWeekMonColumn, value)
        End Set
    End Property
    Public Property ScheduleDayOfWeekSat() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Table.ScheduleDayOfWeekSatColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ScheduleDayOfWeekSatColumn, value)
        End Set
    End Property
    Public Property ScheduleDayOfWeekSun() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Table.ScheduleDayOfWeekSunColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ScheduleDayOfWeekSunColumn, value)
        End Set
    End Property
    Public Property ScheduleDayOfWeekThu() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Table.ScheduleDayOfWeekThuColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ScheduleDayOfWeekThuColumn, value)
        End Set
    End Property
    Public Property ScheduleDayOfWeekTue() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Table.ScheduleDayOfWeekTueColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ScheduleDayOfWeekTueColumn, value)
        End Set
    End Property
    Public Property ScheduleDayOfWeekWed() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Table.ScheduleDayOfWeekWedColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ScheduleDayOfWeekWedColumn, value)
        End Set
    End Property
    Public Property ScheduleDescription() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ScheduleDescriptionColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ScheduleDescriptionColumn, value)
        End Set
    End Property
    ''' <summary>
    ''' ScheduleEndTime and ScheduleStartTime are set independently, so nothing here stops an end
    ''' time that comes before the start time.
    ''' </summary>
    Public Property ScheduleEndTime() As System.Nullable(Of Date)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Date))(GetItemData(Table.ScheduleEndTimeColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ScheduleEndTimeColumn, value)
        End Set
    End Property
    ''' <summary>
    ''' ScheduleFrequency is a bare Integer count whose units sit in the separate
    ''' ScheduleFrequencyUnitsID column; this class does not link the two, so changing one leaves
    ''' the other as it was.
    ''' </summary>
    Public Property ScheduleFrequency() As System.Nullable(Of Integer)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Integer))(GetItemData(Table.ScheduleFrequencyColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ScheduleFrequencyColumn, value)
        End Set
    End Property
    Public Property ScheduleFrequencyDescription() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ScheduleFrequencyDescriptionColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ScheduleFrequencyDescriptionColumn, value)
        End Set
    End Property
    Public Property ScheduleFrequencyUnits() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ScheduleFrequencyUnitsColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ScheduleFrequencyUnitsColumn, value)
        End Set
    End Property
    Public Property ScheduleFrequencyUnitsID() As System.Nullable(Of VallaDor.TaskScheduleFrequencyUnits)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of VallaDor.TaskScheduleFrequencyUnits))(GetItemData(Table.ScheduleFrequencyUnitsIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of VallaDor.TaskScheduleFrequencyUnits))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ScheduleFrequencyUnitsIDColumn, value)
        End Set
    End Property
    Public Property ScheduleStartTime() As System.Nullable(Of Date)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Date))(GetItemData(Table.ScheduleStartTimeColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ScheduleStartTimeColumn, value)
        End Set
    End Property
    Public Property ScheduleType() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ScheduleTypeColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ScheduleTypeColumn, value)
        End Set
    End Property
    ''' <summary>
    ''' ScheduleTypeID and the text ScheduleType are stored as separate columns with no link kept by
    ''' this class.
    ''' </summary>
    Public Property ScheduleTypeID() As System.Nullable(Of VallaDor.TaskScheduleType)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of VallaDor.TaskScheduleType))(GetItemData(Table.ScheduleTypeIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of VallaDor.TaskScheduleType))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ScheduleTypeIDColumn, value)
        End Set
    End Property
    Public Property ScreenContext() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ScreenContextColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ScreenContextColumn, value)
        End Set
    End Property
    ''' <summary>
    ''' TaskExpires is a plain nullable date; this class does not compare it with the current time
    ''' or change IsEnabled when it passes.
    ''' </summary>
    Public Property TaskExpires() As System.Nullable(Of Date)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Date))(GetItemData(Table.TaskExpiresColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.TaskExpiresColumn, value)
        End Set
    End Property
    ''' <summary>
    ''' TaskOwnerName, TaskOwnerFirstNames and TaskOwnerSurname are separate stored columns; none is
    ''' built from the others here, and none is tied to TaskOwnerUserID by this class.
    ''' </summary>
    Public Property TaskOwnerFirstNames() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.TaskOwnerFirstNamesColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.TaskOwnerFirstNamesColumn, value)
        End Set
    End Property
    Public Property TaskOwnerName() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.TaskOwnerNameColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.TaskOwnerNameColumn, value)
        End Set
    End Property
    Public Property TaskOwnerSurname() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.TaskOwnerSurnameColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.TaskOwnerSurnameColumn, value)
        End Set
    End Property
    Public Property TaskOwnerUserID() As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Table.TaskOwnerUserIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.TaskOwnerUserIDColumn, value)
        End Set
    End Property
    ''' <summary>
    ''' Read by FindTriggerAfterFilterDataView; changing it after GetTriggerAfterFilterExpression
    ''' has run does not change the cached expression, because this setter leaves
    ''' m_TriggerAfterFilterExpression alone.
    ''' </summary>
    Public Property TriggerAfterFilterDataViewID() As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Table.TriggerAfterFilterDataViewIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.TriggerAfterFilterDataViewIDColumn, value)
        End Set
    End Property
    Public Property TriggerDataSource() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.TriggerDataSourceColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.TriggerDataSourceColumn, value)
        End Set
    End Property
    Public Property TriggerDataSourceID() As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Table.TriggerDataSourceIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.TriggerDataSourceIDColumn, value)
        End Set
    End Property
    ''' <summary>
    ''' This column is the ID that FindTriggerBeforeFilterDataView loads; changing it after
    ''' GetTriggerBeforeFilterExpression has run leaves the cached before-filter text unchanged.
    ''' </summary>
    Public Property TriggerFilterDataViewID() As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Table.TriggerFilterDataViewIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.TriggerFilterDataViewIDColumn, value)
        End Set
    End Property
    Public Property TriggerType() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.TriggerTypeColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.TriggerTypeColumn, value)
        End Set
    End Property
    ''' <summary>
    ''' TriggerTypeID follows the same text-plus-enum pairing as TriggerType above, each column
    ''' written on its own.
    ''' </summary>
    Public Property TriggerTypeID() As System.Nullable(Of VallaDor.TaskTriggerType)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of VallaDor.TaskTriggerType))(GetItemData(Table.TriggerTypeIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of VallaDor.TaskTriggerType))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.TriggerTypeIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Lazy accessor: the first call creates the ADO.NET writer through CreateSQLWriterForADONET
    ''' and stores it in the shared field, and every later call from any row returns that same
    ''' instance.
    ''' </summary>
    Private Shared ReadOnly Property sqlWriter() As CCCSQLLanguageWriter
        Get
            If m_sqlWriter Is Nothing Then
                m_sqlWriter = CCCSQLLanguageWriter.CreateSQLWriterForADONET()
            End If
            Return m_sqlWriter
        End Get
    End Property
    ''' <summary>
    ''' Three states: Nothing means not yet computed, an empty string means computed with no filter
    ''' to apply, and any other text is the WHERE clause built from the data view.
    ''' </summary>
    Private m_TriggerBeforeFilterExpression As String
    ''' <summary>
    ''' Returns a freshly loaded data set on every call, with no caching of its own; only
    ''' GetTriggerBeforeFilterExpression keeps a result.
    ''' </summary>
    Public Function FindTriggerBeforeFilterDataView() As FENSALIXDataViewDataSet
        ' For a Nullable, Is Nothing is true when it has no value, so this branch runs only when
        ' an ID is stored; each access re-reads the column through the property getter.
        If Not Me.TriggerFilterDataViewID Is Nothing Then
            ' UserProps comes from the owning table and is handed to LoadDataView together with
            ' the ID.
            Dim UserProps As FENSALIXUserProps = Me.Table.UserProps
            Return FENSALIXDataViewDataSet.LoadDataView(Me.TriggerFilterDataViewID.Value, UserProps)
        Else
            ' No stored ID yields Nothing, which GetTriggerBeforeFilterExpression turns into an
            ' empty expression.
            Return Nothing
        End If
    End Function
    Public Function GetTriggerBeforeFilterExpression() As String
        ' After the first call the field holds a string, possibly empty, so this block runs at
        ' most once per row and the data view is loaded at most once through this path.
        If m_TriggerBeforeFilterExpression Is Nothing Then
            Dim DataView As FENSALIXDataViewDataSet = FindTriggerBeforeFilterDataView()
            ' OrElse stops at the first true test, so View and Filters are not read when no data
            ' view came back. For example, a loaded view whose View has one row but whose Filters
            ' has none gives an empty expression, as does a view with filters but an empty View.
            If DataView Is Nothing OrElse DataView.View.Count = 0 OrElse DataView.Filters.Count = 0 Then
                m_TriggerBeforeFilterExpression = ""
            Else
                ' The same four fixed arguments are passed in both Get functions, so the before
                ' and after filters are built in the same way.
                m_TriggerBeforeFilterExpression = sqlWriter.BuildWhereClause(DataView, False, False, Nothing, False)
            End If
        End If
        ' Returns the cached text; an empty string tells the caller there is no before filter to
        ' apply.
        Return m_TriggerBeforeFilterExpression
    End Function
    ''' <summary>
    ''' Holds the after-filter text in the same three states as m_TriggerBeforeFilterExpression,
    ''' independently of it.
    ''' </summary>
    Private m_TriggerAfterFilterExpression As String
    Public Function FindTriggerAfterFilterDataView() As FENSALIXDataViewDataSet
        ' Unlike the before lookup, UserProps is read here before the ID is tested, so
        ' Table.UserProps is touched even when no ID is stored.
        Dim UserProps As FENSALIXUserProps = Me.Table.UserProps
        If Not Me.TriggerAfterFilterDataViewID Is Nothing Then
            Return FENSALIXDataViewDataSet.LoadDataView(Me.TriggerAfterFilterDataViewID.Value, UserProps)
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Same flow as GetTriggerBeforeFilterExpression, but driven by TriggerAfterFilterDataViewID
    ''' and cached in m_TriggerAfterFilterExpression; the two caches are independent, so calling one
    ''' never fills the other.
    ''' </summary>
    Public Function GetTriggerAfterFilterExpression() As String
        If m_TriggerAfterFilterExpression Is Nothing Then
            Dim DataView As FENSALIXDataViewDataSet = FindTriggerAfterFilterDataView()
            ' Same three checks as the before filter: no view, an empty View or no Filters each
            ' cache an empty string.
            If DataView Is Nothing OrElse DataView.View.Count = 0 OrElse DataView.Filters.Count = 0 Then
                m_TriggerAfterFilterExpression = ""
            Else
                m_TriggerAfterFilterExpression = sqlWriter.BuildWhereClause(DataView, False, False, Nothing, False)
            End If
        End If
        ' Returns the cached after-filter text, empty when none applies.
        Return m_TriggerAfterFilterExpression
    End Function
End Class
