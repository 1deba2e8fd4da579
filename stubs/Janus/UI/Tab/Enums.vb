' Stands in for the Janus WinForms controls (not served): the enumerations of Janus.Windows.UI.Tab that the callers name.
Namespace Windows.UI.Tab

    Public Enum PageBorder
        [Custom]
        [Etched]
    End Enum

    Public Enum TabStripAlignment
        [Bottom]
    End Enum

    Public Enum TabVisualStyle
        [ListView]
        [Office2003]
        [Office2007]
        [OfficeSystem2003]
        [OneNote]
        [OneNote2003]
        [Standard]
        [VS2005]
        [VisualStudio2005]
    End Enum

End Namespace
