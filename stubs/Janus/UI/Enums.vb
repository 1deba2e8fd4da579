' Stands in for the Janus WinForms controls (not served): the enumerations of Janus.Windows.UI that the callers name.
Namespace Windows.UI

    Public Enum AlphaMode
        [NonTransparent]
        [Transparent]
    End Enum

    Public Enum Appearance
        [Flat]
        [FlatBorderless]
        [Popup]
    End Enum

    Public Enum BackgroundGradientMode
        [Horizontal]
        [None]
        [Vertical]
    End Enum

    Public Enum BorderStyle
        [Default]
        [FixedSingle]
        [Flat]
    End Enum

    Public Enum DropDownAnimation
        [Fold]
    End Enum

    Public Enum InheritableBoolean
        [Default]
        [True]
        [False]
    End Enum

    Public Enum TriState
        [Empty]
        [True]
        [False]
    End Enum

    Public Enum VisualStyle
        [Office2003]
        [Office2007]
        [VS2005]
    End Enum

End Namespace
