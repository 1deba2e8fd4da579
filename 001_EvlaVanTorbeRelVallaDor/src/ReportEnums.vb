' Declares enumerations for report output and files: scaling mode, file storage place, file view
' mode, provider choice, pager styles, paper data regions, print, preview or publish action, how
' report columns show, and toolbar mode.
Option Strict On
Option Explicit On


#Region "Enum ScaleMode"
Public Enum ScaleMode
    None = 0
    Dpi
    Custom
End Enum
#End Region

#Region "Enum FileStorageType"
Public Enum FileStorageType
    Database = 0
    LinkOnly
    AWSBucket
End Enum
#End Region

#Region "FileViewMode"

''' <summary>
''' Starts at 1, unlike every other type here, so List is 3 and a zero value names no member.
''' </summary>
Public Enum FileViewMode
    Details = 1
    Thumbnail
    List
End Enum
#End Region

#Region "Providers Enum"
Public Enum Providers
    DocuSign = 0
    Signable
End Enum
#End Region

#Region "Enum PagerType"
Public Enum PagerType
    PagerNextPrev = 0
    PagerNumericNextPrev
    PagerNumericNextPrevFirstLast
End Enum
#End Region

#Region "Enum PaperDataRegion"
Public Enum PaperDataRegion
    TableDataRegion = 0
    MatrixDataRegion
    ChartDataRegion
End Enum
#End Region

#Region "Enum PrintPreviewOption"
Public Enum PrintPreviewOption
    Print = 0
    Preview
    Publish
End Enum
#End Region

#Region "Enum ReportColumnShowAs"
Public Enum ReportColumnShowAs
    None = 0
    Text
    IndicatorIcon
    Link
    Image
End Enum
#End Region

#Region "Enum ReportToolbarMode"
Public Enum ReportToolbarMode
    Preview = 0
    Print
End Enum
#End Region
