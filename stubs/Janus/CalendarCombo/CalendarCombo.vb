' Stands in for the Janus WinForms controls (not served): CalendarCombo, a date/time picker on the WinForms DateTimePicker.
Namespace Windows.CalendarCombo

    Public Class CalendarDropDown
        Public Property FirstMonth As Date
        Public Property Visible As Boolean = True
        Public Property ShowTodayButton As Boolean = True
        Public Property ShowNoneButton As Boolean
        Public Property BackColor As Color
        Public Property ForeColor As Color
        Public Property HeaderFormatStyle As New CalendarHeaderFormatStyle()
    End Class

    Public Class CalendarHeaderFormatStyle
        Inherits Janus.Windows.UI.UIFormatStyle

        Public Property Calendar As New CalendarButtonsStyle()
    End Class

    Public Class CalendarButtonsStyle
        Public Property HeaderAppearance As ButtonAppearance
        Public Property ButtonAppearance As ButtonAppearance
        Public Property ControlColor As Color
        Public Property ControlTextColor As Color
        Public Property HoverBaseColor As Color
        Public Property HoverBlendColor As Color
    End Class

    Public Class CalendarCombo
        Inherits DateTimePicker

        Private m_DateFormat As DateFormat = DateFormat.Short
        Private m_CustomFormat As String = ""
        Private m_IsNull As Boolean

        Public Event BindableValueChanged As EventHandler

        Public Sub New()
            Me.ShowCheckBox = False
            Me.Format = DateTimePickerFormat.Short
        End Sub

        Public Property DropDownCalendar As New CalendarDropDown()
        Public Property VisualStyle As VisualStyle
        Public Property ButtonsStyle As New CalendarButtonsStyle()
        Public Property Nullable As Boolean = True
        Public Property ThemedAreas As ThemedArea
        Public Property MaskedValidation As MaskedValidation
        Public Property FlatBorderColor As Color
        Public Property DisabledBackColor As Color
        Public Property DisabledForeColor As Color
        Public Property ShowDropDown As Boolean = True
        Public Property ShowTodayButton As Boolean = True
        Public Property BorderStyle As BorderStyle
        Public Property [ReadOnly] As Boolean

        Public Property DateFormat As DateFormat
            Get
                Return m_DateFormat
            End Get
            Set(value As DateFormat)
                m_DateFormat = value
                Me.ApplyFormat()
            End Set
        End Property

        Public Shadows Property CustomFormat As String
            Get
                Return m_CustomFormat
            End Get
            Set(value As String)
                m_CustomFormat = If(value, "")
                Me.ApplyFormat()
            End Set
        End Property

        Private Sub ApplyFormat()
            Select Case m_DateFormat
                Case DateFormat.Custom
                    Me.Format = DateTimePickerFormat.Custom
                    MyBase.CustomFormat = m_CustomFormat
                Case DateFormat.Time
                    Me.Format = DateTimePickerFormat.Time
                Case DateFormat.DateTime
                    Me.Format = DateTimePickerFormat.Custom
                    MyBase.CustomFormat = Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern & " " & Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortTimePattern
                Case Else
                    Me.Format = DateTimePickerFormat.Short
            End Select
            If m_IsNull Then Me.ShowNull()
        End Sub

        ''' <summary>True where no date is chosen (the box shows blank).</summary>
        Public Property IsNullDate As Boolean
            Get
                Return m_IsNull
            End Get
            Set(value As Boolean)
                If value = m_IsNull Then Return
                m_IsNull = value
                If value Then Me.ShowNull() Else Me.ApplyFormatNotNull()
                RaiseEvent BindableValueChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Private Sub ShowNull()
            Me.Format = DateTimePickerFormat.Custom
            MyBase.CustomFormat = " "
        End Sub

        Private Sub ApplyFormatNotNull()
            Dim keep = m_IsNull
            m_IsNull = False
            Me.ApplyFormat()
            m_IsNull = keep
        End Sub

        ''' <summary>The value for data binding: DBNull where no date is chosen.</summary>
        <Bindable(True)>
        Public Property BindableValue As Object
            Get
                If m_IsNull Then Return DBNull.Value
                Return Me.Value
            End Get
            Set(value As Object)
                If value Is Nothing OrElse TypeOf value Is DBNull Then
                    Me.IsNullDate = True
                Else
                    Dim d = Convert.ToDateTime(value)
                    If d < Me.MinDate Then d = Me.MinDate
                    If d > Me.MaxDate Then d = Me.MaxDate
                    MyBase.Value = d
                    Me.IsNullDate = False
                End If
            End Set
        End Property

        Protected Overrides Sub OnValueChanged(eventargs As EventArgs)
            MyBase.OnValueChanged(eventargs)
            If m_IsNull Then
                Me.IsNullDate = False
            Else
                RaiseEvent BindableValueChanged(Me, EventArgs.Empty)
            End If
        End Sub

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            If Me.ReadOnly Then
                e.Handled = True
                Return
            End If
            If e.KeyCode = Keys.Delete Then Me.IsNullDate = True : e.Handled = True
            MyBase.OnKeyDown(e)
        End Sub

        Protected Overrides Sub OnDropDown(eventargs As EventArgs)
            MyBase.OnDropDown(eventargs)
            If Me.ReadOnly Then SendKeys.Send("{ESC}")
        End Sub

    End Class

End Namespace
