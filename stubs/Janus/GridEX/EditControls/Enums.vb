' Stands in for the Janus WinForms controls (not served): the enumerations of Janus.Windows.GridEX.EditControls that the callers name.
Namespace Windows.GridEX.EditControls

    Public Enum NumericEditMode
        [Number]
        [Currency]
        [Percent]
    End Enum

    Public Enum EditButtonStyle
        [Combo]
        [ComboBox]
        [ComboButtonAndText]
        [Custom]
        [DropDown]
        [Ellipsis]
        [NoButton]
        [None]
        [Office2003]
        [TextButton]
    End Enum

End Namespace
