''' <summary>
''' Provide a centralised spot for adding business logic to the standard [Edit Box] control. For example adding an [x] clear button by setting HasClearButton = True
''' </summary>
<System.ComponentModel.ToolboxItem(True)>
<System.ComponentModel.DesignTimeVisible(True)>
Public Class FENSALIXEditBox : Inherits Janus.Windows.GridEX.EditControls.EditBox
    ''' <summary>
    ''' Nothing means not yet worked out.
    ''' </summary>
    Private m_blnDoesControlLiveInGrid As Boolean?
    Private m_WatermarkText As String = ""
    Private m_Updated As Boolean '//  Set to true once we have updated the living DB value to include WatermarkText
    ''' <summary>
    ''' Set around internal writes so the change handlers do not treat them as user edits.
    ''' </summary>
    Private m_IgnoreTextChanged As Boolean
    ''' <summary>
    ''' Holds the real text while the inner box may be showing the watermark.
    ''' </summary>
    Private m_Text As String
    Protected m_HasClearButton As VallaDor.AutoBoolean = VallaDor.AutoBoolean._Default

    Public Sub New()
        ' The inner text box raises the change events, since OnTextChanged is overridden to do
        ' nothing.
        AddHandler MyBase.TextBox.TextChanged, AddressOf InnerTextBox_TextChanged
    End Sub

    Protected Overrides Sub ScaleControl(ByVal factor As SizeF, ByVal specified As BoundsSpecified)
        Call MyBase.ScaleControl(factor, specified)

        Call ControlExtensions.SetHasControlBeenScaled(Me, True)
    End Sub

    ''' <summary>
    ''' Will be a grid cell if DoesControlLiveInGrid = True
    ''' </summary>
    Public ReadOnly Property DoesControlLiveInGrid As Boolean
        Get
            If m_blnDoesControlLiveInGrid Is Nothing Then
                ' Not cached while unparented, so a later call after parenting evaluates again.
                If MyBase.Parent Is Nothing Then Return False
                m_blnDoesControlLiveInGrid = FENSALIXFormLibrary.GetDoesControlLiveInGrid(Me)
            End If
            Return m_blnDoesControlLiveInGrid.GetValueOrDefault
        End Get
    End Property

    Private Sub EnsureIsUpdated()
        If m_Updated = False Then
            m_Updated = True
            ' First call only: text stored before this point is pushed into the inner box;
            ' otherwise m_Text is seeded from the base text.
            If Len(m_Text) > 0 Then
                m_IgnoreTextChanged = True
                MyBase.TextBox.Text = m_Text
                m_IgnoreTextChanged = False
            Else
                m_Text = MyBase.Text
            End If
        End If
    End Sub

    ''' <summary>
    ''' Greyed out faint Text that will be displayed to user as a placeholder before they have typed anything into the Text box and before they have set focus into it.
    ''' </summary>
    <System.ComponentModel.DefaultValue("")>
    <System.ComponentModel.Description("Greyed out faint Text that will be displayed to user as a placeholder before they have typed anything into the Text box and before they have set focus into it.")>
    Public Property WatermarkText As String
        Get
            Return m_WatermarkText
        End Get
        Set(value As String)
            m_WatermarkText = value
            UpdateWatermarkText(Me.Focused)
        End Set
    End Property

    Private Sub UpdateWatermarkText(Entered As Boolean)
        ' At design time the watermark is never written into the text.
        If VallaDor.FENSALIXEnvironmentLibrary.IsDesignTime Then Exit Sub
        EnsureIsUpdated()
        If Entered Then
            m_IgnoreTextChanged = True
            MyBase.TextBox.Text = m_Text
            MyBase.Text = m_Text
            m_IgnoreTextChanged = False
            MyBase.TextBox.ForeColor = BrivaBexStandardAppearanceLibrary.ControlTextColour
        Else
            ' Captured before the inner text can be replaced by the watermark.
            Dim strNewText As String = MyBase.TextBox.Text
            If IsJustDisplayingWaterMarkText Then
                m_Text = Nothing
                m_IgnoreTextChanged = True
                MyBase.TextBox.ForeColor = BrivaBexStandardAppearanceLibrary.ReadOnlyColourFieldText
                ' Written under the guard so InnerTextBox_TextChanged does not record this as a
                ' user edit.
                MyBase.TextBox.Text = WatermarkText
                m_IgnoreTextChanged = False
            Else
                MyBase.TextBox.ForeColor = BrivaBexStandardAppearanceLibrary.ControlTextColour
                m_Text = strNewText
            End If
        End If
    End Sub

    Public ReadOnly Property IsJustDisplayingWaterMarkText As Boolean
        Get
            If Len(MyBase.TextBox.Text) = 0 Then Return True
            If IsUsingWatermarkText AndAlso Len(m_Text) = 0 AndAlso MyBase.TextBox.Text = m_WatermarkText Then Return True
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Only works for when paiting on the screen. If you change the Text and ForeColor values, and get the Text value, it will not be returning the same values you set. Use this function instead to get the colour as appropriate.
    ''' </summary>
    Public Function GetTextColour() As Color
        If IsJustDisplayingWaterMarkText Then
            Return BrivaBexStandardAppearanceLibrary.ReadOnlyColourFieldText
        Else
            Return BrivaBexStandardAppearanceLibrary.ControlTextColour
        End If
    End Function

    Protected Overrides Sub OnTextChanged(e As EventArgs)
        ' Swallowed so TextChanged is raised only through the explicit MyBase.OnTextChanged calls
        ' in this class, which run inside the m_IgnoreTextChanged guard.
        Exit Sub
        '//  Manage this using InnerTextBox_TextChanged instead now that the inner Text Box exists
    End Sub

    Private Sub InnerTextBox_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
        If m_IgnoreTextChanged Then Exit Sub
        m_IgnoreTextChanged = True
        m_Text = MyBase.Text
        MyBase.OnTextChanged(e)
        m_IgnoreTextChanged = False
    End Sub

    ''' <summary>
    ''' Strip out the fact we are using the watermark if we have set up WatermarkText. Lets hide that knowledge from external users
    ''' </summary>
    Public Overrides Property Text As String
        Get
            ' The inner box may be showing the watermark, so the stored real text is returned
            ' instead.
            If IsUsingWatermarkText Then Return m_Text
            Return MyBase.Text
        End Get
        Set(objValue As String)
            If Not (MyBase.Text = objValue) Then
                '// if we set the text it will trigger onTextChanged
                If IsUsingWatermarkText Then
                    ' Writes that arrive while an internal update is in progress are dropped.
                    If m_IgnoreTextChanged Then Exit Property

                    m_Text = objValue
                    MyBase.Text = objValue
                    If MyBase.TextBox.Text = objValue Then
                        '//  do nothing
                    Else
                        m_IgnoreTextChanged = True
                        MyBase.TextBox.Text = objValue
                        m_IgnoreTextChanged = False
                    End If
                    ' An empty value must re-evaluate the watermark so an unfocused control shows
                    ' the placeholder again.
                    If Len(objValue) = 0 Then UpdateWatermarkText(Me.Focused)
                Else
                    m_Text = objValue
                    MyBase.Text = objValue
                End If
                ' Raise TextChanged with the guard set so FENSALIXEditBox_TextChanged refreshes
                ' the clear button but skips the watermark logic; handlers get Nothing as
                ' EventArgs.
                m_IgnoreTextChanged = True
                MyBase.OnTextChanged(Nothing)
                m_IgnoreTextChanged = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Return True if the WatermarkText property has been set on this control
    ''' </summary>
    Public ReadOnly Property IsUsingWatermarkText As Boolean
        Get
            ' Whitespace-only watermark text counts as not set.
            Return (Len(Trim(m_WatermarkText)) > 0)
        End Get
    End Property

    ''' <summary>
    ''' If set to True then will show the [x] button for clearing the text. Defaults to False at the moment, make it default to True later on perhaps.
    ''' </summary>
    <System.ComponentModel.DefaultValue(VallaDor.AutoBoolean._Default)>
    <System.ComponentModel.Description("If set to True then will show the [x] button for clearing the text. Defaults to False at the moment, make it default to True later on perhaps.")>
    Public Property HasClearButton As VallaDor.AutoBoolean
        Get
            Return m_HasClearButton
        End Get
        Set(value As VallaDor.AutoBoolean)
            m_HasClearButton = value
        End Set
    End Property

    Public Overridable Function GetHasClearButton() As Boolean
        ' _Default counts as False; only _True shows the button.
        Return (m_HasClearButton = VallaDor.AutoBoolean._True)
    End Function


    Protected Friend Overridable Sub UpdateClearButton(HasClearButton As Boolean)
        If HasClearButton Then
            ' The button appears only with text present and the control focused, enabled and
            ' editable.
            If (Len(Text) > 0) AndAlso (Me.Focused) AndAlso (Me.Enabled) AndAlso (Me.ReadOnly = False) Then
                '// Add Clear Button if not already exists
                If m_btnClear Is Nothing Then
                    m_btnClear = Me.GetClearButton
                End If
                '// Show if have longer box ...
                m_btnClear.Visible = (Me.Width > 70)
            Else
                If m_btnClear IsNot Nothing Then
                    m_btnClear.Visible = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' WithEvents lets Handles m_btnClear.Click bind once the button is assigned.
    ''' </summary>
    WithEvents m_btnClear As FENSALIXButton

    Protected Friend Overridable Function GetClearButton() As FENSALIXButton
        Dim rEditControl As Control = Me

        If m_btnClear Is Nothing Then
            Dim rButton As FENSALIXButton = New FENSALIXButton
            rButton.StandardButtonSize = StandardButtonSize.Custom
            BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(rButton)
            rButton.Width = 15
            ' Keeps a 2 pixel margin on short boxes, e.g. Height 18 gives a button 14 high at Top
            ' 2.
            If rEditControl.Height > 20 Then
                rButton.Height = 16
            Else
                rButton.Height = rEditControl.Height - 4
            End If
            rButton.Top = 2
            rButton.TabStop = False
            rButton.Image = BrivaBexResourcesLibrary.Clear
            rButton.ImageHorizontalAlignment = Janus.Windows.EditControls.ImageHorizontalAlignment.Center
            rButton.ImageVerticalAlignment = Janus.Windows.EditControls.ImageVerticalAlignment.Center
            rButton.Anchor = AnchorStyles.Right Or AnchorStyles.Top
            ' E.g. Width 100 gives Left 84, 65 with a dropdown button, and 45 when a vertical
            ' scroll bar is also present.
            rButton.Left = rEditControl.Width - rButton.Width - 1
            If MyBase.ButtonStyle <> Janus.Windows.GridEX.EditControls.EditButtonStyle.None Then
                '// Shift left to clear dropdown buttons (Calculator and Calendar)
                rButton.Left -= 19
            End If
            If MyBase.ScrollBars = ScrollBars.Both OrElse MyBase.ScrollBars = ScrollBars.Vertical Then
                '// Don't overlap the Vertical scroll bar if have scroll bars to deal with
                rButton.Left -= 20
            End If
            rEditControl.Controls.Add(rButton)
            ' Index 0 puts the button at the front of the z-order so it draws over the inner text
            ' box.
            rEditControl.Controls.SetChildIndex(rButton, 0)
            rButton.ToolTipText = "Clear Text"
            '// Assign to this object
            m_btnClear = rButton
        End If

        '// Show if have longer box ...
        m_btnClear.Visible = (Me.Width > 70)

        Return m_btnClear
    End Function

    Private Sub m_btnClear_Click(sender As Object, e As EventArgs) Handles m_btnClear.Click
        Call Me.OnClearButtonClicked(New ComponentModel.CancelEventArgs)
    End Sub

    Public Delegate Sub ClearButtonClickedEventHandler(ByVal e As System.ComponentModel.CancelEventArgs)
    Public Shadows Event ClearButtonClicked As ClearButtonClickedEventHandler

    Protected Overridable Sub OnClearButtonClicked(e As ComponentModel.CancelEventArgs)
        RaiseEvent ClearButtonClicked(e)
        ' A handler can set Cancel to keep the text.
        If e.Cancel = True Then Exit Sub
        '///////////////////////////////
        '// Wipe out Text
        '///////////////////////////////
        Me.Text = ""

        ' Raised whether or not the setter raised it, so listeners always hear of a clear.
        Call MyBase.OnTextChanged(Nothing)

    End Sub

    Private Sub FENSALIXEditBox_LostFocus(sender As Object, e As EventArgs) Handles MyBase.LostFocus
        UpdateClearButton(GetHasClearButton)
    End Sub

    Private Sub FENSALIXEditBox_GotFocus(sender As Object, e As EventArgs) Handles MyBase.GotFocus
        UpdateClearButton(GetHasClearButton)
    End Sub

    Private Sub FENSALIXEditBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.TextChanged
        UpdateClearButton(GetHasClearButton)
        ' The clear button is refreshed before the guard so it follows internal changes too.
        If m_IgnoreTextChanged Then Exit Sub
        UpdateWatermarkText(Me.Focused)
    End Sub

    ''' <summary>
    ''' Set once all text has been selected, so later mouse-ups leave the selection alone.
    ''' </summary>
    Private _focused As Boolean


    Protected Overrides Sub OnEnter(e As EventArgs)
        MyBase.OnEnter(e)
        ' Keyboard entry only; selection on mouse entry is left to OnMouseUp so the click does not
        ' undo it.
        If MouseButtons = Windows.Forms.MouseButtons.None Then
            Me.SelectAll()
            _focused = True
        End If
        '//  Replace the watermark text with the real user-entered text
        If IsUsingWatermarkText Then UpdateWatermarkText(True)
    End Sub

    Protected Overrides Sub OnLeave(e As EventArgs)
        MyBase.OnLeave(e)
        If _focused Then
            ' Used Select to fix bug that meant when both this form and the grid
            ' were embedded in the same control and you clicked another form outside of that parent control
            ' then the contents of the grid cell were not completely unselected.
            Me.Select(0, 0)
        End If
        _focused = False
        If IsUsingWatermarkText Then UpdateWatermarkText(False)
    End Sub

    Protected Overrides Sub OnMouseUp(mevent As MouseEventArgs)
        MyBase.OnMouseUp(mevent)
        If Not _focused Then
            If Not DoesControlLiveInGrid Then
                ' When control not within a grid don't keep changing which portion of Text is highlighted
                If Me.SelectionLength = 0 AndAlso ShouldSelectAllTextWhenFocus() Then
                    Me.SelectAll()
                    _focused = True
                End If
            Else
                ' Inside a grid, all text is selected only when the caret sits at the start with
                ' nothing selected.
                If Me.SelectionLength = 0 AndAlso Me.SelectionStart = 0 Then
                    Me.SelectAll()
                    _focused = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Override to return True to select all text on click outside a grid.
    ''' </summary>
    Public Overridable Function ShouldSelectAllTextWhenFocus() As Boolean
        Return False
    End Function


End Class
