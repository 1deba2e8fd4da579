''' <summary>
''' Hosts a rich text editor whose Janus command-bar toolbar edits the font, colour, alignment and
''' bullets of the current selection, with clipboard, undo and spell-check commands. Toolbar clicks
''' and value changes reach string-keyed handlers that change RichTextBox1, and every selection or
''' text change runs RichTextBox1_SelectionChanged to copy the selection's state back into the
''' toolbar. While that copy runs, the UpdatingValuesInCode flag makes the command handlers ignore
''' the events that the toolbar updates raise. The spell checker is created on first use and reads
''' the content as RTF. Standard appearance is applied through an interface, with the text area kept
''' black on white.
''' </summary>
<EvlaVan.TorbeRel.VallaDor.CCCSpellCheckerFilteredIgnore("cmdFontColor1")>
<EvlaVan.TorbeRel.VallaDor.CCCSpellCheckerFilteredIgnore("cmdFontColor2")>
Public Class FENSALIXRichTextEditorControl
    Implements IBrivaBexStandardAppearanceLibraryCustomAppearance

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Swaps the spell-check icon for a copy recoloured to the library's control colour.
        ' Removing the key first means the Add below leaves exactly one image under that key.
        smallImageList.Images.RemoveByKey("CheckSpellingSmall.png")
        Dim correspondingControlImage As Bitmap = BrivaBexResourcesLibrary.CheckSpelling
        ' If ControlColour holds no value, GetValueOrDefault passes the default (empty) Color.
        correspondingControlImage = EvlaVan.TorbeRel.VallaDor.FENSALIXImageLibrary.ChangeImageColour(correspondingControlImage, BrivaBexResourcesLibrary.ControlColour.GetValueOrDefault(), False)
        smallImageList.Images.Add("CheckSpellingSmall.png", correspondingControlImage)

    End Sub

    Private m_SpellCheckCore As FENSALIXSpellCheckCore = Nothing
    ''' <summary>
    ''' The core is created and configured only on first access: this control is the text source,
    ''' data tags are ignored and the text is read as RTF. Only the cmdSpellCheck command reaches
    ''' this property, so no checker exists until the user asks for a check.
    ''' </summary>
    Private ReadOnly Property SpellChecker As FENSALIXSpellCheckCore
        Get
            If m_SpellCheckCore Is Nothing Then
                m_SpellCheckCore = New FENSALIXSpellCheckCore(Me)
                m_SpellCheckCore.SpellCheckSource = Me
                m_SpellCheckCore.InternalSpellChecker.IgnoreDataTags = True
                m_SpellCheckCore.InternalSpellChecker.SpellCheckTextFormat = EvlaVan.TorbeRel.FENSALIXSpelling.FENSALIXSpellCheckerTextFormatEnum.RTFText
            End If
            Return m_SpellCheckCore
        End Get
    End Property

    ''' <summary>
    ''' Setting this also disables the whole top rebar, so toolbar commands can't change a read-only
    ''' document. The getter reports only the text box flag.
    ''' </summary>
    Public Property IsReadOnly As Boolean
        Get
            Return RichTextBox1.ReadOnly
        End Get
        Set(value As Boolean)
            RichTextBox1.ReadOnly = value
            TopRebar1.Enabled = Not value
        End Set
    End Property
    ''' <summary>
    ''' Re-entrancy guard. It is True only while RichTextBox1_SelectionChanged pushes selection
    ''' state into the toolbar. The three uiCommandManager1 handlers exit at once while it is set,
    ''' so those programmatic changes are never applied back to the text.
    ''' </summary>
    Private m_blnUpdatingValuesInCode As Boolean
    Private Property UpdatingValuesInCode As Boolean
        Get
            Return m_blnUpdatingValuesInCode
        End Get
        Set(value As Boolean)
            m_blnUpdatingValuesInCode = value
        End Set
    End Property

    Private mFilePath As String = Nothing
    Public Property FilePath() As String
        Get
            Return mFilePath
        End Get
        Set(ByVal value As String)
            mFilePath = value
            ' Only the name part of the path becomes Me.Text. For example, C:\docs\note.rtf shows
            ' as note.rtf.
            Me.Text = System.IO.Path.GetFileName(mFilePath)
        End Set
    End Property

    ''' <summary>
    ''' Only the Rtf accessors take this lock. It serialises them against each other, not against
    ''' the other members that touch RichTextBox1.
    ''' </summary>
    Private ReadOnly lockObj As New Object()

    Public Property Rtf() As String
        Get
            Dim r As String
            SyncLock (lockObj)
                r = RichTextBox1.Rtf
            End SyncLock
            Return r
        End Get
        Set(ByVal Value As String)
            SyncLock (lockObj)
                RichTextBox1.Rtf = Value
            End SyncLock
        End Set
    End Property

    Private Sub RichTextBox1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles RichTextBox1.KeyDown
        If e.Control Then
            Select Case e.KeyCode
                Case Keys.B
                    e.Handled = True
                    e.SuppressKeyPress = True
                    cmdFontBold1.InvokeOnClick()
                Case Keys.I
                    e.Handled = True
                    e.SuppressKeyPress = True
                    cmdFontItalic1.InvokeOnClick()
                Case Keys.U
                    e.Handled = True
                    e.SuppressKeyPress = True
                    cmdFontUnderline1.InvokeOnClick()
            End Select
        End If
    End Sub

    Public Event RtfChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' Listeners hear of every edit first. The selection sync then runs because undo, redo, cut and
    ''' copy availability can change with the text even when the selection does not.
    ''' </summary>
    Private Sub RichTextBox1_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RichTextBox1.TextChanged
        RaiseEvent RtfChanged(Me, New EventArgs)

        RichTextBox1_SelectionChanged(RichTextBox1, New EventArgs)
    End Sub

    Public Property SelectedText() As String
        Get
            Return RichTextBox1.SelectedText
        End Get
        Set(ByVal Value As String)
            RichTextBox1.SelectedText = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds the size of the last selection that had a single font. CreateFont() falls back to it
    ''' when the size control reads 0.
    ''' </summary>
    Private m_sngPreviousFontSize As Single
    Private Sub DocumentForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        PopulateFontSizeCombo()
    End Sub


    ''' <summary>
    ''' Builds a whole font from the toolbar state, used when the selection has mixed fonts. The
    ''' size comes from the FontSize control; if that reads 0, the last known size is used, and if
    ''' that is also 0, 8 points.
    ''' </summary>
    Private Function CreateFont() As Font
        Dim size As Single = uiCommandManager1.Commands("FontSize").ControlValue

        If size = 0 Then
            size = m_sngPreviousFontSize
            If size = 0 Then size = 8
        End If

        Dim style As FontStyle = FontStyle.Regular
        If uiCommandManager1.Commands("FontBold").IsChecked Then
            style = style Or FontStyle.Bold
        End If
        If uiCommandManager1.Commands("FontItalic").IsChecked Then
            style = style Or FontStyle.Italic
        End If
        If uiCommandManager1.Commands("FontUnderline").IsChecked Then
            style = style Or FontStyle.Underline
        End If
        ' get the rtb selection in case it gets clobbered by RichTextBox1.SelectionFont.Size
        ' for instance if the rtf contains unknown fonts
        Dim i As Integer = RichTextBox1.SelectionStart
        Dim l As Integer = RichTextBox1.SelectionLength
        ' force a selection end to prevent the whole doc becomming selected in the lines below
        RichTextBox1.SelectionLength = 0
        Dim f As FontFamily = uiCommandManager1.Commands("FontName").ControlValue
        ' and restore original selection
        RichTextBox1.SelectionStart = i
        RichTextBox1.SelectionLength = l
        Return CreateFont(f, size, style)
    End Function

    ''' <summary>
    ''' Reduces an unsupported style step by step until the family supports it. Each check repeats,
    ''' so the first change that works stops the later ones. Example: Italic|Underline on a family
    ''' with only Regular becomes Italic|Underline|Bold, then Italic|Underline, then Underline, then
    ''' Regular. The family must not be Nothing, because IsStyleAvailable is called before the Try.
    ''' If construction still fails, the text box's own font is returned, so a Font is always
    ''' returned.
    ''' </summary>
    Private Function CreateFont(ByVal family As FontFamily, ByVal fontSize As Single, ByVal style As FontStyle) As Font
        Dim font As Font = Nothing
        If Not family.IsStyleAvailable(style) Then
            If Not family.IsStyleAvailable(style) Then style = style Or FontStyle.Bold
            If Not family.IsStyleAvailable(style) Then style = style And Not FontStyle.Bold
            If Not family.IsStyleAvailable(style) Then style = style And Not FontStyle.Italic
            If Not family.IsStyleAvailable(style) Then style = style And Not FontStyle.Underline
            If Not family.IsStyleAvailable(style) Then style = style And Not FontStyle.Strikeout
        End If
        Try
            font = New Font(family, fontSize, style)
        Catch ex As Exception
            font = RichTextBox1.Font
        End Try

        Return font
    End Function

    ''' <summary>
    ''' Adds 8 to 12 in steps of 1 (five items), then 14 to 32 in steps of 2 (ten items), fifteen in
    ''' all, and selects 8. Values are stored as Single so they can match SizeInPoints when the
    ''' selection sync sets SelectedValue.
    ''' </summary>
    Private Sub PopulateFontSizeCombo()
        Dim combo As Janus.Windows.EditControls.UIComboBox = uiCommandManager1.Commands("FontSize").GetUIComboBox

        Dim iCurrentSize As Integer = 8
        Do
            Dim comboBoxItem As New Janus.Windows.EditControls.UIComboBoxItem(CSng(iCurrentSize))
            combo.Items.Add(comboBoxItem)
            iCurrentSize += 1
        Loop Until iCurrentSize > 12

        iCurrentSize = 14
        Do
            Dim comboBoxItem As New Janus.Windows.EditControls.UIComboBoxItem(CSng(iCurrentSize))
            combo.Items.Add(comboBoxItem)
            iCurrentSize += 2
        Loop Until iCurrentSize > 32

        combo.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Only FontSize and FontColor respond to value changes. For a mixed selection (SelectionFont
    ''' is Nothing), a whole font is built from the toolbar. Otherwise the selection keeps its
    ''' family and style and only the size changes. Failures show as a fading warning instead of
    ''' propagating.
    ''' </summary>
    Private Sub uiCommandManager1_CommandControlValueChanged(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles uiCommandManager1.CommandControlValueChanged
        If UpdatingValuesInCode Then Exit Sub

        Try
            Select Case e.Command.Key
                Case "FontSize"
                    If RichTextBox1.SelectionFont Is Nothing Then
                        RichTextBox1.SelectionFont = CreateFont()
                    Else
                        Dim size As Single = e.Command.ControlValue
                        Dim font As Font = CreateFont(RichTextBox1.SelectionFont.FontFamily, size, RichTextBox1.SelectionFont.Style)
                        RichTextBox1.SelectionFont = font
                    End If
                Case "FontColor"
                    RichTextBox1.SelectionColor = e.Command.ControlValue
            End Select
        Catch ex As Exception
            FENSALIXMessagePresentation.ShowMessage(ex.Message, "Unable to change style", Me.FindForm(), RichTextBox1, MessageIconType.WarningMessage, MessageType.FadingMessage)
        End Try
    End Sub

    ''' <summary>
    ''' Tooltips are filled in at hover time, so they always name the action that the next undo or
    ''' redo would reverse.
    ''' </summary>
    Private Sub uiCommandManager1_CommandMouseHover(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles uiCommandManager1.CommandMouseHover
        If UpdatingValuesInCode Then Exit Sub

        Select Case e.Command.Key
            Case "Undo"
                e.Command.ToolTipText = "Undo " & RichTextBox1.UndoActionName

            Case "Redo"
                e.Command.ToolTipText = "Redo " & RichTextBox1.RedoActionName

        End Select
    End Sub

    ''' <summary>
    ''' Main dispatcher for toolbar clicks, keyed by command name. Any exception from a command
    ''' shows as a fading warning next to the text box.
    ''' </summary>
    Private Sub uiCommandManager1_CommandClick(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles uiCommandManager1.CommandClick
        If UpdatingValuesInCode Then Exit Sub

        Try
            Select Case e.Command.Key
                Case "Undo"
                    RichTextBox1.Undo()
                    ' After undo or redo, the button's enabled state follows whatever remains on
                    ' that stack.
                    e.Command.IsEnabled = RichTextBox1.CanUndo
                Case "Redo"
                    RichTextBox1.Redo()
                    e.Command.IsEnabled = RichTextBox1.CanRedo
                Case "Cut"
                    RichTextBox1.Cut()
                Case "Copy"
                    RichTextBox1.Copy()
                Case "Paste"
                    RichTextBox1.Paste()
                Case "Clear"
                    RichTextBox1.Clear()
                Case "SelectAll"
                    RichTextBox1.SelectAll()

                Case "FontColor"
                    RichTextBox1.SelectionColor = e.Command.ControlValue

                Case "FontSize" 'don't change there here. This can ONLY be changed in uiCommandManager1_CommandControlValueChanged (cause something to always get changed (at least the size of the font if not the wweight, colour or name))
                Case "FontName" 'as above
                Case "FontPicker"

                    ' to set the initial state of the dialog we need to prepare a font
                    ' object for it to use.
                    Dim f As New FontDialog()
                    ' The dialog opens with the selection's current font. The selection changes
                    ' only on OK, and the dialog is disposed whatever the result.
                    f.Font = RichTextBox1.SelectionFont
                    f.ShowApply = False
                    f.ShowHelp = False
                    f.AllowScriptChange = False

                    If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        RichTextBox1.SelectionFont = f.Font
                    End If
                    f.Dispose()

                ' For mixed fonts, a full font is built from all three toolbar style checks.
                ' Otherwise a checked command ORs Bold in, and an unchecked one XORs it. XOR
                ' removes Bold only if the style has it: Bold|Italic unchecked gives Italic.
                ' Family and size are kept.
                Case "FontBold"
                    If RichTextBox1.SelectionFont Is Nothing Then
                        RichTextBox1.SelectionFont = CreateFont()
                    Else
                        Dim font As Font = RichTextBox1.SelectionFont
                        Dim style As FontStyle = font.Style

                        If e.Command.IsChecked Then
                            style = style Or FontStyle.Bold
                        Else
                            style = style Xor FontStyle.Bold
                        End If

                        RichTextBox1.SelectionFont = CreateFont(font.FontFamily, font.Size, style)
                    End If
                ' Same pattern as FontBold, applied to the Italic flag.
                Case "FontItalic"
                    If RichTextBox1.SelectionFont Is Nothing Then
                        RichTextBox1.SelectionFont = CreateFont()
                    Else
                        Dim font As Font = RichTextBox1.SelectionFont
                        Dim style As FontStyle = font.Style

                        If e.Command.IsChecked Then
                            style = style Or FontStyle.Italic
                        Else
                            style = style Xor FontStyle.Italic
                        End If

                        RichTextBox1.SelectionFont = CreateFont(font.FontFamily, font.Size, style)
                    End If
                ' Same pattern as FontBold, applied to the Underline flag.
                Case "FontUnderline"
                    If RichTextBox1.SelectionFont Is Nothing Then
                        RichTextBox1.SelectionFont = CreateFont()
                    Else
                        Dim font As Font = RichTextBox1.SelectionFont
                        Dim style As FontStyle = font.Style

                        If e.Command.IsChecked Then
                            style = style Or FontStyle.Underline
                        Else
                            style = style Xor FontStyle.Underline
                        End If

                        RichTextBox1.SelectionFont = CreateFont(font.FontFamily, font.Size, style)
                    End If
                ' The three alignment commands act as a radio group: each applies its alignment
                ' and unchecks the other two.
                Case "AlignLeft"
                    RichTextBox1.SelectionAlignment = HorizontalAlignment.Left
                    uiCommandManager1.Commands("AlignRight").IsChecked = False
                    uiCommandManager1.Commands("AlignCenter").IsChecked = False
                Case "AlignCenter"
                    RichTextBox1.SelectionAlignment = HorizontalAlignment.Center
                    uiCommandManager1.Commands("AlignRight").IsChecked = False
                    uiCommandManager1.Commands("AlignLeft").IsChecked = False
                Case "AlignRight"
                    RichTextBox1.SelectionAlignment = HorizontalAlignment.Right
                    uiCommandManager1.Commands("AlignLeft").IsChecked = False
                    uiCommandManager1.Commands("AlignCenter").IsChecked = False
                ' The bullet state of the selection follows the command's checked state.
                Case "Bullets"
                    RichTextBox1.SelectionBullet = e.Command.IsChecked
                ' The command's checked state opens or closes the formatting command bar.
                Case "FormattingBar"
                    If e.Command.IsChecked Then
                        jcbFormatting.Open()
                    Else
                        jcbFormatting.Close()
                    End If

                Case "cmdSpellCheck"
                    SpellChecker.InitiateSpellChecking()
            End Select

        Catch ex As Exception
            FENSALIXMessagePresentation.ShowMessage(ex.Message, "Unable to change style", Me.FindForm(), RichTextBox1, MessageIconType.WarningMessage, MessageType.FadingMessage)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the selection's state into the toolbar. The guard flag is raised for the whole update
    ''' and cleared in Finally, so it can't stay stuck even when the rethrow lets an error escape.
    ''' </summary>
    Private Sub RichTextBox1_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RichTextBox1.SelectionChanged
        UpdatingValuesInCode = True

        Try
            uiCommandManager1.Commands("Undo").IsEnabled = RichTextBox1.CanUndo
            uiCommandManager1.Commands("Redo").IsEnabled = RichTextBox1.CanRedo

            ' Paste is enabled only when the text box can paste the plain-text clipboard format.
            ' Copy and Cut need a non-empty selection.
            Dim textFormat As DataFormats.Format = DataFormats.GetFormat(DataFormats.Text)

            uiCommandManager1.Commands("Paste").IsEnabled = RichTextBox1.CanPaste(textFormat)
            uiCommandManager1.Commands("Copy").IsEnabled = RichTextBox1.SelectedText.Length > 0
            uiCommandManager1.Commands("Cut").IsEnabled = RichTextBox1.SelectedText.Length > 0

            ' All three are cleared first, then at most one is set. Left, Right and Center are the
            ' only HorizontalAlignment values.
            uiCommandManager1.Commands("AlignLeft").IsChecked = False
            uiCommandManager1.Commands("AlignCenter").IsChecked = False
            uiCommandManager1.Commands("AlignRight").IsChecked = False
            Select Case RichTextBox1.SelectionAlignment
                Case HorizontalAlignment.Left
                    uiCommandManager1.Commands("AlignLeft").IsChecked = True
                Case HorizontalAlignment.Right
                    uiCommandManager1.Commands("AlignRight").IsChecked = True
                Case HorizontalAlignment.Center
                    uiCommandManager1.Commands("AlignCenter").IsChecked = True
            End Select
            uiCommandManager1.Commands("Bullets").IsChecked = RichTextBox1.SelectionBullet
            Dim cmdFontSize As Janus.Windows.EditControls.UIComboBox = uiCommandManager1.Commands("FontSize").GetUIComboBox


            ' SelectionFont is Nothing when the selection spans several fonts. In that case the
            ' font caption and size text are blanked instead of showing one font's values.
            If Not RichTextBox1.SelectionFont Is Nothing Then
                FontPicker1.Text = RichTextBox1.SelectionFont.FontFamily.Name & "..."
                Dim fontSize As Single = RichTextBox1.SelectionFont.SizeInPoints

                m_sngPreviousFontSize = fontSize
                Dim cmdFontSizeCombo As Janus.Windows.EditControls.UIComboBox = uiCommandManager1.Commands("FontSize").GetUIComboBox
                ' cmdFontSize and cmdFontSizeCombo are the same FontSize combo. A size that
                ' matches no item, such as 13, leaves SelectedItem empty, so the number is written
                ' as text instead.
                cmdFontSize.SelectedValue = fontSize
                If cmdFontSizeCombo.SelectedItem Is Nothing Then
                    cmdFontSize.Text = fontSize.ToString
                End If


                uiCommandManager1.Commands("FontBold").IsChecked = RichTextBox1.SelectionFont.Bold
                uiCommandManager1.Commands("FontItalic").IsChecked = RichTextBox1.SelectionFont.Italic
                uiCommandManager1.Commands("FontUnderline").IsChecked = RichTextBox1.SelectionFont.Underline
            Else
                FontPicker1.Text = "Font..."
                FontPicker.Text = ""
                cmdFontSize.Text = ""
            End If
        Catch ex As Exception
            Throw
        Finally
            UpdatingValuesInCode = False
        End Try

    End Sub

    ''' <summary>
    ''' The sender must be a UICommandManager, or the cast throws. Its visual style is mirrored onto
    ''' this toolbar.
    ''' </summary>
    Private Sub OnVisualStyle_Changed(ByVal sender As Object, ByVal e As EventArgs)
        uiCommandManager1.VisualStyle = CType(sender, Janus.Windows.UI.CommandBars.UICommandManager).VisualStyle
    End Sub

    ''' <summary>
    ''' Mirrors the sender's theme setting. The sender must be a UICommandManager for the cast to
    ''' succeed.
    ''' </summary>
    Private Sub OnUseThemes_Changed(ByVal sender As Object, ByVal e As EventArgs)
        uiCommandManager1.UseThemes = CType(sender, Janus.Windows.UI.CommandBars.UICommandManager).UseThemes
    End Sub

    ''' <summary>
    ''' The colours are set after the shared appearance call, so they stay black on white whatever
    ''' that call applies to child controls.
    ''' </summary>
    Public Sub SetStandardAppearance() Implements IBrivaBexStandardAppearanceLibraryCustomAppearance.SetStandardAppearance
        BrivaBexStandardAppearanceLibrary.SetStandardFormAppearanceOnChildControls(Me, IsDesignTime)
        RichTextBox1.BackColor = Color.White
        RichTextBox1.ForeColor = Color.Black
    End Sub

    ''' <summary>
    ''' Asks the hosting CCCbaseForm when there is one. Otherwise, including when the control is not
    ''' yet on a form and FindForm returns Nothing, it asks the environment library.
    ''' </summary>
    Public ReadOnly Property IsDesignTime As Boolean
        Get
            Dim currentForm As CCCbaseForm = TryCast(Me.FindForm(), CCCbaseForm)
            If currentForm IsNot Nothing Then
                Return currentForm.IsDesignTime
            Else
                Return EvlaVan.TorbeRel.VallaDor.FENSALIXEnvironmentLibrary.IsDesignTime()
            End If
        End Get
    End Property

End Class
