''' <summary>
''' Raised when the view settings form saved a changed view: IsViewForReport says whether it was
''' the report's view (else the data source's view).
''' </summary>
Public Class FENSALIXViewForReportChangedEventArgs
    Inherits EventArgs

    Public Delegate Sub FENSALIXViewForReportChangedEventHandler(ByVal sender As Object, ByVal e As FENSALIXViewForReportChangedEventArgs)

    Public Sub New(ByVal IsViewForReport As Boolean)
        MyBase.New()
        Me.IsViewForReport = IsViewForReport
    End Sub

    Public ReadOnly Property IsViewForReport As Boolean

End Class
