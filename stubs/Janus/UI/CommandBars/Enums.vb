' Stands in for the Janus WinForms controls (not served): the enumerations of Janus.Windows.UI.CommandBars that the callers name.
Namespace Windows.UI.CommandBars

    Public Enum CommandMergeType
        [MergeItems]
    End Enum

    Public Enum CommandStyle
        [Image]
        [ImageOnly]
        [Text]
        [TextImage]
    End Enum

    Public Enum CommandType
        [ColorPickerCommand]
        [ComboBoxCommand]
        [Command]
        [FontPickerCommand]
        [RadioCommand]
        [Separator]
        [TextBox]
        [ToggleButton]
        [UIComboBox]
    End Enum

    Public Enum DropDownButtonStyle
        [SeparateClickArea]
    End Enum

    Public Enum FrequencyMode
        [Infrequent]
    End Enum

End Namespace
