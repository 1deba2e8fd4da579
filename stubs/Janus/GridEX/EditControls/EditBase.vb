' Stands in for the Janus WinForms controls (not served): EditBase, the text-editing base of EditBox, MultiColumnCombo,
' IntegerUpDown and NumericEditBox: a TextBox with an optional button beside it.
Namespace Windows.GridEX.EditControls

    Public Class EditBase
        Inherits UserControl

        Private ReadOnly m_TextBox As System.Windows.Forms.TextBox
        Private ReadOnly m_Button As New System.Windows.Forms.Button()
        Private m_ButtonStyle As EditButtonStyle = EditButtonStyle.NoButton
        Private m_ScrollBars As ScrollBars
        Private m_BorderStyle As BorderStyle = BorderStyle.FixedSingle
        Private m_TextAlignment As TextAlignment = TextAlignment.Near

        Public Event ButtonClick As EventHandler

        Public Sub New()
            m_TextBox = Me.DefaultEditControl
            m_TextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
            m_TextBox.Dock = DockStyle.Fill
            m_Button.Dock = DockStyle.Right
            m_Button.Width = 20
            m_Button.Visible = False
            m_Button.TabStop = False
            m_Button.FlatStyle = FlatStyle.System
            Me.Controls.Add(m_TextBox)
            Me.Controls.Add(m_Button)
            MyBase.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.BackColor = SystemColors.Window
            Me.Size = New Size(100, 20)
            AddHandler m_TextBox.TextChanged, Sub(s, e) Me.OnTextChanged(e)
            AddHandler m_TextBox.KeyDown, Sub(s, e) Me.OnKeyDown(e)
            AddHandler m_TextBox.KeyPress, Sub(s, e) Me.OnKeyPress(e)
            AddHandler m_TextBox.KeyUp, Sub(s, e) Me.OnKeyUp(e)
            AddHandler m_TextBox.Click, Sub(s, e) Me.OnClick(e)
            AddHandler m_TextBox.DoubleClick, Sub(s, e) Me.OnDoubleClick(e)
            AddHandler m_TextBox.MouseDown, Sub(s, e) Me.OnMouseDown(e)
            AddHandler m_TextBox.MouseUp, Sub(s, e) Me.OnMouseUp(e)
            AddHandler m_Button.Click, Sub(s, e) Me.OnButtonClick(m_EditButton)
        End Sub

        ''' <summary>Mono's X11 window needs a caption: a subclass's Text may give Nothing (a watermark box before typing).</summary>
        Protected Overrides ReadOnly Property CreateParams As CreateParams
            Get
                Dim cp As CreateParams = MyBase.CreateParams
                If cp.Caption Is Nothing Then cp.Caption = ""
                Return cp
            End Get
        End Property

        Private ReadOnly m_EditButton As New EditButton()

        Private m_DefaultTextBox As System.Windows.Forms.TextBox
        ''' <summary>The text box the control edits in; a derived control may give its own (read once, while constructing).</summary>
        Protected Overridable ReadOnly Property DefaultEditControl As System.Windows.Forms.TextBox
            Get
                If m_DefaultTextBox Is Nothing Then m_DefaultTextBox = New System.Windows.Forms.TextBox()
                Return m_DefaultTextBox
            End Get
        End Property

        Protected Overridable Sub OnButtonClick(editButton As EditButton)
            RaiseEvent ButtonClick(Me, EventArgs.Empty)
        End Sub

        <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
        Public Overrides Property Text As String
            Get
                Return m_TextBox.Text
            End Get
            Set(value As String)
                m_TextBox.Text = value
            End Set
        End Property

        Public ReadOnly Property TextBox As System.Windows.Forms.TextBox
            Get
                Return m_TextBox
            End Get
        End Property

        Public Overridable Property [ReadOnly] As Boolean
            Get
                Return m_TextBox.ReadOnly
            End Get
            Set(value As Boolean)
                If value = m_TextBox.ReadOnly Then Return
                m_TextBox.ReadOnly = value
                m_Button.Enabled = Not value
                Me.OnReadOnlyChanged(EventArgs.Empty)
            End Set
        End Property

        Public Property Multiline As Boolean
            Get
                Return m_TextBox.Multiline
            End Get
            Set(value As Boolean)
                m_TextBox.Multiline = value
            End Set
        End Property

        Public Property AcceptsReturn As Boolean
            Get
                Return m_TextBox.AcceptsReturn
            End Get
            Set(value As Boolean)
                m_TextBox.AcceptsReturn = value
            End Set
        End Property

        Public Property AcceptsTab As Boolean
            Get
                Return m_TextBox.AcceptsTab
            End Get
            Set(value As Boolean)
                m_TextBox.AcceptsTab = value
            End Set
        End Property

        Public Property WordWrap As Boolean
            Get
                Return m_TextBox.WordWrap
            End Get
            Set(value As Boolean)
                m_TextBox.WordWrap = value
            End Set
        End Property

        Public Property PasswordChar As Char
            Get
                Return m_TextBox.PasswordChar
            End Get
            Set(value As Char)
                m_TextBox.PasswordChar = value
            End Set
        End Property

        Public Property MaxLength As Integer
            Get
                Return m_TextBox.MaxLength
            End Get
            Set(value As Integer)
                m_TextBox.MaxLength = value
            End Set
        End Property

        Public Property HideSelection As Boolean
            Get
                Return m_TextBox.HideSelection
            End Get
            Set(value As Boolean)
                m_TextBox.HideSelection = value
            End Set
        End Property

        Public Property CharacterCasing As CharacterCasing
            Get
                Return m_TextBox.CharacterCasing
            End Get
            Set(value As CharacterCasing)
                m_TextBox.CharacterCasing = value
            End Set
        End Property

        Public Property SelectedText As String
            Get
                Return m_TextBox.SelectedText
            End Get
            Set(value As String)
                m_TextBox.SelectedText = value
            End Set
        End Property

        Public Property SelectionStart As Integer
            Get
                Return m_TextBox.SelectionStart
            End Get
            Set(value As Integer)
                m_TextBox.SelectionStart = value
            End Set
        End Property

        Public Property SelectionLength As Integer
            Get
                Return m_TextBox.SelectionLength
            End Get
            Set(value As Integer)
                m_TextBox.SelectionLength = value
            End Set
        End Property

        Public Overloads Sub [Select](start As Integer, length As Integer)
            m_TextBox.Select(start, length)
        End Sub

        Public Sub SelectAll()
            m_TextBox.SelectAll()
        End Sub

        Public Sub ScrollToCaret()
            m_TextBox.ScrollToCaret()
        End Sub

        Public Shadows Property ScrollBars As ScrollBars
            Get
                Return m_ScrollBars
            End Get
            Set(value As ScrollBars)
                m_ScrollBars = value
                m_TextBox.ScrollBars = DirectCast([Enum].Parse(GetType(System.Windows.Forms.ScrollBars), value.ToString()), System.Windows.Forms.ScrollBars)
            End Set
        End Property

        Public Shadows Property BorderStyle As BorderStyle
            Get
                Return m_BorderStyle
            End Get
            Set(value As BorderStyle)
                m_BorderStyle = value
                MyBase.BorderStyle = If(value = BorderStyle.None, System.Windows.Forms.BorderStyle.None, System.Windows.Forms.BorderStyle.FixedSingle)
            End Set
        End Property

        Public Property TextAlignment As TextAlignment
            Get
                Return m_TextAlignment
            End Get
            Set(value As TextAlignment)
                m_TextAlignment = value
                m_TextBox.TextAlign = If(value = TextAlignment.Far, HorizontalAlignment.Right, If(value = TextAlignment.Center, HorizontalAlignment.Center, HorizontalAlignment.Left))
            End Set
        End Property

        Public Property ButtonStyle As EditButtonStyle
            Get
                Return m_ButtonStyle
            End Get
            Set(value As EditButtonStyle)
                m_ButtonStyle = value
                m_Button.Visible = value <> EditButtonStyle.NoButton AndAlso value <> EditButtonStyle.None
                Select Case value
                    Case EditButtonStyle.Ellipsis : m_Button.Text = "..."
                    Case EditButtonStyle.DropDown, EditButtonStyle.Combo, EditButtonStyle.ComboBox, EditButtonStyle.ComboButtonAndText : m_Button.Text = "v"
                    Case EditButtonStyle.TextButton : m_Button.Text = Me.ButtonText
                End Select
            End Set
        End Property

        Private m_ButtonText As String = ""

        Public Property ButtonText As String
            Get
                Return m_ButtonText
            End Get
            Set(value As String)
                m_ButtonText = value
                If m_ButtonStyle = EditButtonStyle.TextButton Then m_Button.Text = value
                If Not String.IsNullOrEmpty(value) Then m_Button.Width = Math.Max(20, TextRenderer.MeasureText(value, Me.Font).Width + 8)
            End Set
        End Property

        Public Property ButtonImage As Image
            Get
                Return m_Button.Image
            End Get
            Set(value As Image)
                m_Button.Image = value
            End Set
        End Property

        Protected ReadOnly Property EditButton As System.Windows.Forms.Button
            Get
                Return m_Button
            End Get
        End Property

        Public Property VisualStyle As VisualStyle
        Public Property FlatBorderColor As Color
        Public Property DisabledBackColor As Color
        Public Property DisabledForeColor As Color
        Public Property ControlThemedAreas As ControlThemedAreas
        Public Property ButtonFont As Font

        Public Property ButtonEnabled As Boolean
            Get
                Return m_Button.Enabled
            End Get
            Set(value As Boolean)
                m_Button.Enabled = value
            End Set
        End Property

        Public ReadOnly Property TextLength As Integer
            Get
                Return m_TextBox.TextLength
            End Get
        End Property

        Public Sub Clear()
            m_TextBox.Clear()
        End Sub

        Public Sub AppendText(text As String)
            m_TextBox.AppendText(text)
        End Sub

        Public Sub Undo()
            m_TextBox.Undo()
        End Sub

        Public Event ReadOnlyChanged As EventHandler

        Protected Overridable Sub OnReadOnlyChanged(e As EventArgs)
            RaiseEvent ReadOnlyChanged(Me, e)
        End Sub
        Public Property ControlStyle As New ControlStyle()
        Public Property ThemedAreas As ThemedArea
        Public Property UseThemes As Boolean

        Protected Overrides Sub OnBackColorChanged(e As EventArgs)
            MyBase.OnBackColorChanged(e)
            m_TextBox.BackColor = Me.BackColor
        End Sub

        Protected Overrides Sub OnForeColorChanged(e As EventArgs)
            MyBase.OnForeColorChanged(e)
            m_TextBox.ForeColor = Me.ForeColor
        End Sub

        ''' <summary>Focused while its text box is, as the user types in it.</summary>
        Public Overrides ReadOnly Property Focused As Boolean
            Get
                Return MyBase.Focused OrElse m_TextBox.Focused
            End Get
        End Property

        Private m_LostFocusPending As Boolean

        ''' <summary>Handing the focus to its own text box is no loss of focus (checked once the focus has moved).</summary>
        Protected Overrides Sub OnLostFocus(e As EventArgs)
            If m_LostFocusPending OrElse Not Me.IsHandleCreated Then Return
            m_LostFocusPending = True
            Me.BeginInvoke(New Action(Of EventArgs)(AddressOf RaiseLostFocusIfLeft), e)
        End Sub

        Private Sub RaiseLostFocusIfLeft(e As EventArgs)
            m_LostFocusPending = False
            If Not Me.ContainsFocus Then MyBase.OnLostFocus(e)
        End Sub

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            m_TextBox.Focus()
        End Sub

    End Class

    Public Class EditBox
        Inherits EditBase
    End Class

    ''' <summary>The button of an edit control, handed to OnButtonClick.</summary>
    Public Class EditButton
        Public Property Key As String
        Public Property Text As String
        Public Property Image As Image
    End Class

End Namespace
