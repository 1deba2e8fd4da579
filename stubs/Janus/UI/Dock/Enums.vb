' Stands in for the Janus WinForms controls (not served): the enumerations of Janus.Windows.UI.Dock that the callers name.
Namespace Windows.UI.Dock

    Public Enum ActiveCaptionMode
        [ActivePanel]
        [OfficeStyle]
    End Enum

    Public Enum CaptionDoubleClickAction
        [Close]
        [HideBrowserWindowCaption]
    End Enum

    Public Enum DockingStyleMode
        [Outlook]
        [VisualStudio2005]
    End Enum

    Public Enum MdiGroupOrientation
        [Horizontal]
        [Vertical]
    End Enum

    Public Enum PanelCaptionStyle
        [Standard]
    End Enum

    Public Enum PanelDockStyle
        [Left]
        [Right]
        [Top]
        [Bottom]
        [Fill]
    End Enum

    Public Enum PanelGroupStyle
        [HorizontalTiles]
        [VerticalTiles]
        [Tab]
        [OutlookNavigator]
    End Enum

    Public Enum PanelInnerAreaStyle
        [UseFormatStyle]
    End Enum

    Public Enum PanelVisualStyle
        [Office2003]
        [Office2007]
        [VSNet]
    End Enum

    Public Enum TabScrollButtons
        [None]
        [Always]
        [Auto]
    End Enum

End Namespace
