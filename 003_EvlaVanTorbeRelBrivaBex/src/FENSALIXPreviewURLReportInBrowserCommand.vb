''' <summary>
''' Reuses the URL preview command with its own caption and icon, and reports PreviewInApplication
''' as False for launching the URL in the default web browser.
''' </summary>
Public Class FENSALIXPreviewURLReportInBrowserCommand
    Inherits FENSALIXPreviewURLReportCommand

    Public Sub New()
        MyBase.New()

        SetProperties("Launch URL (Default Web Browser)", _
            "Launch the URL in the default Web Browser", _
            BrivaBexResourcesLibrary.Toolbar_LaunchURL)

    End Sub

    Protected Overrides ReadOnly Property PreviewInApplication() As Boolean
        Get
            Return False
        End Get
    End Property

End Class
