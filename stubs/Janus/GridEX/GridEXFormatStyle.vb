' Stands in for the Janus WinForms controls (not served): GridEXFormatStyle and ControlStyle, the look of rows, cells and editors.
Namespace Windows.GridEX

    Public Class GridEXFormatStyle

        Public Sub New()
        End Sub

        Public Sub New(source As GridEXFormatStyle)
            If source Is Nothing Then Return
            Me.BackColor = source.BackColor
            Me.ForeColor = source.ForeColor
            Me.Font = source.Font
            Me.FontBold = source.FontBold
            Me.FontItalic = source.FontItalic
            Me.FontStrikeout = source.FontStrikeout
            Me.FontUnderline = source.FontUnderline
            Me.TextAlignment = source.TextAlignment
        End Sub

        Public Property Key As String
        Public Property BackColor As Color = Color.Empty
        Public Property ForeColor As Color = Color.Empty
        Public Property BackColorGradient As Color = Color.Empty
        Public Property BackgroundGradientMode As BackgroundGradientMode
        Public Property BackColorAlphaMode As AlphaMode
        Public Property Appearance As Appearance
        Public Property Font As Font
        Public Property FontBold As TriState
        Public Property FontItalic As TriState
        Public Property FontStrikeout As TriState
        Public Property FontUnderline As TriState
        Public Property FontSize As Single
        Public Property TextAlignment As TextAlignment
        Public Property LineAlignment As TextAlignment
        Public Property Image As Image
        Public Property Alpha As Integer
        Public Property Blend As Single
        Public Property FontName As String
        Public Property ImageHorizontalAlignment As ImageHorizontalAlignment

        ''' <summary>Puts the colours and font this style sets onto a cell style (a fully transparent back colour sets none: the cell's own shows).</summary>
        Friend Sub ApplyTo(style As DataGridViewCellStyle)
            If Not Me.BackColor.IsEmpty AndAlso Me.BackColor.A > 0 Then style.BackColor = Me.BackColor
            If Not Me.ForeColor.IsEmpty Then style.ForeColor = Me.ForeColor
            Dim baseFont = If(Me.Font, style.Font)
            If baseFont Is Nothing Then Return
            Dim fs = baseFont.Style
            fs = Flag(fs, FontStyle.Bold, Me.FontBold)
            fs = Flag(fs, FontStyle.Italic, Me.FontItalic)
            fs = Flag(fs, FontStyle.Strikeout, Me.FontStrikeout)
            fs = Flag(fs, FontStyle.Underline, Me.FontUnderline)
            Dim size = If(Me.FontSize > 0, Me.FontSize, baseFont.Size)
            If fs <> baseFont.Style OrElse size <> baseFont.Size OrElse Me.Font IsNot Nothing Then style.Font = New Font(baseFont.FontFamily, size, fs)
        End Sub

        Private Shared Function Flag(fs As FontStyle, f As FontStyle, t As TriState) As FontStyle
            If t = TriState.True Then Return fs Or f
            If t = TriState.False Then Return fs And Not f
            Return fs
        End Function

    End Class

    Public Class ControlStyle
        Public Property ButtonAppearance As ButtonAppearance
        Public Property HoverBaseColor As Color
        Public Property HoverBlendColor As Color
        Public Property ControlColor As Color
        Public Property ControlTextColor As Color
        Public Property ScrollBarColor As Color
        Public Property WindowColor As Color
        Public Property WindowTextColor As Color
        Public Property ControlThemedAreas As ControlThemedAreas
    End Class

End Namespace
