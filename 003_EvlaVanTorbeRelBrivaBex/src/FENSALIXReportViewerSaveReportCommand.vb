Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' The report viewer's Save Report button: the filters, criteria, sort orders and formats the
''' user set in the viewer become the report's own, and the report is saved.
''' </summary>
Public Class FENSALIXReportViewerSaveReportCommand
    Inherits CCCbaseCommand

    Private m_Report As CCCReportDataSet

    Public Sub New()
        MyBase.New()
        SetProperties("Save Report", "Save the report with the filters, criteria, sort order and formats set here", BrivaBexResourcesLibrary.Save)
    End Sub

    Public Sub Initialise1(ByVal Report As CCCReportDataSet)
        m_Report = Report
    End Sub

    Public Overrides Function GetIsEnabled() As Boolean
        Return MyBase.GetIsEnabled() AndAlso m_Report IsNot Nothing
    End Function

    Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)
        Dim Viewer As FENSALIXReportViewer = TryCast(Owner, FENSALIXReportViewer)
        If Viewer IsNot Nothing AndAlso Viewer.ReportUserViews IsNot Nothing Then
            With Viewer.ReportUserViews
                If .UserDataViewReport IsNot Nothing Then m_Report.ImportViewForReport(.UserDataViewReport, True, True, True, True, False)
                If .UserDataViewDataSource IsNot Nothing Then m_Report.ImportViewForReportDataSource(.UserDataViewDataSource, True, True, False)
            End With
        End If
        m_Report.Save()
        FENSALIXMessagePresentation.ShowMessage("Report '" & m_Report.ReportRow.ReportName & "' saved.", "Save Report", If(ctl Is Nothing, Nothing, ctl.FindForm()), ctl, MessageIconType.InfoMessage)
    End Sub

End Class
