' Shows a message as a speech-bubble-shaped popup whose arrow points at a given spot on an owner
' form, with up to five answer buttons and optional Help and Copy buttons. The full constructor
' fills the labels, colours and buttons, then SetButtons sizes, highlights and centres them.
' OnLoad grows the form to fit the message, clips the window to the bubble path and moves it next
' to the owner. A button click stores its option in QuestionResult and closes the popup, which
' fades out and hands focus back to the owner.
#Region " Imports "

Imports System.Drawing.Drawing2D
Imports EvlaVan.TorbeRel.VallaDor

#End Region

Public Class FENSALIXCustomDialogMessage

#Region " Declarations "

    ''' <summary>
    ''' Declared WithEvents so that m_ParentForm_Closed closes this popup when the owner closes; it
    ''' is also used to place the bubble and to give focus back.
    ''' </summary>
    Protected WithEvents m_ParentForm As Form
    ''' <summary>
    ''' Shared by every instance: each load overwrites it, and DrawOutline draws whatever path was
    ''' stored last.
    ''' </summary>
    Protected Shared m_pathSpeechBubbleShape As GraphicsPath
    ''' <summary>
    ''' A point in the owner form's coordinates; OnLoad converts it to screen coordinates to place
    ''' the arrow.
    ''' </summary>
    Protected m_SpeechBubbleArrowLocation As Point
    Protected m_lstButtonCaptions As New List(Of String)
    ''' <summary>
    ''' A non-empty value turns btnEmailSupport into a Help button that opens this path.
    ''' </summary>
    Private m_HelpPath As String

#End Region

#Region " Public Interface "

    Public Sub New()
        MyBase.New()


        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Buttons 2 to 5 are optional; any left as Nothing keep their designer text, and
    ''' SetButtonProperties hides every button whose text is empty.
    ''' </summary>
    Public Sub New(ByVal Message As String, _
                           ByVal Title As String, _
                           ByVal OwnerForm As Form, _
                           ByVal SpeechBubbleArrowLocation As Point, _
                           ByVal IconType As MessageIconType, _
                           ByVal HelpPath As String, _
                           ByVal ShowCopyButton As AutoBoolean, _
                           ByVal Button1Caption As FENSALIXButtonOption, _
                           Optional ByVal Button2Caption As FENSALIXButtonOption = Nothing, _
                           Optional ByVal Button3Caption As FENSALIXButtonOption = Nothing, _
                           Optional ByVal Button4Caption As FENSALIXButtonOption = Nothing, _
                           Optional ByVal Button5Caption As FENSALIXButtonOption = Nothing)

        ' Runs InitializeComponent first, so every control exists before it is filled in below.
        Me.New()

        FENSALIXCheck.CheckNotBlank(Message, "Message")
        FENSALIXCheck.CheckNotBlank(Title, "Title")
        FENSALIXCheck.CheckNotNothing(Button1Caption, "Button1Caption")

        ' True or False forces the Copy button either way; any other value shows it only when the
        ' feature flag is on or the icon is an error or a warning, so an information message with
        ' the flag off gets no Copy button.
        Dim blnShowCopyButton As Boolean = False
        If ShowCopyButton = AutoBoolean.True Then
            blnShowCopyButton = True
        ElseIf ShowCopyButton = AutoBoolean.False Then
            blnShowCopyButton = False
        Else
            'The default, we need to figure out if we should show it now
            blnShowCopyButton = FENSALIXFeatures.ShowCopyButtonByDefaultForAllPopUpMessages OrElse _
                                IconType = MessageIconType.ErrorMessage OrElse _
                                IconType = MessageIconType.WarningMessage
        End If

        Me.lblMessage.Text = Message
        If Not Me.lblMessage.Text.EndsWith(vbCrLf) Then
            Me.lblMessage.Text &= vbCrLf
        End If
        Me.lblTitle.Text = Title
        Me.m_ParentForm = OwnerForm
        Me.m_SpeechBubbleArrowLocation = SpeechBubbleArrowLocation
        Me.m_HelpPath = HelpPath

        'May need to add some caching here if this is expensive for lots of calls
        Me.lblIcon.Image = FENSALIXMessage.GetIconImage(IconType)

        'Change Colours scheme
        Me.BackColor = BrivaBexStandardAppearanceLibrary.InfoColour
        Me.ForeColor = BrivaBexStandardAppearanceLibrary.InfoTextColour
        Me.btnEmailSupport.StateStyles.FormatStyle.ForeColor = MyBase.ForeColor
        Me.btnEmailSupport.StateStyles.FormatStyle.BackColor = Me.BackColor
        Me.btnCopy.StateStyles.FormatStyle.ForeColor = MyBase.ForeColor
        Me.btnCopy.StateStyles.FormatStyle.BackColor = BackColor

        'Swap the order of the buttons if needed
        If BrivaBexStandardAppearanceLibrary.UseNewStyleRHSForCommands AndAlso Not Button2Caption Is Nothing Then
            If Button1Caption.IsCoreCommand Then
                Dim tmpButton As FENSALIXButtonOption = Button1Caption
                Button1Caption = Button2Caption
                Button2Caption = tmpButton
            End If
        End If

        'Setup the buttons
        Me.btn1.Text = Button1Caption.Caption
        Me.btn1.ToolTipText = Button1Caption.Tooltip
        Me.btn1.Image = Button1Caption.Icon
        ' The whole option object is kept in Tag, and GetCoreCommandButton, SetButtons and
        ' btnX_Click read it back with GetTag.
        Me.btn1.Tag = Button1Caption
        If Not Button2Caption Is Nothing Then
            Me.btn2.Text = Button2Caption.Caption
            Me.btn2.ToolTipText = Button2Caption.Tooltip
            Me.btn2.Image = Button2Caption.Icon
            Me.btn2.Tag = Button2Caption
        End If
        If Not Button3Caption Is Nothing Then
            Me.btn3.Text = Button3Caption.Caption
            Me.btn3.ToolTipText = Button3Caption.Tooltip
            Me.btn3.Image = Button3Caption.Icon
            Me.btn3.Tag = Button3Caption
        End If
        If Not Button4Caption Is Nothing Then
            Me.btn4.Text = Button4Caption.Caption
            Me.btn4.ToolTipText = Button4Caption.Tooltip
            Me.btn4.Image = Button4Caption.Icon
            Me.btn4.Tag = Button4Caption
        End If
        If Not Button5Caption Is Nothing Then
            Me.btn5.Text = Button5Caption.Caption
            Me.btn5.ToolTipText = Button5Caption.Tooltip
            Me.btn5.Image = Button5Caption.Icon
            Me.btn5.Tag = Button5Caption
        End If

        ' Must run after the button texts are set, because SetButtonProperties hides or sizes each
        ' button from its text.
        SetButtons()

        Dim ShowEmailSupport As Boolean
        'Set up the Help and Email buttons. Note that only one will show at a time.  And only if there is a path specified.
        If Len(m_HelpPath) > 0 Then
            Me.btnEmailSupport.Visible = True
            Me.btnEmailSupport.Text = "Help"
            Me.btnEmailSupport.Width = 40
            Me.btnEmailSupport.Left = Me.btnCopy.Left - Me.btnEmailSupport.Width - 6
            Me.btnEmailSupport.ToolTipText = "Open this in help"
            Me.lblTitle.Width = Me.btnEmailSupport.Left - 6 - Me.lblTitle.Left
            ShowEmailSupport = True
        Else
            Me.btnEmailSupport.Visible = False
            Me.lblTitle.Width = Me.btnCopy.Left - 6 - Me.lblTitle.Left
            ShowEmailSupport = False
        End If

        ' When Copy is hidden, Help moves into Copy's slot, its right edge 4 px inside Copy's old
        ' right edge: with btnCopy.Right at 330, Help's Left becomes 286. Without Help, the title
        ' width set above is kept.
        If Not blnShowCopyButton Then
            Me.btnCopy.Visible = False
            If ShowEmailSupport Then
                Me.btnEmailSupport.Left = Me.btnCopy.Right - Me.btnEmailSupport.Width - 4
                Me.lblTitle.Width = Me.btnEmailSupport.Left - 6 - Me.lblTitle.Left
            End If
        End If

    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        ' The control the calling form had focused is kept, to be given back once the message is answered.
        TryCast(Me.m_ParentForm, CCCbaseForm)?.StoreActiveControl()
        'Change the shape of the form
        ChangeFormToCorrectSizedSpeechBubble()
        ' Positioning comes after the resize, because the screen spot depends on the new size; the
        ' visibility check then pulls the form back on screen if the arrow point is near an edge.
        FENSALIXMessageShape.MoveFormToLocation(Me, FENSALIXFormLibrary.GetScreenLocationFromFormLocation(Me.m_ParentForm, Me.m_SpeechBubbleArrowLocation))
        FENSALIXFormLibrary.EnsureWholeFormIsVisibleOnScreen(Me)
    End Sub

    ''' <summary>
    ''' The form grows by the same amount as the autosized label, so the margins round the message
    ''' stay the same: a 200x40 label becoming 260x90 turns a 300x150 form into 360x200. The arrow
    ''' position and bubble path are then worked out from that final size.
    ''' </summary>
    Protected Overridable Sub ChangeFormToCorrectSizedSpeechBubble()
        Dim szOldSize As Size = Me.lblMessage.Size
        Me.lblMessage.AutoSize = True 'This will let it figure out how big it needs to be
        ' Mono sizes an autosized label to its text unwrapped, cut off at its MaximumSize: it is made at least the size of its
        ' text wrapped at that width, as .NET sizes it.
        Me.lblMessage.MinimumSize = Me.lblMessage.GetPreferredSize(Me.lblMessage.MaximumSize)
        Dim szNewSize As Size = Me.lblMessage.Size

        'Resize the entire size of the form
        Size = New Size(Width + szNewSize.Width - szOldSize.Width, _
                                Height + szNewSize.Height - szOldSize.Height)

        Dim pntSpeechBubbleLocation As Point = FENSALIXMessageShape.GetLocationofSpeechBubbleArrow(Size)
        m_pathSpeechBubbleShape = FENSALIXMessageShape.GetSpeechBubbleShape(Size, 30, pntSpeechBubbleLocation)
        ' The window region is cut to the bubble path, so nothing outside it is drawn or takes
        ' mouse clicks.
        Region = New Region(m_pathSpeechBubbleShape)
    End Sub

    ''' <summary>
    ''' Checks btn1 to btn5 in order and returns the first whose tagged option is a core command, or
    ''' Nothing if none is. After the swap in the constructor, this may be btn2.
    ''' </summary>
    Public Overridable Function GetCoreCommandButton() As Janus.Windows.EditControls.UIButton
        Dim button1Option As FENSALIXButtonOption = TryCast(Me.btn1.GetTag(), FENSALIXButtonOption)
        Dim button2Option As FENSALIXButtonOption = TryCast(Me.btn2.GetTag(), FENSALIXButtonOption)
        Dim button3Option As FENSALIXButtonOption = TryCast(Me.btn3.GetTag(), FENSALIXButtonOption)
        Dim button4Option As FENSALIXButtonOption = TryCast(Me.btn4.GetTag(), FENSALIXButtonOption)
        Dim button5Option As FENSALIXButtonOption = TryCast(Me.btn5.GetTag(), FENSALIXButtonOption)

        Dim button As Janus.Windows.EditControls.UIButton = Nothing
        If Not button1Option Is Nothing AndAlso button1Option.IsCoreCommand Then
            button = Me.btn1
        ElseIf Not button2Option Is Nothing AndAlso button2Option.IsCoreCommand Then
            button = Me.btn2
        ElseIf Not button3Option Is Nothing AndAlso button3Option.IsCoreCommand Then
            button = Me.btn3
        ElseIf Not button4Option Is Nothing AndAlso button4Option.IsCoreCommand Then
            button = Me.btn4
        ElseIf Not button5Option Is Nothing AndAlso button5Option.IsCoreCommand Then
            button = Me.btn5
        End If
        Return button
    End Function


    ''' <summary>
    ''' Each button is sized first, then the core command is highlighted, and the panel width is
    ''' worked out last from the final button sizes.
    ''' </summary>
    Protected Overridable Sub SetButtons()

        'Change the layout and size of the buttons
        SetButtonProperties(Me.btn1)
        SetButtonProperties(Me.btn2)
        SetButtonProperties(Me.btn3)
        SetButtonProperties(Me.btn4)
        SetButtonProperties(Me.btn5)

        ' The highlight colour depends on the option's presentation type and falls back to
        ' GridHighlightColour when none is given. The hot and disabled styles are blends toward
        ' the read-only colours, and AcceptButton makes Enter click this button.
        If BrivaBexStandardAppearanceLibrary.UseNewStyleForButtonHighlight Then
            Dim button = GetCoreCommandButton()
            If Not button Is Nothing Then

                Dim buttonOption As FENSALIXButtonOption = TryCast(button.GetTag(), FENSALIXButtonOption)

                Dim commandColour As Color = BrivaBexStandardAppearanceLibrary.GridHighlightColour
                If Not buttonOption Is Nothing Then commandColour = BrivaBexStandardAppearanceLibrary.GetCoreCommandColour(buttonOption.MessagePresentationType)
                If commandColour = Color.Empty Then commandColour = BrivaBexStandardAppearanceLibrary.GridHighlightColour

                button.BackColor = commandColour
                button.ForeColor = Color.White

                With button.StateStyles
                    .HotFormatStyle.BackColor = CCCHSLColour.BlendColours(BrivaBexStandardAppearanceLibrary.ReadOnlyColourFieldText, button.BackColor, 0.3)
                    .DisabledFormatStyle.ForeColor = CCCHSLColour.BlendColours(BrivaBexStandardAppearanceLibrary.ReadOnlyColourFieldText, button.ForeColor, 0.3)
                    .DisabledFormatStyle.BackColor = CCCHSLColour.BlendColours(BrivaBexStandardAppearanceLibrary.ReadOnlyColourField, button.BackColor, 0.15)
                    .FormatStyle.BackColor = button.BackColor
                    .FormatStyle.ForeColor = button.ForeColor
                End With

                Me.AcceptButton = button

            End If
        End If

        'Set the overall width of the panel hosting the controls
        Dim intNewWidth As Integer = 0
        Dim intExtraLeftBuffer As Integer
        If Microsoft.VisualBasic.Len(Me.btn1.Text) > 0 Then
            intNewWidth = Me.btn1.Width
        End If
        If Microsoft.VisualBasic.Len(Me.btn2.Text) > 0 Then
            intNewWidth = Me.btn2.Left + Me.btn2.Width
        End If
        If Microsoft.VisualBasic.Len(Me.btn3.Text) > 0 Then
            intNewWidth = Me.btn3.Left + Me.btn3.Width
        End If
        If Microsoft.VisualBasic.Len(Me.btn4.Text) > 0 Then
            intNewWidth = Me.btn4.Left + Me.btn4.Width
        End If
        If Microsoft.VisualBasic.Len(Me.btn5.Text) > 0 Then
            intNewWidth = Me.btn5.Left + Me.btn5.Width
        End If
        intExtraLeftBuffer = (Me.FlowLayoutPanel1.Width - intNewWidth) \ 2
        Me.FlowLayoutPanel1.Width = intNewWidth
        Me.FlowLayoutPanel1.Left += intExtraLeftBuffer

    End Sub

    ''' <summary>
    ''' Width comes from the caption, plus 20 when there is an icon, and is then held between the
    ''' button's minimum and maximum widths.
    ''' </summary>
    Protected Overridable Sub SetButtonProperties(ByVal btn As Janus.Windows.EditControls.UIButton)
        If Microsoft.VisualBasic.Len(btn.Text) = 0 Then
            btn.Visible = False
        Else
            btn.Visible = True

            'Change the size and location of the button (resize to fit the long caption)
            Dim intNewWidth As Integer = FENSALIXFieldLibrary.GuessColumnWidthForCaption(btn.Text, btn.Font)
            If Not btn.Image Is Nothing Then
                intNewWidth += 20
            End If
            If intNewWidth < btn.MinimumSize.Width Then
                intNewWidth = btn.MinimumSize.Width
            End If

            'Check if the button is larger than the permitted Maximum size, which has led to there potentially being lost information
            'So need to add in a tooltip to warn the user
            If intNewWidth > btn.MaximumSize.Width Then
                'Set the size
                intNewWidth = btn.MaximumSize.Width

                'Set the Tooltip
                If Microsoft.VisualBasic.Len(btn.ToolTipText) = 0 Then
                    'No current tooltip, so just use the caption as the message
                    btn.ToolTipText = btn.Text.Replace("&", "")
                ElseIf Not btn.ToolTipText.Contains(btn.Text) Then
                    btn.ToolTipText = btn.Text.Replace("&", "") & " - " & btn.ToolTipText
                End If
            End If

            'Change the shading set for the control
            With btn.StateStyles.FormatStyle
                ' Classic Windows colours use the system Info colours; otherwise the library
                ' control colours are used. Either way, SetButtons later overrides these for the
                ' highlighted button.
                If BrivaBexStandardAppearanceLibrary.IsUsingWindowsClassicColours Then
                    .BackColor = SystemColors.Info
                    .ForeColor = SystemColors.InfoText
                Else
                    .BackColor = BrivaBexStandardAppearanceLibrary.ControlBackgroundColour
                    .ForeColor = BrivaBexStandardAppearanceLibrary.ControlTextColour
                End If
            End With
            With btn.StateStyles.HotFormatStyle
                .ForeColor = Me.ForeColor
                .BackColor = BrivaBexStandardAppearanceLibrary.InfoColourHighlight
            End With

            'Resize the button itself
            btn.Width = intNewWidth
        End If
    End Sub

    ''' <summary>
    ''' The owner is activated first, so it gets focus as the popup fades. The opacity then drops by
    ''' 0.05 every 10 ms, about 20 steps or 200 ms on the UI thread, and is held at 0 so the loop
    ''' ends. Any error in the fade is ignored, so closing still goes ahead.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        m_blnIsClosing = True
        If Not Me.m_ParentForm Is Nothing Then
            Me.m_ParentForm.Activate()
        End If
        Try
            While Me.Opacity > 0
                Dim dblOpacity As Double = Me.Opacity - 0.05
                If dblOpacity < 0 Then
                    dblOpacity = 0
                End If
                Me.Opacity = dblOpacity
                System.Threading.Thread.Sleep(10)
            End While
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>Under Mono activation gives a form back no focused control (and none without a window manager): the calling form's is focused again.</summary>
    Protected Overrides Sub OnClosed(ByVal e As EventArgs)
        MyBase.OnClosed(e)
        Me.m_ParentForm?.ActiveControl?.Focus()
    End Sub

    Private Sub btnX_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn1.Click, btn2.Click, btn3.Click, btn4.Click, btn5.Click
        ' The caller reads the chosen option from QuestionResult, not from DialogResult.
        Me.DialogResult = Windows.Forms.DialogResult.None
        Me.QuestionResult = DirectCast(DirectCast(sender, Janus.Windows.EditControls.UIButton).GetTag(), FENSALIXButtonOption)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Stays Nothing unless one of the five answer buttons was clicked; closing through Help or
    ''' because the owner closed leaves it unset.
    ''' </summary>
    Public Property QuestionResult() As FENSALIXButtonOption
        Get
            Return m_QuestionResult
        End Get
        Set(ByVal value As FENSALIXButtonOption)
            m_QuestionResult = value
        End Set
    End Property


#End Region

#Region " Private Subs and Functions "

    ''' <summary>
    ''' Closes the popup together with the owner, so no bubble is left pointing at a closed form.
    ''' </summary>
    Private Sub m_ParentForm_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_ParentForm.Closed
        Me.Close()
    End Sub


    Private m_blnIsClosing As Boolean = False
    Private m_QuestionResult As FENSALIXButtonOption

#End Region

#Region " Paint the Speech Bubble "

    ''' <summary>
    ''' The outline is 2 px wide and follows the shared bubble path; the half of the pen that falls
    ''' outside the window region is clipped off.
    ''' </summary>
    Protected Overridable Sub DrawOutline(ByVal Graphics As Graphics)
        Dim clrOutline As Color = CCCHSLColour.BlendColours(BrivaBexStandardAppearanceLibrary.GridHighlightColour, MyBase.BackColor, 1)
        Graphics.DrawPath(New Pen(clrOutline, 2), m_pathSpeechBubbleShape)
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' The outline is drawn before the base paint runs.
        DrawOutline(e.Graphics)
        MyBase.OnPaint(e)
    End Sub

#End Region

    Private Sub btnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopy.Click
        ' Copies the title and then the message, which always ends with a line break. The form
        ' stays open, and the button shows "Copied" as feedback.
        Dim strMessage As String = Me.lblTitle.Text & vbCrLf & Me.lblMessage.Text
        My.Computer.Clipboard.SetText(strMessage)
        Me.btnCopy.Text = "Copied"
    End Sub

    Private Sub btnEmailSupport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmailSupport.Click
        Dim strHelp As String = Me.m_HelpPath

        ' The popup closes before the help opens, and the field still holds the path afterwards.
        Me.Close()
        FENSALIXHelpTopicListForm.OpenSelectedHelp(Me.m_HelpPath)

    End Sub
End Class
