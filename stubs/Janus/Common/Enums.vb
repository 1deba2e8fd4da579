' Stands in for the Janus WinForms controls (not served): the enumerations of Janus.Windows.Common that the callers name.
Namespace Windows.Common

    Public Enum OfficeColorScheme
        [DarkGray]
        [Default]
    End Enum

End Namespace
