' Creates an editable replacement for a fixed Report. GetIsVisible allows only a single selected
' fixed row. GetCopyOfReport lets the base copy command do the copying, then points the copy at
' the original, renames it and marks it not fixed.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXReplaceReportCommand
    Inherits FENSALIXCopyReportCommand

    Public Sub New()
        SetProperties("Replace...", "Replace the selected fixed Report with an editable copy", BrivaBexResourcesLibrary.Copy, Keys.Alt Or Keys.C Or Keys.Control)
    End Sub

    Public Overrides Function GetIsVisible() As Boolean
        Return MyBase.GetIsVisible() AndAlso Grid.IsSingleRecordSelected AndAlso IsSelectedReportFixed()
    End Function

    Protected Function IsSelectedReportFixed() As Boolean
        ' When no row is selected, the null result becomes False and the command stays hidden.
        Return If(SelectedRow?.IsFixed, False)
    End Function

    Protected Overrides Function GetCopyOfReport(ByVal ReportToCopy As FENSALIXReportDataSet) As FENSALIXReportDataSet
        ' A replacement ID already found aborts with a business exception before any copy is made,
        ' so each fixed Report has at most one replacement.
        Dim LatestIDForReplacementForThisReport As Guid? = FENSALIXMetaData.FindReplacementReportID(ReportToCopy.Report(0).ReportID.GetValueOrDefault, Nothing)

        If LatestIDForReplacementForThisReport.HasValue Then
            Throw New FENSALIXBusinessException("The Report '" & ReportToCopy.Report(0).ReportName & "' already has a replacement. Each fixed Report can only have a single replacement Report")
        End If

        Dim newReportDS = MyBase.GetCopyOfReport(ReportToCopy)

        With newReportDS.Report(0)
            .ReportIDToReplace = ReportToCopy.Report(0).ReportID

            ' The name and postfix are joined before truncating to the column's max length, so a
            ' long name can lose the end of the postfix.
            .ReportName = FENSALIXStringLibrary.TruncateText( _
                ReportToCopy.Report.ReportNameColumn.MaxLength, _
                ReportToCopy.Report(0).ReportName & FENSALIX_ReportDataTable.ReportRepalcementPostfix)

            .IsFixed = False
        End With

        Return newReportDS
    End Function

End Class
