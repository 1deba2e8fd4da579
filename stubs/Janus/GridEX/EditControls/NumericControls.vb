' Stands in for the Janus WinForms controls (not served): IntegerUpDown and NumericEditBox, number editors on EditBase.
Namespace Windows.GridEX.EditControls

    Public Class IntegerUpDown
        Inherits EditBase

        Private m_Value As Integer
        Private m_IsNull As Boolean
        Private m_HasValue As Boolean
        Private m_Setting As Boolean
        Private ReadOnly m_Up As New System.Windows.Forms.Button() With {.Text = "+", .Dock = DockStyle.Top, .Height = 10, .TabStop = False}
        Private ReadOnly m_Down As New System.Windows.Forms.Button() With {.Text = "-", .Dock = DockStyle.Bottom, .Height = 10, .TabStop = False}

        Public Event ValueChanged As EventHandler
        Public Event BindableValueChanged As EventHandler

        Public Sub New()
            Dim buttons As New Panel() With {.Dock = DockStyle.Right, .Width = 16}
            buttons.Controls.Add(m_Up)
            buttons.Controls.Add(m_Down)
            Me.Controls.Add(buttons)
            AddHandler m_Up.Click, Sub(s, e) Me.UpButton()
            AddHandler m_Down.Click, Sub(s, e) Me.DownButton()
            Me.TextAlignment = TextAlignment.Far
            Me.ShowValue()
        End Sub

        Public Property Minimum As Integer = Integer.MinValue
        Public Property Maximum As Integer = Integer.MaxValue
        Public Property Increment As Integer = 1
        Public Property NullBehavior As NumericEditNullBehavior = NumericEditNullBehavior.SetZeroIfNothing

        Public Property Value As Integer
            Get
                Return m_Value
            End Get
            Set(value As Integer)
                Me.SetValue(value, False)
            End Set
        End Property

        ''' <summary>The value for data binding: DBNull where the box is empty and nulls are allowed.</summary>
        <Bindable(True)>
        Public Property BindableValue As Object
            Get
                If m_IsNull Then Return DBNull.Value
                Return m_Value
            End Get
            Set(value As Object)
                If value Is Nothing OrElse TypeOf value Is DBNull Then
                    ' A null shows blank where nulls are allowed, or where only Esc and an emptied box give zero.
                    Dim KeepNull = Me.NullBehavior = NumericEditNullBehavior.AllowDBNull OrElse Me.NullBehavior = NumericEditNullBehavior.ZeroOnEscAndNullStrings
                    Me.SetValue(If(Me.NullBehavior = NumericEditNullBehavior.SetZeroIfNothing OrElse KeepNull, 0, Me.Minimum), KeepNull)
                Else
                    Me.SetValue(Convert.ToInt32(value), False)
                End If
            End Set
        End Property

        Private Sub SetValue(value As Integer, isNull As Boolean)
            value = Math.Max(Me.Minimum, Math.Min(Me.Maximum, value))
            ' A box given no value yet that is given a null (a null bound) shows blank: it had no value to change.
            Dim changed = (value <> m_Value OrElse isNull <> m_IsNull) AndAlso (m_HasValue OrElse Not isNull)
            m_HasValue = True
            m_Value = value
            m_IsNull = isNull
            Me.ShowValue()
            If changed Then
                RaiseEvent ValueChanged(Me, EventArgs.Empty)
                RaiseEvent BindableValueChanged(Me, EventArgs.Empty)
            End If
        End Sub

        Private Sub ShowValue()
            m_Setting = True
            Me.TextBox.Text = If(m_IsNull, "", m_Value.ToString())
            m_Setting = False
        End Sub

        ''' <summary>Steps the value up, as the up button and the Up key do.</summary>
        Protected Overridable Sub UpButton()
            Me.StepBy(Me.Increment)
        End Sub

        ''' <summary>Steps the value down, as the down button and the Down key do.</summary>
        Protected Overridable Sub DownButton()
            Me.StepBy(-Me.Increment)
        End Sub

        Private Sub StepBy(delta As Integer)
            If Me.ReadOnly Then Return
            Me.SetValue(CInt(Math.Max(Integer.MinValue, Math.Min(Integer.MaxValue, CLng(m_Value) + delta))), False)
        End Sub

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            If m_Setting Then Return
            Dim v As Integer
            If Integer.TryParse(Me.TextBox.Text, v) AndAlso v >= Me.Minimum AndAlso v <= Me.Maximum Then
                Dim changed = v <> m_Value OrElse m_IsNull
                m_Value = v
                m_IsNull = False
                If changed Then
                    RaiseEvent ValueChanged(Me, EventArgs.Empty)
                    RaiseEvent BindableValueChanged(Me, EventArgs.Empty)
                End If
            ElseIf Me.TextBox.Text = "" AndAlso Me.NullBehavior = NumericEditNullBehavior.AllowDBNull AndAlso Not m_IsNull Then
                m_IsNull = True
                RaiseEvent BindableValueChanged(Me, EventArgs.Empty)
            End If
        End Sub

        Protected Overrides Sub OnLeave(e As EventArgs)
            Me.ShowValue()
            MyBase.OnLeave(e)
        End Sub

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.Handled Then Return
            If e.KeyCode = Keys.Up Then Me.UpButton() : e.Handled = True
            If e.KeyCode = Keys.Down Then Me.DownButton() : e.Handled = True
        End Sub

    End Class

    Public Class NumericEditBox
        Inherits EditBase

        Private m_Value As Object = 0D
        Private m_Setting As Boolean

        Public Event ValueChanged As EventHandler

        Public Sub New()
            Me.TextAlignment = TextAlignment.Far
            Me.ShowValue()
        End Sub

        Public Property ValueType As NumericEditValueType
        Public Property NullBehavior As NumericEditNullBehavior = NumericEditNullBehavior.SetZeroIfNothing
        Public Property FormatString As String = ""
        Public Property DecimalDigits As Integer = -1
        Public Property EditMode As NumericEditMode

        <Bindable(True)>
        Public Property Value As Object
            Get
                Return m_Value
            End Get
            Set(value As Object)
                If value Is Nothing OrElse TypeOf value Is DBNull Then
                    ' Null stays null (blank) where nulls are allowed, or where only Esc and an emptied box give zero.
                    value = If(Me.NullBehavior = NumericEditNullBehavior.AllowDBNull OrElse Me.NullBehavior = NumericEditNullBehavior.ZeroOnEscAndNullStrings, CObj(DBNull.Value), CObj(0D))
                Else
                    value = Me.Coerce(Convert.ToDecimal(value))
                End If
                Dim changed = Not Object.Equals(value, m_Value)
                m_Value = value
                Me.ShowValue()
                If changed Then RaiseEvent ValueChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Private Function Coerce(d As Decimal) As Object
            If Me.ValueType = NumericEditValueType.Int32 Then Return CInt(Math.Round(d))
            Return d
        End Function

        Private Sub ShowValue()
            m_Setting = True
            If TypeOf m_Value Is DBNull Then
                Me.TextBox.Text = ""
            ElseIf Me.FormatString <> "" Then
                Me.TextBox.Text = String.Format("{0:" & Me.FormatString & "}", m_Value)
            Else
                Me.TextBox.Text = Convert.ToString(m_Value)
            End If
            m_Setting = False
        End Sub

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            If m_Setting Then Return
            Dim d As Decimal
            Dim nv As Object
            If Decimal.TryParse(Me.TextBox.Text, d) Then
                nv = Me.Coerce(d)
            ElseIf Me.TextBox.Text.Trim() = "" Then
                nv = If(Me.NullBehavior = NumericEditNullBehavior.AllowDBNull, CObj(DBNull.Value), Me.Coerce(0D))
            Else
                Return
            End If
            If Object.Equals(nv, m_Value) Then Return
            m_Value = nv
            RaiseEvent ValueChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnLeave(e As EventArgs)
            Me.ShowValue()
            MyBase.OnLeave(e)
        End Sub

    End Class

End Namespace
