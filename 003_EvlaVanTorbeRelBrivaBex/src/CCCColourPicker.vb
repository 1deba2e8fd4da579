' A colour-picker control that exposes its selected colour as a nullable ARGB integer, with
' Color.Empty standing for Nothing. Each change of the button's selected colour raises
' ValueChanged and rewrites the button's text with a colour description. The Delete key, the
' automatic button and a pasted "NULL" all clear the value. A context menu copies the value as
' text and pastes text that is either "NULL" or matches a number pattern. Paste is enabled only
' while the clipboard holds such text.
<System.ComponentModel.ToolboxItem(True)> _
<System.ComponentModel.DesignTimeVisible(True)> _
<System.ComponentModel.DefaultBindingProperty("Value")> _
Partial Public Class CCCColourPicker
    Inherits CCCbaseSystemUserControl

    Public Event ValueChanged As EventHandler

    <System.ComponentModel.Bindable(True)>
    Public Property Value() As Integer?
        Get
            ' A cleared picker reads as Nothing rather than 0; a colour such as opaque red reads
            ' back as ToArgb() = -65536.
            If btnColour.SelectedColor = System.Drawing.Color.Empty Then
                Return Nothing
            Else
                Return btnColour.SelectedColor.ToArgb()
            End If
        End Get
        Set(ByVal value As Integer?)
            If value Is Nothing Then
                btnColour.SelectedColor = System.Drawing.Color.Empty
            Else
                ' FromArgb takes the full 32-bit value including alpha, so an integer set here
                ' reads back unchanged through ToArgb in the getter.
                btnColour.SelectedColor = System.Drawing.Color.FromArgb(value.Value)
            End If
        End Set
    End Property

    Protected Overridable Sub OnValueChanged(ByVal e As EventArgs)
        RaiseEvent ValueChanged(Me, e)
    End Sub

    ''' <summary>
    ''' This is an overridable hook for key handling. Delete goes through Value's setter, which sets
    ''' the picker to Color.Empty.
    ''' </summary>
    Protected Overridable Sub ColourPickerKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Delete Then
            Me.Value = Nothing
        End If
    End Sub

    Private Sub btnColour_AutomaticButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnColour.AutomaticButtonClick
        Value = Nothing
    End Sub

    Private Sub ColourPickerKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnColour.KeyDown
        ColourPickerKeyDown(e)
    End Sub

    Private Sub SelectedColourChanged(ByVal sender As Object, ByVal e As EventArgs) Handles btnColour.SelectedColorChanged
        ' ValueChanged is raised before the text is updated, so handlers still see the previous
        ' description in btnColour.Text.
        OnValueChanged(e)
        btnColour.Text = VallaDor.FENSALIXColourLibrary.GetColourDescription(btnColour.SelectedColor)
    End Sub

    Private Sub btnColour_MoreColoursButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnColour.MoreColorsButtonClick
        ' The dialog opens on the current colour. Cancel leaves the selection as it was; any other
        ' result replaces it.
        ColourDialog1.Color = btnColour.SelectedColor
        ColourDialog1.AnyColor = True
        ColourDialog1.AllowFullOpen = True
        ColourDialog1.FullOpen = True
        ColourDialog1.SolidColorOnly = True
        If ColourDialog1.ShowDialog <> System.Windows.Forms.DialogResult.Cancel Then
            btnColour.SelectedColor = ColourDialog1.Color
        End If
    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        If Me.Value Is Nothing Then
            ' Nothing is copied as the literal text NULL, which ClipboardValueIsNULLColour
            ' recognises on paste, so an empty value survives a copy and paste.
            My.Computer.Clipboard.SetText("NULL")
        Else
            ' The ARGB integer is copied as decimal text, for example opaque red as "-65536".
            My.Computer.Clipboard.SetText(CStr(Me.Value.Value))
        End If
    End Sub

    Private ReadOnly Property ClipboardValueIsNULLColour() As Boolean
        Get
            ' Surrounding spaces and letter case are ignored, so " null " also counts.
            Return My.Computer.Clipboard.ContainsText AndAlso String.Equals(Trim(My.Computer.Clipboard.GetText), "NULL", System.StringComparison.OrdinalIgnoreCase)
        End Get
    End Property

    Private ReadOnly Property ClipboardValueIsValidColour() As Boolean
        Get
            ' Text that is neither NULL nor a match for IsNumberRegEx reaches no Return, so the
            ' property gives the Boolean default, False.
            If Me.ClipboardValueIsNULLColour Then
                Return True
            ElseIf My.Computer.Clipboard.ContainsText Then
                Dim Txt As String = My.Computer.Clipboard.GetText
                If VallaDor.FENSALIXGeneralRegExLibrary.IsNumberRegEx.IsMatch(Txt) Then
                    Return True
                End If
            Else
                Return False
            End If
        End Get
    End Property


    Private Sub PasteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteToolStripMenuItem.Click
        ' If CInt cannot convert the clipboard text, for example a number outside the Integer
        ' range, the exception is swallowed and the value stays unchanged.
        Try
            If Me.ClipboardValueIsValidColour Then
                If Me.ClipboardValueIsNULLColour Then
                    Me.Value = Nothing
                Else
                    Me.Value = CInt(My.Computer.Clipboard.GetText)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        ' This is re-evaluated each time the menu opens, because the clipboard can change between
        ' openings.
        PasteToolStripMenuItem.Enabled = Me.ClipboardValueIsValidColour
    End Sub

End Class
