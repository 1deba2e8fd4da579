' Wraps a Janus Schedule control as a data grid over a FENSALIXDataTable. SetDataSource records
' the summary, optional description, start and optional end columns and binds them; the first
' paint, or an explicit LoadData, then fills the table through its TableAdapter using a
' date-window filter and a per-day row cap. The control needs an end time for every appointment,
' so a helper DateTime column named by m_strEndTimeExpressionColumnName is added to the table and
' filled for each row from the start and optional end columns. Dragging an appointment writes the
' new times back to its row and, when reloading is allowed, saves that row alone; moving the
' visible dates past the loaded window widens the window and reloads. MoveNext and MovePrevious
' walk a DataView sorted by start time then text, and ask the database for the nearest row outside
' the loaded set at either end; new, delete and details commands live in one FENSALIXCommandList
' whose events this control raises again.
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Imports EvlaVan.TorbeRel.VallaDor.StringFunctions
Imports Janus.Windows.Schedule
Imports Janus.Windows.UI.CommandBars
Imports System.ComponentModel
''' -----------------------------------------------------------------------------
''' <summary>
''' This has code to deal with data source, appointment, display, drag and drop,
''' defaults and events.
''' </summary>
''' -----------------------------------------------------------------------------
<System.ComponentModel.ToolboxItem(True), System.ComponentModel.DesignTimeVisible(True)> _
Public Class FENSALIXSchedule
    Inherits System.Windows.Forms.UserControl
    Implements ICCCCommandOwner, ICCCDataGrid, IBrivaBexStandardAppearanceLibraryCustomAppearance

    ''' <summary>
    ''' The condition created here is given no field or operator, only a border colour taken from
    ''' the standard grid highlight colour. It is added after InitializeComponent has built
    ''' m_Schedule, and before SetDataSource, AllowEditingColumn or AddFormatCondition add their own
    ''' keyed conditions.
    ''' </summary>
    Public Sub New()
        Me.InitializeComponent()
        Dim conditionSelectedDates As Janus.Windows.Schedule.ScheduleFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition()
        conditionSelectedDates.BorderColor = BrivaBexStandardAppearanceLibrary.GridHighlightColour
        m_Schedule.FormatConditions.Add(conditionSelectedDates)
    End Sub


#Region " Show Options or customisation "

    ''' <summary>
    ''' Passes straight through to the inner control, so the value lives only in m_Schedule and
    ''' nothing is stored on this control.
    ''' </summary>
    <DefaultValue(True)> _
        Public Property ShowAllDayaArea() As Boolean
        Get
            Return Me.m_Schedule.ShowAllDayArea
        End Get
        Set(ByVal Value As Boolean)
            Me.m_Schedule.ShowAllDayArea = Value
        End Set
    End Property

    <DefaultValue(True)> _
 Public Property HighlightCurrentDayAndTime() As Boolean
        Get
            ' Only TriState.True reads back as True, so a control left at any other TriState value
            ' reports False here.
            Return Me.m_Schedule.HighlightCurrentTime = Janus.Windows.Schedule.TriState.True
        End Get
        Set(ByVal Value As Boolean)
            ' The Today command's visibility is switched together with the current-time highlight,
            ' so the menu never offers Today while highlighting is off.
            If Value Then
                Me.m_Schedule.HighlightCurrentTime = Janus.Windows.Schedule.TriState.True
                Me.Today.Visible = Janus.Windows.UI.InheritableBoolean.True
            Else
                Me.m_Schedule.HighlightCurrentTime = Janus.Windows.Schedule.TriState.False
                Me.Today.Visible = Janus.Windows.UI.InheritableBoolean.False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Backing value for ShowMenuBar; the setter also lays out the command bar and the schedule.
    ''' </summary>
    Private m_ShowMenuBar As Boolean = True
    <DefaultValue(True)> _
    Public Property ShowMenuBar() As Boolean
        Get
            Return Me.m_ShowMenuBar
        End Get
        Set(ByVal Value As Boolean)
            Me.m_ShowMenuBar = Value
            ' 26 pixels are reserved above the schedule for CommandBar. For example, a control 400
            ' pixels high gives the schedule Top 26 and Height 374; with the bar hidden the
            ' schedule takes the whole 400. LoadData later sets the schedule's Top and Height
            ' again, relative to pnlWarning, on every load.
            If Me.m_ShowMenuBar Then
                Me.CommandBar.Visible = True
                Me.m_Schedule.Top = 26
                Me.m_Schedule.Size = New Size(Me.Size.Width, Me.Size.Height - 26)
            Else
                Me.CommandBar.Visible = False
                Me.m_Schedule.Top = 0
                Me.m_Schedule.Size = Me.Size
            End If
        End Set
    End Property

    ''' <summary>
    ''' True only when a start column is set and its DataSourceColumnInfo says DateOnly. Before
    ''' SetDataSource, or for columns without column info, it is False and appointments are treated
    ''' as timed. m_Schedule_AppointmentChanged reads this to decide whether dragged times are
    ''' snapped to whole days.
    ''' </summary>
    <Browsable(False)> _
        Private ReadOnly Property AllowOnlyDatesWithNoTime() As Boolean
        Get
            If Not Me.m_StartTimeColumn Is Nothing Then
                If Not (Me.m_StartTimeColumn.DataSourceColumnInfo Is Nothing) Then
                    If Me.m_StartTimeColumn.DataSourceColumnInfo.DateTimeOptions = DateTimeOptions.DateOnly Then
                        Return True
                    End If
                End If
            End If

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Backing value for AllowEditingData; it defaults to True so appointments can be dragged once
    ''' a table with edit permission is set.
    ''' </summary>
    Private m_AllowEditingData As Boolean = True
    <DefaultValue(True)> _
    Public Property AllowEditingData() As Boolean
        Get
            Return Me.m_AllowEditingData
        End Get
        Set(ByVal Value As Boolean)
            ' UpdateEditSettings is called at once, so the drag mode and appointment colours
            ' follow the new value without waiting for a reload.
            Me.m_AllowEditingData = Value
            Me.UpdateEditSettings()
        End Set
    End Property

    ''' <summary>
    ''' When False, LoadData adds no date filter, m_Schedule_DatesChanged never reloads, and
    ''' IsBeginningOfData and IsEndOfData look only at the rows already loaded rather than asking
    ''' the database for rows beyond them.
    ''' </summary>
    Private m_FilterAndReloadBasedOnDate As Boolean = True
    <DefaultValue(True)> _
Public Property FilterAndReloadBasedOnDate() As Boolean
        Get
            Return Me.m_FilterAndReloadBasedOnDate
        End Get
        Set(ByVal Value As Boolean)
            Me.m_FilterAndReloadBasedOnDate = Value
        End Set
    End Property

    ''' <summary>
    ''' Exposes the inner Janus control so callers can change settings that this wrapper does not
    ''' cover.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property Schedule() As Janus.Windows.Schedule.Schedule
        Get
            Return Me.m_Schedule
        End Get
    End Property

    ''' <summary>
    ''' The shared pass over child controls runs first, then the selection text colour, the
    ''' appointment outline and the appointment colours are set again. The appointment colours
    ''' follow the same AllowEditingData rule as UpdateEditSettings, so calling either method last
    ''' gives the same result.
    ''' </summary>
    Public Sub SetStandardAppearance() Implements IBrivaBexStandardAppearanceLibraryCustomAppearance.SetStandardAppearance
        BrivaBexStandardAppearanceLibrary.SetStandardFormAppearanceOnChildControls(Me, Me.IsDesignTime)

        Me.m_Schedule.SelectedFormatStyle.ForeColor = BrivaBexStandardAppearanceLibrary.ControlTextColour
        Me.m_Schedule.SelectedInactiveFormatStyle.ForeColor = BrivaBexStandardAppearanceLibrary.ControlTextColour
        Me.m_Schedule.AppointmentOutLineColor = BrivaBexStandardAppearanceLibrary.InfoColourHighlight

        If Not Me.AllowEditingData Then
            Me.m_Schedule.AppointmentsFormatStyle.BackColor = BrivaBexStandardAppearanceLibrary.ReadOnlyColourField
            Me.m_Schedule.AppointmentsFormatStyle.ForeColor = BrivaBexStandardAppearanceLibrary.ReadOnlyColourFieldText
        Else
            Me.m_Schedule.AppointmentsFormatStyle.BackColor = BrivaBexStandardAppearanceLibrary.EditableColourField
            Me.m_Schedule.AppointmentsFormatStyle.ForeColor = BrivaBexStandardAppearanceLibrary.EditableColourFieldText
        End If

    End Sub

    ''' <summary>
    ''' The hosting CCCbaseForm's own flag is preferred. A control on any other form, or not yet on
    ''' a form, falls back to the environment-wide setting.
    ''' </summary>
    Public ReadOnly Property IsDesignTime() As Boolean
        Get
            Dim Form As CCCbaseForm = TryCast(Me.FindForm, CCCbaseForm)

            If Not (Form Is Nothing) Then
                Return Form.IsDesignTime
            Else
                Return FENSALIXEnvironmentLibrary.IsDesignTime
            End If

        End Get
    End Property

#End Region


#Region " Setup appointments "

    ''' <summary>
    ''' The table being shown. LoadData clears and refills this same instance, and
    ''' ReloadSingleRowToShowChangedData merges reloaded rows into it. It stays Nothing until
    ''' SetDataSource runs, which is why many members check it first.
    ''' </summary>
    Private WithEvents m_Table As FENSALIXDataTable
    ''' <summary>
    ''' Holds the columns, filters and sort orders used for every load. LoadData edits its date
    ''' filter rows in place, so the view passed to SetDataSource is changed by this control.
    ''' </summary>
    Private m_View As FENSALIXDataViewDataSet
    ''' <summary>
    ''' Column references set by SetDataSource. The start and summary columns are required there;
    ''' the end and description columns may be Nothing, and each use of them checks for that.
    ''' </summary>
    Private m_StartTimeColumn As FENSALIXDataColumn
    Private m_OptionalEndTimeColumn As FENSALIXDataColumn
    Private m_SummaryTextColumn As FENSALIXDataColumn
    Private m_OptionalDetailedDescriptionColumn As FENSALIXDataColumn
    ''' <summary>
    ''' Set only through AllowEditingColumn; when Nothing, every appointment may be changed.
    ''' </summary>
    Private m_AllowEditingColumn As FENSALIXDataColumn
    ''' <summary>
    ''' Name of the helper DateTime column added to m_Table. m_Schedule.EndTimeMember points at it,
    ''' and UpdateEndTimeValues fills it.
    ''' </summary>
    Private m_strEndTimeExpressionColumnName As String = "_EndTimeValue"
    Dim m_UpdateEndTimeValuesIsRunning As Boolean
    ''' <summary>
    ''' Set for the whole of LoadData, so EnsureScheduleIsSetup does not start a second load while
    ''' one is running.
    ''' </summary>
    Private m_blnIsLoadingGrid As Boolean = False


    Public ReadOnly Property StartTimeColumn() As FENSALIXDataColumn
        Get
            Return Me.m_StartTimeColumn
        End Get
    End Property

    Public ReadOnly Property EndTimeColumn() As FENSALIXDataColumn
        Get
            Return Me.m_OptionalEndTimeColumn
        End Get
    End Property

    Public ReadOnly Property SummaryTextColumn() As FENSALIXDataColumn
        Get
            Return Me.m_SummaryTextColumn
        End Get
    End Property

    Public ReadOnly Property OptionalDetailedDescriptionColumn() As FENSALIXDataColumn
        Get
            Return Me.m_OptionalDetailedDescriptionColumn
        End Get
    End Property

    ''' <summary>
    ''' Besides storing the column, the setter binds it as a schedule field and colours appointments
    ''' by its value. The same column is checked in m_Schedule_AppointmentChanging to block edits,
    ''' and LoadData makes sure it is selected in the view.
    ''' </summary>
    Public Property AllowEditingColumn() As FENSALIXDataColumn
        Get
            Return Me.m_AllowEditingColumn
        End Get
        Set(ByVal Value As FENSALIXDataColumn)

            If Not Value Is Nothing Then
                Me.m_AllowEditingColumn = Value

                ' The field uses a fixed key so that a later set, or setting Nothing, can find it
                ' and remove it.
                Dim AllowEditingField As Janus.Windows.Schedule.ScheduleField = New Janus.Windows.Schedule.ScheduleField(Value.ColumnName)
                AllowEditingField.Key = "_AllowEditingField"

                ' Removing by key first means that setting the property twice replaces the field
                ' instead of adding a duplicate key.
                If Me.m_Schedule.Fields.Contains(AllowEditingField.Key) Then Me.m_Schedule.Fields.Remove(Me.m_Schedule.Fields(AllowEditingField.Key))

                Me.m_Schedule.Fields.Add(AllowEditingField)

                ' Appointments whose column value equals True get the editable colours; the next
                ' condition gives False rows the read-only colours.
                Dim AllowEditingFieldEditable As Janus.Windows.Schedule.ScheduleFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(AllowEditingField, Janus.Windows.Schedule.ConditionOperator.Equal, True)
                AllowEditingFieldEditable.Key = "_AllowEditingFieldEditable"
                AllowEditingFieldEditable.FormatStyle.BackColor = BrivaBexStandardAppearanceLibrary.EditableColourField
                AllowEditingFieldEditable.FormatStyle.ForeColor = BrivaBexStandardAppearanceLibrary.EditableColourFieldText
                If Me.m_Schedule.FormatConditions.Contains(AllowEditingFieldEditable.Key) Then Me.m_Schedule.FormatConditions.Remove(Me.m_Schedule.FormatConditions(AllowEditingFieldEditable.Key))
                Me.m_Schedule.FormatConditions.Add(AllowEditingFieldEditable)

                Dim AllowEditingFieldReadOnly As Janus.Windows.Schedule.ScheduleFormatCondition = New Janus.Windows.Schedule.ScheduleFormatCondition(AllowEditingField, Janus.Windows.Schedule.ConditionOperator.Equal, False)
                AllowEditingFieldReadOnly.Key = "_AllowEditingFieldReadOnly"
                AllowEditingFieldReadOnly.FormatStyle.BackColor = BrivaBexStandardAppearanceLibrary.ReadOnlyColourField
                AllowEditingFieldReadOnly.FormatStyle.ForeColor = BrivaBexStandardAppearanceLibrary.ReadOnlyColourFieldText
                If Me.m_Schedule.FormatConditions.Contains(AllowEditingFieldReadOnly.Key) Then Me.m_Schedule.FormatConditions.Remove(Me.m_Schedule.FormatConditions(AllowEditingFieldReadOnly.Key))
                Me.m_Schedule.FormatConditions.Add(AllowEditingFieldReadOnly)

            Else
                ' Setting Nothing removes the field and both keyed conditions, if present, and
                ' then forgets the column.
                If Me.m_Schedule.Fields.Contains("_AllowEditingField") Then Me.m_Schedule.Fields.Remove(Me.m_Schedule.Fields("_AllowEditingField"))
                If Me.m_Schedule.FormatConditions.Contains("_AllowEditingFieldEditable") Then Me.m_Schedule.FormatConditions.Remove(Me.m_Schedule.FormatConditions("_AllowEditingFieldEditable"))
                If Me.m_Schedule.FormatConditions.Contains("_AllowEditingFieldReadOnly") Then Me.m_Schedule.FormatConditions.Remove(Me.m_Schedule.FormatConditions("_AllowEditingFieldReadOnly"))
                Me.m_AllowEditingColumn = Nothing
            End If
        End Set
    End Property

    ''' <summary>
    ''' Checks the required arguments and then sets things up in order: table, view with key
    ''' columns, column references, text and description bindings, the helper end column, start and
    ''' end bindings, setup or load, and finally edit settings. The description and end columns are
    ''' optional and may be Nothing.
    ''' </summary>
    Public Sub SetDataSource(ByVal Table As FENSALIXDataTable, _
    ByVal View As FENSALIXDataViewDataSet, _
     ByVal SummaryTextColumn As FENSALIXDataColumn, _
     ByVal OptionalDetailedDescriptionColumn As FENSALIXDataColumn, _
     ByVal StartTimeColumn As FENSALIXDataColumn, _
     ByVal OptionalEndTimeColumn As FENSALIXDataColumn, _
     ByVal LoadNow As Boolean)

        FENSALIXCheck.CheckNotNothing(Table, "Table")
        FENSALIXCheck.CheckNotNothing(View, "View ")
        FENSALIXCheck.CheckNotNothing(SummaryTextColumn, "SummaryTextColumn")
        FENSALIXCheck.CheckNotNothing(StartTimeColumn, "StartTimeColumn")

        Me.m_Table = Table

        View.EnsureAllReferencedColumnsAreAdded(Nothing)
        Me.m_View = View

        ' Have to add in PK Columns otherwise the FindData Row which selects the correct record in 
        '   an edit form fails because the PK values are not loaded
        Me.m_View.Columns.AddPKColumns()

        Me.m_SummaryTextColumn = SummaryTextColumn
        Me.m_OptionalDetailedDescriptionColumn = OptionalDetailedDescriptionColumn
        Me.m_StartTimeColumn = StartTimeColumn
        Me.m_OptionalEndTimeColumn = OptionalEndTimeColumn
        ' Resetting the flag makes the EnsureScheduleIsSetup call below, or the next paint, run
        ' setup and loading again for the new source.
        Me.m_blnHasBeenSetup = False

        Me.m_Schedule.TextMember = SummaryTextColumn.ColumnName

        ' When no description column is given, any DescriptionMember set by an earlier call is
        ' left in place.
        If Not OptionalDetailedDescriptionColumn Is Nothing Then
            Me.m_Schedule.DescriptionMember = OptionalDetailedDescriptionColumn.ColumnName
        End If

        ' The helper column has to exist on the table before EndTimeMember is pointed at it.
        UpdateTableColumns(Table)

        Me.m_Schedule.StartTimeMember = m_StartTimeColumn.ColumnName
        Me.m_Schedule.EndTimeMember = m_strEndTimeExpressionColumnName

        ' A control whose Date is still the default Date value, or any date before the literal, is
        ' moved to today. The first date window in LoadData is then built around today rather than
        ' around that early date.
        If Me.m_Schedule.Date < #1/1/2000# Then
            Me.m_Schedule.Date = FENSALIXDateTimeLibrary.Now.Date
        End If

        ' With LoadNow False and the control hidden, nothing is loaded yet; the first OnPaint
        ' calls EnsureScheduleIsSetup with True and loads then.
        EnsureScheduleIsSetup(LoadNow)

        ' Run after m_Table is set, so the edit permission check sees the new table.
        UpdateEditSettings()
    End Sub

    ''' <summary>
    ''' Adds the nullable DateTime helper column only when it is missing, so calling it again does
    ''' nothing. SetDefaultValues calls it on a row's own table, which may be a different table from
    ''' m_Table.
    ''' </summary>
    Private Sub UpdateTableColumns(ByVal Table As FENSALIXDataTable)
        If (Table.Columns(m_strEndTimeExpressionColumnName) Is Nothing) Then
            Dim EndTimeExpressionColumn As DataColumn = Table.Columns.Add(m_strEndTimeExpressionColumnName, GetType(DateTime))
            EndTimeExpressionColumn.AllowDBNull = True
        End If
    End Sub

    ''' <summary>
    ''' Rows come from Table.Select(), which returns an array, so the loop works on that array while
    ''' the rows are written.
    ''' </summary>
    Private Sub UpdateEndTimeValues(ByVal Table As FENSALIXDataTable)
        UpdateTableColumns(Table)
        For Each Row As DataRow In Table.Select()
            ' Writing the helper column would mark an Unchanged row as Modified. AcceptChanges
            ' puts such rows back to Unchanged, so only rows the user really edited count as
            ' changed; Added and Modified rows keep their state.
            Dim WasUnchanged As Boolean = (Row.RowState = DataRowState.Unchanged)
            UpdateEndTimeValues(Row)
            If WasUnchanged Then Row.AcceptChanges()
        Next
    End Sub

    ''' <summary>
    ''' Works out the end time the control shows for one row. A start at exactly midnight is treated
    ''' as a whole-day item: with no end value the end is the next midnight, and with an end value
    ''' it is midnight after the end's date, so that last day is shown in full. For example, start D
    ''' 00:00 with end D+2 15:00 gives D+3 00:00. A timed start with no end value gives a
    ''' zero-length item ending at its start; a timed start with an end value uses that end
    ''' unchanged.
    ''' </summary>
    Private Sub UpdateEndTimeValues(ByVal Row As DataRow)
        m_UpdateEndTimeValuesIsRunning = True
        Try

            ' Has to be called after sorting because coalesce does not cope with long values
            ' Also cannot use Coalesce, because Coalesce does not check for NULL, it checks for Nothing
            Dim OptionalEndTime As Date? = Nothing

            ' The end column is optional, and DBNull in it is treated the same as having no end
            ' column.
            If (Not m_OptionalEndTimeColumn Is Nothing) Then
                If Not Row.IsNull(m_OptionalEndTimeColumn.ColumnName) Then
                    OptionalEndTime = DirectCast(Row.Item(m_OptionalEndTimeColumn.ColumnName), DateTime)
                End If
            End If

            ' The start is read through StartTimeMember, which SetDataSource binds to the required
            ' start column.
            Dim RequiredStartTime As DateTime = Row.Item(Me.m_Schedule.StartTimeMember)

            ' TotalSeconds = 0 means the start has no time of day; 00:00:30 would count as timed.
            If RequiredStartTime.TimeOfDay.TotalSeconds = 0 Then
                If Not OptionalEndTime.HasValue Then
                    Row.Item(Me.m_Schedule.EndTimeMember) = RequiredStartTime.AddDays(1)
                Else
                    Row.Item(Me.m_Schedule.EndTimeMember) = OptionalEndTime.Value.Date.AddDays(1)
                End If
            Else
                If Not OptionalEndTime.HasValue Then
                    Row.Item(Me.m_Schedule.EndTimeMember) = RequiredStartTime
                Else
                    Row.Item(Me.m_Schedule.EndTimeMember) = OptionalEndTime
                End If
            End If

        Catch ex As Exception
            Throw
        Finally
            m_UpdateEndTimeValuesIsRunning = False
        End Try

    End Sub

    ''' <summary>
    ''' Dragging between days is allowed only when editing is on, a table is set and the table
    ''' reports edit permission; otherwise drag is turned off. The colours below depend only on
    ''' AllowEditingData, so a user without edit permission still sees the editable colours when
    ''' AllowEditingData is True.
    ''' </summary>
    Private Sub UpdateEditSettings()
        If Me.AllowEditingData AndAlso Me.m_Table IsNot Nothing AndAlso Me.m_Table.DoesUserHaveEditPermission Then
            Me.m_Schedule.AllowAppointmentDrag = Janus.Windows.Schedule.AllowAppointmentDrag.BetweenDays
        Else
            Me.m_Schedule.AllowAppointmentDrag = Janus.Windows.Schedule.AllowAppointmentDrag.None
        End If

        If Not Me.AllowEditingData Then
            Me.m_Schedule.AppointmentsFormatStyle.BackColor = BrivaBexStandardAppearanceLibrary.ReadOnlyColourField
            Me.m_Schedule.AppointmentsFormatStyle.ForeColor = BrivaBexStandardAppearanceLibrary.ReadOnlyColourFieldText
        Else
            Me.m_Schedule.AppointmentsFormatStyle.BackColor = BrivaBexStandardAppearanceLibrary.EditableColourField
            Me.m_Schedule.AppointmentsFormatStyle.ForeColor = BrivaBexStandardAppearanceLibrary.EditableColourFieldText
        End If

    End Sub
#End Region

#Region " Load Data "

    ''' <summary>
    ''' Lower bound of the loaded date window. LoadData fills it only when it has no value, and
    ''' ReloadDataBasedOnDateRange overwrites it.
    ''' </summary>
    Private m_FromDate As Date?
    <Browsable(False)> _
    Public Property FromDate() As Date?
        Get
            Return Me.m_FromDate
        End Get
        Set(ByVal Value As Date?)
            Me.m_FromDate = Value
        End Set
    End Property

    ''' <summary>
    ''' Upper bound of the loaded date window, filled and reset the same way as FromDate.
    ''' </summary>
    <Browsable(False)> _
Public Property ToDate() As Date?

    ''' <summary>
    ''' Passed to the table as RowLoadLimit; a value of 0 or less skips the too-many-rows warning in
    ''' LoadData.
    ''' </summary>
    <DefaultValue(500)> _
    Public Property MaximumRowsToLoad() As Integer = 500

    ''' <summary>
    ''' Rebuilds the displayed data from the database. It makes sure the bound columns are selected,
    ''' resets the navigation caches, unbinds and clears the table, replaces the date filter, loads
    ''' with a row limit, shows or hides the warning panel, fills the end times, drops rows over the
    ''' per-day cap, rebinds, adds summary appointments and applies conditional formatting.
    ''' Exceptions are rethrown, but the loading flag is always cleared.
    ''' </summary>
    Public Sub LoadData()
        m_blnIsLoadingGrid = True

        Try
            ' Ensure that the columns are checked
            Me.m_View.Columns.EnsureColumnIsSelected(False, False, Me.m_SummaryTextColumn)

            If Not Me.m_OptionalDetailedDescriptionColumn Is Nothing Then
                Me.m_View.Columns.EnsureColumnIsSelected(False, False, Me.m_OptionalDetailedDescriptionColumn)
            End If

            Me.m_View.Columns.EnsureColumnIsSelected(False, False, Me.m_StartTimeColumn)

            If Not Me.m_OptionalEndTimeColumn Is Nothing Then
                Me.m_View.Columns.EnsureColumnIsSelected(False, False, Me.m_OptionalEndTimeColumn)
            End If

            If Not Me.AllowEditingColumn Is Nothing Then
                Me.m_View.Columns.EnsureColumnIsSelected(False, False, Me.AllowEditingColumn)
            End If

            ' The loaded set is about to change, so the cached answers about data before and after
            ' it are cleared and will be queried again on next use; the recent row number starts
            ' from the top.
            Me.m_IsDataPresentBeforeBeginningOfCurrentData = Nothing
            Me.m_IsDataPresentAfterEndOfCurrentData = Nothing
            Me.m_RecentRowNumber = 0

            ' The control is detached while the table is cleared and refilled, and bound again
            ' near the end of this method.
            Me.m_Schedule.SetDataBinding(Nothing, "")
            Me.m_Table.Clear(False)

            ' The date filter is replaced only when date filtering is on and the table can reload;
            ' otherwise the view's existing filters are used as they are.
            If Me.FilterAndReloadBasedOnDate AndAlso AllowReloadData Then
                ' This is to ensure that the populate method filtering works
                If Not Me.FromDate.HasValue Then
                    ' Missing bounds are taken from the visible range with a week either side. For
                    ' example, a visible range of D to D+6 gives FromDate D-7 and ToDate D+13.
                    Me.FromDate = Me.m_Schedule.DateRange.Start.AddDays(-7)
                End If
                If Not Me.ToDate.HasValue Then
                    Me.ToDate = Me.m_Schedule.DateRange.End.AddDays(7)
                End If

                ' Remove any existing date filter expressions
                For Each View_FilterExpressionRow As FENSALIX_DataView_FilterExpressionRow In Me.m_View.Filters.ToArray()
                    ' Only hard-coded value filter rows on the main data view whose first
                    ' expression is the start or end column are removed. This stops date filters
                    ' piling up over repeated loads, while filters on other columns, or of other
                    ' expression types, stay.
                    If View_FilterExpressionRow.DataViewID = Me.m_View.Filters.MainDataViewID Then
                        If (View_FilterExpressionRow.Expression2Type = ColumnType.HardCodedValue) Then
                            If View_FilterExpressionRow.Expression1 = Me.m_StartTimeColumn.ColumnName OrElse (Not Me.m_OptionalEndTimeColumn Is Nothing AndAlso View_FilterExpressionRow.Expression1 = Me.m_OptionalEndTimeColumn.ColumnName) Then
                                Me.m_View.Filters.RemoveRow(View_FilterExpressionRow)
                            End If
                        End If
                    End If
                Next

                ' The added rows form one bracketed block: the start is within the window, or the
                ' end is within the window, or, inside a nested block, the start is on or before
                ' FromDate and the end is on or after ToDate.
                Me.m_View.Filters.StartBracketBlock()

                ' The between value is passed as the two bounds' ToString text joined by a comma.
                Me.m_View.Filters.AddRow(
                        LogicAndOr.And,
                        Me.m_StartTimeColumn,
                        FilterOperator.OperatorBetween,
                        Me.FromDate.ToString & "," & Me.ToDate.ToString,
                        False)

                If Not Me.m_OptionalEndTimeColumn Is Nothing Then

                    Me.m_View.Filters.AddRow(
                            LogicAndOr.Or,
                            Me.m_OptionalEndTimeColumn,
                            FilterOperator.OperatorBetween,
                            Me.FromDate.ToString & "," & Me.ToDate.ToString,
                            False)

                    ' This nested block catches items that span the whole window. With the window
                    ' D-7 to D+13, an item from D-10 to D+20 matches neither between test but
                    ' matches this block.
                    Me.m_View.Filters.StartBracketBlock()

                    Me.m_View.Filters.AddRow(
                            LogicAndOr.Or,
                            Me.m_StartTimeColumn,
                            FilterOperator.OperatorLessThanOrEquals,
                            Me.FromDate.ToString,
                            False)

                    Me.m_View.Filters.AddRow(
                            LogicAndOr.And,
                            Me.m_OptionalEndTimeColumn,
                            FilterOperator.OperatorGreaterThanOrEquals,
                            Me.ToDate.ToString,
                            False)

                    Me.m_View.Filters.EndBracketBlock()
                End If

                Me.m_View.Filters.EndBracketBlock()

            End If

            ' The load stops at MaximumRowsToLoad rows.
            Me.m_Table.RowLoadLimit = Me.MaximumRowsToLoad
            Me.m_Table.TableAdapter.Load(Me.m_Table, Me.m_View)
            Dim NumberOfRowsOnDatabase As Integer

            NumberOfRowsOnDatabase = Me.m_Table.Rows.Count

            ' A second count query runs only when the load filled the limit exactly. For example,
            ' with a limit of 500 and 1200 matching rows, 500 are loaded, LoadCount returns 1200
            ' and the warning reads "Only 500 of the 1200". With exactly 500 matching rows,
            ' LoadCount returns 500 and no warning is shown.
            If (Me.m_Table.Rows.Count = Me.MaximumRowsToLoad) Then
                NumberOfRowsOnDatabase = Me.m_Table.TableAdapter.LoadCount(Me.m_Table, Me.m_View)
            End If

            ' With the warning shown, the schedule starts below the panel; otherwise it moves up
            ' to the panel's top and takes the remaining height.
            If (Me.MaximumRowsToLoad > 0 AndAlso NumberOfRowsOnDatabase > Me.MaximumRowsToLoad) Then
                Me.pnlWarning.Visible = True
                Me.m_Schedule.Top = Me.pnlWarning.Bottom
                Me.m_Schedule.Height = Me.Height - Me.m_Schedule.Top
                Me.lblWarning.Text = "WARNING: The maximum number of rows have been loaded. Only " & CStr(Me.MaximumRowsToLoad) & " of the " & CStr(NumberOfRowsOnDatabase) & " have been loaded."
                Me.pnlWarning.BackColor = Color.Red
                Me.pnlWarning.ForeColor = Color.White
            Else
                Me.pnlWarning.Visible = False
                Me.m_Schedule.Top = Me.pnlWarning.Top
                Me.m_Schedule.Height = Me.Height - Me.m_Schedule.Top
            End If

            ' End times are filled for every loaded row before rows are dropped and before
            ' binding, since the control reads its end times from the helper column.
            Me.UpdateEndTimeValues(Me.m_Table)

            ' Rows are read in start-time then text order, so all rows of one day arrive together.
            ' Select returns a separate array, so rows can be removed from the table inside this
            ' loop. The counter restarts at 1 on the first row of each day, so a row is removed
            ' once 200 rows of that day have been kept.
            Const MaxRowsOnOneDay As Integer = 200
            ' Counts the rows seen so far on the current day; the cap that uses it is described in
            ' the comment above.
            Dim RowsOnOneDay As Integer = 0

            ' Start time of the previous row, used to detect when the day changes; it has no value
            ' before the first row.
            Dim PreviousDate As Date? = Nothing

            ' Collects one summary appointment per day that went over the cap; these are not rows
            ' of m_Table.
            Dim AppointmentsToBeReplaced As List(Of Janus.Windows.Schedule.ScheduleAppointment) = New List(Of Janus.Windows.Schedule.ScheduleAppointment)

            ' Sorting by start time, then text, keeps each day's rows together and in the same
            ' order as OrderedData.
            For Each Row As DataRow In Me.m_Table.Select("", Me.m_Schedule.StartTimeMember & "," & Me.m_Schedule.TextMember)
                Dim CurrentDate As Date = Row.Item(Me.m_Schedule.StartTimeMember)

                If (PreviousDate.HasValue AndAlso (PreviousDate.Value.Date = CurrentDate.Date)) Then
                    RowsOnOneDay = RowsOnOneDay + 1
                Else
                    ' A day that went over the cap gets one extra all-day appointment stating how
                    ' many rows it had. It is built when the next day begins, or after the loop
                    ' for the last day.
                    If (RowsOnOneDay > MaxRowsOnOneDay) Then
                        Dim DateCollisionAppointment As Janus.Windows.Schedule.ScheduleAppointment = New Janus.Windows.Schedule.ScheduleAppointment(PreviousDate.Value.Date, PreviousDate.Value.Date.AddDays(1), CStr(RowsOnOneDay) & " rows on this date (Only " & CStr(MaxRowsOnOneDay) & " being displayed")
                        AppointmentsToBeReplaced.Add(DateCollisionAppointment)
                    End If

                    RowsOnOneDay = 1
                End If

                ' For example, a day with 230 rows keeps the first 200 in sort order and removes
                ' rows 201 to 230; when the next day starts, a summary reading "230 rows on this
                ' date" is queued.
                If (RowsOnOneDay > MaxRowsOnOneDay) Then
                    ' We have exceeded the maximum number of rows on one date - stop loading rows for this date
                    Me.m_Table.Rows.Remove(Row)
                End If

                PreviousDate = CurrentDate
            Next

            ' The loop ends without another day starting, so the last day's cap is checked here.
            If (RowsOnOneDay > MaxRowsOnOneDay) Then
                Dim DateCollisionAppointment As Janus.Windows.Schedule.ScheduleAppointment = New Janus.Windows.Schedule.ScheduleAppointment(PreviousDate.Value.Date, PreviousDate.Value.Date.AddDays(1), CStr(RowsOnOneDay) & " rows on this date (Only " & CStr(MaxRowsOnOneDay) & " being displayed")
                AppointmentsToBeReplaced.Add(DateCollisionAppointment)
            End If

            ' Any edit in progress in the control is ended before the table is bound again.
            Me.m_Schedule.EndEdit()
            Me.m_Schedule.SetDataBinding(Me.DataTable, "")

            ' Summary appointments are added to the control only after binding. They are not in
            ' m_Table, so they are never saved and are not part of OrderedData navigation.
            For Each Appointment As Janus.Windows.Schedule.ScheduleAppointment In AppointmentsToBeReplaced
                Me.m_Schedule.Appointments.Add(Appointment)
            Next

            ' Formatting is applied after the load because AddFormatCondition adds expression
            ' columns to the table.
            AddFormatConditions()

        Catch ex As Exception
            Throw
        Finally
            m_blnIsLoadingGrid = False
        End Try

    End Sub

    ''' <summary>
    ''' m_blnGridIsBeingSetupNow stops re-entry while setup runs; m_blnHasBeenSetup makes later
    ''' calls return at once until SetDataSource clears it.
    ''' </summary>
    Private m_blnGridIsBeingSetupNow As Boolean = False
    Private m_blnHasBeenSetup As Boolean = False

    ''' <summary>
    ''' Every paint asks for setup with the force flag set, so a control whose data was not loaded
    ''' in SetDataSource loads on its first paint; after setup is done this check returns
    ''' immediately.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        EnsureScheduleIsSetup(True)

        MyBase.OnPaint(e)
    End Sub

    ''' <summary>
    ''' Ensures the pagers are setup
    ''' </summary>
    ''' <remarks>
    ''' LoadNow overrides ForceGridSetupEvenIfGridNotVisible = true
    ''' </remarks>
    Public Overridable Sub EnsureScheduleIsSetup(ByVal ForceGridSetupEvenIfGridNotVisible As Boolean)

        If Not m_blnGridIsBeingSetupNow AndAlso Not m_blnHasBeenSetup Then
            m_blnGridIsBeingSetupNow = True

            Try
                ' At design time neither commands nor data are set up.
                If Not FENSALIXEnvironmentLibrary.IsDesignTime Then
                    ' Commands are set up before loading, so the command list is initialised with
                    ' the current table.
                    CallSetupCommands()

                    If Me.Visible OrElse ForceGridSetupEvenIfGridNotVisible Then
                        ' Data is loaded when the table can reload, or when a table exists that
                        ' has not yet loaded data. Otherwise the rows are already present and only
                        ' their end times are filled, and the setup flag is not set in that
                        ' branch.
                        If Me.AllowReloadData OrElse (Not DataTable Is Nothing AndAlso Not DataTable.HasLoadedData) Then
                            ' If a load is already running, a second one is not started, but setup
                            ' is still marked done.
                            If Not m_blnIsLoadingGrid Then
                                LoadData()
                            End If

                            m_blnHasBeenSetup = True
                        Else
                            UpdateEndTimeValues(Me.m_Table)
                        End If
                    End If
                End If

            Catch ex As Exception
                Throw

            Finally
                m_blnGridIsBeingSetupNow = False
            End Try
        End If
    End Sub

#End Region


#Region " Change View "

    ''' <summary>
    ''' Every command bar click is passed on by its key.
    ''' </summary>
    Private Sub mnViewSelector_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles MenuManager.CommandClick
        MenuCommandClick(e.Command.Key)
    End Sub

    ''' <summary>
    ''' View command keys match the names of the ScheduleView values, and the remaining keys handle
    ''' Today and zooming. Each view case first makes the schedule visible and sets DayView before
    ''' choosing the target view.
    ''' </summary>
    Private Sub MenuCommandClick(ByVal CommandKey As String)
        Select Case CommandKey

            Case ScheduleView.DayView.ToString
                Me.m_Schedule.Visible = True
                Me.m_Schedule.View = Janus.Windows.Schedule.ScheduleView.DayView
                Me.m_Schedule.View = Janus.Windows.Schedule.ScheduleView.DayView

            ' The MonthView command shows the month view with a Monday-to-Friday work week, and
            ' the WeekView command shows the same month view with all seven days;
            ' m_Schedule_ViewChanged reads the work week back to tell them apart.
            Case ScheduleView.MonthView.ToString
                Me.m_Schedule.Visible = True
                Me.m_Schedule.View = Janus.Windows.Schedule.ScheduleView.DayView
                Me.m_Schedule.WorkWeek = ScheduleDayOfWeek.Monday Or ScheduleDayOfWeek.Tuesday Or ScheduleDayOfWeek.Wednesday Or ScheduleDayOfWeek.Thursday Or ScheduleDayOfWeek.Friday
                Me.m_Schedule.View = Janus.Windows.Schedule.ScheduleView.MonthView

            Case ScheduleView.WeekView.ToString
                Me.m_Schedule.Visible = True
                Me.m_Schedule.View = Janus.Windows.Schedule.ScheduleView.DayView
                Me.m_Schedule.WorkWeek = ScheduleDayOfWeek.Sunday Or ScheduleDayOfWeek.Monday Or ScheduleDayOfWeek.Tuesday Or ScheduleDayOfWeek.Wednesday Or ScheduleDayOfWeek.Thursday Or ScheduleDayOfWeek.Friday Or ScheduleDayOfWeek.Saturday
                Me.m_Schedule.View = Janus.Windows.Schedule.ScheduleView.MonthView

            Case ScheduleView.WorkWeek.ToString
                Me.m_Schedule.Visible = True
                Me.m_Schedule.View = Janus.Windows.Schedule.ScheduleView.DayView
                Me.m_Schedule.View = Janus.Windows.Schedule.ScheduleView.WorkWeek

            ' Jumps to today, which raises DatesChanged and may reload data for the new window.
            Case "Today"
                Me.m_Schedule.Date = FENSALIXDateTimeLibrary.Now.Date

            Case "ZoomIn"
                ' need to save firstvisibletime otherwise changing interval will move it
                Dim FirstVisibleTime As TimeSpan = Me.Schedule.FirstVisibleTime

                ' ZoomIn moves to the next longer interval, for example 15 to 20 minutes or 30 to
                ' 60 minutes; at 60 minutes the interval stays the same.
                Select Case Me.Schedule.Interval
                    Case Janus.Windows.Schedule.Interval.Every30Minutes
                        Me.Schedule.Interval = Janus.Windows.Schedule.Interval.Every60Minutes

                    Case Janus.Windows.Schedule.Interval.Every20Minutes
                        Me.Schedule.Interval = Janus.Windows.Schedule.Interval.Every30Minutes

                    Case Janus.Windows.Schedule.Interval.Every15Minutes
                        Me.Schedule.Interval = Janus.Windows.Schedule.Interval.Every20Minutes

                    Case Janus.Windows.Schedule.Interval.Every12Minutes
                        Me.Schedule.Interval = Janus.Windows.Schedule.Interval.Every15Minutes

                    Case Janus.Windows.Schedule.Interval.Every10Minutes
                        Me.Schedule.Interval = Janus.Windows.Schedule.Interval.Every12Minutes

                    Case Janus.Windows.Schedule.Interval.Every6Minutes
                        Me.Schedule.Interval = Janus.Windows.Schedule.Interval.Every10Minutes

                    Case Janus.Windows.Schedule.Interval.Every4Minutes
                        Me.Schedule.Interval = Janus.Windows.Schedule.Interval.Every6Minutes

                    Case Janus.Windows.Schedule.Interval.Every3Minutes
                        Me.Schedule.Interval = Janus.Windows.Schedule.Interval.Every4Minutes

                    Case Janus.Windows.Schedule.Interval.Every2Minutes
                        Me.Schedule.Interval = Janus.Windows.Schedule.Interval.Every3Minutes

                    Case Janus.Windows.Schedule.Interval.Every1Minute
                        Me.Schedule.Interval = Janus.Windows.Schedule.Interval.Every2Minutes

                    Case Janus.Windows.Schedule.Interval.Every60Minutes
                        ' Cannot ZoomIn

                End Select

                ' reset firstvisibletime
                Me.Schedule.FirstVisibleTime = FirstVisibleTime

            Case "ZoomOut"
                ' need to save firstvisibletime otherwise changing interval will move it
                Dim FirstVisibleTime As TimeSpan = Me.Schedule.FirstVisibleTime

                ' ZoomOut moves to the next shorter interval, down to 1 minute; at 1 minute, or
                ' any interval not listed, it stays the same.
                Select Case Me.Schedule.Interval
                    Case Janus.Windows.Schedule.Interval.Every60Minutes
                        Me.Schedule.Interval = Janus.Windows.Schedule.Interval.Every30Minutes

                    Case Janus.Windows.Schedule.Interval.Every30Minutes
                        Me.Schedule.Interval = Janus.Windows.Schedule.Interval.Every20Minutes

                    Case Janus.Windows.Schedule.Interval.Every20Minutes
                        Me.Schedule.Interval = Janus.Windows.Schedule.Interval.Every15Minutes

                    Case Janus.Windows.Schedule.Interval.Every15Minutes
                        Me.Schedule.Interval = Janus.Windows.Schedule.Interval.Every12Minutes

                    Case Janus.Windows.Schedule.Interval.Every12Minutes
                        Me.Schedule.Interval = Janus.Windows.Schedule.Interval.Every10Minutes

                    Case Janus.Windows.Schedule.Interval.Every10Minutes
                        Me.Schedule.Interval = Janus.Windows.Schedule.Interval.Every6Minutes

                    Case Janus.Windows.Schedule.Interval.Every6Minutes
                        Me.Schedule.Interval = Janus.Windows.Schedule.Interval.Every4Minutes

                    Case Janus.Windows.Schedule.Interval.Every4Minutes
                        Me.Schedule.Interval = Janus.Windows.Schedule.Interval.Every3Minutes

                    Case Janus.Windows.Schedule.Interval.Every3Minutes
                        Me.Schedule.Interval = Janus.Windows.Schedule.Interval.Every2Minutes

                    Case Janus.Windows.Schedule.Interval.Every2Minutes
                        Me.Schedule.Interval = Janus.Windows.Schedule.Interval.Every1Minute

                    Case Else
                        ' Cannot ZoomOut

                End Select

                ' reset firstvisibletime
                Me.Schedule.FirstVisibleTime = FirstVisibleTime

        End Select
    End Sub

    ''' <summary>
    ''' Cached sorted view of the table used for navigation; see OrderedData.
    ''' </summary>
    Private m_OrderedData As DataView

    ''' <summary>
    ''' Dropping the cache makes OrderedData build a new view over the new source on its next use.
    ''' </summary>
    Private Sub m_Schedule_DataSourceChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_Schedule.DataSourceChanged
        Me.m_OrderedData = Nothing
    End Sub

    Private Sub m_Schedule_ViewChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_Schedule.ViewChanged
        ' Prevent exception when reading MenuManager.Command which throw exception
        '   if CommandBarsWhichHaveBeenDockedOrUndocked not initialised
        If MenuManager.Commands.Count = 0 Then Return


        ' Keeps the tick on the view commands in step with the view actually shown, including view
        ' changes not made through the menu.
        Select Case Me.m_Schedule.View

            Case ScheduleView.WeekView

            Case ScheduleView.DayView
                UncheckViewOptions()
                MenuManager.Commands(ScheduleView.DayView.ToString).Checked = Janus.Windows.UI.InheritableBoolean.True

            Case ScheduleView.MonthView
                Me.UncheckViewOptions()
                ' Only an exact Monday-to-Friday mask ticks the MonthView command; any other work
                ' week in the month view ticks WeekView.
                If Me.m_Schedule.WorkWeek = (ScheduleDayOfWeek.Monday Or ScheduleDayOfWeek.Tuesday Or ScheduleDayOfWeek.Wednesday Or ScheduleDayOfWeek.Thursday Or ScheduleDayOfWeek.Friday) Then
                    MenuManager.Commands(ScheduleView.MonthView.ToString).Checked = Janus.Windows.UI.InheritableBoolean.True
                Else
                    MenuManager.Commands(ScheduleView.WeekView.ToString).Checked = Janus.Windows.UI.InheritableBoolean.True
                End If

            Case ScheduleView.WorkWeek
                UncheckViewOptions()
                MenuManager.Commands(ScheduleView.WorkWeek.ToString).Checked = Janus.Windows.UI.InheritableBoolean.True

        End Select
    End Sub

    ''' <summary>
    ''' Clears all four view ticks; each key must exist in MenuManager.Commands.
    ''' </summary>
    Private Sub UncheckViewOptions()
        MenuManager.Commands(ScheduleView.DayView.ToString).Checked = Janus.Windows.UI.InheritableBoolean.False
        MenuManager.Commands(ScheduleView.MonthView.ToString).Checked = Janus.Windows.UI.InheritableBoolean.False
        MenuManager.Commands(ScheduleView.WeekView.ToString).Checked = Janus.Windows.UI.InheritableBoolean.False
        MenuManager.Commands(ScheduleView.WorkWeek.ToString).Checked = Janus.Windows.UI.InheritableBoolean.False
    End Sub

    Private Sub ViewOptions1_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        ShowDisplayOptions()
    End Sub

#End Region

#Region " Form View events for events "

    Public Sub ShowDisplayOptions()
    End Sub

    Private Sub DisplayOptionsFormClosed(ByVal sender As Object, ByVal e As FENSALIXFormClosedEventArgs)
    End Sub

#End Region

#Region " View/Edit during drag and drop (AppointmentChanging) "

    ''' <summary>
    ''' With an editing column set, only rows whose value is non-null and True may be changed;
    ''' DBNull or False cancels the change. Without an editing column every change is allowed here,
    ''' and whether dragging is possible at all is set by UpdateEditSettings.
    ''' </summary>
    Private Sub m_Schedule_AppointmentChanging(ByVal sender As Object, ByVal e As Janus.Windows.Schedule.AppointmentChangeCancelEventArgs) Handles m_Schedule.AppointmentChanging
        Dim Row As FENSALIXDataRow = TryCast(FENSALIXDataSetLibrary.FindDataRow(e.Appointment.DataRow), FENSALIXDataRow)

        If Not Me.AllowEditingColumn Is Nothing Then
            If Not Row.IsNull(Me.AllowEditingColumn) AndAlso CBool(Row.Item(Me.AllowEditingColumn)) Then
                ' Allow editing
                e.Cancel = False
            Else
                ' Stop editing - item is read only
                e.Cancel = True
            End If
        Else
            e.Cancel = False
        End If
    End Sub

    ''' <summary>
    ''' Guards m_Schedule_AppointmentChanged against re-entry, for example from its own EndTime
    ''' assignments below.
    ''' </summary>
    Private m_blnAppointmentChangedAlreadyRunning As Boolean = False

    ''' <summary>
    ''' Writes a moved or resized appointment back to its row and, when the table can reload, saves
    ''' that row at once. A call that arrives while the handler is already running does nothing.
    ''' </summary>
    Private Sub m_Schedule_AppointmentChanged(ByVal sender As Object, ByVal e As Janus.Windows.Schedule.AppointmentChangeEventArgs) Handles m_Schedule.AppointmentChanged
        If Not m_blnAppointmentChangedAlreadyRunning Then
            m_blnAppointmentChangedAlreadyRunning = True

            Try

                Dim Appointment As ScheduleAppointment = e.Appointment
                Dim DataRow As FENSALIXDataRow = TryCast(FENSALIXDataSetLibrary.FindDataRow(Appointment.DataRow), FENSALIXDataRow)
                ' When no FENSALIXDataRow is found for the appointment, nothing is written or
                ' saved.
                If DataRow Is Nothing Then Return

                Select Case e.PropertyChanged
                    ' Only start, end or all-property changes write times to the row; other
                    ' changes go straight to the save check below.
                    Case AppointmentChange.StartTime, AppointmentChange.EndTime, AppointmentChange.All
                        DataRow.BeginEdit()

                        ' Date-only data is snapped to whole days, and the end column holds the
                        ' last day inclusive while the control uses an exclusive end. For example,
                        ' an end dropped at D+2 10:00 becomes D+3 00:00 and D+2 is stored; an end
                        ' at D+3 00:00 stays and D+2 is stored. With no end column, the
                        ' appointment is one day long.
                        If Me.AllowOnlyDatesWithNoTime Then
                            Appointment.AllDayEvent = True

                            If Me.m_OptionalEndTimeColumn Is Nothing Then
                                Appointment.EndTime = Appointment.StartTime.Date.AddDays(1)
                            ElseIf Appointment.EndTime.TimeOfDay.TotalMinutes > 0 Then
                                Appointment.EndTime = Appointment.EndTime.Date.AddDays(1)
                            Else
                                Appointment.EndTime = Appointment.EndTime.Date
                            End If
                            If Not Me.m_OptionalEndTimeColumn Is Nothing Then
                                DataRow.Item(Me.m_OptionalEndTimeColumn) = Appointment.EndTime.AddDays(-1)
                            End If
                        Else
                            ' Timed data: the new start is always written to the start column.
                            DataRow.Item(Me.m_Schedule.StartTimeMember) = Appointment.StartTime

                            ' With no end column, the appointment is made zero-length, matching
                            ' UpdateEndTimeValues.
                            If Me.m_OptionalEndTimeColumn Is Nothing Then
                                Appointment.EndTime = Appointment.StartTime
                            ElseIf Appointment.StartTime.TimeOfDay.TotalSeconds = 0 AndAlso Appointment.EndTime.TimeOfDay.TotalSeconds = 0 AndAlso Not DataRow.IsNull(Me.m_OptionalEndTimeColumn) Then
                                DataRow.Item(Me.m_OptionalEndTimeColumn) = Appointment.EndTime.AddDays(-1).Add(DirectCast(DataRow.Item(Me.m_OptionalEndTimeColumn), DateTime).TimeOfDay)
                            Else
                                DataRow.Item(Me.m_OptionalEndTimeColumn) = Appointment.EndTime
                            End If
                        End If

                        DataRow.EndEdit()
                End Select

                ' The row is saved only if it really changed and the table can reload.
                ' AcceptChanges then marks it saved, DataChanged is raised and a confirmation
                ' sound is played.
                If DataRow.RowState = DataRowState.Modified AndAlso AllowReloadData Then
                    ' Do not use a row Populate/Save in case they have muddied around with the columns in the data source that are being shown on the grid
                    Me.m_Table.TableAdapter.Save(Me.m_Table, New System.Data.DataRow() {DataRow})
                    DataRow.AcceptChanges()
                    OnDataChanged()
                    FENSALIXSoundPlayer.PlayOKSound()
                End If

            Catch ex As Exception
                Throw

            Finally
                m_blnAppointmentChangedAlreadyRunning = False
            End Try
        End If

    End Sub

#End Region

#Region " Double click to edit "

    ''' <summary>
    ''' A disabled control swallows every key. Ctrl+Up and Ctrl+Down move to the previous or next
    ''' appointment. Any other key is offered to the command list as a shortcut and swallowed if a
    ''' command takes it.
    ''' </summary>
    Private Sub DataGrid_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles m_Schedule.KeyDown
        ' If the control is disabled then switch off the data entry
        ' This stops double clicking on disabled controls executing commands
        If Not Me.Enabled Then
            e.Handled = True
            e.SuppressKeyPress = True
        ElseIf e.Control AndAlso e.KeyCode = Keys.Up Then
            Me.MovePrevious()
            e.Handled = True
            e.SuppressKeyPress = True
        ElseIf e.Control AndAlso e.KeyCode = Keys.Down Then
            Me.MoveNext()
            e.Handled = True
            e.SuppressKeyPress = True
        ElseIf Me.m_cmds.KeysPressed(e.KeyData) Then
            e.Handled = True
            e.SuppressKeyPress = True
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking an appointment opens its details; double-clicking empty space is handled by
    ''' m_Schedule_DoubleClick as a new record.
    ''' </summary>
    Private Sub m_Schedule_AppointmentDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.Schedule.AppointmentEventArgs) Handles m_Schedule.AppointmentDoubleClick
        UserAttemptingToExecuteDetailsCommand()
    End Sub

    Private Sub UserAttemptingToExecuteDetailsCommand()
        ' An enabled details command runs. A visible but disabled command shows a fading warning
        ' instead. A hidden command does nothing.
        If Me.ViewDetailsCommand.GetIsEnabled Then
            Me.ViewDetailsCommand.Execute(Me)
        ElseIf Me.ViewDetailsCommand.GetIsVisible Then
            FENSALIXMessagePresentation.ShowMessage("Viewing details is not enabled", "Details command disabled", Me.FindForm, Me, MessageIconType.WarningMessage, MessageType.FadingMessage)
        End If
    End Sub

#End Region

#Region " Grid standard functions "

    ''' <summary>
    ''' Maps the control's current appointment back to its FENSALIXDataRow, and gives Nothing when
    ''' no appointment is current.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property SelectedRow() As FENSALIXDataRow Implements ICCCDataGrid.SelectedRow
        Get
            Dim CurrentAppointment As Janus.Windows.Schedule.ScheduleAppointment = Me.m_Schedule.CurrentAppointment

            If Not (CurrentAppointment Is Nothing) Then
                Me.m_SelectedRow = TryCast(FENSALIXDataSetLibrary.FindDataRow(CurrentAppointment.DataRow), FENSALIXDataRow)
                Return Me.m_SelectedRow
            End If

            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Returns the appointment's Index in the control, not its position in OrderedData, and 0 when
    ''' nothing is current, the same as for the first item.
    ''' </summary>
    Public ReadOnly Property SelectedRowNumber() As Integer Implements ICCCDataGrid.SelectedRowNumber
        Get
            If Not Me.m_Schedule.CurrentAppointment Is Nothing Then
                Return Me.m_Schedule.CurrentAppointment.Index
            End If
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Always a single-element array; the element is Nothing when no appointment is current.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property SelectedRows() As FENSALIXDataRow() Implements ICCCDataGrid.SelectedRows
        Get
            Return New FENSALIXDataRow() {Me.SelectedRow}
        End Get
    End Property

    ''' <summary>
    ''' Double-clicking the schedule outside an appointment tries to add a record.
    ''' </summary>
    Private Sub m_Schedule_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_Schedule.DoubleClick
        UserAttemptingToExecuteNewRecordCommand()
    End Sub

    Private Sub UserAttemptingToExecuteNewRecordCommand()
        ' Same pattern as the details command: run when enabled, warn when only visible, otherwise
        ' do nothing.
        If Me.NewRecordCommand.GetIsEnabled() Then
            Me.NewRecordCommand.Execute(Me)
        ElseIf Me.NewRecordCommand.GetIsVisible() Then
            FENSALIXMessagePresentation.ShowMessage("Adding New Records is not enabled", "New Record command disabled", Me.FindForm, Me, MessageIconType.WarningMessage, MessageType.FadingMessage)
        End If
    End Sub

    Private WithEvents m_cmdDelete As FENSALIXGridDeleteCommand
    <Category("Commands"), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property DeleteCommand() As FENSALIXGridDeleteCommand
        Get
            ' Created on first use through the object factory and marked as a system command;
            ' SetupCommands reads this property, so the command exists before it is added to the
            ' list.
            If (Me.m_cmdDelete Is Nothing) Then
                Dim Command As FENSALIXGridDeleteCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXGridDeleteCommand)(Me)
                Command.IsSystemCommand = True
                Me.m_cmdDelete = Command
            End If
            Return Me.m_cmdDelete
        End Get
        Set(ByVal Value As FENSALIXGridDeleteCommand)
            ' The old command is swapped for the new one in the shared command list before the
            ' field is replaced.
            Me.m_cmds.ReplaceCommand(Me.m_cmdDelete, Value)
            Me.m_cmdDelete = Value
        End Set
    End Property

    Private WithEvents m_cmdNewRecord As FENSALIXGridNewRecordCommand
    <Category("Commands"), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
Public Property NewRecordCommand() As FENSALIXGridNewRecordCommand
        Get
            If (Me.m_cmdNewRecord Is Nothing) Then
                Dim Command As FENSALIXGridNewRecordCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXGridNewRecordCommand)(Me)
                Command.IsSystemCommand = True
                Me.m_cmdNewRecord = Command
            End If
            Return Me.m_cmdNewRecord
        End Get
        Set(ByVal Value As FENSALIXGridNewRecordCommand)
            Me.m_cmds.ReplaceCommand(Me.m_cmdNewRecord, Value)
            Me.m_cmdNewRecord = Value
        End Set
    End Property

    Private WithEvents m_cmdDetails As FENSALIXGridDetailsCommand
    <Category("Commands"), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property ViewDetailsCommand() As FENSALIXGridDetailsCommand
        Get
            If (m_cmdDetails Is Nothing) Then
                m_cmdDetails = FENSALIXObjectFactory.CreateObject(Of FENSALIXGridDetailsCommand)(Me)
                m_cmdDetails.IsSystemCommand = True
            End If
            Return Me.m_cmdDetails
        End Get
        Set(ByVal Value As FENSALIXGridDetailsCommand)
            Me.m_cmds.ReplaceCommand(Me.m_cmdDetails, Value)
            Me.m_cmdDetails = Value
        End Set
    End Property

    Private Sub m_cmdDetails_PropertiesChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_cmdDetails.PropertiesChanged

    End Sub

    ''' <summary>
    ''' Gives the command framework the hosting CCCbaseForm, or Nothing when the control sits on
    ''' another kind of form.
    ''' </summary>
    Private Function ICCCCommandOwner_FindForm() As CCCbaseForm Implements ICCCCommandOwner.FindForm
        Return TryCast(Me.FindForm, CCCbaseForm)
    End Function

    Public Event CommandExecuted As FENSALIXCommandEventHandler

    ''' <summary>
    ''' Raises CommandExecuted, which m_cmds_CommandExecuted calls for every command in the list.
    ''' </summary>
    Public Overridable Sub OnCommandExecuted(ByVal e As FENSALIXCommandEventArgs)
        RaiseEvent CommandExecuted(Me, e)
    End Sub

    Public Event CommandExecuting As FENSALIXCommandCancelEventHandler
    ''' <summary>
    ''' Raises CommandExecuting with a cancellable argument, which m_cmds_CommandExecuting calls for
    ''' every command in the list.
    ''' </summary>
    Public Overridable Sub OnCommandExecuting(ByVal e As FENSALIXCommandCancelEventArgs)
        RaiseEvent CommandExecuting(Me, e)
    End Sub

    ''' <summary>
    ''' The single command list holding the new, delete and details commands; its events are raised
    ''' again by this control.
    ''' </summary>
    Private WithEvents m_cmds As New FENSALIXCommandList
    Private Sub m_cmds_CommandExecuted(ByVal sender As System.Object, ByVal e As FENSALIXCommandEventArgs) Handles m_cmds.CommandExecuted
        Me.OnCommandExecuted(e)
    End Sub
    Private Sub m_cmds_CommandExecuting(ByVal sender As System.Object, ByVal e As FENSALIXCommandCancelEventArgs) Handles m_cmds.CommandExecuting
        Me.OnCommandExecuting(e)
    End Sub

    Protected ReadOnly Property Commands() As FENSALIXCommandList
        Get
            Return Me.m_cmds
        End Get
    End Property

    ''' <summary>
    ''' Callers that need ready commands pass True, which runs setup with command events suspended
    ''' before the list is returned.
    ''' </summary>
    Public Function GetCommands(ByVal EnsureCommandsAreSetup As Boolean) As FENSALIXCommandList Implements ICCCCommandOwner.GetCommands
        If EnsureCommandsAreSetup Then
            Me.CallSetupCommands()
        End If

        Return Me.m_cmds
    End Function

    ''' <summary>
    ''' EnsureCommandIsAdded is used so repeated setup calls, for example from every
    ''' EnsureScheduleIsSetup and GetCommands(True), do not add the same command twice. Overriding
    ''' classes can add more commands here.
    ''' </summary>
    Public Overridable Sub SetupCommands()
        Me.m_cmds.EnsureCommandIsAdded(Me.NewRecordCommand)
        Me.m_cmds.EnsureCommandIsAdded(Me.DeleteCommand)
        Me.m_cmds.EnsureCommandIsAdded(Me.ViewDetailsCommand)

        If Not (Me.ViewDetailsCommand Is Nothing) Then
            ' Removing before adding keeps exactly one handler attached, however many times setup
            ' runs; in VB, RemoveHandler on a handler that is not attached does nothing.
            RemoveHandler Me.ViewDetailsCommand.CreateDataEntryForm, AddressOf OnCreateDetailsForm
            AddHandler Me.ViewDetailsCommand.CreateDataEntryForm, AddressOf OnCreateDetailsForm
        End If
        If Not (Me.NewRecordCommand Is Nothing) Then
            RemoveHandler Me.NewRecordCommand.CreateDataEntryForm, AddressOf OnCreateDetailsForm
            AddHandler Me.NewRecordCommand.CreateDataEntryForm, AddressOf OnCreateDetailsForm
        End If

        ' Binds the commands to the current table, which is Nothing if setup runs before
        ' SetDataSource.
        Me.m_cmds.Initialise(Me.m_Table, Me)
    End Sub

    Public Event CreateDetailsForm As BrivaBexDetailsFormEventArgs.BrivaBexDetailsFormEventHandler

    ''' <summary>
    ''' Detail forms for both the details and new-record commands are requested through this one
    ''' event.
    ''' </summary>
    Protected Overridable Sub OnCreateDetailsForm(ByVal sender As Object, ByVal e As BrivaBexDetailsFormEventArgs)
        RaiseEvent CreateDetailsForm(Me, e)
    End Sub

    ''' <summary>
    ''' A row has been modified
    ''' </summary>
    Public Event DataChanged As EventHandler

    ''' <summary>
    ''' Raised after an appointment change is saved and after single-row or list reloads.
    ''' </summary>
    Protected Overridable Sub OnDataChanged()
        RaiseEvent DataChanged(Me, New EventArgs())
    End Sub

    Public Event CustomDefaultValues As FENSALIXDataRowEventArgs.FENSALIXDataRowEventHandler

    ''' <summary>
    ''' Raised at the end of SetDefaultValues, so handlers can override the date defaults set there.
    ''' </summary>
    Protected Overridable Sub OnCustomDefaultValues(ByVal e As FENSALIXDataRowEventArgs)
        RaiseEvent CustomDefaultValues(Me, e)
    End Sub

    ''' <summary>
    ''' The VisibleDateRange(ie date property ) has changed
    ''' </summary>
    ''' <remarks></remarks>
    Public Event VisibleDateRangeChanged As EventHandler

    Protected Overridable Sub OnVisibleDateRangeChanged()
        RaiseEvent VisibleDateRangeChanged(Me, New EventArgs())
    End Sub

    ''' <summary>
    ''' Raises VisibleDateRangeChanged and, when date filtering is on, reloads once the visible
    ''' range reaches either edge of the loaded window. The check uses &lt;=, so touching an edge is
    ''' enough.
    ''' </summary>
    Private Sub m_Schedule_DatesChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_Schedule.DatesChanged
        ' Do not want this occuring when the table changes or not setup
        '   otherwise Form_Activated can be mucked up, because it saves the current appointment
        '   then attempts to reselect it - but this collapses when the datechanged fires
        If Me.m_Table Is Nothing OrElse Not Me.m_blnHasBeenSetup Then Return

        OnVisibleDateRangeChanged()

        If Me.FilterAndReloadBasedOnDate Then
            ' For example, with the window D-7 to D+13 and a new visible range of D+10 to D+16,
            ' the end D+16 is on or after D+13, so data is reloaded.
            If Me.FromDate.HasValue AndAlso Me.ToDate.HasValue AndAlso (Me.VisibleDateRangeStart <= Me.FromDate.Value OrElse Me.VisibleDateRangeEnd >= Me.ToDate.Value) Then
                ' At some date range which is greater than the current filtered date
                '   therefore load more data
                ReloadDataBasedOnDateRange()
            End If
        End If
    End Sub

    ''' <summary>
    ''' This is to ensure that the data retrieved is the right size
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property VisibleDateRangeStart() As Date
        Get
            ' The start and end of the range the control currently shows; they set the date window
            ' in LoadData and in ReloadDataBasedOnDateRange.
            Return Me.m_Schedule.DateRange.Start
        End Get
    End Property

    <Browsable(False)> _
    Public ReadOnly Property VisibleDateRangeEnd() As Date
        Get
            Return Me.m_Schedule.DateRange.End
        End Get
    End Property

    Public Event SelectedRowChanged As EventHandler

    Protected Overridable Sub OnSelectedRowChanged()
        RaiseEvent SelectedRowChanged(Me, New EventArgs())
    End Sub

#End Region

#Region " Data, columns, filters and orders "

    Protected Sub CallSetupCommands()
        ' Command events are suspended while setup runs and restored in Finally, so a failing
        ' setup does not leave them switched off.
        Me.m_cmds.SuspendEvents = True

        Try
            Me.SetupCommands()

        Catch ex As Exception
            Throw

        Finally
            Me.m_cmds.SuspendEvents = False

        End Try
    End Sub

    <Browsable(False)> _
    Public ReadOnly Property AllowReloadData() As Boolean Implements ICCCDataGrid.AllowReloadData
        Get
            ' With no table there is nothing to reload, so False is returned.
            If Me.m_Table Is Nothing Then
                Return False
            Else
                Return Me.m_Table.AllowReloadData
            End If
        End Get
    End Property

    <Browsable(False)> _
    Public ReadOnly Property DataTable() As FENSALIXDataTable Implements ICCCDataGrid.DataTable
        Get
            Return Me.m_Table
        End Get
    End Property

    Public ReadOnly Property DataView() As FENSALIXDataViewDataSet Implements ICCCDataGrid.DataView
        Get
            Return Me.m_View
        End Get
    End Property

    Private Sub EditCurrentRecord() Implements ICCCDataGrid.EditCurrentRecord
        ' Runs the details command directly, without the enabled check used on double-click.
        Me.ViewDetailsCommand.Execute(Me)
    End Sub

    ''' <summary>
    ''' Finds a row in the grid
    ''' </summary>
    ''' <param name="RowToFind">The row to highlight</param>
    ''' <param name="StartAtTopOfList">If true goes to the first row with that value in the grid.  
    ''' If Fals goes to the next row after the selected one</param>
    ''' <remarks>Not relevant for schedule style list</remarks>
    Public Function FindRow(ByVal RowToFind As DataRow, ByVal StartAtTopOfList As Boolean) As Boolean
        '  need to find a row that is a reflection of the rowtofind
        '  it cannot be the same instance of the row, because the rows are not kept fixed instances, they change 
        '  when the grid is reloaded.

        FENSALIXCheck.CheckNotNothing(RowToFind, "RowToFind")

        ' Only the primary key decides a match: the current appointment is checked first, then
        ' every appointment in order, and the first match becomes current. False is returned when
        ' none matches, and the selection is left as it was.
        Dim CurrentRowFound As Boolean = False

        ' First test if the selected row is the one because this information
        ' is cached
        Dim CurrentFENSALIXRow As FENSALIXDataRow = Nothing

        If Not m_Schedule.CurrentAppointment Is Nothing Then
            CurrentFENSALIXRow = TryCast(FENSALIXDataSetLibrary.FindDataRow(m_Schedule.CurrentAppointment.DataRow), FENSALIXDataRow)
        End If

        If Not CurrentFENSALIXRow Is Nothing AndAlso FENSALIXDataSetLibrary.GetIsPrimaryKeyEqual(CurrentFENSALIXRow, RowToFind) Then
            CurrentRowFound = True
        Else
            Dim RequiredAppointment As ScheduleAppointment = Nothing

            m_Schedule.GetAppointment(RowToFind)

            For Each App As ScheduleAppointment In m_Schedule.Appointments
                Dim AppRow As FENSALIXDataRow = TryCast(FENSALIXDataSetLibrary.FindDataRow(App.DataRow), FENSALIXDataRow)

                If FENSALIXDataSetLibrary.GetIsPrimaryKeyEqual(AppRow, RowToFind) Then
                    RequiredAppointment = App
                    Exit For
                End If
            Next

            If Not RequiredAppointment Is Nothing Then
                m_Schedule.CurrentAppointment = RequiredAppointment
                CurrentRowFound = True
            End If
        End If

        Return CurrentRowFound

    End Function

    ''' <summary>
    ''' Finds the selected row
    ''' </summary>
    ''' <param name="PKValue"></param>
    ''' <param name="StartAtTopOfList"></param>
    ''' <param name="AllowReloadingOfDataToFind"></param>
    ''' <returns></returns>
    ''' <remarks>Not used in this grid</remarks>
    Public Function FindRow(ByVal PKValue As Object, ByVal StartAtTopOfList As Boolean, ByVal AllowReloadingOfDataToFind As Boolean) As Boolean Implements ICCCDataGrid.FindRow
        ' For a single-column key, the value is converted to the key column's type so that, for
        ' example, the text "42" can equal an integer key 42; if the conversion throws, False is
        ' returned.
        If Me.DataTable IsNot Nothing AndAlso Me.DataTable.PrimaryKey.Length = 1 Then
            Try
                PKValue = FENSALIXDataTypeConverter.Convert(PKValue, Me.DataTable.PrimaryKey(0).DataType)
            Catch ex As Exception
                Return False
            End Try
        End If

        ' Only the current selection is compared; no other appointment is searched for or
        ' selected.
        Dim SelectedRow As FENSALIXDataRow = Me.SelectedRow
        If SelectedRow IsNot Nothing AndAlso Object.Equals(SelectedRow.RowPrimaryKey, PKValue) Then
            Return True
        Else
            Return False
        End If
    End Function
#End Region

#Region " Data Colour and Type Caption "

    Public Function GetContextName() As String Implements ICCCDataGrid.GetContextName
        ' Uses the CCCbaseForm screen name, else the form's Name, else its Text when Name is
        ' empty, and Nothing when the control is not on a form.
        Dim Form As CCCbaseForm = TryCast(MyBase.FindForm, CCCbaseForm)

        If Not (Form Is Nothing) Then
            Return Form.ScreenName
        Else
            Dim f As Form = MyBase.FindForm
            If f IsNot Nothing Then
                Dim TypeName As String = f.Name
                If Len(TypeName) = 0 Then TypeName = f.Text
                Return TypeName
            Else
                Return Nothing
            End If
        End If
    End Function

    ''' <summary>
    ''' Caption set by the caller; when empty, GetDataCaption falls back to the table.
    ''' </summary>
    Private m_strDataCaption As String = Nothing
    <DefaultValue(DirectCast(Nothing, String))> _
        Public Property DataCaption() As String
        Get
            Return Me.m_strDataCaption
        End Get
        Set(ByVal Value As String)
            Me.m_strDataCaption = Value
        End Set
    End Property

    ''' <summary>
    ''' Tries the explicit caption, then the data source definition caption, then the table name,
    ''' and finally "Data Item" when no table is set.
    ''' </summary>
    Public Function GetDataCaption() As String Implements ICCCDataGrid.GetDataCaption
        If Len(Me.m_strDataCaption) > 0 Then
            Return Me.m_strDataCaption

        ElseIf m_Table IsNot Nothing AndAlso Me.m_Table.DataSourceDefinitionRow IsNot Nothing Then
            Return Me.m_Table.DataSourceDefinitionRow.Caption

        ElseIf m_Table IsNot Nothing Then
            Return m_Table.TableName

        Else
            Return "Data Item"

        End If
    End Function
#End Region

#Region "On Edit"

    <Browsable(False)> _
    Public ReadOnly Property IsCurrentlyEditingData() As Boolean Implements ICCCDataGrid.IsCurrentlyEditingData
        Get
            ' Always False; the control is never in an editing state of its own.
            Return False
        End Get
    End Property

#End Region

#Region " Search mode and search results "

    <Browsable(False)> _
    Public ReadOnly Property IsSearchMode() As Boolean Implements ICCCDataGrid.IsSearchMode
        Get
            ' Always False; the schedule has no search mode.
            Return False
        End Get
    End Property

#End Region

#Region " Selected Row and column "

    <Browsable(False)> _
    Public ReadOnly Property IsSingleRecordSelected() As Boolean Implements ICCCDataGrid.IsSingleRecordSelected
        Get
            ' True whenever an appointment is current.
            If Not m_Schedule.CurrentAppointment Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(False)> _
    Public ReadOnly Property AreMultipleRecordsSelected() As Boolean Implements ICCCDataGrid.AreMultipleRecordsSelected
        Get
            ' True for any count above zero, so a single selected appointment also counts.
            Return (Not (Me.m_Schedule.SelectedAppointments Is Nothing) AndAlso Me.m_Schedule.SelectedAppointments.Count > 0)
        End Get
    End Property

    Private m_SelectedRow As FENSALIXDataRow

#End Region

#Region " Move To and Move here "

    ''' <summary>
    ''' Nullable cache of whether the database has a row starting before the earliest loaded row;
    ''' LoadData sets it back to Nothing.
    ''' </summary>
    Private m_IsDataPresentBeforeBeginningOfCurrentData As Boolean?
    ''' <summary>
    ''' Start time of that earlier row, used by MoveSchedule to jump the display there.
    ''' </summary>
    Private m_DateOfDataBeforeBeginningOfCurrentData As Date?
    ''' <summary>
    ''' Answers once per load by querying the database. A copy of the view is filtered to starts
    ''' before the earliest loaded start, sorted descending and limited to 1 row, so the nearest
    ''' earlier row is returned. For example, if the earliest loaded start is D-7 09:00 and the
    ''' database has rows on D-12 and D-20, the D-12 row is found.
    ''' </summary>
    Private ReadOnly Property IsDataPresentBeforeBeginningOfCurrentData() As Boolean
        Get
            If Not Me.m_IsDataPresentBeforeBeginningOfCurrentData.HasValue Then
                ' With no loaded row there is no start to compare against, so False is returned.
                ' The result is cached until LoadData clears it.
                If Me.OrderedData.Count = 0 Then Return False
                Dim CurrentDateValue As Date? = DirectCast(Me.OrderedData(0).Row.Item(Me.m_StartTimeColumn), Date?)

                ' Check the data before beginning date
                Dim DataBeforeTable As FENSALIXDataTable = DirectCast(Me.m_Table.Clone, FENSALIXDataTable)
                ' Copies are used so the shared view and the shown table are not changed by this
                ' probe.
                Dim DataBeforeView As FENSALIXDataViewDataSet = Me.m_View.Copy

                DataBeforeView.Filters.SetColumnFilter(Me.m_StartTimeColumn, CurrentDateValue, FilterOperator.OperatorLessThan)
                DataBeforeTable.RowLoadLimit = 1
                DataBeforeView.SortOrders.Clear()
                DataBeforeView.SortOrders.SetColumnSortOrder(SortDirection.Descending, Me.m_StartTimeColumn)
                DataBeforeView.Columns.AddPKColumns()
                DataBeforeTable.TableAdapter.Load(DataBeforeTable, DataBeforeView)

                If DataBeforeTable.Rows.Count = 0 Then
                    Me.m_IsDataPresentBeforeBeginningOfCurrentData = False
                    Me.m_DateOfDataBeforeBeginningOfCurrentData = Nothing
                Else
                    Me.m_IsDataPresentBeforeBeginningOfCurrentData = True
                    Me.m_DateOfDataBeforeBeginningOfCurrentData = DirectCast(DataBeforeTable.Rows(0).Item(Me.m_StartTimeColumn.ColumnName), DateTime)
                End If

            End If

            Return Me.m_IsDataPresentBeforeBeginningOfCurrentData.Value
        End Get
    End Property

    ''' <summary>
    ''' Cache and date for the nearest row after the latest loaded start, filled and reset like the
    ''' before-data pair.
    ''' </summary>
    Private m_IsDataPresentAfterEndOfCurrentData As Boolean?
    Private m_DateOfDataAfterEndOfCurrentData As Date?
    Private ReadOnly Property IsDataPresentAfterEndOfCurrentData() As Boolean
        Get
            ' Mirror of the before-data query: starts after the last row of OrderedData, sorted
            ' ascending, one row, so the earliest later row is found.
            If Not Me.m_IsDataPresentAfterEndOfCurrentData.HasValue Then
                ' Check the data after Last date
                Dim CurrentDateValue As Date? = DirectCast(Me.OrderedData(Me.OrderedData.Count - 1).Row.Item(Me.m_StartTimeColumn), Date?)

                Dim DataAfterTable As FENSALIXDataTable = DirectCast(Me.m_Table.Clone, FENSALIXDataTable)
                Dim DataAfterView As FENSALIXDataViewDataSet = Me.m_View.Copy

                DataAfterView.Filters.SetColumnFilter(Me.m_StartTimeColumn, CurrentDateValue, FilterOperator.OperatorGreaterThan)
                DataAfterTable.RowLoadLimit = 1
                DataAfterView.SortOrders.Clear()
                DataAfterView.SortOrders.SetColumnSortOrder(SortDirection.Ascending, Me.m_StartTimeColumn)
                DataAfterView.Columns.AddPKColumns()
                DataAfterTable.TableAdapter.Load(DataAfterTable, DataAfterView)

                If DataAfterTable.Rows.Count = 0 Then
                    Me.m_IsDataPresentAfterEndOfCurrentData = False
                    Me.m_DateOfDataAfterEndOfCurrentData = Nothing
                Else
                    Me.m_IsDataPresentAfterEndOfCurrentData = True
                    Me.m_DateOfDataAfterEndOfCurrentData = DirectCast(DataAfterTable.Rows(0).Item(Me.m_StartTimeColumn.ColumnName), DateTime)
                End If

            End If

            Return Me.m_IsDataPresentAfterEndOfCurrentData.Value
        End Get
    End Property

    ''' <summary>
    ''' Checks if the user is at the beginning of the current data set (rather than the beginning of the database)
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property IsBeginningOfData() As Boolean Implements ICCCDataGrid.IsBeginningOfData
        Get
            ' The first row counts as the beginning unless date filtering is on and the database
            ' holds earlier rows. Position 0 is also returned when nothing is selected.
            If Me.GetSelectedRowNumber = 0 Then
                If Me.FilterAndReloadBasedOnDate AndAlso Me.IsDataPresentBeforeBeginningOfCurrentData Then
                    Return False
                Else
                    Return True
                End If
            Else
                Return False
            End If
        End Get
    End Property
    ''' <summary>
    ''' Checks if the user is at the end of the current data set (rather than the end of the database)
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property IsEndOfData() As Boolean Implements ICCCDataGrid.IsEndOfData
        Get
            ' The selected position is compared with the last index of m_Table.Rows; the database
            ' is checked for later rows only when date filtering is on.
            If Me.GetSelectedRowNumber = Me.m_Table.Rows.Count - 1 Then
                If Me.FilterAndReloadBasedOnDate AndAlso Me.IsDataPresentAfterEndOfCurrentData Then
                    Return False
                Else
                    Return True
                End If
            Else
                Return False
            End If
        End Get
    End Property

    Private Sub ReloadDataBasedOnDateRange()
        ' Ensure that the latest date selected is reloaded.

        Me.FromDate = Me.VisibleDateRangeStart.AddDays(-30)
        Me.ToDate = Me.VisibleDateRangeEnd.AddDays(30)

        Me.ReloadListToShowChangedData()
    End Sub


    ''' <summary>
    ''' The sort order matches the one LoadData uses, so row positions follow the order in which
    ''' appointments are listed.
    ''' </summary>
    Private ReadOnly Property OrderedData() As DataView
        Get
            ' The view is rebuilt when none is cached or when it was built over a different table
            ' instance.
            If (m_OrderedData Is Nothing) OrElse (Not Object.ReferenceEquals(m_OrderedData.Table, Me.m_Table)) Then
                m_OrderedData = New DataView(Me.DataTable, "", Me.m_Schedule.StartTimeMember & "," & Me.m_Schedule.TextMember, DataViewRowState.CurrentRows)
            End If

            Return Me.m_OrderedData
        End Get
    End Property

    ''' <summary>
    ''' Moves one appointment forward in start-time order, loading past the end of the current data
    ''' when needed.
    ''' </summary>
    Public Sub MoveNext() Implements ICCCDataGrid.MoveNext
        Me.MoveSchedule(1)
    End Sub

    ''' <summary>
    ''' Moves one appointment back in start-time order, loading before the start of the current data
    ''' when needed.
    ''' </summary>
    Public Sub MovePrevious() Implements ICCCDataGrid.MovePrevious
        Me.MoveSchedule(-1)
    End Sub

    ''' <summary>
    ''' Last known position of the selection in OrderedData, checked first by GetSelectedRowNumber.
    ''' </summary>
    Private m_RecentRowNumber As Integer

    ''' <summary>
    ''' Retrieves the row number of the currently selected row
    ''' </summary>
    ''' <returns></returns>
    Private Function GetSelectedRowNumber() As Integer
        ' The cached position is tried first by comparing row instances; otherwise OrderedData is
        ' scanned for a primary key match. If nothing matches, the position stays 0. For example,
        ' with the cache at 4 and the selection now at position 5, the instance check fails, the
        ' scan finds 5, and 5 is cached.
        Dim SelectedRow As FENSALIXDataRow = Me.SelectedRow

        If SelectedRow Is Nothing Then
            Return 0
        Else
            Dim RowNumber As Integer
            Dim Items As DataView = Me.OrderedData

            ' cache the recent rownumber for performance (the user is more likely 
            ' to click on the rows in the grid because the grid is thinner
            If (m_RecentRowNumber < Items.Count) AndAlso Object.ReferenceEquals(Items(m_RecentRowNumber).Row, SelectedRow) Then
                ' Found the value in the recent records
                RowNumber = m_RecentRowNumber
            Else
                ' Have not found the data in the recent records collection.
                ' Need to loop through in order to search for the correct record
                For i As Integer = 0 To Items.Count - 1
                    If FENSALIXDataSetLibrary.GetIsPrimaryKeyEqual(Items(i).Row, SelectedRow) Then
                        ' Found the value in the collection
                        RowNumber = i

                        Exit For
                    End If
                Next
            End If

            ' Save recent row number for next time
            m_RecentRowNumber = RowNumber

            Return RowNumber
        End If
    End Function

    Private Sub MoveSchedule(ByVal NumberOfSchedulesToMove As Integer)
        ' The target position can be inside the loaded rows, one before the first, or one past the
        ' last. The last case is the final ElseIf, since it is reached only when the target equals
        ' Items.Count.
        Dim NewRecentRowNumber As Integer = Me.GetSelectedRowNumber + NumberOfSchedulesToMove
        Dim Items As DataView = Me.OrderedData

        If (NewRecentRowNumber >= 0) AndAlso (NewRecentRowNumber <= Items.Count - 1) Then
            Dim NewRow As DataRow = Items(NewRecentRowNumber).Row

            MoveSchedule(NewRow)
            m_RecentRowNumber = NewRecentRowNumber

        ElseIf (NewRecentRowNumber = -1) AndAlso AllowReloadData Then
            ' moving to previous row for beginning of data
            If Me.IsDataPresentBeforeBeginningOfCurrentData Then

                ' Setting the date to the earlier row's start raises DatesChanged, which may
                ' reload a wider window; if nothing ends up selected, the last row in OrderedData
                ' is chosen.
                Me.m_Schedule.Date = Me.m_DateOfDataBeforeBeginningOfCurrentData.Value

                If Me.SelectedRow Is Nothing Then
                    Dim NewRow As DataRow = Me.OrderedData(Me.OrderedData.Count - 1).Row
                    MoveSchedule(NewRow)
                End If

            End If
        ElseIf (NewRecentRowNumber <= Items.Count) AndAlso AllowReloadData Then
            ' moving to next row for end of data
            If Me.IsDataPresentAfterEndOfCurrentData Then

                ' Same as moving back, but jumps to the next later row's start and, if nothing is
                ' selected, chooses the first row in OrderedData.
                Me.m_Schedule.Date = Me.m_DateOfDataAfterEndOfCurrentData.Value

                If Me.SelectedRow Is Nothing Then
                    Dim NewRow As DataRow = Me.OrderedData(0).Row
                    MoveSchedule(NewRow)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' True only while MoveSchedule(DataRow) runs; ReloadListToShowChangedData reselects the
    ''' previous row only when a reload happens inside that window.
    ''' </summary>
    Private m_ShouldKeepRowSelected As Boolean = False

    ''' <summary>
    ''' Selects the appointment bound to the given row and shows its start date, then raises
    ''' SelectedRowChanged. A row with no appointment in the control does nothing.
    ''' </summary>
    Private Sub MoveSchedule(ByVal Row As DataRow)
        Dim Schedule As Janus.Windows.Schedule.ScheduleAppointment = Nothing

        If Not Row Is Nothing Then
            Schedule = Me.m_Schedule.GetAppointment(Row)
        End If

        If Not Schedule Is Nothing Then
            Me.m_ShouldKeepRowSelected = True
            Me.m_Schedule.CurrentAppointment = Schedule
            ' Changing the date may reload data through DatesChanged; the flag set above makes
            ' such a reload reselect this row.
            Me.m_Schedule.Date = Schedule.StartTime
            OnSelectedRowChanged()
            Me.m_ShouldKeepRowSelected = False
        End If
    End Sub

    Public Sub MoveToNearestRow(ByVal RowNumber As Integer) Implements ICCCDataGrid.MoveToNearestRow
    End Sub

#End Region

#Region "Record Count"
    <Browsable(False)> _
    Public ReadOnly Property RecordCount() As Integer Implements ICCCDataGrid.RecordCount
        Get
            If Not Me.m_Table Is Nothing Then
                Return Me.m_Table.Rows.Count
            Else
                Return 0
            End If
        End Get
    End Property
#End Region

#Region " Reload to show changed data "

    ''' <summary>
    ''' Passes the current row, which may be Nothing; the single-row reload still raises DataChanged
    ''' in that case.
    ''' </summary>
    Public Overridable Sub ReloadCurrentRowToShowChangedData() Implements ICCCDataGrid.ReloadCurrentRowToShowChangedData
        Dim Row As FENSALIXDataRow = Me.SelectedRow
        Me.ReloadSingleRowToShowChangedData(Row)
    End Sub

    Private m_blnIsReloadingSingleRow As Boolean

    ''' <summary>
    ''' Fetches fresh values for one row by primary key and merges them into the table when the
    ''' table can reload; otherwise it refreshes linked column values on the row. DataChanged is
    ''' raised in every case, even when Row is Nothing.
    ''' </summary>
    Public Overridable Sub ReloadSingleRowToShowChangedData(ByVal Row As FENSALIXDataRow) Implements ICCCDataGrid.ReloadSingleRowToShowChangedData
        If AllowReloadData Then
            If Not Row Is Nothing AndAlso Me.DataTable.PrimaryKey.Length > 0 Then
                Dim RowView As FENSALIXDataViewDataSet
                Dim ColumnsNotFound As New List(Of String)

                If Not Me.m_View Is Nothing Then
                    ' A copy of the shared view with its filters cleared, so only the key filters
                    ' below limit the query; with no view, a new one over all database columns is
                    ' built.
                    RowView = Me.m_View.Copy
                    RowView.Filters.Clear()
                Else
                    RowView = FENSALIXDataViewDataSet.CreateDataView(Me.DataTable)
                    RowView.Columns.AddDBColumns(False, False)
                End If

                Dim RowTable As FENSALIXDataTable

                With RowView.Filters
                    ' Add the PK value for this table
                    For Each Column As DataColumn In Me.DataTable.PrimaryKey
                        ' Key columns are matched to the row by name, since Row may come from a
                        ' different table, such as a data entry form's table.
                        If Row.Table.Columns.Contains(Column.ColumnName) Then
                            Dim ColumnValue As Object = Row.GetItemData(Row.Table.Columns(Column.ColumnName))
                            ' Blank key values get an explicit equals operator; other values use
                            ' the default operator of SetColumnFilter.
                            If FENSALIXBlankLibrary.IsBlank(ColumnValue) Then
                                .SetColumnFilter(Column, ColumnValue, FilterOperator.OperatorEquals)
                            Else
                                .SetColumnFilter(Column, ColumnValue)
                            End If
                        Else
                            ' There is no columns in the data source available with the same name
                            ColumnsNotFound.Add(Column.ColumnName)
                        End If
                    Next
                End With

                ' The reload fails only when none of the key columns is found. For a two-column
                ' key with one column missing, the query goes on filtered by the other column
                ' alone.
                If ColumnsNotFound.Count > 0 AndAlso ColumnsNotFound.Count = Me.DataTable.PrimaryKey.Length Then
                    Throw New FENSALIXTechnicalException("Unable to reload single row, the key Columns from the grid (" & String.Join(",", ColumnsNotFound.ToArray) & ") were not present in the current row on the data entry form")
                End If

                RowTable = DirectCast(Me.DataTable.Clone, FENSALIXDataTable)

                RowTable.TableAdapter.Load(RowTable, RowView)

                ' Only a result of exactly one row is merged; no row or several rows leave the
                ' table unchanged.
                If RowTable.Rows.Count = 1 Then
                    Me.m_blnIsReloadingSingleRow = True
                    ' End times are filled on the reloaded copy, so the merged row carries a
                    ' helper column value like the other rows.
                    Me.UpdateEndTimeValues(RowTable)
                    FENSALIXDataSetLibrary.LoadDataRow(Me.DataTable, RowTable.Rows(0), True, Nothing)
                    Me.m_blnIsReloadingSingleRow = False
                End If
            End If
        ElseIf Not Row Is Nothing Then
            Me.DataTable.SetLinkedColumnValuesFromDatabase(Row, False, ColumnsToLoad.ReloadAlreadyLoadedColumns)
        End If

        OnDataChanged()
    End Sub

    ''' <summary>
    ''' The selected row is copied into a cloned table before LoadData because LoadData clears
    ''' m_Table and refills it with new row instances. The copy is then matched by primary key, and
    ''' only when the reload happens while m_ShouldKeepRowSelected is set.
    ''' </summary>
    Public Overridable Sub ReloadListToShowChangedData() Implements ICCCDataGrid.ReloadListToShowChangedData
        If AllowReloadData Then
            Dim SelectedRow As FENSALIXDataRow = Me.SelectedRow
            Dim RowToSelect As DataRow = Nothing

            If Not SelectedRow Is Nothing Then
                Dim ReloadTable As DataTable = SelectedRow.Table.Clone

                ReloadTable.ImportRow(SelectedRow)
                RowToSelect = ReloadTable.Rows(0)
            End If


            Me.LoadData()

            If Not RowToSelect Is Nothing AndAlso m_ShouldKeepRowSelected Then
                Me.FindRow(RowToSelect, True)
            End If

            OnDataChanged()
        End If
    End Sub

#End Region

#Region " Command related methods "
    <Browsable(False)> _
    Public ReadOnly Property ScreenID() As Guid? Implements ICCCDataGrid.ScreenID
        Get
            ' Screen ID looked up for the hosting form.
            Return BrivaBexLibrary.FindScreenIDForForm(Me.FindForm)
        End Get
    End Property

#End Region

#Region " Grid selected columns "
    <Browsable(False)> _
    Public ReadOnly Property SelectedColumn() As DataColumn Implements ICCCDataGrid.SelectedColumn
        Get
            ' The first primary key column stands for the selected column, and Nothing is returned
            ' when the table has no key.
            Dim cols() As DataColumn = Me.DataTable.PrimaryKey

            If cols.Length > 0 Then
                Return cols(0)
            Else
                Return Nothing
            End If
        End Get
    End Property

    <Browsable(False)> _
    Public ReadOnly Property SelectedColumnIsBlankedOut() As Boolean Implements ICCCDataGrid.SelectedColumnIsBlankedOut
        Get
            Return False
        End Get
    End Property
#End Region

#Region " Set current item "
    ''' <summary>
    ''' Selects the given row by primary key through FindRow, then by instance through MoveSchedule,
    ''' and returns FindRow's result. A non-row item returns False, and Nothing returns the default
    ''' Boolean, False.
    ''' </summary>
    Public Function SetCurrentItem(ByVal CurrentItem As Object) As Boolean Implements ICCCDataGrid.SetCurrentItem
        If (Not CurrentItem Is Nothing) Then
            Dim Row As DataRow = TryCast(CurrentItem, DataRow)

            If (Not Row Is Nothing) Then
                Dim Result As Boolean = Me.FindRow(Row, True)
                Me.MoveSchedule(Row)

                Return Result
            Else
                Return False
            End If
        End If

    End Function
#End Region

#Region " SetDataViewAsChanged "

    Private Sub SetDataViewAsChanged(ByVal EnsureAllDataRowsAreLoaded As Boolean) Implements ICCCDataGrid.SetDataViewAsChanged
        Me.DataViewHasChanged(False, True, EnsureAllDataRowsAreLoaded, FENSALIXWinDataGrid.KeepRowSelected.ExactRow)
    End Sub

#Region " DataViewHasChanged "

    Public Sub DataViewHasChanged(ByVal UpdateViewWithSortAndColumnsFromGrid As Boolean, ByVal IsCustomisedView As Boolean, ByVal EnsureAllDataRowsAreLoaded As Boolean, ByVal KeepRowSelectedIfPossible As FENSALIXWinDataGrid.KeepRowSelected)
        Throw New Exception("Method not valid yet")
    End Sub

#End Region

#Region " Default Values when adding a new row "

    ''' <summary>
    ''' Fills a new row's times from the control's current selection, for example a selected span
    ''' from 09:00 to 10:30 gives start 09:00 and end 10:30. The helper column is added to the row's
    ''' own table first, and CustomDefaultValues is raised last so handlers can override these
    ''' values.
    ''' </summary>
    Public Sub SetDefaultValues(ByVal Row As FENSALIXDataRow, ByVal DataEntryForm As ICCCDataEntryForm) Implements ICCCDataGrid.SetDefaultValues
        UpdateTableColumns(Row.Table)
        Row.Item(m_Schedule.StartTimeMember) = Me.m_Schedule.SelectedDays.Start
        ' EndTimeMember is set by SetDataSource; before that it may be empty, and the helper value
        ' is then skipped.
        If Len(m_Schedule.EndTimeMember) > 0 Then
            Row.Item(m_Schedule.EndTimeMember) = Me.m_Schedule.SelectedDays.[End]
        End If
        If Not Me.m_OptionalEndTimeColumn Is Nothing Then
            Row.Item(Me.m_OptionalEndTimeColumn.ColumnName) = Me.m_Schedule.SelectedDays.[End]
        End If
        OnCustomDefaultValues(New FENSALIXDataRowEventArgs(Row, Me, DataEntryForm))
    End Sub
#End Region

#End Region

#Region " If the Categories have changed from a current grid "

    ''' <summary>
    ''' Allows design time override of the catagory setting
    ''' </summary> 
    <DefaultValue(False)> _
    Public Property DisableSettingOfCategories() As Boolean = False

    ''' <summary>
    ''' Reports the DisableSettingOfCategories value set at design time.
    ''' </summary>
    <Browsable(False)> _
    Private ReadOnly Property ShouldDisableSettingOfCategories() As Boolean Implements ICCCDataGrid.ShouldDisableSettingOfCategories
        Get
            Return Me.DisableSettingOfCategories
        End Get
    End Property

    ''' <summary>
    ''' Set where the schedule's rows belong to a parent form that must not gain rows through it.
    ''' </summary>
    <DefaultValue(False)>
    Public Property PreventAddingDataToParentForm As Boolean Implements ICCCDataGrid.PreventAddingDataToParentForm
#End Region

    ''' <summary>
    ''' Schedule item can be reloaded.. navigate must load objects 
    ''' before they can be used
    ''' </summary>
    Public ReadOnly Property ShouldReloadFormWhenNavigate() As Boolean Implements ICCCDataGrid.ShouldReloadFormWhenNavigate
        Get
            ' Always False for this control.
            Return False
        End Get
    End Property

#Region " Conditional Formatting "
    ''' <summary>
    ''' Applies the view's conditional formats after each load. When the view turns off system
    ''' formatting, only user-editable formats are used; otherwise all formats are used in their
    ''' stored order.
    ''' </summary>
    Protected Overridable Sub AddFormatConditions()
        If Not Me.m_Table Is Nothing Then
            Dim View As FENSALIXDataViewDataSet = Me.m_View
            Dim ScheduleFormats As IEnumerable(Of FENSALIX_DataView_ConditionalFormattingExpressionRow)
            If View.GetMainDataViewRow.ShouldTurnOffSystemFormatting Then
                ScheduleFormats = View.Formats.SelectOrderedUserEditable
            Else
                ScheduleFormats = View.Formats.SelectOrdered
            End If
            For Each ScheduleFormat As FENSALIX_DataView_ConditionalFormattingExpressionRow In ScheduleFormats
                AddFormatCondition(Me.DataTable, View, ScheduleFormat)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Only formats whose column list is empty are used, and each one colours whole appointments.
    ''' An expression column is added to the table, bound as a schedule field keyed by the
    ''' expression name, and a condition matching True applies the colours and font styles.
    ''' </summary>
    Protected Overridable Sub AddFormatCondition(ByVal table As FENSALIXDataTable, ByVal view As FENSALIXDataViewDataSet, ByVal row As FENSALIX_DataView_ConditionalFormattingExpressionRow)
        If Len(row.ColumnList) <= 0 Then
            FENSALIXDataTableConditionalFormatLibrary.AddFormatExpressionToTable(table, view, row)
            Dim ExpressionName As String = FENSALIXDataTableConditionalFormatLibrary.GetExpressionName(row)

            ' Conditional style does not exist so add the expression column.
            Dim FormattingExpressionField As ScheduleField = New ScheduleField(ExpressionName)
            FormattingExpressionField.Key = ExpressionName
            If Not Me.m_Schedule.Fields.Contains(FormattingExpressionField.Key) Then
                Me.m_Schedule.Fields.Add(FormattingExpressionField)
            End If

            Dim FormattingExpressionCondition As ScheduleFormatCondition = New ScheduleFormatCondition(FormattingExpressionField, Janus.Windows.Schedule.ConditionOperator.Equal, True)
            FormattingExpressionCondition.Key = ExpressionName
            ' Colours are stored as ARGB integers; formats without a colour or font flag leave
            ' that part of the style unset.
            If row.TextBackColour.HasValue Then FormattingExpressionCondition.FormatStyle.BackColor = Color.FromArgb(row.TextBackColour.Value)
            If row.TextFontColour.HasValue Then FormattingExpressionCondition.FormatStyle.ForeColor = Color.FromArgb(row.TextFontColour.Value)
            If row.TextIsBold.GetValueOrDefault() Then FormattingExpressionCondition.FormatStyle.FontBold = Janus.Windows.Schedule.TriState.True
            If row.TextIsItalic.GetValueOrDefault() Then FormattingExpressionCondition.FormatStyle.FontItalic = Janus.Windows.Schedule.TriState.True
            If row.TextIsUnderline.GetValueOrDefault() Then FormattingExpressionCondition.FormatStyle.FontUnderline = Janus.Windows.Schedule.TriState.True
            ' Contains checks on the key keep repeated loads from adding duplicates; because an
            ' existing condition is kept, the style set here takes effect only the first time a
            ' key is added.
            If Not Me.m_Schedule.FormatConditions.Contains(FormattingExpressionCondition.Key) Then
                Me.m_Schedule.FormatConditions.Add(FormattingExpressionCondition)
            End If
        End If
    End Sub

    Protected Overridable Sub ClearFormatConditions()
        Dim table As FENSALIXDataTable = Me.m_Table
    End Sub
#End Region

End Class
