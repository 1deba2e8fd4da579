' Stands in for the Janus WinForms controls (not served): UIButton, UICheckBox (its BindableValue for data binding), UIRadioButton and UIColorButton on the plain WinForms buttons.
Imports Janus.Windows.UI

Namespace Windows.EditControls

    Public Class UIButton
        Inherits System.Windows.Forms.Button

        Private m_ToolTip As ToolTip
        Private m_ToolTipText As String = ""
        Private m_ImageAlign As ImageHorizontalAlignment = ImageHorizontalAlignment.Center
        Private m_TextAlign As TextAlignment = TextAlignment.Center

        Public Property ButtonStyle As ButtonStyle = ButtonStyle.Button
        Public Property DropDownContextMenu As CommandBars.UIContextMenu
        Public Property Appearance As Janus.Windows.UI.Appearance
        Public Property StateStyles As New UIStateStyles()
        Public Property ActiveFormatStyle As New UIFormatStyle()
        Public Property ShowFocusRectangle As Boolean = True
        Public Property UseThemes As Boolean
        Public Property FlatBorderColor As Color
        Public Property VisualStyle As VisualStyle
        Public Property ImageSize As Size

        Private m_ImageVAlign As ImageVerticalAlignment = ImageVerticalAlignment.Center

        Public Property ImageHorizontalAlignment As ImageHorizontalAlignment
            Get
                Return m_ImageAlign
            End Get
            Set(value As ImageHorizontalAlignment)
                m_ImageAlign = value
                Me.SetImageAlign()
            End Set
        End Property

        Public Property ImageVerticalAlignment As ImageVerticalAlignment
            Get
                Return m_ImageVAlign
            End Get
            Set(value As ImageVerticalAlignment)
                m_ImageVAlign = value
                Me.SetImageAlign()
            End Set
        End Property

        Private Sub SetImageAlign()
            Dim top = (m_ImageVAlign = ImageVerticalAlignment.Near)
            Select Case m_ImageAlign
                Case ImageHorizontalAlignment.Near
                    Me.ImageAlign = If(top, ContentAlignment.TopLeft, ContentAlignment.MiddleLeft)
                Case ImageHorizontalAlignment.Far
                    Me.ImageAlign = If(top, ContentAlignment.TopRight, ContentAlignment.MiddleRight)
                Case Else
                    Me.ImageAlign = If(top, ContentAlignment.TopCenter, ContentAlignment.MiddleCenter)
            End Select
        End Sub

        ''' <summary>Whether the button shows itself as the form's active (default) button; False keeps it plain.</summary>
        <DefaultValue(True)>
        Public Property HighlightActiveButton As Boolean = True

        Public Overrides Sub NotifyDefault(value As Boolean)
            MyBase.NotifyDefault(value AndAlso Me.HighlightActiveButton)
        End Sub

        ''' <summary>Where the text sits from top to bottom: Near is the top, Far the bottom.</summary>
        Public Property TextVerticalAlignment As TextAlignment
            Get
                Select Case Me.TextAlign
                    Case ContentAlignment.TopLeft, ContentAlignment.TopCenter, ContentAlignment.TopRight : Return TextAlignment.Near
                    Case ContentAlignment.BottomLeft, ContentAlignment.BottomCenter, ContentAlignment.BottomRight : Return TextAlignment.Far
                    Case Else : Return TextAlignment.Center
                End Select
            End Get
            Set(value As TextAlignment)
                Dim h As TextAlignment = m_TextAlign
                Dim rows As ContentAlignment() = If(value = TextAlignment.Near, {ContentAlignment.TopLeft, ContentAlignment.TopCenter, ContentAlignment.TopRight},
                    If(value = TextAlignment.Far, {ContentAlignment.BottomLeft, ContentAlignment.BottomCenter, ContentAlignment.BottomRight},
                    {ContentAlignment.MiddleLeft, ContentAlignment.MiddleCenter, ContentAlignment.MiddleRight}))
                Me.TextAlign = rows(If(h = TextAlignment.Near, 0, If(h = TextAlignment.Far, 2, 1)))
            End Set
        End Property

        Public Property TextHorizontalAlignment As TextAlignment
            Get
                Return m_TextAlign
            End Get
            Set(value As TextAlignment)
                m_TextAlign = value
                Me.TextAlign = If(value = TextAlignment.Near, ContentAlignment.MiddleLeft, If(value = TextAlignment.Far, ContentAlignment.MiddleRight, ContentAlignment.MiddleCenter))
            End Set
        End Property

        Public Property ToolTipText As String
            Get
                Return m_ToolTipText
            End Get
            Set(value As String)
                m_ToolTipText = value
                ' Always: Mono's tip shows otherwise only over the active form, never over a screen inside the main form (an MDI child).
                If m_ToolTip Is Nothing Then m_ToolTip = New ToolTip() With {.ShowAlways = True}
                m_ToolTip.SetToolTip(Me, value)
            End Set
        End Property

        ''' <summary>A drop-down button shows its context menu under itself when clicked, if the menu has commands; else it is a plain click.</summary>
        Protected Overrides Sub OnClick(e As EventArgs)
            If Me.DropDownContextMenu IsNot Nothing AndAlso Me.ButtonStyle <> ButtonStyle.Button AndAlso Me.DropDownContextMenu.Commands.Count > 0 Then
                Me.DropDownContextMenu.Show(Me, New Point(0, Me.Height))
                If Me.ButtonStyle = ButtonStyle.DropDownButton OrElse Me.ButtonStyle = ButtonStyle.DropDown Then Return
            End If
            MyBase.OnClick(e)
        End Sub

        ' WinForms keeps moving a hidden control with its anchors; Mono leaves it where it was and anchors it there when it
        ' is shown again. So its gaps to its parent's right and bottom edges are kept while it is hidden, and put back.
        Private m_HiddenGaps As Size?
        Private m_Hidden As Boolean

        ' A button hidden before it has a parent (as its designer's settings may hide it) takes its gaps at its parent's
        ' first layout, once the designer has given the parent its size.
        Protected Overrides Sub OnParentChanged(e As EventArgs)
            MyBase.OnParentChanged(e)
            If m_Hidden AndAlso m_HiddenGaps Is Nothing AndAlso Me.Parent IsNot Nothing Then AddHandler Me.Parent.Layout, AddressOf TakeHiddenGaps
        End Sub

        Private Sub TakeHiddenGaps(sender As Object, e As LayoutEventArgs)
            Dim p = DirectCast(sender, Control)
            RemoveHandler p.Layout, AddressOf TakeHiddenGaps
            If m_Hidden AndAlso m_HiddenGaps Is Nothing AndAlso p Is Me.Parent Then m_HiddenGaps = New Size(p.ClientSize.Width - Me.Right, p.ClientSize.Height - Me.Bottom)
        End Sub

        Protected Overrides Sub SetVisibleCore(value As Boolean)
            m_Hidden = Not value
            Dim p = Me.Parent
            If p IsNot Nothing AndAlso Me.Dock = DockStyle.None Then
                If Not value AndAlso m_HiddenGaps Is Nothing Then
                    m_HiddenGaps = New Size(p.ClientSize.Width - Me.Right, p.ClientSize.Height - Me.Bottom)
                ElseIf value AndAlso m_HiddenGaps IsNot Nothing Then
                    Dim b = Me.Bounds
                    If (Me.Anchor And AnchorStyles.Right) <> 0 Then b.X = p.ClientSize.Width - m_HiddenGaps.Value.Width - If((Me.Anchor And AnchorStyles.Left) <> 0, 0, b.Width)
                    If (Me.Anchor And AnchorStyles.Left) <> 0 AndAlso (Me.Anchor And AnchorStyles.Right) <> 0 Then b.Width = b.X - Me.Left : b.X = Me.Left
                    If (Me.Anchor And AnchorStyles.Bottom) <> 0 Then b.Y = p.ClientSize.Height - m_HiddenGaps.Value.Height - If((Me.Anchor And AnchorStyles.Top) <> 0, 0, b.Height)
                    If (Me.Anchor And AnchorStyles.Top) <> 0 AndAlso (Me.Anchor And AnchorStyles.Bottom) <> 0 Then b.Height = b.Y - Me.Top : b.Y = Me.Top
                    m_HiddenGaps = Nothing
                    Me.Bounds = b
                End If
            End If
            MyBase.SetVisibleCore(value)
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing AndAlso m_ToolTip IsNot Nothing Then m_ToolTip.Dispose()
            MyBase.Dispose(disposing)
        End Sub

    End Class

    ''' <summary>The base of the check box and radio button.</summary>
    Public MustInherit Class UICheckBase
        Inherits System.Windows.Forms.CheckBox

        Private m_ToolTip As ToolTip
        Private m_ToolTipText As String

        Public Property StateStyles As New UIStateStyles()
        Public Property ShowFocusRectangle As Boolean = True
        Public Property UseThemes As Boolean
        Public Property VisualStyle As VisualStyle
        Public Property ImageSize As Size
        Public Property ImageAlignment As ImageHorizontalAlignment
        Public Property TextVerticalAlignment As ImageVerticalAlignment
        Public Property WordWrap As Boolean

        Public Property ToolTipText As String
            Get
                Return m_ToolTipText
            End Get
            Set(value As String)
                m_ToolTipText = value
                If m_ToolTip Is Nothing Then m_ToolTip = New ToolTip()
                m_ToolTip.SetToolTip(Me, value)
            End Set
        End Property

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing AndAlso m_ToolTip IsNot Nothing Then m_ToolTip.Dispose()
            MyBase.Dispose(disposing)
        End Sub

    End Class

    Public Class UICheckBox
        Inherits UICheckBase

        Public Event BindableValueChanged As EventHandler

        ''' <summary>The value for data binding: the checked state, DBNull where the box is indeterminate; a null sets it indeterminate on a three-state box, else unchecked.</summary>
        <Bindable(True)>
        Public Property BindableValue As Object
            Get
                If Me.CheckState = System.Windows.Forms.CheckState.Indeterminate Then Return DBNull.Value
                Return Me.Checked
            End Get
            Set(value As Object)
                If value Is Nothing OrElse TypeOf value Is DBNull Then
                    Me.CheckState = If(Me.ThreeState, System.Windows.Forms.CheckState.Indeterminate, System.Windows.Forms.CheckState.Unchecked)
                Else
                    Me.CheckState = If(Convert.ToBoolean(value), System.Windows.Forms.CheckState.Checked, System.Windows.Forms.CheckState.Unchecked)
                End If
            End Set
        End Property

        Protected Overrides Sub OnCheckStateChanged(e As EventArgs)
            MyBase.OnCheckStateChanged(e)
            RaiseEvent BindableValueChanged(Me, EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>A check box drawn and behaving as a radio button: checking it unchecks the others of its container.</summary>
    Public Class UIRadioButton
        Inherits UICheckBase

        Public Property ToolTip As ToolTip

        Public Sub New()
            Me.AutoCheck = False
        End Sub

        Protected Overrides Sub OnClick(e As EventArgs)
            If Not Me.Checked Then Me.Checked = True
            MyBase.OnClick(e)
        End Sub

        Protected Overrides Sub OnCheckedChanged(e As EventArgs)
            If Me.Checked AndAlso Me.Parent IsNot Nothing Then
                For Each c As Control In Me.Parent.Controls
                    Dim r = TryCast(c, UIRadioButton)
                    If r IsNot Nothing AndAlso r IsNot Me Then r.Checked = False
                Next
            End If
            MyBase.OnCheckedChanged(e)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            e.Graphics.Clear(If(Me.BackColor.A = 255, Me.BackColor, If(Me.Parent IsNot Nothing, Me.Parent.BackColor, SystemColors.Control)))
            Dim glyph = RadioButtonRenderer.GetGlyphSize(e.Graphics, System.Windows.Forms.VisualStyles.RadioButtonState.CheckedNormal)
            Dim y = (Me.Height - glyph.Height) \ 2
            RadioButtonRenderer.DrawRadioButton(e.Graphics, New Point(0, y), If(Me.Checked, System.Windows.Forms.VisualStyles.RadioButtonState.CheckedNormal, System.Windows.Forms.VisualStyles.RadioButtonState.UncheckedNormal))
            TextRenderer.DrawText(e.Graphics, Me.Text, Me.Font, New Rectangle(glyph.Width + 3, 0, Me.Width - glyph.Width - 3, Me.Height), If(Me.Enabled, Me.ForeColor, SystemColors.GrayText), TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or If(Me.WordWrap, TextFormatFlags.WordBreak, TextFormatFlags.SingleLine))
        End Sub

    End Class

    ''' <summary>A button that picks a colour from the colour dialog and shows it.</summary>
    Public Class UIColorButton
        Inherits UIButton

        Private m_Color As Color = Color.Empty

        Public Event SelectedColorChanged As EventHandler
        ''' <summary>Raised when the user picks "Automatic" (no colour of its own).</summary>
        Public Event AutomaticButtonClick As EventHandler
        ''' <summary>Raised when the user opens the full colour dialog.</summary>
        Public Event MoreColorsButtonClick As EventHandler

        Public ReadOnly Property ColorPicker As New UIColorPicker()

        Public Property SelectedColor As Color
            Get
                Return m_Color
            End Get
            Set(value As Color)
                If value = m_Color Then Return
                m_Color = value
                Me.Invalidate()
                RaiseEvent SelectedColorChanged(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>A click offers Automatic or More Colors...</summary>
        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            Dim menu As New ContextMenuStrip()
            menu.Items.Add(ColorPicker.AutomaticButtonText, Nothing, Sub(s, a)
                                                     If AutomaticButtonClickEvent Is Nothing Then Me.SelectedColor = Color.Empty
                                                     RaiseEvent AutomaticButtonClick(Me, EventArgs.Empty)
                                                 End Sub)
            menu.Items.Add("More Colors...", Nothing, Sub(s, a)
                                                          ' A handler shows its own dialog; without one the button does.
                                                          If MoreColorsButtonClickEvent IsNot Nothing Then
                                                              RaiseEvent MoreColorsButtonClick(Me, EventArgs.Empty)
                                                              Return
                                                          End If
                                                          Using dlg As New ColorDialog() With {.Color = m_Color}
                                                              If dlg.ShowDialog(Me.FindForm()) = DialogResult.OK Then Me.SelectedColor = dlg.Color
                                                          End Using
                                                      End Sub)
            menu.Show(Me, New Point(0, Me.Height))
        End Sub

        Protected Overrides Sub OnPaint(pevent As PaintEventArgs)
            MyBase.OnPaint(pevent)
            If m_Color.IsEmpty Then Return
            Using b As New SolidBrush(m_Color)
                pevent.Graphics.FillRectangle(b, 4, Me.Height - 8, Me.Width - 8, 4)
            End Using
        End Sub

    End Class

    ''' <summary>The colour button's drop-down: the caption of its "Automatic" choice.</summary>
    Public Class UIColorPicker
        Inherits Control

        Public Property AutomaticButtonText As String = "Automatic"
        Public Property AutomaticColor As Color
        Public Property BorderStyle As Janus.Windows.UI.BorderStyle
    End Class

End Namespace
