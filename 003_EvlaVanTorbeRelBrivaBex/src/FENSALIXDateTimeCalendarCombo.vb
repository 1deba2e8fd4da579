' Joins a date picker and a time picker into one date-time value, with the date part taken from
' cboDate and the time part from cboTime. Setting Value writes the same Date to both pickers, and
' reading it builds a Date from the parts of each. When only one half is filled in,
' EnsureBothValuesExist fills in the other, and m_blnValueIsBeingUpdated stops it from running
' while Value or IsNullDate is writing both halves. A change in either picker raises this
' control's BindableValueChanged, and pressing Delete in either one clears both halves.
Imports EvlaVan.TorbeRel.VallaDor

Partial Public Class FENSALIXDateTimeCalendarCombo

    Private m_blnIncludeSeconds As Boolean = False

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_blnIncludeSeconds = False
        SetupTimeFormat()
    End Sub

    ''' <summary>
    ''' Shadows the base ControlType: the getter reads only cboDate, while the setter keeps both
    ''' pickers the same.
    ''' </summary>
    Public Shadows Property ControlType As VallaDor.FENSALIXFieldType
        Get
            Return cboDate.ControlType
        End Get
        Set(ByVal value As VallaDor.FENSALIXFieldType)
            cboDate.ControlType = value
            cboTime.ControlType = value
        End Set
    End Property

    Protected Overrides Sub ScaleControl(ByVal factor As System.Drawing.SizeF, ByVal specified As System.Windows.Forms.BoundsSpecified)
        MyBase.ScaleControl(factor, specified)
        Me.SetHasControlBeenScaled(True)
    End Sub

    Public Property IncludeSeconds() As Boolean
        Get
            Return m_blnIncludeSeconds
        End Get
        Set(ByVal value As Boolean)
            m_blnIncludeSeconds = value
            SetupTimeFormat()
        End Set
    End Property

    ''' <summary>
    ''' Runs only from the constructor and the IncludeSeconds setter, so the widths follow Me.Width
    ''' as it was at those calls.
    ''' </summary>
    Private Sub SetupTimeFormat()
        Dim intWidth As Integer
        If m_blnIncludeSeconds Then
            cboTime.CustomFormat = "HH:mm:ss"
            cboTime.DateFormat = Janus.Windows.CalendarCombo.DateFormat.Time
            intWidth = 69
        Else
            cboTime.CustomFormat = "HH:mm"
            cboTime.DateFormat = Janus.Windows.CalendarCombo.DateFormat.Time
            intWidth = 52
        End If
        ' With seconds and a width of 200, cboDate becomes 128 wide and cboTime 69 wide at left
        ' 130, which leaves 1 pixel at the right edge; without seconds cboTime is 52 wide.
        cboDate.Width = Me.Width - intWidth - 3
        cboTime.Width = intWidth
        cboTime.Left = Me.Width - intWidth - 1
    End Sub

    Public Property IsNullDate() As Boolean
        Get
            ' A value with only one half filled in counts as null.
            Return (cboDate.IsNullDate OrElse cboTime.IsNullDate)
        End Get
        Set(ByVal Value As Boolean)
            ' While the flag is set, EnsureBothValuesExist returns early, so it cannot refill a
            ' half in the middle of this write.
            m_blnValueIsBeingUpdated = True
            cboDate.IsNullDate = Value
            cboTime.IsNullDate = Value
            m_blnValueIsBeingUpdated = False
        End Set
    End Property

    Public Shadows Property Value() As Date
        Get
            ' Year, month and day come only from cboDate, and hour through millisecond only from
            ' cboTime, so any time held by cboDate and any date held by cboTime are ignored.
            Return New Date(cboDate.Value.Year,
                            cboDate.Value.Month,
                            cboDate.Value.Day,
                            cboTime.Value.Hour,
                            cboTime.Value.Minute,
                            cboTime.Value.Second,
                            cboTime.Value.Millisecond)
        End Get
        Set(ByVal Value As Date)
            m_blnValueIsBeingUpdated = True
            cboDate.Value = Value
            cboTime.Value = Value
            m_blnValueIsBeingUpdated = False
            ' Runs after the flag is cleared, so a half left null by the write still gets filled
            ' in.
            EnsureBothValuesExist()
        End Set
    End Property

    Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnValidating(e)

        ' Values are clamped on validation: anything below MinDate becomes MinDate and anything
        ' above MaxDate becomes MaxDate, and both checks compare the value read before either
        ' write; a null value is left alone.
        If Not IsNullDate Then
            Dim datMyDate As Date = Value
            If datMyDate < MinDate Then Value = MinDate
            If datMyDate > MaxDate Then Value = MaxDate
        End If
    End Sub

    ''' <summary>
    ''' Only OnValidating reads these bounds, so setting them does not change the current value
    ''' until the next validation.
    ''' </summary>
    Private _MinDate As DateTime = DateTime.MinValue
    Public Property MinDate As DateTime
        Get
            Return _MinDate
        End Get
        Set(ByVal value As DateTime)
            _MinDate = value
        End Set
    End Property

    Private _MaxDate As DateTime = DateTime.MaxValue
    Public Property MaxDate As DateTime
        Get
            Return _MaxDate
        End Get
        Set(ByVal value As DateTime)
            _MaxDate = value
        End Set
    End Property

#Region " Date/Time calendar combo bindable value changed event. "
    Public Delegate Sub BindableValueChangedEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event BindableValueChanged As BindableValueChangedEventHandler

    Protected Overridable Sub OnBindableValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent BindableValueChanged(sender, e)
    End Sub

    Private Sub cboDate_BindableValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDate.BindableValueChanged
        ' The missing half is filled in before the event is raised, so listeners see a complete
        ' value whenever filling is allowed.
        EnsureBothValuesExist()
        OnBindableValueChanged(Me, New System.EventArgs)
    End Sub

    Private Sub cboTime_BindableValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTime.BindableValueChanged
        EnsureBothValuesExist()
        OnBindableValueChanged(Me, New System.EventArgs)
    End Sub
#End Region

    Private Sub cboDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboDate.KeyDown
        ' Handlers of this control's own KeyDown run first, and if one of them sets Handled,
        ' Delete no longer clears the value.
        Me.OnKeyDown(e)
        If Not e.Handled Then
            If e.KeyCode = Keys.Delete Then
                IsNullDate = True
            End If
        End If
    End Sub

    Private Sub cboTime_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboTime.KeyDown
        Me.OnKeyDown(e)
        If Not e.Handled Then
            If e.KeyCode = Keys.Delete Then
                IsNullDate = True
            End If
        End If
    End Sub

    Private m_blnValueIsBeingUpdated As Boolean = False

    'This avoids the problem we have when someone enters a date but no time (or vice versa).
    'If we have only the date entered, then that date will be interpreted as midnight
    'on that day.  The same error occurs where we have only the time entered.
    Private ReadOnly Property AllowEnsureBothValuesExist As Boolean
        Get
            ' Filling is skipped until the control is Created and while a setter is writing both
            ' halves.
            Return Me.Created AndAlso Not m_blnValueIsBeingUpdated
        End Get
    End Property
    Private Sub EnsureBothValuesExist()
        ' Any exception while filling is caught and ignored, so callers such as the Value setter
        ' and the change handlers never see it.
        Try
            If Not AllowEnsureBothValuesExist Then Exit Sub
            If Not cboDate.IsNullDate AndAlso
               cboTime.IsNullDate Then
                ' A date with no time is given midnight on that day.
                cboTime.Value = New Date(cboDate.Value.Year, cboDate.Value.Month, cboDate.Value.Day, 0, 0, 0)
                ' IsNullDate is cleared only after the missing half has been written, and its
                ' setter raises the flag, so this call does not re-enter the fill.
                IsNullDate = False
            End If
            If Not cboTime.IsNullDate AndAlso
               cboDate.IsNullDate Then
                Dim datCurrentTime As Date = FENSALIXDateTimeLibrary.Now
                ' A time with no date takes today's date from FENSALIXDateTimeLibrary.Now. Hours,
                ' minutes and seconds are kept and milliseconds become zero.
                cboDate.Value = New Date(datCurrentTime.Year, datCurrentTime.Month, datCurrentTime.Day, cboTime.Value.Hour, cboTime.Value.Minute, cboTime.Value.Second)
                IsNullDate = False
            End If
        Catch ex As Exception

        End Try
    End Sub

End Class
