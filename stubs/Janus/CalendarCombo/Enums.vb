' Stands in for the Janus WinForms controls (not served): the enumerations of Janus.Windows.CalendarCombo that the callers name.
Namespace Windows.CalendarCombo

    Public Enum BorderStyle
        [FixedSingle]
        [Flat]
    End Enum

    Public Enum ButtonAppearance
        [Classic]
        [Standard]
        [VistaRectangle]
    End Enum

    Public Enum DateFormat
        [Custom]
        [DateTime]
        [Short]
        [Time]
    End Enum

    Public Enum MaskedValidation
        [Enable]
        [EnableMaskedEdit]
        [WhileEditing]
    End Enum

    Public Enum ThemedArea
        [Border]
        [Buttons]
        [Links]
        [None]
        [Popup]
        [TextBox]
    End Enum

    Public Enum VisualStyle
        [Office2003]
    End Enum

End Namespace
