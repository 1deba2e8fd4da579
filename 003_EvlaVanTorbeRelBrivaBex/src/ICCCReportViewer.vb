''' <summary>
''' Contract for disabling a viewer's control panels and later re-enabling them.
''' </summary>
Public Interface ICCCReportViewer
    Sub DisableControlPanels()
    Sub ReEnableControlPanels()
End Interface
