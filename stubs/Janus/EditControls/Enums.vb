' Stands in for the Janus WinForms controls (not served): the enumerations of Janus.Windows.EditControls that the callers name.
Namespace Windows.EditControls

    Public Enum ButtonAppearance
        [Classic]
        [Standard]
    End Enum

    Public Enum ButtonStyle
        [Button]
        [ComboBox]
        [DropDown]
        [DropDownButton]
        [DropDownList]
        [ImageAndText]
        [ImageOnly]
        [Menu]
        [SplitButton]
        [SplitDropDownButton]
        [ThinButtons]
        [ToolBar]
        [ToolBarButton]
        [ToolBarDropDown]
    End Enum

    Public Enum ComboStyle
        [Combo]
        [DropDownList]
    End Enum

    Public Enum HoverMode
        [Standard]
    End Enum

    Public Enum ImageHorizontalAlignment
        [Center]
        [Far]
        [Near]
    End Enum

    Public Enum ImageVerticalAlignment
        [Center]
        [Near]
    End Enum

    Public Enum TextAlignment
        [Near]
        [Center]
        [Far]
    End Enum

End Namespace
