' Stands in for the Janus WinForms controls (not served): the Schedule calendar. Appointments come from the bound
' records (StartTimeMember/EndTimeMember/TextMember/DescriptionMember) or are added in code; the control lists those
' falling in the dates of its view (day, work week or month) in start order. Drag editing is not rebuilt.
Namespace Windows.Schedule

    Public Delegate Sub AppointmentEventHandler(sender As Object, e As AppointmentEventArgs)
    Public Delegate Sub AppointmentChangeEventHandler(sender As Object, e As AppointmentChangeEventArgs)
    Public Delegate Sub AppointmentChangeCancelEventHandler(sender As Object, e As AppointmentChangeCancelEventArgs)

    Public Class AppointmentEventArgs
        Inherits EventArgs

        Public Sub New(appointment As ScheduleAppointment)
            Me.Appointment = appointment
        End Sub

        Public ReadOnly Property Appointment As ScheduleAppointment
    End Class

    Public Class AppointmentChangeEventArgs
        Inherits AppointmentEventArgs

        Public Sub New(appointment As ScheduleAppointment, propertyChanged As AppointmentChange)
            MyBase.New(appointment)
            Me.PropertyChanged = propertyChanged
        End Sub

        Public ReadOnly Property PropertyChanged As AppointmentChange
    End Class

    Public Class AppointmentChangeCancelEventArgs
        Inherits AppointmentChangeEventArgs

        Public Sub New(appointment As ScheduleAppointment, propertyChanged As AppointmentChange)
            MyBase.New(appointment, propertyChanged)
        End Sub

        Public Property Cancel As Boolean
    End Class

    Public Class ScheduleField
        Public Sub New()
        End Sub

        Public Sub New(key As String)
            Me.Key = key
            Me.DataMember = key
        End Sub

        Public Property Key As String
        Public Property DataMember As String
    End Class

    Public Class ScheduleFormatCondition
        Public Sub New()
        End Sub

        Public Sub New(field As ScheduleField, conditionOperator As ConditionOperator, value1 As Object)
            Me.Field = field
            Me.ConditionOperator = conditionOperator
            Me.Value1 = value1
        End Sub

        Public Property Key As String
        Public Property Field As ScheduleField
        Public Property ConditionOperator As ConditionOperator
        Public Property Value1 As Object
        Public Property BorderColor As Color
        Public Property FormatStyle As New Janus.Windows.UI.UIFormatStyle()
    End Class

    Public Class ScheduleLayout
        Public Property Key As String
        Public Property Description As String
        Public Property LayoutString As String
        Public Property IsCurrentLayout As Boolean
    End Class

    Public Class ScheduleAppointment
        Public Sub New()
        End Sub

        Public Sub New(startTime As Date, endTime As Date, text As String)
            Me.StartTime = startTime
            Me.EndTime = endTime
            Me.Text = text
        End Sub

        Public Property StartTime As Date
        Public Property EndTime As Date
        Public Property Text As String
        Public Property Description As String
        Public Property AllDayEvent As Boolean
        Public Property DataRow As Object
        Public Property Index As Integer = -1
        Public Property Tag As Object
    End Class

    Public Class ScheduleDateRange
        Public Sub New(start As Date, [end] As Date)
            Me.Start = start
            Me.End = [end]
        End Sub

        Public ReadOnly Property Start As Date
        Public ReadOnly Property [End] As Date
    End Class

    Public Class KeyedList(Of T)
        Inherits System.Collections.ObjectModel.Collection(Of T)

        Private ReadOnly m_Key As Func(Of T, String)

        Public Sub New(key As Func(Of T, String))
            m_Key = key
        End Sub

        Public Sub AddRange(items As IEnumerable(Of T))
            For Each x As T In items
                Me.Add(x)
            Next
        End Sub

        Default Public Overloads ReadOnly Property Item(key As String) As T
            Get
                Return Me.FirstOrDefault(Function(x) String.Equals(m_Key(x), key, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property

        Public Overloads Function Contains(key As String) As Boolean
            Return Me.Any(Function(x) String.Equals(m_Key(x), key, StringComparison.OrdinalIgnoreCase))
        End Function
    End Class

    Public Class Schedule
        Inherits UserControl

        Implements System.ComponentModel.ISupportInitialize


        ' The designer brackets its settings with these; nothing waits on them here.

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit

        End Sub


        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit

        End Sub

        Private ReadOnly m_List As New ListView() With {.Dock = DockStyle.Fill, .View = System.Windows.Forms.View.Details, .FullRowSelect = True, .HideSelection = False}
        Private ReadOnly m_Bound As New List(Of ScheduleAppointment)
        Private m_DataSource As Object
        Private m_DataMember As String = ""
        Private m_Date As Date = Date.Today
        Private m_View As ScheduleView = ScheduleView.DayView

        Public Event AppointmentDoubleClick As AppointmentEventHandler
        Public Event AppointmentChanging As AppointmentChangeCancelEventHandler
        Public Event AppointmentChanged As AppointmentChangeEventHandler
        Public Event DatesChanged As EventHandler
        Public Event ViewChanged As EventHandler
        Public Event DataSourceChanged As EventHandler

        Public Sub New()
            m_List.Columns.Add("Start", 130)
            m_List.Columns.Add("End", 130)
            m_List.Columns.Add("Text", 300)
            Me.Controls.Add(m_List)
            AddHandler m_List.DoubleClick, Sub(s, e)
                                               Dim a = Me.CurrentAppointment
                                               If a IsNot Nothing Then RaiseEvent AppointmentDoubleClick(Me, New AppointmentEventArgs(a)) Else Me.OnDoubleClick(e)
                                           End Sub
            AddHandler m_List.KeyDown, Sub(s, e) Me.OnKeyDown(e)
            Me.Appointments = New KeyedList(Of ScheduleAppointment)(Function(a) a.Text)
            Me.Fields = New KeyedList(Of ScheduleField)(Function(f) f.Key)
            Me.FormatConditions = New KeyedList(Of ScheduleFormatCondition)(Function(f) f.Key)
            Me.Layouts = New KeyedList(Of ScheduleLayout)(Function(l) l.Key)
        End Sub

        Public ReadOnly Property Appointments As KeyedList(Of ScheduleAppointment)
        Public ReadOnly Property Fields As KeyedList(Of ScheduleField)
        Public ReadOnly Property FormatConditions As KeyedList(Of ScheduleFormatCondition)
        Public ReadOnly Property Layouts As KeyedList(Of ScheduleLayout)
        Public Property StartTimeMember As String = ""
        Public Property EndTimeMember As String = ""
        Public Property TextMember As String = ""
        Public Property DescriptionMember As String = ""
        Public Property WorkWeek As ScheduleDayOfWeek
        Public Property FirstDayOfWeek As ScheduleDayOfWeek
        Public Property Interval As Interval
        Public Property FirstVisibleTime As TimeSpan
        Public Property WorkStartTime As TimeSpan
        Public Property WorkEndTime As TimeSpan
        Public Property ShowAllDayArea As Boolean = True
        Public Property HighlightCurrentTime As TriState
        Public Property AllowAppointmentDrag As AllowAppointmentDrag
        Public Property AddNewMode As AddNewMode
        Public Property AllowDelete As Boolean
        Public Property AllowEdit As Boolean
        Public Property MultiSelect As Boolean
        Public Property AppointmentOutLineColor As Color
        Public Property AppointmentsFormatStyle As New Janus.Windows.UI.UIFormatStyle()
        Public Property SelectedFormatStyle As New Janus.Windows.UI.UIFormatStyle()
        Public Property SelectedInactiveFormatStyle As New Janus.Windows.UI.UIFormatStyle()
        Public Property HeadersFormatStyle As New Janus.Windows.UI.UIFormatStyle()
        Public Property MonthDaysFormatStyle As New Janus.Windows.UI.UIFormatStyle()
        Public Property TimeNavigatorFormatStyle As New Janus.Windows.UI.UIFormatStyle()
        Public Property WorkingHourBackgroundStyle As New Janus.Windows.UI.UIFormatStyle()
        Public Property BorderStyle As BorderStyle
        Public Property CompressWeekEnds As Boolean
        Public Property CustomDateFormat As String
        Public Property DayColumns As Integer
        Public Property DayFont As Font
        Public Property DayNavigationButtons As Boolean
        Public Property GridLineColor As Color
        Public Property HeaderAppearance As Appearance
        Public Property MaxAllDayRows As Integer
        Public Property ScrollBarStyle As New Janus.Windows.UI.UIControlAppearance()
        Public Property ShowAllDayAreaScrollBar As Boolean
        Public Property ShowOwnerList As Boolean
        Public Property ShowOwnersHeader As Boolean
        Public Property ShowTimeAsClocks As Boolean
        Public Property ThemedAreas As ThemedArea
        Public Property TimeFormat As TimeFormat
        Public Property VerticalScrollPosition As Integer

        Public Property [Date] As Date
            Get
                Return m_Date
            End Get
            Set(value As Date)
                If value.Date = m_Date Then Return
                m_Date = value.Date
                Me.Reload()
                RaiseEvent DatesChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property View As ScheduleView
            Get
                Return m_View
            End Get
            Set(value As ScheduleView)
                If value = m_View Then Return
                m_View = value
                Me.Reload()
                RaiseEvent ViewChanged(Me, EventArgs.Empty)
                RaiseEvent DatesChanged(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>The first and last day the view shows.</summary>
        Public ReadOnly Property DateRange As ScheduleDateRange
            Get
                Select Case m_View
                    Case ScheduleView.MonthView
                        Dim first As New Date(m_Date.Year, m_Date.Month, 1)
                        Return New ScheduleDateRange(first, first.AddMonths(1).AddDays(-1))
                    Case ScheduleView.WorkWeek
                        Dim monday = m_Date.AddDays(-((CInt(m_Date.DayOfWeek) + 6) Mod 7))
                        Return New ScheduleDateRange(monday, monday.AddDays(4))
                    Case Else
                        Return New ScheduleDateRange(m_Date, m_Date)
                End Select
            End Get
        End Property

        Public ReadOnly Property SelectedDays As ScheduleDateRange
            Get
                Return Me.DateRange
            End Get
        End Property

        Public ReadOnly Property SelectedAppointments As ScheduleAppointment()
            Get
                Return m_List.SelectedItems.Cast(Of ListViewItem)().Select(Function(i) DirectCast(i.Tag, ScheduleAppointment)).ToArray()
            End Get
        End Property

        Public Property CurrentAppointment As ScheduleAppointment
            Get
                If m_List.SelectedItems.Count = 0 Then Return Nothing
                Return DirectCast(m_List.SelectedItems(0).Tag, ScheduleAppointment)
            End Get
            Set(value As ScheduleAppointment)
                For Each it As ListViewItem In m_List.Items
                    it.Selected = (it.Tag Is value)
                    If it.Selected Then it.EnsureVisible()
                Next
            End Set
        End Property

        Public Property DataSource As Object
            Get
                Return m_DataSource
            End Get
            Set(value As Object)
                Me.SetDataBinding(value, m_DataMember)
            End Set
        End Property

        Public Sub SetDataBinding(dataSource As Object, dataMember As String)
            m_DataSource = dataSource
            m_DataMember = If(dataMember, "")
            Me.Reload()
            RaiseEvent DataSourceChanged(Me, EventArgs.Empty)
        End Sub

        Public Function GetAppointment(dataRow As Object) As ScheduleAppointment
            Return m_Bound.FirstOrDefault(Function(a) a.DataRow Is dataRow OrElse (TypeOf a.DataRow Is DataRowView AndAlso DirectCast(a.DataRow, DataRowView).Row Is dataRow))
        End Function

        Public Sub EndEdit()
        End Sub

        ''' <summary>Reads the appointments from the bound records and lists those in the view's dates.</summary>
        Public Sub Reload()
            m_Bound.Clear()
            If m_DataSource IsNot Nothing AndAlso Me.StartTimeMember <> "" Then
                Dim list = TryCast(ListBindingHelper.GetList(m_DataSource, m_DataMember), IList)
                If list IsNot Nothing Then
                    Dim props = ListBindingHelper.GetListItemProperties(list)
                    Dim i = 0
                    For Each item In list
                        Dim a As New ScheduleAppointment() With {.DataRow = item, .Index = i}
                        a.StartTime = ToDate(props.Find(Me.StartTimeMember, True), item)
                        a.EndTime = If(Me.EndTimeMember = "", a.StartTime, ToDate(props.Find(Me.EndTimeMember, True), item))
                        a.Text = ToText(props.Find(Me.TextMember, True), item)
                        a.Description = ToText(props.Find(Me.DescriptionMember, True), item)
                        m_Bound.Add(a)
                        i += 1
                    Next
                End If
            End If
            Dim range = Me.DateRange
            m_List.BeginUpdate()
            m_List.Items.Clear()
            For Each a In m_Bound.Concat(Me.Appointments).Where(Function(x) x.StartTime.Date <= range.End AndAlso x.EndTime.Date >= range.Start).OrderBy(Function(x) x.StartTime)
                Dim li As New ListViewItem(New String() {a.StartTime.ToString("g"), a.EndTime.ToString("g"), a.Text}) With {.Tag = a}
                m_List.Items.Add(li)
            Next
            m_List.EndUpdate()
        End Sub

        Private Shared Function ToDate(p As PropertyDescriptor, item As Object) As Date
            If p Is Nothing Then Return Date.MinValue
            Dim v = p.GetValue(item)
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return Date.MinValue
            Return Convert.ToDateTime(v)
        End Function

        Private Shared Function ToText(p As PropertyDescriptor, item As Object) As String
            If p Is Nothing Then Return ""
            Return Convert.ToString(p.GetValue(item))
        End Function

    End Class

End Namespace
