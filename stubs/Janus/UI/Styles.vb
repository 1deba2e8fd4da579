' Stands in for the Janus WinForms controls (not served): the shared style objects of the Janus UI controls.
Namespace Windows.UI

    Public Class UIFormatStyle
        Public Property BackColor As Color = Color.Empty
        Public Property ForeColor As Color = Color.Empty
        Public Property BackColorGradient As Color = Color.Empty
        Public Property BackgroundGradientMode As BackgroundGradientMode
        Public Property BackColorAlphaMode As AlphaMode
        Public Property Font As Font
        Public Property FontBold As TriState
        Public Property FontItalic As TriState
        Public Property FontUnderline As TriState
        Public Property BorderColor As Color = Color.Empty
        Public Property Blend As Single
        Public Property BlendGradient As Single
        Public Property Alpha As Integer
    End Class

    Public Class UIStateStyles
        Public Property FormatStyle As New UIFormatStyle()
        Public Property HotFormatStyle As New UIFormatStyle()
        Public Property PressedFormatStyle As New UIFormatStyle()
        Public Property SelectedFormatStyle As New UIFormatStyle()
        Public Property DisabledFormatStyle As New UIFormatStyle()
        Public Property FocusFormatStyle As New UIFormatStyle()
    End Class

    ''' <summary>A command's drop-down: the styles of its states and of its side bar.</summary>
    Public Class UIPopupSettings
        Public Property StateStyles As New UIStateStyles()
        Public Property SidebarFormatStyle As New UIFormatStyle()
    End Class

    Public Class UIControlAppearance
        Public Property ButtonAppearance As Object
        Public Property HoverBaseColor As Color
        Public Property WindowColor As Color
        Public Property ControlTextColor As Color
        Public Property ControlColor As Color
        Public Property HoverBlendColor As Color
        Public Property ScrollBarColor As Color
        Public Property WindowTextColor As Color
    End Class

End Namespace
