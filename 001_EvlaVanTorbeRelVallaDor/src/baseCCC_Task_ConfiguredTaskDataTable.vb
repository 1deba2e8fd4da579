''' <summary>
''' Typed table for the CCC_Task_ConfiguredTask source, with one row per configured task keyed
''' by the Guid in ConfiguredTaskID. InitClass builds the columns once, and InitVars re-applies
''' their metadata. The DataSourceColumnID Guid of each column appears in both methods and must
''' be the same in each, because nothing here reconciles a mismatch. DebuggerStepThrough makes
''' step-into pass over these members.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class baseCCC_Task_ConfiguredTaskDataTable
    Inherits FENSALIXTypedDataTableBase(Of CCC_Task_ConfiguredTaskRow, CCC_Task_ConfiguredTaskDataTableAdapter)

    ''' <summary>
    ''' Cached references to this table's 59 columns. InitClass fills them. Most accessors below
    ''' look a column up again by name when its cached reference no longer belongs to this
    ''' table, so a field alone is not proof that the column is still here.
    ''' </summary>
    Private columnAdditionalMessageText As CCCDataColumn
    ''' <summary>
    ''' Fields are written in three places: InitClass stores each column it creates, InitVars
    ''' reassigns them by name from Columns, and each fallback getter overwrites its own field when
    ''' the cached column has left this table. Nothing else in this class writes them, so tracing a
    ''' stale reference means checking only those three paths.
    ''' </summary>
    Private columnAlertLevel As CCCDataColumn
    Private columnAlertLevelID As CCCDataColumn
    Private columnApplicationTrigger As CCCDataColumn
    Private columnApplicationTriggerDatabase As CCCDataColumn
    Private columnApplicationTriggerID As CCCDataColumn
    Private columnCategories As CCCDataColumn
    ''' <summary>
    ''' The object stored here during construction is also the one handed to the primary-key
    ''' UniqueConstraint in InitClass. The constraint and this field therefore start out referring
    ''' to the same column instance.
    ''' </summary>
    Private columnConfiguredTaskID As CCCDataColumn
    Private columnCreatedBy As CCCDataColumn
    Private columnCreatedDate As CCCDataColumn
    Private columnDataSourceColumnChanged As CCCDataColumn
    Private columnDataSourceColumnNameToCheckForChange As CCCDataColumn
    Private columnDataSourceDelete As CCCDataColumn
    Private columnDataSourceEdit As CCCDataColumn
    Private columnDataSourceNew As CCCDataColumn
    Private columnDelay As CCCDataColumn
    Private columnDescription As CCCDataColumn
    Private columnDisplayMessageToUseWhenTriggered As CCCDataColumn
    Private columnIsEnabled As CCCDataColumn
    Private columnIsFixed As CCCDataColumn
    Private columnLastExecutedDate As CCCDataColumn
    Private columnLastExecutedDuration As CCCDataColumn
    Private columnLastExecutedStatus As CCCDataColumn
    Private columnLastExecutedStatusID As CCCDataColumn
    Private columnLastModifiedBy As CCCDataColumn
    Private columnLastModifiedDate As CCCDataColumn
    Private columnMaxAllowedDuration As CCCDataColumn
    Private columnMaxExpectedDuration As CCCDataColumn
    Private columnPriority As CCCDataColumn
    Private columnPriorityID As CCCDataColumn
    Private columnScheduleDayOfMonth As CCCDataColumn
    Private columnScheduleDayOfWeekFri As CCCDataColumn
    Private columnScheduleDayOfWeekMon As CCCDataColumn
    Private columnScheduleDayOfWeekSat As CCCDataColumn
    Private columnScheduleDayOfWeekSun As CCCDataColumn
    Private columnScheduleDayOfWeekThu As CCCDataColumn
    Private columnScheduleDayOfWeekTue As CCCDataColumn
    Private columnScheduleDayOfWeekWed As CCCDataColumn
    Private columnScheduleDescription As CCCDataColumn
    Private columnScheduleEndTime As CCCDataColumn
    Private columnScheduleFrequency As CCCDataColumn
    Private columnScheduleFrequencyDescription As CCCDataColumn
    Private columnScheduleFrequencyUnits As CCCDataColumn
    Private columnScheduleFrequencyUnitsID As CCCDataColumn
    Private columnScheduleStartTime As CCCDataColumn
    Private columnScheduleType As CCCDataColumn
    Private columnScheduleTypeID As CCCDataColumn
    Private columnScreenContext As CCCDataColumn
    Private columnTaskExpires As CCCDataColumn
    Private columnTaskOwnerFirstNames As CCCDataColumn
    Private columnTaskOwnerName As CCCDataColumn
    Private columnTaskOwnerSurname As CCCDataColumn
    ''' <summary>
    ''' This is one of seven fields, those of the DBIsRequired True columns, that only InitClass and
    ''' InitVars ever write. No getter refreshes them, so after construction only an InitVars pass
    ''' that finds AdditionalMessageText detached can change them.
    ''' </summary>
    Private columnTaskOwnerUserID As CCCDataColumn
    Private columnTriggerAfterFilterDataViewID As CCCDataColumn
    Private columnTriggerDataSource As CCCDataColumn
    Private columnTriggerDataSourceID As CCCDataColumn
    Private columnTriggerFilterDataViewID As CCCDataColumn
    Private columnTriggerType As CCCDataColumn
    Private columnTriggerTypeID As CCCDataColumn

    ''' <summary>
    ''' The override adds nothing beyond forwarding to the base. Removing the MyBase call would cut
    ''' the base chain, which in DataTable is what raises the ColumnChanged event, so handlers
    ''' attached to this table would stop firing.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(e As Global.System.Data.DataColumnChangeEventArgs)
        ' Any per-change logic added to this method runs after the base has handled the event,
        ' because the base call comes first.
        MyBase.OnColumnChanged(e)

    End Sub

    ''' <summary>
    ''' Friend, so only code in this assembly can create the table. InitClass runs here, so
    ''' every column, the primary key and the column metadata exist before the constructor
    ''' returns.
    ''' </summary>
    Friend Sub New()
        ' Visual Basic requires the base constructor call to be the first statement. The base is
        ' therefore fully constructed with this name string before InitClass adds any column,
        ' constraint or metadata.
        MyBase.New("FENSALIX_Task_ConfiguredTask")
        ' InitClass ends by calling InitVars, so the constructor needs only this one call. A later
        ' InitVars call on a freshly built instance finds AdditionalMessageText owned by this
        ' table and leaves every field untouched.
        InitClass()
    End Sub

    ''' <summary>
    ''' Identity of the source this table maps to. The same Guid value comes back on every read.
    ''' </summary>
    Public Overrides ReadOnly Property DataSourceID() As System.Guid
        Get
            ' Guid is a value type, so building it on each read shares no state. Two reads compare
            ' equal with = or Equals even though each creates a new value from the same literal.
            Return New System.Guid("402c0ff6-0482-4cd5-8d4e-1164099ed6be")
        End Get
    End Property

    ''' <summary>
    ''' Self-correcting accessor. The cached field is used only while it is set and its Table is
    ''' this instance; otherwise the column is fetched again through FindColumn by name. The
    ''' name string here, in InitClass and in InitVars must stay identical, or the lookup
    ''' targets a column that was never created under that name.
    ''' </summary>
    Public ReadOnly Property AdditionalMessageTextColumn() As CCCDataColumn
        Get
            ' Nothing covers the first read. A column removed from a table reports its Table
            ' as Nothing, so it also fails this check and is fetched again.
            If columnAdditionalMessageText Is Nothing OrElse columnAdditionalMessageText.Table IsNot Me Then
                ' The found column must be a CCCDataColumn; DirectCast throws
                ' InvalidCastException for a plain DataColumn.
                columnAdditionalMessageText = DirectCast(MyBase.FindColumn("AdditionalMessageText", True), CCCDataColumn)
            End If
            ' Once FindColumn has returned a column owned by this table, later reads pass the If
            ' test and skip the lookup. The cost of FindColumn is paid once per replacement, not
            ' on every read.
            Return columnAdditionalMessageText
        End Get
    End Property

    ''' <summary>
    ''' Works like AdditionalMessageTextColumn for AlertLevel, index 1 in InitClass's order. Trace:
    ''' after Columns.Remove(AlertLevelColumn) the removed column reports Table as Nothing, so the
    ''' next read calls FindColumn("AlertLevel", True) and caches whatever it returns.
    ''' </summary>
    Public ReadOnly Property AlertLevelColumn() As CCCDataColumn
        Get
            If columnAlertLevel Is Nothing OrElse columnAlertLevel.Table IsNot Me Then
                columnAlertLevel = DirectCast(MyBase.FindColumn("AlertLevel", True), CCCDataColumn)
            End If
            Return columnAlertLevel
        End Get
    End Property

    ''' <summary>
    ''' AlertLevelID holds Integer and AlertLevel holds text, and each getter resolves its own
    ''' column separately. Nothing in this class keeps the number and the text consistent with each
    ''' other.
    ''' </summary>
    Public ReadOnly Property AlertLevelIDColumn() As CCCDataColumn
        Get
            If columnAlertLevelID Is Nothing OrElse columnAlertLevelID.Table IsNot Me Then
                columnAlertLevelID = DirectCast(MyBase.FindColumn("AlertLevelID", True), CCCDataColumn)
            End If
            Return columnAlertLevelID
        End Get
    End Property

    ''' <summary>
    ''' ApplicationTrigger is text capped at 128 characters in InitClass. The literal passed to
    ''' FindColumn is the only key for re-resolution, so it must match the ColumnName the column was
    ''' created with.
    ''' </summary>
    Public ReadOnly Property ApplicationTriggerColumn() As CCCDataColumn
        Get
            If columnApplicationTrigger Is Nothing OrElse columnApplicationTrigger.Table IsNot Me Then
                columnApplicationTrigger = DirectCast(MyBase.FindColumn("ApplicationTrigger", True), CCCDataColumn)
            End If
            Return columnApplicationTrigger
        End Get
    End Property

    ''' <summary>
    ''' A read can replace the cached field, so this getter has a side effect. Two reads taken
    ''' before and after a column replacement can return different objects, and code still holding
    ''' the first result keeps a detached column.
    ''' </summary>
    Public ReadOnly Property ApplicationTriggerDatabaseColumn() As CCCDataColumn
        Get
            If columnApplicationTriggerDatabase Is Nothing OrElse columnApplicationTriggerDatabase.Table IsNot Me Then
                columnApplicationTriggerDatabase = DirectCast(MyBase.FindColumn("ApplicationTriggerDatabase", True), CCCDataColumn)
            End If
            Return columnApplicationTriggerDatabase
        End Get
    End Property

    ''' <summary>
    ''' The IsNot Me test compares object identity, not names. A column named ApplicationTriggerID
    ''' that belongs to another table instance, such as one produced by DataTable.Clone, counts as
    ''' foreign here and triggers a fresh lookup.
    ''' </summary>
    Public ReadOnly Property ApplicationTriggerIDColumn() As CCCDataColumn
        Get
            If columnApplicationTriggerID Is Nothing OrElse columnApplicationTriggerID.Table IsNot Me Then
                columnApplicationTriggerID = DirectCast(MyBase.FindColumn("ApplicationTriggerID", True), CCCDataColumn)
            End If
            Return columnApplicationTriggerID
        End Get
    End Property

    ''' <summary>
    ''' Categories is text limited to 255 characters. The getter enforces nothing about stored
    ''' values and only supplies the column object.
    ''' </summary>
    Public ReadOnly Property CategoriesColumn() As CCCDataColumn
        Get
            If columnCategories Is Nothing OrElse columnCategories.Table IsNot Me Then
                columnCategories = DirectCast(MyBase.FindColumn("Categories", True), CCCDataColumn)
            End If
            Return columnCategories
        End Get
    End Property

    ''' <summary>
    ''' Unlike the optional columns above, this accessor returns the field as it stands, with no
    ''' lookup fallback. The same holds for the other required columns: Description, IsEnabled,
    ''' IsFixed, PriorityID, TaskOwnerUserID and TriggerTypeID. The result is whatever InitClass
    ''' or the last InitVars left in the field. Because InitVars assigns straight from
    ''' Columns(name), that can be Nothing.
    ''' </summary>
    Public ReadOnly Property ConfiguredTaskIDColumn() As CCCDataColumn
        Get
            Return columnConfiguredTaskID
        End Get
    End Property

    ''' <summary>
    ''' CreatedBy sits at index 8 and is capped at 50 characters. Like every fallback getter, this
    ''' one never creates the column when it is absent and never checks the lookup result before
    ''' caching it.
    ''' </summary>
    Public ReadOnly Property CreatedByColumn() As CCCDataColumn
        Get
            If columnCreatedBy Is Nothing OrElse columnCreatedBy.Table IsNot Me Then
                columnCreatedBy = DirectCast(MyBase.FindColumn("CreatedBy", True), CCCDataColumn)
            End If
            Return columnCreatedBy
        End Get
    End Property

    ''' <summary>
    ''' CreatedDate is Date typed, at index 9, with the same lazy re-resolution as the other
    ''' optional columns, keyed by the literal "CreatedDate".
    ''' </summary>
    Public ReadOnly Property CreatedDateColumn() As CCCDataColumn
        Get
            If columnCreatedDate Is Nothing OrElse columnCreatedDate.Table IsNot Me Then
                columnCreatedDate = DirectCast(MyBase.FindColumn("CreatedDate", True), CCCDataColumn)
            End If
            Return columnCreatedDate
        End Get
    End Property

    ''' <summary>
    ''' DataSourceColumnChanged is the first of four Boolean DataSource flags. Each flag has its own
    ''' cached field and getter and is re-resolved independently of the others.
    ''' </summary>
    Public ReadOnly Property DataSourceColumnChangedColumn() As CCCDataColumn
        Get
            If columnDataSourceColumnChanged Is Nothing OrElse columnDataSourceColumnChanged.Table IsNot Me Then
                columnDataSourceColumnChanged = DirectCast(MyBase.FindColumn("DataSourceColumnChanged", True), CCCDataColumn)
            End If
            Return columnDataSourceColumnChanged
        End Get
    End Property

    ''' <summary>
    ''' This text column, capped at 128 characters, sits at index 11 between DataSourceColumnChanged
    ''' and DataSourceDelete. Nothing in this table links the stored name to the Boolean flag beside
    ''' it.
    ''' </summary>
    Public ReadOnly Property DataSourceColumnNameToCheckForChangeColumn() As CCCDataColumn
        Get
            If columnDataSourceColumnNameToCheckForChange Is Nothing OrElse columnDataSourceColumnNameToCheckForChange.Table IsNot Me Then
                columnDataSourceColumnNameToCheckForChange = DirectCast(MyBase.FindColumn("DataSourceColumnNameToCheckForChange", True), CCCDataColumn)
            End If
            Return columnDataSourceColumnNameToCheckForChange
        End Get
    End Property

    ''' <summary>
    ''' DataSourceDelete is a Boolean flag at index 12. Re-resolving it does not refresh its
    ''' neighbours; each getter repairs only its own field.
    ''' </summary>
    Public ReadOnly Property DataSourceDeleteColumn() As CCCDataColumn
        Get
            If columnDataSourceDelete Is Nothing OrElse columnDataSourceDelete.Table IsNot Me Then
                columnDataSourceDelete = DirectCast(MyBase.FindColumn("DataSourceDelete", True), CCCDataColumn)
            End If
            Return columnDataSourceDelete
        End Get
    End Property

    ''' <summary>
    ''' DataSourceEdit is a Boolean flag at index 13. Its cached field is independent, so a replaced
    ''' DataSourceDelete column does not cause this field to be looked up again.
    ''' </summary>
    Public ReadOnly Property DataSourceEditColumn() As CCCDataColumn
        Get
            If columnDataSourceEdit Is Nothing OrElse columnDataSourceEdit.Table IsNot Me Then
                columnDataSourceEdit = DirectCast(MyBase.FindColumn("DataSourceEdit", True), CCCDataColumn)
            End If
            Return columnDataSourceEdit
        End Get
    End Property

    ''' <summary>
    ''' DataSourceNew is a Boolean flag at index 14, the last of the DataSource group before Delay.
    ''' </summary>
    Public ReadOnly Property DataSourceNewColumn() As CCCDataColumn
        Get
            If columnDataSourceNew Is Nothing OrElse columnDataSourceNew.Table IsNot Me Then
                columnDataSourceNew = DirectCast(MyBase.FindColumn("DataSourceNew", True), CCCDataColumn)
            End If
            Return columnDataSourceNew
        End Get
    End Property

    ''' <summary>
    ''' Delay is a Decimal column at index 15. The getter returns the column, not a value; DBNull
    ''' versus a number is decided per row.
    ''' </summary>
    Public ReadOnly Property DelayColumn() As CCCDataColumn
        Get
            If columnDelay Is Nothing OrElse columnDelay.Table IsNot Me Then
                columnDelay = DirectCast(MyBase.FindColumn("Delay", True), CCCDataColumn)
            End If
            Return columnDelay
        End Get
    End Property

    ''' <summary>
    ''' No lookup fallback, as with ConfiguredTaskIDColumn; the field is returned unchecked.
    ''' </summary>
    Public ReadOnly Property DescriptionColumn() As CCCDataColumn
        Get
            ' This reads the field as it stands. If the last InitVars pass found no column named
            ' "Description", the field is Nothing, and a caller that reads
            ' DescriptionColumn.ColumnName then gets NullReferenceException.
            Return columnDescription
        End Get
    End Property

    ''' <summary>
    ''' DisplayMessageToUseWhenTriggered is Boolean at index 17, an optional column with the usual
    ''' cache-then-lookup logic.
    ''' </summary>
    Public ReadOnly Property DisplayMessageToUseWhenTriggeredColumn() As CCCDataColumn
        Get
            If columnDisplayMessageToUseWhenTriggered Is Nothing OrElse columnDisplayMessageToUseWhenTriggered.Table IsNot Me Then
                columnDisplayMessageToUseWhenTriggered = DirectCast(MyBase.FindColumn("DisplayMessageToUseWhenTriggered", True), CCCDataColumn)
            End If
            Return columnDisplayMessageToUseWhenTriggered
        End Get
    End Property

    ''' <summary>
    ''' Returned straight from the field, with no Table check.
    ''' </summary>
    Public ReadOnly Property IsEnabledColumn() As CCCDataColumn
        Get
            ' Trace: if IsEnabled is removed and re-added while AdditionalMessageText stays in
            ' place, InitVars skips all rebinding. This getter then keeps returning the removed
            ' object, whose Table is Nothing.
            Return columnIsEnabled
        End Get
    End Property

    ''' <summary>
    ''' Returned straight from the field, with no Table check.
    ''' </summary>
    Public ReadOnly Property IsFixedColumn() As CCCDataColumn
        Get
            ' IsFixed, at index 19, is one of the two Boolean columns marked DBIsRequired True.
            ' Its field is refreshed only through InitVars.
            Return columnIsFixed
        End Get
    End Property

    ''' <summary>
    ''' LastExecutedDate opens the group of four LastExecuted columns at indexes 20 to 23. Each
    ''' resolves its own column through the shared fallback pattern.
    ''' </summary>
    Public ReadOnly Property LastExecutedDateColumn() As CCCDataColumn
        Get
            If columnLastExecutedDate Is Nothing OrElse columnLastExecutedDate.Table IsNot Me Then
                columnLastExecutedDate = DirectCast(MyBase.FindColumn("LastExecutedDate", True), CCCDataColumn)
            End If
            Return columnLastExecutedDate
        End Get
    End Property

    ''' <summary>
    ''' LastExecutedDuration is Decimal at index 21. Nothing here relates it to MaxAllowedDuration
    ''' or MaxExpectedDuration; the getter supplies the column only.
    ''' </summary>
    Public ReadOnly Property LastExecutedDurationColumn() As CCCDataColumn
        Get
            If columnLastExecutedDuration Is Nothing OrElse columnLastExecutedDuration.Table IsNot Me Then
                columnLastExecutedDuration = DirectCast(MyBase.FindColumn("LastExecutedDuration", True), CCCDataColumn)
            End If
            Return columnLastExecutedDuration
        End Get
    End Property

    ''' <summary>
    ''' LastExecutedStatus is the widest text column, at 4000 characters. The getter's lookup is
    ''' unaffected by MaxLength, which acts only when values are assigned.
    ''' </summary>
    Public ReadOnly Property LastExecutedStatusColumn() As CCCDataColumn
        Get
            If columnLastExecutedStatus Is Nothing OrElse columnLastExecutedStatus.Table IsNot Me Then
                columnLastExecutedStatus = DirectCast(MyBase.FindColumn("LastExecutedStatus", True), CCCDataColumn)
            End If
            Return columnLastExecutedStatus
        End Get
    End Property

    ''' <summary>
    ''' LastExecutedStatusID is Integer at index 23, paired by name with the LastExecutedStatus
    ''' text. Each of the two is cached and re-resolved on its own.
    ''' </summary>
    Public ReadOnly Property LastExecutedStatusIDColumn() As CCCDataColumn
        Get
            If columnLastExecutedStatusID Is Nothing OrElse columnLastExecutedStatusID.Table IsNot Me Then
                columnLastExecutedStatusID = DirectCast(MyBase.FindColumn("LastExecutedStatusID", True), CCCDataColumn)
            End If
            Return columnLastExecutedStatusID
        End Get
    End Property

    ''' <summary>
    ''' LastModifiedBy is text capped at 50 characters at index 24, re-resolved by name like
    ''' CreatedBy.
    ''' </summary>
    Public ReadOnly Property LastModifiedByColumn() As CCCDataColumn
        Get
            If columnLastModifiedBy Is Nothing OrElse columnLastModifiedBy.Table IsNot Me Then
                columnLastModifiedBy = DirectCast(MyBase.FindColumn("LastModifiedBy", True), CCCDataColumn)
            End If
            Return columnLastModifiedBy
        End Get
    End Property

    ''' <summary>
    ''' LastModifiedDate is Date typed at index 25. The table does not order it against CreatedDate.
    ''' </summary>
    Public ReadOnly Property LastModifiedDateColumn() As CCCDataColumn
        Get
            If columnLastModifiedDate Is Nothing OrElse columnLastModifiedDate.Table IsNot Me Then
                columnLastModifiedDate = DirectCast(MyBase.FindColumn("LastModifiedDate", True), CCCDataColumn)
            End If
            Return columnLastModifiedDate
        End Get
    End Property

    ''' <summary>
    ''' MaxAllowedDuration is Decimal at index 26, resolved through the same fallback as the other
    ''' optional columns.
    ''' </summary>
    Public ReadOnly Property MaxAllowedDurationColumn() As CCCDataColumn
        Get
            If columnMaxAllowedDuration Is Nothing OrElse columnMaxAllowedDuration.Table IsNot Me Then
                columnMaxAllowedDuration = DirectCast(MyBase.FindColumn("MaxAllowedDuration", True), CCCDataColumn)
            End If
            Return columnMaxAllowedDuration
        End Get
    End Property

    ''' <summary>
    ''' MaxExpectedDuration is Decimal at index 27. Its getter and MaxAllowedDurationColumn cache
    ''' separate fields, so replacing one column leaves the other field as it was.
    ''' </summary>
    Public ReadOnly Property MaxExpectedDurationColumn() As CCCDataColumn
        Get
            If columnMaxExpectedDuration Is Nothing OrElse columnMaxExpectedDuration.Table IsNot Me Then
                columnMaxExpectedDuration = DirectCast(MyBase.FindColumn("MaxExpectedDuration", True), CCCDataColumn)
            End If
            Return columnMaxExpectedDuration
        End Get
    End Property

    ''' <summary>
    ''' Priority is text capped at 10 characters. Trace: "High" (4 characters) is stored, while an
    ''' 11-character value throws on assignment, regardless of which column object this getter
    ''' returned.
    ''' </summary>
    Public ReadOnly Property PriorityColumn() As CCCDataColumn
        Get
            If columnPriority Is Nothing OrElse columnPriority.Table IsNot Me Then
                columnPriority = DirectCast(MyBase.FindColumn("Priority", True), CCCDataColumn)
            End If
            Return columnPriority
        End Get
    End Property

    ''' <summary>
    ''' Returned straight from the field; PriorityID is one of the required columns that skip
    ''' the lookup.
    ''' </summary>
    Public ReadOnly Property PriorityIDColumn() As CCCDataColumn
        Get
            ' PriorityID is Integer at index 29. Its field is written only by InitClass and
            ' InitVars, so a replacement column under this name stays invisible here until
            ' InitVars rebinds.
            Return columnPriorityID
        End Get
    End Property

    ''' <summary>
    ''' ScheduleDayOfMonth is Integer at index 30, with the usual fallback getter.
    ''' </summary>
    Public ReadOnly Property ScheduleDayOfMonthColumn() As CCCDataColumn
        Get
            If columnScheduleDayOfMonth Is Nothing OrElse columnScheduleDayOfMonth.Table IsNot Me Then
                columnScheduleDayOfMonth = DirectCast(MyBase.FindColumn("ScheduleDayOfMonth", True), CCCDataColumn)
            End If
            Return columnScheduleDayOfMonth
        End Get
    End Property

    ''' <summary>
    ''' The seven day flags that follow each have their own field and getter. Because columns are
    ''' added in name order, Fri comes first at index 31.
    ''' </summary>
    Public ReadOnly Property ScheduleDayOfWeekFriColumn() As CCCDataColumn
        Get
            If columnScheduleDayOfWeekFri Is Nothing OrElse columnScheduleDayOfWeekFri.Table IsNot Me Then
                columnScheduleDayOfWeekFri = DirectCast(MyBase.FindColumn("ScheduleDayOfWeekFri", True), CCCDataColumn)
            End If
            Return columnScheduleDayOfWeekFri
        End Get
    End Property

    ''' <summary>
    ''' ScheduleDayOfWeekMon sits at index 32, right after Fri, because of alphabetical ordering.
    ''' </summary>
    Public ReadOnly Property ScheduleDayOfWeekMonColumn() As CCCDataColumn
        Get
            If columnScheduleDayOfWeekMon Is Nothing OrElse columnScheduleDayOfWeekMon.Table IsNot Me Then
                columnScheduleDayOfWeekMon = DirectCast(MyBase.FindColumn("ScheduleDayOfWeekMon", True), CCCDataColumn)
            End If
            Return columnScheduleDayOfWeekMon
        End Get
    End Property

    ''' <summary>
    ''' ScheduleDayOfWeekSat is at index 33.
    ''' </summary>
    Public ReadOnly Property ScheduleDayOfWeekSatColumn() As CCCDataColumn
        Get
            If columnScheduleDayOfWeekSat Is Nothing OrElse columnScheduleDayOfWeekSat.Table IsNot Me Then
                columnScheduleDayOfWeekSat = DirectCast(MyBase.FindColumn("ScheduleDayOfWeekSat", True), CCCDataColumn)
            End If
            Return columnScheduleDayOfWeekSat
        End Get
    End Property

    ''' <summary>
    ''' ScheduleDayOfWeekSun is at index 34.
    ''' </summary>
    Public ReadOnly Property ScheduleDayOfWeekSunColumn() As CCCDataColumn
        Get
            If columnScheduleDayOfWeekSun Is Nothing OrElse columnScheduleDayOfWeekSun.Table IsNot Me Then
                columnScheduleDayOfWeekSun = DirectCast(MyBase.FindColumn("ScheduleDayOfWeekSun", True), CCCDataColumn)
            End If
            Return columnScheduleDayOfWeekSun
        End Get
    End Property

    ''' <summary>
    ''' ScheduleDayOfWeekThu is at index 35.
    ''' </summary>
    Public ReadOnly Property ScheduleDayOfWeekThuColumn() As CCCDataColumn
        Get
            If columnScheduleDayOfWeekThu Is Nothing OrElse columnScheduleDayOfWeekThu.Table IsNot Me Then
                columnScheduleDayOfWeekThu = DirectCast(MyBase.FindColumn("ScheduleDayOfWeekThu", True), CCCDataColumn)
            End If
            Return columnScheduleDayOfWeekThu
        End Get
    End Property

    ''' <summary>
    ''' ScheduleDayOfWeekTue is at index 36.
    ''' </summary>
    Public ReadOnly Property ScheduleDayOfWeekTueColumn() As CCCDataColumn
        Get
            If columnScheduleDayOfWeekTue Is Nothing OrElse columnScheduleDayOfWeekTue.Table IsNot Me Then
                columnScheduleDayOfWeekTue = DirectCast(MyBase.FindColumn("ScheduleDayOfWeekTue", True), CCCDataColumn)
            End If
            Return columnScheduleDayOfWeekTue
        End Get
    End Property

    ''' <summary>
    ''' ScheduleDayOfWeekWed closes the day flags at index 37.
    ''' </summary>
    Public ReadOnly Property ScheduleDayOfWeekWedColumn() As CCCDataColumn
        Get
            If columnScheduleDayOfWeekWed Is Nothing OrElse columnScheduleDayOfWeekWed.Table IsNot Me Then
                columnScheduleDayOfWeekWed = DirectCast(MyBase.FindColumn("ScheduleDayOfWeekWed", True), CCCDataColumn)
            End If
            Return columnScheduleDayOfWeekWed
        End Get
    End Property

    ''' <summary>
    ''' ScheduleDescription is text capped at 255 characters, the same cap as Categories.
    ''' </summary>
    Public ReadOnly Property ScheduleDescriptionColumn() As CCCDataColumn
        Get
            If columnScheduleDescription Is Nothing OrElse columnScheduleDescription.Table IsNot Me Then
                columnScheduleDescription = DirectCast(MyBase.FindColumn("ScheduleDescription", True), CCCDataColumn)
            End If
            Return columnScheduleDescription
        End Get
    End Property

    ''' <summary>
    ''' ScheduleEndTime is at index 39, ahead of ScheduleStartTime at 44, because the Add calls
    ''' follow alphabetical name order rather than schedule order.
    ''' </summary>
    Public ReadOnly Property ScheduleEndTimeColumn() As CCCDataColumn
        Get
            If columnScheduleEndTime Is Nothing OrElse columnScheduleEndTime.Table IsNot Me Then
                columnScheduleEndTime = DirectCast(MyBase.FindColumn("ScheduleEndTime", True), CCCDataColumn)
            End If
            Return columnScheduleEndTime
        End Get
    End Property

    ''' <summary>
    ''' ScheduleFrequency is Integer at index 40. No link between it and the ScheduleFrequencyUnits
    ''' columns is enforced here.
    ''' </summary>
    Public ReadOnly Property ScheduleFrequencyColumn() As CCCDataColumn
        Get
            If columnScheduleFrequency Is Nothing OrElse columnScheduleFrequency.Table IsNot Me Then
                columnScheduleFrequency = DirectCast(MyBase.FindColumn("ScheduleFrequency", True), CCCDataColumn)
            End If
            Return columnScheduleFrequency
        End Get
    End Property

    ''' <summary>
    ''' ScheduleFrequencyDescription is text capped at 128 characters, at index 41.
    ''' </summary>
    Public ReadOnly Property ScheduleFrequencyDescriptionColumn() As CCCDataColumn
        Get
            If columnScheduleFrequencyDescription Is Nothing OrElse columnScheduleFrequencyDescription.Table IsNot Me Then
                columnScheduleFrequencyDescription = DirectCast(MyBase.FindColumn("ScheduleFrequencyDescription", True), CCCDataColumn)
            End If
            Return columnScheduleFrequencyDescription
        End Get
    End Property

    ''' <summary>
    ''' ScheduleFrequencyUnits is text capped at 10 characters, at index 42.
    ''' </summary>
    Public ReadOnly Property ScheduleFrequencyUnitsColumn() As CCCDataColumn
        Get
            If columnScheduleFrequencyUnits Is Nothing OrElse columnScheduleFrequencyUnits.Table IsNot Me Then
                columnScheduleFrequencyUnits = DirectCast(MyBase.FindColumn("ScheduleFrequencyUnits", True), CCCDataColumn)
            End If
            Return columnScheduleFrequencyUnits
        End Get
    End Property

    ''' <summary>
    ''' ScheduleFrequencyUnitsID is Integer at index 43. It is re-resolved separately from its text
    ''' counterpart.
    ''' </summary>
    Public ReadOnly Property ScheduleFrequencyUnitsIDColumn() As CCCDataColumn
        Get
            If columnScheduleFrequencyUnitsID Is Nothing OrElse columnScheduleFrequencyUnitsID.Table IsNot Me Then
                columnScheduleFrequencyUnitsID = DirectCast(MyBase.FindColumn("ScheduleFrequencyUnitsID", True), CCCDataColumn)
            End If
            Return columnScheduleFrequencyUnitsID
        End Get
    End Property

    ''' <summary>
    ''' ScheduleStartTime is Date at index 44, re-resolved by name like ScheduleEndTime.
    ''' </summary>
    Public ReadOnly Property ScheduleStartTimeColumn() As CCCDataColumn
        Get
            If columnScheduleStartTime Is Nothing OrElse columnScheduleStartTime.Table IsNot Me Then
                columnScheduleStartTime = DirectCast(MyBase.FindColumn("ScheduleStartTime", True), CCCDataColumn)
            End If
            Return columnScheduleStartTime
        End Get
    End Property

    ''' <summary>
    ''' ScheduleType is text capped at 10 characters, at index 45.
    ''' </summary>
    Public ReadOnly Property ScheduleTypeColumn() As CCCDataColumn
        Get
            If columnScheduleType Is Nothing OrElse columnScheduleType.Table IsNot Me Then
                columnScheduleType = DirectCast(MyBase.FindColumn("ScheduleType", True), CCCDataColumn)
            End If
            Return columnScheduleType
        End Get
    End Property

    ''' <summary>
    ''' ScheduleTypeID is Integer at index 46, with the usual fallback.
    ''' </summary>
    Public ReadOnly Property ScheduleTypeIDColumn() As CCCDataColumn
        Get
            If columnScheduleTypeID Is Nothing OrElse columnScheduleTypeID.Table IsNot Me Then
                columnScheduleTypeID = DirectCast(MyBase.FindColumn("ScheduleTypeID", True), CCCDataColumn)
            End If
            Return columnScheduleTypeID
        End Get
    End Property

    ''' <summary>
    ''' ScreenContext is text capped at 1000 characters, at index 47.
    ''' </summary>
    Public ReadOnly Property ScreenContextColumn() As CCCDataColumn
        Get
            If columnScreenContext Is Nothing OrElse columnScreenContext.Table IsNot Me Then
                columnScreenContext = DirectCast(MyBase.FindColumn("ScreenContext", True), CCCDataColumn)
            End If
            Return columnScreenContext
        End Get
    End Property

    ''' <summary>
    ''' TaskExpires is Date at index 48. A row can leave it DBNull, so readers of the value must
    ''' handle DBNull.
    ''' </summary>
    Public ReadOnly Property TaskExpiresColumn() As CCCDataColumn
        Get
            If columnTaskExpires Is Nothing OrElse columnTaskExpires.Table IsNot Me Then
                columnTaskExpires = DirectCast(MyBase.FindColumn("TaskExpires", True), CCCDataColumn)
            End If
            Return columnTaskExpires
        End Get
    End Property

    ''' <summary>
    ''' TaskOwnerFirstNames is text capped at 50 characters, at index 49.
    ''' </summary>
    Public ReadOnly Property TaskOwnerFirstNamesColumn() As CCCDataColumn
        Get
            If columnTaskOwnerFirstNames Is Nothing OrElse columnTaskOwnerFirstNames.Table IsNot Me Then
                columnTaskOwnerFirstNames = DirectCast(MyBase.FindColumn("TaskOwnerFirstNames", True), CCCDataColumn)
            End If
            Return columnTaskOwnerFirstNames
        End Get
    End Property

    ''' <summary>
    ''' TaskOwnerName, at index 50, allows 101 characters. Nothing in this table derives it from the
    ''' first-names and surname columns.
    ''' </summary>
    Public ReadOnly Property TaskOwnerNameColumn() As CCCDataColumn
        Get
            If columnTaskOwnerName Is Nothing OrElse columnTaskOwnerName.Table IsNot Me Then
                columnTaskOwnerName = DirectCast(MyBase.FindColumn("TaskOwnerName", True), CCCDataColumn)
            End If
            Return columnTaskOwnerName
        End Get
    End Property

    ''' <summary>
    ''' TaskOwnerSurname is text capped at 50 characters, at index 51.
    ''' </summary>
    Public ReadOnly Property TaskOwnerSurnameColumn() As CCCDataColumn
        Get
            If columnTaskOwnerSurname Is Nothing OrElse columnTaskOwnerSurname.Table IsNot Me Then
                columnTaskOwnerSurname = DirectCast(MyBase.FindColumn("TaskOwnerSurname", True), CCCDataColumn)
            End If
            Return columnTaskOwnerSurname
        End Get
    End Property

    ''' <summary>
    ''' Returned straight from the field; a stale or missing TaskOwnerUserID column is not
    ''' re-resolved here.
    ''' </summary>
    Public ReadOnly Property TaskOwnerUserIDColumn() As CCCDataColumn
        Get
            ' TaskOwnerUserID, at index 52, is one of the two Guid columns marked DBIsRequired
            ' True. Like ConfiguredTaskID, its getter does no re-resolution.
            Return columnTaskOwnerUserID
        End Get
    End Property

    ''' <summary>
    ''' TriggerAfterFilterDataViewID is a Guid column at index 53, resolved through the fallback
    ''' pattern.
    ''' </summary>
    Public ReadOnly Property TriggerAfterFilterDataViewIDColumn() As CCCDataColumn
        Get
            If columnTriggerAfterFilterDataViewID Is Nothing OrElse columnTriggerAfterFilterDataViewID.Table IsNot Me Then
                columnTriggerAfterFilterDataViewID = DirectCast(MyBase.FindColumn("TriggerAfterFilterDataViewID", True), CCCDataColumn)
            End If
            Return columnTriggerAfterFilterDataViewID
        End Get
    End Property

    ''' <summary>
    ''' TriggerDataSource is text capped at 128 characters, at index 54.
    ''' </summary>
    Public ReadOnly Property TriggerDataSourceColumn() As CCCDataColumn
        Get
            If columnTriggerDataSource Is Nothing OrElse columnTriggerDataSource.Table IsNot Me Then
                columnTriggerDataSource = DirectCast(MyBase.FindColumn("TriggerDataSource", True), CCCDataColumn)
            End If
            Return columnTriggerDataSource
        End Get
    End Property

    ''' <summary>
    ''' TriggerDataSourceID is a Guid column at index 55. It is re-resolved independently of the
    ''' TriggerDataSource text.
    ''' </summary>
    Public ReadOnly Property TriggerDataSourceIDColumn() As CCCDataColumn
        Get
            If columnTriggerDataSourceID Is Nothing OrElse columnTriggerDataSourceID.Table IsNot Me Then
                columnTriggerDataSourceID = DirectCast(MyBase.FindColumn("TriggerDataSourceID", True), CCCDataColumn)
            End If
            Return columnTriggerDataSourceID
        End Get
    End Property

    ''' <summary>
    ''' TriggerFilterDataViewID is a Guid column at index 56, separate from
    ''' TriggerAfterFilterDataViewID at 53.
    ''' </summary>
    Public ReadOnly Property TriggerFilterDataViewIDColumn() As CCCDataColumn
        Get
            If columnTriggerFilterDataViewID Is Nothing OrElse columnTriggerFilterDataViewID.Table IsNot Me Then
                columnTriggerFilterDataViewID = DirectCast(MyBase.FindColumn("TriggerFilterDataViewID", True), CCCDataColumn)
            End If
            Return columnTriggerFilterDataViewID
        End Get
    End Property

    ''' <summary>
    ''' TriggerType is text capped at 20 characters, at index 57.
    ''' </summary>
    Public ReadOnly Property TriggerTypeColumn() As CCCDataColumn
        Get
            If columnTriggerType Is Nothing OrElse columnTriggerType.Table IsNot Me Then
                columnTriggerType = DirectCast(MyBase.FindColumn("TriggerType", True), CCCDataColumn)
            End If
            Return columnTriggerType
        End Get
    End Property

    ''' <summary>
    ''' Returned straight from the field, with no Table check, like the other required columns.
    ''' </summary>
    Public ReadOnly Property TriggerTypeIDColumn() As CCCDataColumn
        Get
            ' TriggerTypeID is the last column, at index 58. If InitVars found no column by this
            ' name, this returns Nothing.
            Return columnTriggerTypeID
        End Get
    End Property

    ''' <summary>
    ''' Rebinds every field to the column of the same name in this table's collection. It then
    ''' re-applies DataSourceColumnID, ColumnType and DBIsRequired. The whole block depends on
    ''' AdditionalMessageText alone: while that column still belongs to this table, no field is
    ''' touched. So the call at the end of InitClass, where every column was just added here,
    ''' changes nothing. Precondition: columnAdditionalMessageText must be set before this runs,
    ''' since the test reads its Table property.
    ''' </summary>
    Public Overrides Sub InitVars()
        If Me.columnAdditionalMessageText.Table IsNot Me Then
            ' Columns(name) returns Nothing when no column has that name. A missing column
            ' therefore leaves its field Nothing and its metadata unset, which is why every
            ' block below first checks for Nothing.
            Me.columnAdditionalMessageText = DirectCast(MyBase.Columns("AdditionalMessageText"), CCCDataColumn)
            If (Not (Me.columnAdditionalMessageText) Is Nothing) Then
                ' Must equal the Guid passed for AdditionalMessageText in InitClass. Each
                ' block below repeats the Guid of its column in InitClass.
                Me.columnAdditionalMessageText.DataSourceColumnID = New System.Guid("5b060709-a66e-43e1-9fb6-456e6aa6104e")
                ' Every one of the 59 blocks in this method assigns ColumnType.DBColumn, the same
                ' value InitClass sets, whatever the column's CLR type.
                Me.columnAdditionalMessageText.ColumnType = ColumnType.DBColumn
                ' MaxLength and AllowDBNull are not re-applied in this method. A rebound
                ' column keeps whatever values it already carries.
                Me.columnAdditionalMessageText.DBIsRequired = False
            End If
            ' Blocks run in the same order as the Columns.Add calls in InitClass. An exception in
            ' one block, such as InvalidCastException from a same-named column that is not a
            ' CCCDataColumn, leaves the fields before it rebound and the fields after it pointing
            ' at the old columns.
            Me.columnAlertLevel = DirectCast(MyBase.Columns("AlertLevel"), CCCDataColumn)
            If (Not (Me.columnAlertLevel) Is Nothing) Then
                Me.columnAlertLevel.DataSourceColumnID = New System.Guid("eb205f70-2112-48ed-b717-693ea39a4228")
                ' ColumnType is a classification separate from the CLR type given in
                ' InitClass. AlertLevel holds String and is classed Lookup, while AlertLevelID
                ' holds Integer and is classed String.
                Me.columnAlertLevel.ColumnType = ColumnType.DBColumn
                Me.columnAlertLevel.DBIsRequired = False
            End If
            ' AlertLevelID is rebound independently of AlertLevel. If only one of the pair exists
            ' under its name, only that field ends up non-Nothing.
            Me.columnAlertLevelID = DirectCast(MyBase.Columns("AlertLevelID"), CCCDataColumn)
            If (Not (Me.columnAlertLevelID) Is Nothing) Then
                Me.columnAlertLevelID.DataSourceColumnID = New System.Guid("1919b770-5073-43d6-8421-e8fad4de588d")
                Me.columnAlertLevelID.ColumnType = ColumnType.DBColumn
                Me.columnAlertLevelID.DBIsRequired = False
            End If
            Me.columnApplicationTrigger = DirectCast(MyBase.Columns("ApplicationTrigger"), CCCDataColumn)
            If (Not (Me.columnApplicationTrigger) Is Nothing) Then
                Me.columnApplicationTrigger.DataSourceColumnID = New System.Guid("cc4d6eb6-b281-48f5-9370-f425feb946f5")
                ' ApplicationTrigger is classed ForeignString. The same class is given to
                ' TaskOwnerFirstNames, TaskOwnerSurname and TriggerDataSource.
                Me.columnApplicationTrigger.ColumnType = ColumnType.DBColumn
                Me.columnApplicationTrigger.DBIsRequired = False
            End If
            Me.columnApplicationTriggerDatabase = DirectCast(MyBase.Columns("ApplicationTriggerDatabase"), CCCDataColumn)
            If (Not (Me.columnApplicationTriggerDatabase) Is Nothing) Then
                Me.columnApplicationTriggerDatabase.DataSourceColumnID = New System.Guid("40dcbede-92b1-485e-8e6f-24f5e701f0fe")
                Me.columnApplicationTriggerDatabase.ColumnType = ColumnType.DBColumn
                Me.columnApplicationTriggerDatabase.DBIsRequired = False
            End If
            Me.columnApplicationTriggerID = DirectCast(MyBase.Columns("ApplicationTriggerID"), CCCDataColumn)
            If (Not (Me.columnApplicationTriggerID) Is Nothing) Then
                Me.columnApplicationTriggerID.DataSourceColumnID = New System.Guid("d7909bce-ef78-4924-9486-9b0da86b19b4")
                Me.columnApplicationTriggerID.ColumnType = ColumnType.DBColumn
                Me.columnApplicationTriggerID.DBIsRequired = False
            End If
            Me.columnCategories = DirectCast(MyBase.Columns("Categories"), CCCDataColumn)
            ' Trace: if Categories had been removed, Columns("Categories") returns Nothing, this
            ' block is skipped, and CategoriesColumn later falls back to FindColumn on its own
            ' read.
            If (Not (Me.columnCategories) Is Nothing) Then
                Me.columnCategories.DataSourceColumnID = New System.Guid("9b978531-cae0-4e8d-a905-9c4711ef7ba9")
                Me.columnCategories.ColumnType = ColumnType.DBColumn
                Me.columnCategories.DBIsRequired = False
            End If
            ' Rebinding this field leaves the primary-key constraint untouched; the constraint
            ' still refers to the column object it was created with in InitClass.
            Me.columnConfiguredTaskID = DirectCast(MyBase.Columns("ConfiguredTaskID"), CCCDataColumn)
            If (Not (Me.columnConfiguredTaskID) Is Nothing) Then
                Me.columnConfiguredTaskID.DataSourceColumnID = New System.Guid("506b5101-c7be-49b7-b213-bd44196e7ceb")
                Me.columnConfiguredTaskID.ColumnType = ColumnType.DBColumn
                ' Together with Description, IsEnabled, IsFixed, PriorityID, TaskOwnerUserID
                ' and TriggerTypeID, this is one of the seven columns marked DBIsRequired
                ' True. All other columns are False.
                Me.columnConfiguredTaskID.DBIsRequired = True
            End If
            Me.columnCreatedBy = DirectCast(MyBase.Columns("CreatedBy"), CCCDataColumn)
            If (Not (Me.columnCreatedBy) Is Nothing) Then
                Me.columnCreatedBy.DataSourceColumnID = New System.Guid("979d8a51-e338-4ba0-86c3-d463c07fe47c")
                Me.columnCreatedBy.ColumnType = ColumnType.DBColumn
                Me.columnCreatedBy.DBIsRequired = False
            End If
            Me.columnCreatedDate = DirectCast(MyBase.Columns("CreatedDate"), CCCDataColumn)
            If (Not (Me.columnCreatedDate) Is Nothing) Then
                Me.columnCreatedDate.DataSourceColumnID = New System.Guid("d8e67c87-c890-4634-a50a-a90e9f12898c")
                Me.columnCreatedDate.ColumnType = ColumnType.DBColumn
                Me.columnCreatedDate.DBIsRequired = False
            End If
            Me.columnDataSourceColumnChanged = DirectCast(MyBase.Columns("DataSourceColumnChanged"), CCCDataColumn)
            If (Not (Me.columnDataSourceColumnChanged) Is Nothing) Then
                Me.columnDataSourceColumnChanged.DataSourceColumnID = New System.Guid("f3c3b757-3b33-4795-be6f-cb1d55751493")
                Me.columnDataSourceColumnChanged.ColumnType = ColumnType.DBColumn
                Me.columnDataSourceColumnChanged.DBIsRequired = False
            End If
            Me.columnDataSourceColumnNameToCheckForChange = DirectCast(MyBase.Columns("DataSourceColumnNameToCheckForChange"), CCCDataColumn)
            If (Not (Me.columnDataSourceColumnNameToCheckForChange) Is Nothing) Then
                Me.columnDataSourceColumnNameToCheckForChange.DataSourceColumnID = New System.Guid("e0995bc4-5e2c-4436-b11a-a453f273f905")
                Me.columnDataSourceColumnNameToCheckForChange.ColumnType = ColumnType.DBColumn
                Me.columnDataSourceColumnNameToCheckForChange.DBIsRequired = False
            End If
            Me.columnDataSourceDelete = DirectCast(MyBase.Columns("DataSourceDelete"), CCCDataColumn)
            If (Not (Me.columnDataSourceDelete) Is Nothing) Then
                Me.columnDataSourceDelete.DataSourceColumnID = New System.Guid("4455cd76-5c19-44c3-a6a0-21469874d6a8")
                Me.columnDataSourceDelete.ColumnType = ColumnType.DBColumn
                Me.columnDataSourceDelete.DBIsRequired = False
            End If
            Me.columnDataSourceEdit = DirectCast(MyBase.Columns("DataSourceEdit"), CCCDataColumn)
            If (Not (Me.columnDataSourceEdit) Is Nothing) Then
                Me.columnDataSourceEdit.DataSourceColumnID = New System.Guid("57858f67-259d-434a-be46-cc7fe475159e")
                Me.columnDataSourceEdit.ColumnType = ColumnType.DBColumn
                Me.columnDataSourceEdit.DBIsRequired = False
            End If
            Me.columnDataSourceNew = DirectCast(MyBase.Columns("DataSourceNew"), CCCDataColumn)
            If (Not (Me.columnDataSourceNew) Is Nothing) Then
                Me.columnDataSourceNew.DataSourceColumnID = New System.Guid("2854e6d6-7df1-44ee-beaa-1ef13141f1ff")
                Me.columnDataSourceNew.ColumnType = ColumnType.DBColumn
                Me.columnDataSourceNew.DBIsRequired = False
            End If
            ' Columns(name) matches names case-insensitively when no exact-case match exists, so a
            ' column added as "delay" would also be bound here.
            Me.columnDelay = DirectCast(MyBase.Columns("Delay"), CCCDataColumn)
            If (Not (Me.columnDelay) Is Nothing) Then
                Me.columnDelay.DataSourceColumnID = New System.Guid("f632c478-6138-42f7-a06a-6e81c5641499")
                Me.columnDelay.ColumnType = ColumnType.DBColumn
                Me.columnDelay.DBIsRequired = False
            End If
            ' Because DescriptionColumn has no fallback, this assignment is the only path by which
            ' its getter can pick up a replacement column.
            Me.columnDescription = DirectCast(MyBase.Columns("Description"), CCCDataColumn)
            If (Not (Me.columnDescription) Is Nothing) Then
                Me.columnDescription.DataSourceColumnID = New System.Guid("c1361e42-86e1-4ef0-b530-22262a32ca1b")
                Me.columnDescription.ColumnType = ColumnType.DBColumn
                ' DBIsRequired True is written onto whatever column now has this name, even a
                ' replacement that arrived with other settings.
                Me.columnDescription.DBIsRequired = True
            End If
            Me.columnDisplayMessageToUseWhenTriggered = DirectCast(MyBase.Columns("DisplayMessageToUseWhenTriggered"), CCCDataColumn)
            If (Not (Me.columnDisplayMessageToUseWhenTriggered) Is Nothing) Then
                Me.columnDisplayMessageToUseWhenTriggered.DataSourceColumnID = New System.Guid("1d3fa69e-9851-453a-b418-7bd029ac2ce5")
                Me.columnDisplayMessageToUseWhenTriggered.ColumnType = ColumnType.DBColumn
                Me.columnDisplayMessageToUseWhenTriggered.DBIsRequired = False
            End If
            ' As with Description, IsEnabledColumn sees a replacement column only after this line
            ' runs.
            Me.columnIsEnabled = DirectCast(MyBase.Columns("IsEnabled"), CCCDataColumn)
            If (Not (Me.columnIsEnabled) Is Nothing) Then
                Me.columnIsEnabled.DataSourceColumnID = New System.Guid("3b4113f3-f713-41e5-98f4-68b7014034e5")
                Me.columnIsEnabled.ColumnType = ColumnType.DBColumn
                Me.columnIsEnabled.DBIsRequired = True
            End If
            Me.columnIsFixed = DirectCast(MyBase.Columns("IsFixed"), CCCDataColumn)
            If (Not (Me.columnIsFixed) Is Nothing) Then
                Me.columnIsFixed.DataSourceColumnID = New System.Guid("5d466f41-7fa4-445d-bb9e-97aba749fca1")
                Me.columnIsFixed.ColumnType = ColumnType.DBColumn
                Me.columnIsFixed.DBIsRequired = True
            End If
            Me.columnLastExecutedDate = DirectCast(MyBase.Columns("LastExecutedDate"), CCCDataColumn)
            If (Not (Me.columnLastExecutedDate) Is Nothing) Then
                Me.columnLastExecutedDate.DataSourceColumnID = New System.Guid("88c53078-9f33-4a2c-8966-377a76e0b6e2")
                ' All four LastExecuted columns are classed Lookup, whatever their CLR type:
                ' Date, Decimal, String and Integer.
                Me.columnLastExecutedDate.ColumnType = ColumnType.DBColumn
                Me.columnLastExecutedDate.DBIsRequired = False
            End If
            Me.columnLastExecutedDuration = DirectCast(MyBase.Columns("LastExecutedDuration"), CCCDataColumn)
            If (Not (Me.columnLastExecutedDuration) Is Nothing) Then
                Me.columnLastExecutedDuration.DataSourceColumnID = New System.Guid("3b1ab27c-59ad-4f1b-9395-1047f0ed7dc1")
                Me.columnLastExecutedDuration.ColumnType = ColumnType.DBColumn
                Me.columnLastExecutedDuration.DBIsRequired = False
            End If
            Me.columnLastExecutedStatus = DirectCast(MyBase.Columns("LastExecutedStatus"), CCCDataColumn)
            If (Not (Me.columnLastExecutedStatus) Is Nothing) Then
                Me.columnLastExecutedStatus.DataSourceColumnID = New System.Guid("bb635259-f358-43b0-9c98-f6b07bf58694")
                Me.columnLastExecutedStatus.ColumnType = ColumnType.DBColumn
                Me.columnLastExecutedStatus.DBIsRequired = False
            End If
            Me.columnLastExecutedStatusID = DirectCast(MyBase.Columns("LastExecutedStatusID"), CCCDataColumn)
            If (Not (Me.columnLastExecutedStatusID) Is Nothing) Then
                Me.columnLastExecutedStatusID.DataSourceColumnID = New System.Guid("ef72727e-d8c8-41fe-b0bf-3194d8ab07a8")
                ' LastExecutedStatusID is classed Lookup. The other ID columns (AlertLevelID,
                ' PriorityID, ScheduleTypeID, ScheduleFrequencyUnitsID, TriggerTypeID) are
                ' classed String.
                Me.columnLastExecutedStatusID.ColumnType = ColumnType.DBColumn
                Me.columnLastExecutedStatusID.DBIsRequired = False
            End If
            Me.columnLastModifiedBy = DirectCast(MyBase.Columns("LastModifiedBy"), CCCDataColumn)
            If (Not (Me.columnLastModifiedBy) Is Nothing) Then
                Me.columnLastModifiedBy.DataSourceColumnID = New System.Guid("9afbf597-cf2d-457f-b9d4-7aeebc7e565e")
                Me.columnLastModifiedBy.ColumnType = ColumnType.DBColumn
                Me.columnLastModifiedBy.DBIsRequired = False
            End If
            Me.columnLastModifiedDate = DirectCast(MyBase.Columns("LastModifiedDate"), CCCDataColumn)
            If (Not (Me.columnLastModifiedDate) Is Nothing) Then
                Me.columnLastModifiedDate.DataSourceColumnID = New System.Guid("b2695998-7724-4bf0-bde9-17e2e3601703")
                Me.columnLastModifiedDate.ColumnType = ColumnType.DBColumn
                Me.columnLastModifiedDate.DBIsRequired = False
            End If
            Me.columnMaxAllowedDuration = DirectCast(MyBase.Columns("MaxAllowedDuration"), CCCDataColumn)
            If (Not (Me.columnMaxAllowedDuration) Is Nothing) Then
                Me.columnMaxAllowedDuration.DataSourceColumnID = New System.Guid("f0dfd05d-033f-4dd2-beea-0e55a7574caa")
                Me.columnMaxAllowedDuration.ColumnType = ColumnType.DBColumn
                Me.columnMaxAllowedDuration.DBIsRequired = False
            End If
            Me.columnMaxExpectedDuration = DirectCast(MyBase.Columns("MaxExpectedDuration"), CCCDataColumn)
            If (Not (Me.columnMaxExpectedDuration) Is Nothing) Then
                Me.columnMaxExpectedDuration.DataSourceColumnID = New System.Guid("b5103f46-742a-41f9-ad4c-6d1b9d3d873a")
                Me.columnMaxExpectedDuration.ColumnType = ColumnType.DBColumn
                Me.columnMaxExpectedDuration.DBIsRequired = False
            End If
            Me.columnPriority = DirectCast(MyBase.Columns("Priority"), CCCDataColumn)
            If (Not (Me.columnPriority) Is Nothing) Then
                Me.columnPriority.DataSourceColumnID = New System.Guid("5b166e10-0923-488b-9d11-6d372cd0231b")
                Me.columnPriority.ColumnType = ColumnType.DBColumn
                Me.columnPriority.DBIsRequired = False
            End If
            ' Of the Integer ID columns, only PriorityID and TriggerTypeID are re-marked
            ' DBIsRequired True. AlertLevelID, LastExecutedStatusID, ScheduleFrequencyUnitsID and
            ' ScheduleTypeID stay False.
            Me.columnPriorityID = DirectCast(MyBase.Columns("PriorityID"), CCCDataColumn)
            If (Not (Me.columnPriorityID) Is Nothing) Then
                Me.columnPriorityID.DataSourceColumnID = New System.Guid("fbdf1496-5cf4-466e-b73d-3ba885518708")
                Me.columnPriorityID.ColumnType = ColumnType.DBColumn
                Me.columnPriorityID.DBIsRequired = True
            End If
            Me.columnScheduleDayOfMonth = DirectCast(MyBase.Columns("ScheduleDayOfMonth"), CCCDataColumn)
            If (Not (Me.columnScheduleDayOfMonth) Is Nothing) Then
                Me.columnScheduleDayOfMonth.DataSourceColumnID = New System.Guid("138a8cd9-0f6c-401e-a251-5739ddbe5a88")
                Me.columnScheduleDayOfMonth.ColumnType = ColumnType.DBColumn
                Me.columnScheduleDayOfMonth.DBIsRequired = False
            End If
            ' The seven day-flag blocks all write DBIsRequired False. A rebound day column
            ' therefore never becomes required through this method.
            Me.columnScheduleDayOfWeekFri = DirectCast(MyBase.Columns("ScheduleDayOfWeekFri"), CCCDataColumn)
            If (Not (Me.columnScheduleDayOfWeekFri) Is Nothing) Then
                Me.columnScheduleDayOfWeekFri.DataSourceColumnID = New System.Guid("7d002fa5-8af6-457e-afef-95345d904037")
                Me.columnScheduleDayOfWeekFri.ColumnType = ColumnType.DBColumn
                Me.columnScheduleDayOfWeekFri.DBIsRequired = False
            End If
            Me.columnScheduleDayOfWeekMon = DirectCast(MyBase.Columns("ScheduleDayOfWeekMon"), CCCDataColumn)
            If (Not (Me.columnScheduleDayOfWeekMon) Is Nothing) Then
                Me.columnScheduleDayOfWeekMon.DataSourceColumnID = New System.Guid("d77fdef7-6e0b-4cff-b6cd-faa2b1de41b9")
                Me.columnScheduleDayOfWeekMon.ColumnType = ColumnType.DBColumn
                Me.columnScheduleDayOfWeekMon.DBIsRequired = False
            End If
            Me.columnScheduleDayOfWeekSat = DirectCast(MyBase.Columns("ScheduleDayOfWeekSat"), CCCDataColumn)
            If (Not (Me.columnScheduleDayOfWeekSat) Is Nothing) Then
                Me.columnScheduleDayOfWeekSat.DataSourceColumnID = New System.Guid("c35651fc-8b5c-46d9-8e6a-7970a05cb906")
                Me.columnScheduleDayOfWeekSat.ColumnType = ColumnType.DBColumn
                Me.columnScheduleDayOfWeekSat.DBIsRequired = False
            End If
            Me.columnScheduleDayOfWeekSun = DirectCast(MyBase.Columns("ScheduleDayOfWeekSun"), CCCDataColumn)
            If (Not (Me.columnScheduleDayOfWeekSun) Is Nothing) Then
                Me.columnScheduleDayOfWeekSun.DataSourceColumnID = New System.Guid("aad57457-ade0-4719-b09a-9594fc4ebe62")
                Me.columnScheduleDayOfWeekSun.ColumnType = ColumnType.DBColumn
                Me.columnScheduleDayOfWeekSun.DBIsRequired = False
            End If
            Me.columnScheduleDayOfWeekThu = DirectCast(MyBase.Columns("ScheduleDayOfWeekThu"), CCCDataColumn)
            If (Not (Me.columnScheduleDayOfWeekThu) Is Nothing) Then
                Me.columnScheduleDayOfWeekThu.DataSourceColumnID = New System.Guid("83a199c5-da07-4c27-bd5e-765a496ffb6f")
                Me.columnScheduleDayOfWeekThu.ColumnType = ColumnType.DBColumn
                Me.columnScheduleDayOfWeekThu.DBIsRequired = False
            End If
            Me.columnScheduleDayOfWeekTue = DirectCast(MyBase.Columns("ScheduleDayOfWeekTue"), CCCDataColumn)
            If (Not (Me.columnScheduleDayOfWeekTue) Is Nothing) Then
                Me.columnScheduleDayOfWeekTue.DataSourceColumnID = New System.Guid("753c5162-a44c-4ff7-b82c-8484c64bb3a5")
                Me.columnScheduleDayOfWeekTue.ColumnType = ColumnType.DBColumn
                Me.columnScheduleDayOfWeekTue.DBIsRequired = False
            End If
            Me.columnScheduleDayOfWeekWed = DirectCast(MyBase.Columns("ScheduleDayOfWeekWed"), CCCDataColumn)
            If (Not (Me.columnScheduleDayOfWeekWed) Is Nothing) Then
                Me.columnScheduleDayOfWeekWed.DataSourceColumnID = New System.Guid("bca56c28-4bcd-4f8d-8a99-09f49d10f36c")
                Me.columnScheduleDayOfWeekWed.ColumnType = ColumnType.DBColumn
                Me.columnScheduleDayOfWeekWed.DBIsRequired = False
            End If
            Me.columnScheduleDescription = DirectCast(MyBase.Columns("ScheduleDescription"), CCCDataColumn)
            If (Not (Me.columnScheduleDescription) Is Nothing) Then
                Me.columnScheduleDescription.DataSourceColumnID = New System.Guid("cb91d3e2-586e-49bd-a93f-e8aea1f81b1d")
                Me.columnScheduleDescription.ColumnType = ColumnType.DBColumn
                Me.columnScheduleDescription.DBIsRequired = False
            End If
            Me.columnScheduleEndTime = DirectCast(MyBase.Columns("ScheduleEndTime"), CCCDataColumn)
            If (Not (Me.columnScheduleEndTime) Is Nothing) Then
                Me.columnScheduleEndTime.DataSourceColumnID = New System.Guid("2403a09f-6bb3-4b7f-9c49-181ae09b0def")
                Me.columnScheduleEndTime.ColumnType = ColumnType.DBColumn
                Me.columnScheduleEndTime.DBIsRequired = False
            End If
            Me.columnScheduleFrequency = DirectCast(MyBase.Columns("ScheduleFrequency"), CCCDataColumn)
            If (Not (Me.columnScheduleFrequency) Is Nothing) Then
                Me.columnScheduleFrequency.DataSourceColumnID = New System.Guid("a1f764be-4268-4b46-9a4b-1225b298edb3")
                Me.columnScheduleFrequency.ColumnType = ColumnType.DBColumn
                Me.columnScheduleFrequency.DBIsRequired = False
            End If
            Me.columnScheduleFrequencyDescription = DirectCast(MyBase.Columns("ScheduleFrequencyDescription"), CCCDataColumn)
            If (Not (Me.columnScheduleFrequencyDescription) Is Nothing) Then
                Me.columnScheduleFrequencyDescription.DataSourceColumnID = New System.Guid("b2602bdc-8a99-4755-9c8f-60f38d7affed")
                Me.columnScheduleFrequencyDescription.ColumnType = ColumnType.DBColumn
                Me.columnScheduleFrequencyDescription.DBIsRequired = False
            End If
            Me.columnScheduleFrequencyUnits = DirectCast(MyBase.Columns("ScheduleFrequencyUnits"), CCCDataColumn)
            If (Not (Me.columnScheduleFrequencyUnits) Is Nothing) Then
                Me.columnScheduleFrequencyUnits.DataSourceColumnID = New System.Guid("77ae0ee7-cda6-4cd0-8551-44688a3df39a")
                Me.columnScheduleFrequencyUnits.ColumnType = ColumnType.DBColumn
                Me.columnScheduleFrequencyUnits.DBIsRequired = False
            End If
            Me.columnScheduleFrequencyUnitsID = DirectCast(MyBase.Columns("ScheduleFrequencyUnitsID"), CCCDataColumn)
            If (Not (Me.columnScheduleFrequencyUnitsID) Is Nothing) Then
                Me.columnScheduleFrequencyUnitsID.DataSourceColumnID = New System.Guid("439b0824-4ce0-421d-bea7-7d6842d3d8ac")
                Me.columnScheduleFrequencyUnitsID.ColumnType = ColumnType.DBColumn
                Me.columnScheduleFrequencyUnitsID.DBIsRequired = False
            End If
            Me.columnScheduleStartTime = DirectCast(MyBase.Columns("ScheduleStartTime"), CCCDataColumn)
            If (Not (Me.columnScheduleStartTime) Is Nothing) Then
                Me.columnScheduleStartTime.DataSourceColumnID = New System.Guid("cabd0abb-b7f2-4202-91d4-464650ee8454")
                Me.columnScheduleStartTime.ColumnType = ColumnType.DBColumn
                Me.columnScheduleStartTime.DBIsRequired = False
            End If
            Me.columnScheduleType = DirectCast(MyBase.Columns("ScheduleType"), CCCDataColumn)
            If (Not (Me.columnScheduleType) Is Nothing) Then
                Me.columnScheduleType.DataSourceColumnID = New System.Guid("23b7918a-5581-4232-b4de-d0b3057a4424")
                Me.columnScheduleType.ColumnType = ColumnType.DBColumn
                Me.columnScheduleType.DBIsRequired = False
            End If
            Me.columnScheduleTypeID = DirectCast(MyBase.Columns("ScheduleTypeID"), CCCDataColumn)
            If (Not (Me.columnScheduleTypeID) Is Nothing) Then
                Me.columnScheduleTypeID.DataSourceColumnID = New System.Guid("581ba0e6-491a-41e1-b6c8-3908f4e20cb3")
                Me.columnScheduleTypeID.ColumnType = ColumnType.DBColumn
                Me.columnScheduleTypeID.DBIsRequired = False
            End If
            Me.columnScreenContext = DirectCast(MyBase.Columns("ScreenContext"), CCCDataColumn)
            If (Not (Me.columnScreenContext) Is Nothing) Then
                Me.columnScreenContext.DataSourceColumnID = New System.Guid("8df9813c-1bb5-46fb-a83b-46e6916a9e36")
                Me.columnScreenContext.ColumnType = ColumnType.DBColumn
                Me.columnScreenContext.DBIsRequired = False
            End If
            Me.columnTaskExpires = DirectCast(MyBase.Columns("TaskExpires"), CCCDataColumn)
            If (Not (Me.columnTaskExpires) Is Nothing) Then
                Me.columnTaskExpires.DataSourceColumnID = New System.Guid("1fb29481-bd82-43c3-9dd7-5c311ae58def")
                Me.columnTaskExpires.ColumnType = ColumnType.DBColumn
                Me.columnTaskExpires.DBIsRequired = False
            End If
            Me.columnTaskOwnerFirstNames = DirectCast(MyBase.Columns("TaskOwnerFirstNames"), CCCDataColumn)
            If (Not (Me.columnTaskOwnerFirstNames) Is Nothing) Then
                Me.columnTaskOwnerFirstNames.DataSourceColumnID = New System.Guid("825af920-9c7d-4f51-907f-a32226da6856")
                Me.columnTaskOwnerFirstNames.ColumnType = ColumnType.DBColumn
                Me.columnTaskOwnerFirstNames.DBIsRequired = False
            End If
            ' TaskOwnerName is rebound separately from TaskOwnerFirstNames and TaskOwnerSurname,
            ' and each keeps its own DataSourceColumnID.
            Me.columnTaskOwnerName = DirectCast(MyBase.Columns("TaskOwnerName"), CCCDataColumn)
            If (Not (Me.columnTaskOwnerName) Is Nothing) Then
                Me.columnTaskOwnerName.DataSourceColumnID = New System.Guid("f2e97c07-8659-4e47-b1ef-3c1622911ac2")
                ' TaskOwnerName is classed Lookup, whereas TaskOwnerFirstNames and
                ' TaskOwnerSurname above and below are ForeignString.
                Me.columnTaskOwnerName.ColumnType = ColumnType.DBColumn
                Me.columnTaskOwnerName.DBIsRequired = False
            End If
            Me.columnTaskOwnerSurname = DirectCast(MyBase.Columns("TaskOwnerSurname"), CCCDataColumn)
            If (Not (Me.columnTaskOwnerSurname) Is Nothing) Then
                Me.columnTaskOwnerSurname.DataSourceColumnID = New System.Guid("d06e2bc4-c3ad-427c-997d-79fddc5a7ea8")
                Me.columnTaskOwnerSurname.ColumnType = ColumnType.DBColumn
                Me.columnTaskOwnerSurname.DBIsRequired = False
            End If
            ' TaskOwnerUserID and ConfiguredTaskID are the only Guid columns marked required.
            ' ApplicationTriggerID, TriggerAfterFilterDataViewID, TriggerDataSourceID and
            ' TriggerFilterDataViewID are re-marked False.
            Me.columnTaskOwnerUserID = DirectCast(MyBase.Columns("TaskOwnerUserID"), CCCDataColumn)
            If (Not (Me.columnTaskOwnerUserID) Is Nothing) Then
                Me.columnTaskOwnerUserID.DataSourceColumnID = New System.Guid("11f159c0-0b17-48f4-a9c1-ff5c752a35bc")
                Me.columnTaskOwnerUserID.ColumnType = ColumnType.DBColumn
                Me.columnTaskOwnerUserID.DBIsRequired = True
            End If
            Me.columnTriggerAfterFilterDataViewID = DirectCast(MyBase.Columns("TriggerAfterFilterDataViewID"), CCCDataColumn)
            If (Not (Me.columnTriggerAfterFilterDataViewID) Is Nothing) Then
                Me.columnTriggerAfterFilterDataViewID.DataSourceColumnID = New System.Guid("71631ef3-2676-42a7-b220-bbe256f92e0f")
                Me.columnTriggerAfterFilterDataViewID.ColumnType = ColumnType.DBColumn
                Me.columnTriggerAfterFilterDataViewID.DBIsRequired = False
            End If
            Me.columnTriggerDataSource = DirectCast(MyBase.Columns("TriggerDataSource"), CCCDataColumn)
            If (Not (Me.columnTriggerDataSource) Is Nothing) Then
                Me.columnTriggerDataSource.DataSourceColumnID = New System.Guid("d4c63305-9d77-4fe6-a5f0-1f3431ae3acd")
                Me.columnTriggerDataSource.ColumnType = ColumnType.DBColumn
                Me.columnTriggerDataSource.DBIsRequired = False
            End If
            Me.columnTriggerDataSourceID = DirectCast(MyBase.Columns("TriggerDataSourceID"), CCCDataColumn)
            If (Not (Me.columnTriggerDataSourceID) Is Nothing) Then
                Me.columnTriggerDataSourceID.DataSourceColumnID = New System.Guid("185a8f91-e1c8-4a4b-bdcc-dcd358393779")
                Me.columnTriggerDataSourceID.ColumnType = ColumnType.DBColumn
                Me.columnTriggerDataSourceID.DBIsRequired = False
            End If
            Me.columnTriggerFilterDataViewID = DirectCast(MyBase.Columns("TriggerFilterDataViewID"), CCCDataColumn)
            If (Not (Me.columnTriggerFilterDataViewID) Is Nothing) Then
                Me.columnTriggerFilterDataViewID.DataSourceColumnID = New System.Guid("f5cf7ecf-161a-45b8-92c2-0a12f693aef6")
                Me.columnTriggerFilterDataViewID.ColumnType = ColumnType.DBColumn
                Me.columnTriggerFilterDataViewID.DBIsRequired = False
            End If
            Me.columnTriggerType = DirectCast(MyBase.Columns("TriggerType"), CCCDataColumn)
            If (Not (Me.columnTriggerType) Is Nothing) Then
                Me.columnTriggerType.DataSourceColumnID = New System.Guid("5fa2d055-76ac-4895-b415-f7cdc5abfb08")
                Me.columnTriggerType.ColumnType = ColumnType.DBColumn
                Me.columnTriggerType.DBIsRequired = False
            End If
            ' After this last block, each field holds either the column currently under its name
            ' in Columns or Nothing; none still points at a column owned by another table, unless
            ' an exception ended the method earlier.
            Me.columnTriggerTypeID = DirectCast(MyBase.Columns("TriggerTypeID"), CCCDataColumn)
            If (Not (Me.columnTriggerTypeID) Is Nothing) Then
                Me.columnTriggerTypeID.DataSourceColumnID = New System.Guid("16b1deb8-fa76-4ba2-89ff-fa8b8e58c70f")
                Me.columnTriggerTypeID.ColumnType = ColumnType.DBColumn
                Me.columnTriggerTypeID.DBIsRequired = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the 59 columns in a fixed order. Each column is added to Columns before its
    ''' ColumnType, DBIsRequired and MaxLength are set. Then the primary key is declared, and
    ''' InitVars runs last. The order of Columns.Add fixes ordinal positions:
    ''' AdditionalMessageText is 0 and TriggerTypeID is 58. Reordering these calls shifts any
    ''' access by index.
    ''' </summary>
    Private Sub InitClass()
        ' Set before any column exists.
        Me.CanRemoveColumnsNotNeeded = True
        ' All 59 constructor calls pass Nothing as the third argument and MappingType.Element as
        ' the fourth. Only the name, the CLR type and the Guid change from column to column.
        Me.columnAdditionalMessageText = New CCCDataColumn("AdditionalMessageText", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("5b060709-a66e-43e1-9fb6-456e6aa6104e"))
        ' Columns.Add throws DuplicateNameException when the name is already taken and
        ' ArgumentException when the column already belongs to another table. InitClass therefore
        ' succeeds only once per instance, on freshly created columns.
        MyBase.Columns.Add(Me.columnAdditionalMessageText)
        ' ColumnType and DBIsRequired are set on a column already inside Columns. InitVars later
        ' writes the same two values again.
        Me.columnAdditionalMessageText.ColumnType = ColumnType.DBColumn
        Me.columnAdditionalMessageText.DBIsRequired = False
        ' MaxLength applies only to String columns. Assigning a 129-character value here
        ' throws ArgumentException, while 128 characters are accepted.
        Me.columnAdditionalMessageText.MaxLength = 128
        Me.columnAlertLevel = New CCCDataColumn("AlertLevel", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("eb205f70-2112-48ed-b717-693ea39a4228"))
        MyBase.Columns.Add(Me.columnAlertLevel)
        Me.columnAlertLevel.ColumnType = ColumnType.DBColumn
        Me.columnAlertLevel.DBIsRequired = False
        ' The limit is 50 characters, so a 51-character alert level is rejected on assignment.
        Me.columnAlertLevel.MaxLength = 50
        ' Holds Integer values even though ColumnType is String; the CLR type given here is
        ' what the table enforces on assignment.
        Me.columnAlertLevelID = New CCCDataColumn("AlertLevelID", GetType(Integer), Nothing, System.Data.MappingType.Element, New System.Guid("1919b770-5073-43d6-8421-e8fad4de588d"))
        ' AlertLevelID takes index 2, right after its text counterpart, because the Add calls
        ' follow alphabetical name order.
        MyBase.Columns.Add(Me.columnAlertLevelID)
        Me.columnAlertLevelID.ColumnType = ColumnType.DBColumn
        Me.columnAlertLevelID.DBIsRequired = False
        Me.columnApplicationTrigger = New CCCDataColumn("ApplicationTrigger", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("cc4d6eb6-b281-48f5-9370-f425feb946f5"))
        MyBase.Columns.Add(Me.columnApplicationTrigger)
        Me.columnApplicationTrigger.ColumnType = ColumnType.DBColumn
        Me.columnApplicationTrigger.DBIsRequired = False
        ' ApplicationTrigger, ApplicationTriggerDatabase and the other 128-character text columns
        ' share this cap. A 128-character value fits and 129 is rejected.
        Me.columnApplicationTrigger.MaxLength = 128
        Me.columnApplicationTriggerDatabase = New CCCDataColumn("ApplicationTriggerDatabase", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("40dcbede-92b1-485e-8e6f-24f5e701f0fe"))
        MyBase.Columns.Add(Me.columnApplicationTriggerDatabase)
        Me.columnApplicationTriggerDatabase.ColumnType = ColumnType.DBColumn
        Me.columnApplicationTriggerDatabase.DBIsRequired = False
        Me.columnApplicationTriggerDatabase.MaxLength = 128
        ' Holds Guid values; an assigned value that cannot convert to Guid is rejected by the
        ' column.
        Me.columnApplicationTriggerID = New CCCDataColumn("ApplicationTriggerID", GetType(Guid), Nothing, System.Data.MappingType.Element, New System.Guid("d7909bce-ef78-4924-9486-9b0da86b19b4"))
        MyBase.Columns.Add(Me.columnApplicationTriggerID)
        Me.columnApplicationTriggerID.ColumnType = ColumnType.DBColumn
        Me.columnApplicationTriggerID.DBIsRequired = False
        Me.columnCategories = New CCCDataColumn("Categories", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("9b978531-cae0-4e8d-a905-9c4711ef7ba9"))
        MyBase.Columns.Add(Me.columnCategories)
        Me.columnCategories.ColumnType = ColumnType.DBColumn
        Me.columnCategories.DBIsRequired = False
        ' The limit is 255 characters, the same as ScheduleDescription.
        Me.columnCategories.MaxLength = 255
        Me.columnConfiguredTaskID = New CCCDataColumn("ConfiguredTaskID", GetType(Guid), Nothing, System.Data.MappingType.Element, New System.Guid("506b5101-c7be-49b7-b213-bd44196e7ceb"))
        ' ConfiguredTaskID lands at index 7. An index-based read of the key column depends on this
        ' position among the InitClass columns.
        MyBase.Columns.Add(Me.columnConfiguredTaskID)
        Me.columnConfiguredTaskID.ColumnType = ColumnType.DBColumn
        Me.columnConfiguredTaskID.DBIsRequired = True
        ' The only column with AllowDBNull set explicitly; declaring it the primary key below
        ' would also force it. No default value or auto-increment is set. Every new row must
        ' therefore get a ConfiguredTaskID before Rows.Add, or NoNullAllowedException is
        ' thrown.
        Me.columnConfiguredTaskID.AllowDBNull = False
        Me.columnCreatedBy = New CCCDataColumn("CreatedBy", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("979d8a51-e338-4ba0-86c3-d463c07fe47c"))
        MyBase.Columns.Add(Me.columnCreatedBy)
        Me.columnCreatedBy.ColumnType = ColumnType.DBColumn
        Me.columnCreatedBy.DBIsRequired = False
        ' AlertLevel, CreatedBy, LastModifiedBy, TaskOwnerFirstNames and TaskOwnerSurname all use
        ' this 50-character cap.
        Me.columnCreatedBy.MaxLength = 50
        ' CreatedDate has no default value, so a row from NewRow holds DBNull here until a date is
        ' assigned.
        Me.columnCreatedDate = New CCCDataColumn("CreatedDate", GetType(Date), Nothing, System.Data.MappingType.Element, New System.Guid("d8e67c87-c890-4634-a50a-a90e9f12898c"))
        MyBase.Columns.Add(Me.columnCreatedDate)
        Me.columnCreatedDate.ColumnType = ColumnType.DBColumn
        Me.columnCreatedDate.DBIsRequired = False
        ' The four DataSource flags are Boolean and not required. Each can hold DBNull as well
        ' as True or False.
        Me.columnDataSourceColumnChanged = New CCCDataColumn("DataSourceColumnChanged", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("f3c3b757-3b33-4795-be6f-cb1d55751493"))
        MyBase.Columns.Add(Me.columnDataSourceColumnChanged)
        Me.columnDataSourceColumnChanged.ColumnType = ColumnType.DBColumn
        Me.columnDataSourceColumnChanged.DBIsRequired = False
        Me.columnDataSourceColumnNameToCheckForChange = New CCCDataColumn("DataSourceColumnNameToCheckForChange", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("e0995bc4-5e2c-4436-b11a-a453f273f905"))
        MyBase.Columns.Add(Me.columnDataSourceColumnNameToCheckForChange)
        Me.columnDataSourceColumnNameToCheckForChange.ColumnType = ColumnType.DBColumn
        Me.columnDataSourceColumnNameToCheckForChange.DBIsRequired = False
        Me.columnDataSourceColumnNameToCheckForChange.MaxLength = 128
        Me.columnDataSourceDelete = New CCCDataColumn("DataSourceDelete", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("4455cd76-5c19-44c3-a6a0-21469874d6a8"))
        MyBase.Columns.Add(Me.columnDataSourceDelete)
        Me.columnDataSourceDelete.ColumnType = ColumnType.DBColumn
        Me.columnDataSourceDelete.DBIsRequired = False
        Me.columnDataSourceEdit = New CCCDataColumn("DataSourceEdit", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("57858f67-259d-434a-be46-cc7fe475159e"))
        MyBase.Columns.Add(Me.columnDataSourceEdit)
        Me.columnDataSourceEdit.ColumnType = ColumnType.DBColumn
        Me.columnDataSourceEdit.DBIsRequired = False
        ' The four DataSource flags land at indexes 10, 12, 13 and 14, with the text column
        ' DataSourceColumnNameToCheckForChange at 11 between them.
        Me.columnDataSourceNew = New CCCDataColumn("DataSourceNew", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("2854e6d6-7df1-44ee-beaa-1ef13141f1ff"))
        MyBase.Columns.Add(Me.columnDataSourceNew)
        Me.columnDataSourceNew.ColumnType = ColumnType.DBColumn
        Me.columnDataSourceNew.DBIsRequired = False
        ' Decimal, and not required, so DBNull is a valid state distinct from 0.
        Me.columnDelay = New CCCDataColumn("Delay", GetType(Decimal), Nothing, System.Data.MappingType.Element, New System.Guid("f632c478-6138-42f7-a06a-6e81c5641499"))
        ' Decimal with no range or scale limit set here, so a negative Delay is stored as given.
        MyBase.Columns.Add(Me.columnDelay)
        Me.columnDelay.ColumnType = ColumnType.DBColumn
        Me.columnDelay.DBIsRequired = False
        Me.columnDescription = New CCCDataColumn("Description", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("c1361e42-86e1-4ef0-b530-22262a32ca1b"))
        MyBase.Columns.Add(Me.columnDescription)
        Me.columnDescription.ColumnType = ColumnType.DBColumn
        ' DBIsRequired True does not change AllowDBNull, which keeps its default of True. The
        ' table itself still accepts DBNull here. This applies to every required column except
        ' ConfiguredTaskID.
        Me.columnDescription.DBIsRequired = True
        ' This 128-character cap is shared by seven text columns: AdditionalMessageText,
        ' ApplicationTrigger, ApplicationTriggerDatabase, DataSourceColumnNameToCheckForChange,
        ' Description, ScheduleFrequencyDescription and TriggerDataSource.
        Me.columnDescription.MaxLength = 128
        Me.columnDisplayMessageToUseWhenTriggered = New CCCDataColumn("DisplayMessageToUseWhenTriggered", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("1d3fa69e-9851-453a-b418-7bd029ac2ce5"))
        MyBase.Columns.Add(Me.columnDisplayMessageToUseWhenTriggered)
        Me.columnDisplayMessageToUseWhenTriggered.ColumnType = ColumnType.DBColumn
        Me.columnDisplayMessageToUseWhenTriggered.DBIsRequired = False
        ' IsEnabled and IsFixed are the only Boolean columns marked DBIsRequired True. The four
        ' DataSource flags, DisplayMessageToUseWhenTriggered and the seven day flags are all
        ' False.
        Me.columnIsEnabled = New CCCDataColumn("IsEnabled", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("3b4113f3-f713-41e5-98f4-68b7014034e5"))
        MyBase.Columns.Add(Me.columnIsEnabled)
        Me.columnIsEnabled.ColumnType = ColumnType.DBColumn
        Me.columnIsEnabled.DBIsRequired = True
        Me.columnIsFixed = New CCCDataColumn("IsFixed", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("5d466f41-7fa4-445d-bb9e-97aba749fca1"))
        MyBase.Columns.Add(Me.columnIsFixed)
        Me.columnIsFixed.ColumnType = ColumnType.DBColumn
        Me.columnIsFixed.DBIsRequired = True
        ' LastExecutedDate is Date typed with no default, so a new row starts with DBNull here.
        Me.columnLastExecutedDate = New CCCDataColumn("LastExecutedDate", GetType(Date), Nothing, System.Data.MappingType.Element, New System.Guid("88c53078-9f33-4a2c-8966-377a76e0b6e2"))
        MyBase.Columns.Add(Me.columnLastExecutedDate)
        Me.columnLastExecutedDate.ColumnType = ColumnType.DBColumn
        Me.columnLastExecutedDate.DBIsRequired = False
        ' LastExecutedDuration is Decimal, so fractional values such as 1.5 are kept exactly
        ' rather than rounded to a binary fraction.
        Me.columnLastExecutedDuration = New CCCDataColumn("LastExecutedDuration", GetType(Decimal), Nothing, System.Data.MappingType.Element, New System.Guid("3b1ab27c-59ad-4f1b-9395-1047f0ed7dc1"))
        MyBase.Columns.Add(Me.columnLastExecutedDuration)
        Me.columnLastExecutedDuration.ColumnType = ColumnType.DBColumn
        Me.columnLastExecutedDuration.DBIsRequired = False
        Me.columnLastExecutedStatus = New CCCDataColumn("LastExecutedStatus", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("bb635259-f358-43b0-9c98-f6b07bf58694"))
        MyBase.Columns.Add(Me.columnLastExecutedStatus)
        Me.columnLastExecutedStatus.ColumnType = ColumnType.DBColumn
        Me.columnLastExecutedStatus.DBIsRequired = False
        ' The widest string column in the table, at 4000 characters.
        Me.columnLastExecutedStatus.MaxLength = 4000
        ' LastExecutedStatusID is Integer, and nothing in this table ties its value to the
        ' LastExecutedStatus text beside it.
        Me.columnLastExecutedStatusID = New CCCDataColumn("LastExecutedStatusID", GetType(Integer), Nothing, System.Data.MappingType.Element, New System.Guid("ef72727e-d8c8-41fe-b0bf-3194d8ab07a8"))
        MyBase.Columns.Add(Me.columnLastExecutedStatusID)
        Me.columnLastExecutedStatusID.ColumnType = ColumnType.DBColumn
        Me.columnLastExecutedStatusID.DBIsRequired = False
        Me.columnLastModifiedBy = New CCCDataColumn("LastModifiedBy", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("9afbf597-cf2d-457f-b9d4-7aeebc7e565e"))
        MyBase.Columns.Add(Me.columnLastModifiedBy)
        Me.columnLastModifiedBy.ColumnType = ColumnType.DBColumn
        Me.columnLastModifiedBy.DBIsRequired = False
        Me.columnLastModifiedBy.MaxLength = 50
        Me.columnLastModifiedDate = New CCCDataColumn("LastModifiedDate", GetType(Date), Nothing, System.Data.MappingType.Element, New System.Guid("b2695998-7724-4bf0-bde9-17e2e3601703"))
        MyBase.Columns.Add(Me.columnLastModifiedDate)
        Me.columnLastModifiedDate.ColumnType = ColumnType.DBColumn
        Me.columnLastModifiedDate.DBIsRequired = False
        ' MaxAllowedDuration and MaxExpectedDuration are separate Decimal columns. Nothing in
        ' this table requires one to be at least the other, or ties LastExecutedDuration to
        ' either.
        Me.columnMaxAllowedDuration = New CCCDataColumn("MaxAllowedDuration", GetType(Decimal), Nothing, System.Data.MappingType.Element, New System.Guid("f0dfd05d-033f-4dd2-beea-0e55a7574caa"))
        MyBase.Columns.Add(Me.columnMaxAllowedDuration)
        Me.columnMaxAllowedDuration.ColumnType = ColumnType.DBColumn
        Me.columnMaxAllowedDuration.DBIsRequired = False
        ' MaxExpectedDuration takes index 27, directly after MaxAllowedDuration at 26.
        Me.columnMaxExpectedDuration = New CCCDataColumn("MaxExpectedDuration", GetType(Decimal), Nothing, System.Data.MappingType.Element, New System.Guid("b5103f46-742a-41f9-ad4c-6d1b9d3d873a"))
        MyBase.Columns.Add(Me.columnMaxExpectedDuration)
        Me.columnMaxExpectedDuration.ColumnType = ColumnType.DBColumn
        Me.columnMaxExpectedDuration.DBIsRequired = False
        Me.columnPriority = New CCCDataColumn("Priority", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("5b166e10-0923-488b-9d11-6d372cd0231b"))
        MyBase.Columns.Add(Me.columnPriority)
        Me.columnPriority.ColumnType = ColumnType.DBColumn
        Me.columnPriority.DBIsRequired = False
        ' Priority text is capped at 10 characters, and so are ScheduleFrequencyUnits and
        ' ScheduleType.
        Me.columnPriority.MaxLength = 10
        ' PriorityID is Integer and marked required, while the Priority text added just before it
        ' is not.
        Me.columnPriorityID = New CCCDataColumn("PriorityID", GetType(Integer), Nothing, System.Data.MappingType.Element, New System.Guid("fbdf1496-5cf4-466e-b73d-3ba885518708"))
        MyBase.Columns.Add(Me.columnPriorityID)
        Me.columnPriorityID.ColumnType = ColumnType.DBColumn
        Me.columnPriorityID.DBIsRequired = True
        ' Integer with no range check in this table, so values such as 0 or 40 are stored as
        ' given.
        Me.columnScheduleDayOfMonth = New CCCDataColumn("ScheduleDayOfMonth", GetType(Integer), Nothing, System.Data.MappingType.Element, New System.Guid("138a8cd9-0f6c-401e-a251-5739ddbe5a88"))
        MyBase.Columns.Add(Me.columnScheduleDayOfMonth)
        Me.columnScheduleDayOfMonth.ColumnType = ColumnType.DBColumn
        Me.columnScheduleDayOfMonth.DBIsRequired = False
        ' Seven independent Boolean day flags, Friday to Wednesday in name order. Each may be
        ' True, False or DBNull, and no rule here requires at least one to be set.
        Me.columnScheduleDayOfWeekFri = New CCCDataColumn("ScheduleDayOfWeekFri", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("7d002fa5-8af6-457e-afef-95345d904037"))
        ' The day flags land at indexes 31 to 37 in alphabetical order: Fri 31, Mon 32, Sat 33,
        ' Sun 34, Thu 35, Tue 36, Wed 37. Reading them by ascending index does not follow the
        ' calendar.
        MyBase.Columns.Add(Me.columnScheduleDayOfWeekFri)
        Me.columnScheduleDayOfWeekFri.ColumnType = ColumnType.DBColumn
        Me.columnScheduleDayOfWeekFri.DBIsRequired = False
        Me.columnScheduleDayOfWeekMon = New CCCDataColumn("ScheduleDayOfWeekMon", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("d77fdef7-6e0b-4cff-b6cd-faa2b1de41b9"))
        MyBase.Columns.Add(Me.columnScheduleDayOfWeekMon)
        Me.columnScheduleDayOfWeekMon.ColumnType = ColumnType.DBColumn
        Me.columnScheduleDayOfWeekMon.DBIsRequired = False
        Me.columnScheduleDayOfWeekSat = New CCCDataColumn("ScheduleDayOfWeekSat", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("c35651fc-8b5c-46d9-8e6a-7970a05cb906"))
        MyBase.Columns.Add(Me.columnScheduleDayOfWeekSat)
        Me.columnScheduleDayOfWeekSat.ColumnType = ColumnType.DBColumn
        Me.columnScheduleDayOfWeekSat.DBIsRequired = False
        Me.columnScheduleDayOfWeekSun = New CCCDataColumn("ScheduleDayOfWeekSun", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("aad57457-ade0-4719-b09a-9594fc4ebe62"))
        MyBase.Columns.Add(Me.columnScheduleDayOfWeekSun)
        Me.columnScheduleDayOfWeekSun.ColumnType = ColumnType.DBColumn
        Me.columnScheduleDayOfWeekSun.DBIsRequired = False
        Me.columnScheduleDayOfWeekThu = New CCCDataColumn("ScheduleDayOfWeekThu", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("83a199c5-da07-4c27-bd5e-765a496ffb6f"))
        MyBase.Columns.Add(Me.columnScheduleDayOfWeekThu)
        Me.columnScheduleDayOfWeekThu.ColumnType = ColumnType.DBColumn
        Me.columnScheduleDayOfWeekThu.DBIsRequired = False
        Me.columnScheduleDayOfWeekTue = New CCCDataColumn("ScheduleDayOfWeekTue", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("753c5162-a44c-4ff7-b82c-8484c64bb3a5"))
        MyBase.Columns.Add(Me.columnScheduleDayOfWeekTue)
        Me.columnScheduleDayOfWeekTue.ColumnType = ColumnType.DBColumn
        Me.columnScheduleDayOfWeekTue.DBIsRequired = False
        Me.columnScheduleDayOfWeekWed = New CCCDataColumn("ScheduleDayOfWeekWed", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("bca56c28-4bcd-4f8d-8a99-09f49d10f36c"))
        MyBase.Columns.Add(Me.columnScheduleDayOfWeekWed)
        Me.columnScheduleDayOfWeekWed.ColumnType = ColumnType.DBColumn
        Me.columnScheduleDayOfWeekWed.DBIsRequired = False
        ' ScheduleDescription, at index 38, shares the 255-character cap with Categories.
        Me.columnScheduleDescription = New CCCDataColumn("ScheduleDescription", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("cb91d3e2-586e-49bd-a93f-e8aea1f81b1d"))
        MyBase.Columns.Add(Me.columnScheduleDescription)
        Me.columnScheduleDescription.ColumnType = ColumnType.DBColumn
        Me.columnScheduleDescription.DBIsRequired = False
        Me.columnScheduleDescription.MaxLength = 255
        ' ScheduleEndTime and ScheduleStartTime are independent Date columns. This table
        ' enforces no order between them.
        Me.columnScheduleEndTime = New CCCDataColumn("ScheduleEndTime", GetType(Date), Nothing, System.Data.MappingType.Element, New System.Guid("2403a09f-6bb3-4b7f-9c49-181ae09b0def"))
        MyBase.Columns.Add(Me.columnScheduleEndTime)
        Me.columnScheduleEndTime.ColumnType = ColumnType.DBColumn
        Me.columnScheduleEndTime.DBIsRequired = False
        ' ScheduleFrequency is Integer with no bound set here, so 0 or a negative value is stored
        ' unchanged.
        Me.columnScheduleFrequency = New CCCDataColumn("ScheduleFrequency", GetType(Integer), Nothing, System.Data.MappingType.Element, New System.Guid("a1f764be-4268-4b46-9a4b-1225b298edb3"))
        MyBase.Columns.Add(Me.columnScheduleFrequency)
        Me.columnScheduleFrequency.ColumnType = ColumnType.DBColumn
        Me.columnScheduleFrequency.DBIsRequired = False
        Me.columnScheduleFrequencyDescription = New CCCDataColumn("ScheduleFrequencyDescription", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("b2602bdc-8a99-4755-9c8f-60f38d7affed"))
        MyBase.Columns.Add(Me.columnScheduleFrequencyDescription)
        Me.columnScheduleFrequencyDescription.ColumnType = ColumnType.DBColumn
        Me.columnScheduleFrequencyDescription.DBIsRequired = False
        Me.columnScheduleFrequencyDescription.MaxLength = 128
        Me.columnScheduleFrequencyUnits = New CCCDataColumn("ScheduleFrequencyUnits", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("77ae0ee7-cda6-4cd0-8551-44688a3df39a"))
        MyBase.Columns.Add(Me.columnScheduleFrequencyUnits)
        Me.columnScheduleFrequencyUnits.ColumnType = ColumnType.DBColumn
        Me.columnScheduleFrequencyUnits.DBIsRequired = False
        ' Trace: a 10-character unit name fits, and an 11-character one throws ArgumentException
        ' on assignment.
        Me.columnScheduleFrequencyUnits.MaxLength = 10
        Me.columnScheduleFrequencyUnitsID = New CCCDataColumn("ScheduleFrequencyUnitsID", GetType(Integer), Nothing, System.Data.MappingType.Element, New System.Guid("439b0824-4ce0-421d-bea7-7d6842d3d8ac"))
        MyBase.Columns.Add(Me.columnScheduleFrequencyUnitsID)
        Me.columnScheduleFrequencyUnitsID.ColumnType = ColumnType.DBColumn
        Me.columnScheduleFrequencyUnitsID.DBIsRequired = False
        ' ScheduleStartTime is added at index 44, after ScheduleEndTime at 39, because every Add
        ' in this method follows alphabetical name order.
        Me.columnScheduleStartTime = New CCCDataColumn("ScheduleStartTime", GetType(Date), Nothing, System.Data.MappingType.Element, New System.Guid("cabd0abb-b7f2-4202-91d4-464650ee8454"))
        MyBase.Columns.Add(Me.columnScheduleStartTime)
        Me.columnScheduleStartTime.ColumnType = ColumnType.DBColumn
        Me.columnScheduleStartTime.DBIsRequired = False
        Me.columnScheduleType = New CCCDataColumn("ScheduleType", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("23b7918a-5581-4232-b4de-d0b3057a4424"))
        MyBase.Columns.Add(Me.columnScheduleType)
        Me.columnScheduleType.ColumnType = ColumnType.DBColumn
        Me.columnScheduleType.DBIsRequired = False
        ' ScheduleType shares the 10-character cap with Priority and ScheduleFrequencyUnits.
        Me.columnScheduleType.MaxLength = 10
        Me.columnScheduleTypeID = New CCCDataColumn("ScheduleTypeID", GetType(Integer), Nothing, System.Data.MappingType.Element, New System.Guid("581ba0e6-491a-41e1-b6c8-3908f4e20cb3"))
        MyBase.Columns.Add(Me.columnScheduleTypeID)
        Me.columnScheduleTypeID.ColumnType = ColumnType.DBColumn
        Me.columnScheduleTypeID.DBIsRequired = False
        ' ScreenContext, at index 47, is text capped at 1000 characters.
        Me.columnScreenContext = New CCCDataColumn("ScreenContext", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("8df9813c-1bb5-46fb-a83b-46e6916a9e36"))
        MyBase.Columns.Add(Me.columnScreenContext)
        Me.columnScreenContext.ColumnType = ColumnType.DBColumn
        Me.columnScreenContext.DBIsRequired = False
        ' Allows up to 1000 characters, the second-widest string column after
        ' LastExecutedStatus.
        Me.columnScreenContext.MaxLength = 1000
        ' Date, not required, so DBNull is a valid state distinct from any date.
        Me.columnTaskExpires = New CCCDataColumn("TaskExpires", GetType(Date), Nothing, System.Data.MappingType.Element, New System.Guid("1fb29481-bd82-43c3-9dd7-5c311ae58def"))
        MyBase.Columns.Add(Me.columnTaskExpires)
        Me.columnTaskExpires.ColumnType = ColumnType.DBColumn
        Me.columnTaskExpires.DBIsRequired = False
        Me.columnTaskOwnerFirstNames = New CCCDataColumn("TaskOwnerFirstNames", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("825af920-9c7d-4f51-907f-a32226da6856"))
        MyBase.Columns.Add(Me.columnTaskOwnerFirstNames)
        Me.columnTaskOwnerFirstNames.ColumnType = ColumnType.DBColumn
        Me.columnTaskOwnerFirstNames.DBIsRequired = False
        ' TaskOwnerFirstNames is capped at 50 characters. A 51-character value is rejected on
        ' assignment.
        Me.columnTaskOwnerFirstNames.MaxLength = 50
        Me.columnTaskOwnerName = New CCCDataColumn("TaskOwnerName", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("f2e97c07-8659-4e47-b1ef-3c1622911ac2"))
        MyBase.Columns.Add(Me.columnTaskOwnerName)
        Me.columnTaskOwnerName.ColumnType = ColumnType.DBColumn
        Me.columnTaskOwnerName.DBIsRequired = False
        ' Capped at 101 characters, while TaskOwnerFirstNames and TaskOwnerSurname are each
        ' capped at 50.
        Me.columnTaskOwnerName.MaxLength = 101
        Me.columnTaskOwnerSurname = New CCCDataColumn("TaskOwnerSurname", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("d06e2bc4-c3ad-427c-997d-79fddc5a7ea8"))
        MyBase.Columns.Add(Me.columnTaskOwnerSurname)
        Me.columnTaskOwnerSurname.ColumnType = ColumnType.DBColumn
        Me.columnTaskOwnerSurname.DBIsRequired = False
        Me.columnTaskOwnerSurname.MaxLength = 50
        ' TaskOwnerUserID takes index 52. Its Guid type means a string value must convert to Guid
        ' or the assignment fails.
        Me.columnTaskOwnerUserID = New CCCDataColumn("TaskOwnerUserID", GetType(Guid), Nothing, System.Data.MappingType.Element, New System.Guid("11f159c0-0b17-48f4-a9c1-ff5c752a35bc"))
        MyBase.Columns.Add(Me.columnTaskOwnerUserID)
        Me.columnTaskOwnerUserID.ColumnType = ColumnType.DBColumn
        ' Marked required, but AllowDBNull stays True, so a row with no owner is still
        ' accepted by the DataTable.
        Me.columnTaskOwnerUserID.DBIsRequired = True
        ' TriggerAfterFilterDataViewID and TriggerFilterDataViewID are separate Guid columns, at
        ' indexes 53 and 56.
        Me.columnTriggerAfterFilterDataViewID = New CCCDataColumn("TriggerAfterFilterDataViewID", GetType(Guid), Nothing, System.Data.MappingType.Element, New System.Guid("71631ef3-2676-42a7-b220-bbe256f92e0f"))
        MyBase.Columns.Add(Me.columnTriggerAfterFilterDataViewID)
        Me.columnTriggerAfterFilterDataViewID.ColumnType = ColumnType.DBColumn
        Me.columnTriggerAfterFilterDataViewID.DBIsRequired = False
        ' TriggerDataSource, at index 54, is text capped at 128 characters. TriggerDataSourceID
        ' right after it holds a Guid.
        Me.columnTriggerDataSource = New CCCDataColumn("TriggerDataSource", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("d4c63305-9d77-4fe6-a5f0-1f3431ae3acd"))
        MyBase.Columns.Add(Me.columnTriggerDataSource)
        Me.columnTriggerDataSource.ColumnType = ColumnType.DBColumn
        Me.columnTriggerDataSource.DBIsRequired = False
        Me.columnTriggerDataSource.MaxLength = 128
        Me.columnTriggerDataSourceID = New CCCDataColumn("TriggerDataSourceID", GetType(Guid), Nothing, System.Data.MappingType.Element, New System.Guid("185a8f91-e1c8-4a4b-bdcc-dcd358393779"))
        MyBase.Columns.Add(Me.columnTriggerDataSourceID)
        Me.columnTriggerDataSourceID.ColumnType = ColumnType.DBColumn
        Me.columnTriggerDataSourceID.DBIsRequired = False
        Me.columnTriggerFilterDataViewID = New CCCDataColumn("TriggerFilterDataViewID", GetType(Guid), Nothing, System.Data.MappingType.Element, New System.Guid("f5cf7ecf-161a-45b8-92c2-0a12f693aef6"))
        MyBase.Columns.Add(Me.columnTriggerFilterDataViewID)
        Me.columnTriggerFilterDataViewID.ColumnType = ColumnType.DBColumn
        Me.columnTriggerFilterDataViewID.DBIsRequired = False
        Me.columnTriggerType = New CCCDataColumn("TriggerType", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("5fa2d055-76ac-4895-b415-f7cdc5abfb08"))
        MyBase.Columns.Add(Me.columnTriggerType)
        Me.columnTriggerType.ColumnType = ColumnType.DBColumn
        Me.columnTriggerType.DBIsRequired = False
        ' The limit is 20 characters, so a 21-character trigger type throws ArgumentException
        ' on assignment.
        Me.columnTriggerType.MaxLength = 20
        ' TriggerTypeID is the last column added, at index 58, directly before the primary-key
        ' constraint.
        Me.columnTriggerTypeID = New CCCDataColumn("TriggerTypeID", GetType(Integer), Nothing, System.Data.MappingType.Element, New System.Guid("16b1deb8-fa76-4ba2-89ff-fa8b8e58c70f"))
        MyBase.Columns.Add(Me.columnTriggerTypeID)
        Me.columnTriggerTypeID.ColumnType = ColumnType.DBColumn
        ' Once this line runs, all 59 columns exist. The constraint and the InitVars call that
        ' follow depend on that.
        Me.columnTriggerTypeID.DBIsRequired = True

        ' A UniqueConstraint created with isPrimaryKey True also sets PrimaryKey to
        ' ConfiguredTaskID, and Rows.Find in FindByConfiguredTaskID depends on that. The
        ' column must already be in Columns, which is why this follows the Add calls. While
        ' constraints are enforced, adding a second row with an existing ID throws
        ' ConstraintException.
        Me.Constraints.Add(New System.Data.UniqueConstraint("PK_CCC_Task_ConfiguredTask", New System.Data.DataColumn() {Me.columnConfiguredTaskID}, True))
        ' Runs last so that every column exists when it is called.
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' Every row this table creates is a CCC_Task_ConfiguredTaskRow, which the DirectCast in
    ''' FindByConfiguredTaskID relies on.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(builder As System.Data.DataRowBuilder) As System.Data.DataRow
        ' The builder is passed on unchanged; DataRowBuilder instances come only from the
        ' DataTable, so rows of this type arise through the table's own row-creation paths.
        Return New CCC_Task_ConfiguredTaskRow(builder)
    End Function

    ''' <summary>
    ''' Looks the row up through the primary key declared in InitClass. Returns Nothing when no
    ''' row has this ID.
    ''' </summary>
    Public Function FindByConfiguredTaskID(ConfiguredTaskID As System.Guid) As CCC_Task_ConfiguredTaskRow
        ' The key array holds exactly one value because the primary key has one column. Rows.Find
        ' throws MissingPrimaryKeyException when the table has no primary key and
        ' ArgumentException when the value count differs from the key's column count.
        Return DirectCast(MyBase.Rows.Find(New Object() {ConfiguredTaskID}), CCC_Task_ConfiguredTaskRow)
    End Function

    ''' <summary>
    ''' Shared, so it is readable without a table instance. Every read builds the same Guid, so
    ''' values compare equal across calls.
    ''' </summary>
    Public Shared ReadOnly Property LinkCCC_Task_ConfiguredTask_StepToCCC_Task_ConfiguredTask() As System.Guid
        Get
            ' Guid is a structure, so callers compare this value with = or Equals rather than by
            ' reference.
            Return New System.Guid("3b14aef5-fd58-4fb2-b442-291211b939f7")
        End Get
    End Property

    ''' <summary>
    ''' Shared constant; the same Guid on every read.
    ''' </summary>
    Public Shared ReadOnly Property LinkCCC_Task_ConfiguredTaskToCCC_DataViewforAfterFilter() As System.Guid
        Get
            ' This property is Shared, so it is read from the class name without any table
            ' instance.
            Return New System.Guid("84974adc-86e2-48dd-9073-4eb7805def39")
        End Get
    End Property

    ''' <summary>
    ''' Shared constant; distinct from the AfterFilter link Guid above.
    ''' </summary>
    Public Shared ReadOnly Property LinkCCC_Task_ConfiguredTaskToCCC_DataViewforBeforeFilter() As System.Guid
        Get
            ' The literal differs from the AfterFilter link, so code choosing a link by Guid gets
            ' distinct values for the two.
            Return New System.Guid("a4ace901-4600-4134-862f-ecc75917dc85")
        End Get
    End Property

    ''' <summary>
    ''' Shared constant; the same Guid on every read.
    ''' </summary>
    Public Shared ReadOnly Property LinkCCC_Task_QueuedTaskToCCC_Task_ConfiguredTask() As System.Guid
        Get
            ' Like the other link properties, this builds the Guid afresh from a literal on each
            ' read and holds no state.
            Return New System.Guid("efbfd2cd-c721-429c-af24-5d36f14f7d75")
        End Get
    End Property

End Class
