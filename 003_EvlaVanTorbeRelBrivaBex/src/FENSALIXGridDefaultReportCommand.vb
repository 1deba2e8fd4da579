' Grid command (Ctrl+Alt+R) that syncs view settings, validates the grid's data view and then
' either previews the default report under the grid's caption or shows the broken rules. It is
' enabled and visible only for reloadable, report-available tables that are not report tables.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXGridDefaultReportCommand
    Inherits CCCbaseWinDataGridCommand


    Protected Friend Sub New()
        SetProperties("Default Report", "Open Report based on the Grid Data Source, Columns, Sort Order and Filters", BrivaBexResourcesLibrary.ReportSmall, _
                      New Keys() {Keys.Control Or Keys.Alt Or Keys.R})

    End Sub

    Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)
        If Grid IsNot Nothing AndAlso Grid.DataView IsNot Nothing Then
            ' Syncing first makes the data view carry the current columns, sort order and filters
            ' before it is validated and reported.
            WinDataGrid.SynchroniseViewSettings()

            Dim ds As FENSALIXDataViewDataSet
            ds = Grid.DataView
            Dim rptCaption As String
            rptCaption = Grid.GetDataCaption
            Dim tbr As FENSALIXBrokenRulesList
            tbr = ds.Validate()
            ' A single broken rule blocks the report and shows the validation message instead.
            If tbr.IsAllValid Then
                FENSALIXDefaultReportGenerator.ExecuteReport(ds, PrintPreviewOption.Preview, rptCaption)
            Else
                FENSALIXMessagePresentation.ShowValidationMessage(tbr, "Data View for the Default Report", "Default Report", _
                                                             Me.FindForm, ctl)
            End If
        End If
    End Sub

    Public Overrides Function GetIsEnabled() As Boolean
        If MyBase.GetIsEnabled AndAlso Grid IsNot Nothing AndAlso Grid.DataTable IsNot Nothing Then
            Dim myDT As FENSALIXDataTable = Grid.DataTable
            ' A grid that already shows a report table never offers this command.
            If TypeOf (myDT) Is FENSALIXReportDataTable Then
                Return False
            ElseIf myDT IsNot Nothing Then
                If myDT.AllowReloadData Then

                    ' A null flag counts as False through GetValueOrDefault.
                    If myDT.DataSourceDefinitionRow.IsAvailableForReports.GetValueOrDefault Then
                        Return True
                    End If
                End If
            End If
            Return False

        Else
            Return False
        End If

    End Function

    Public Overrides Function GetIsVisible() As Boolean
        ' Visibility follows enablement, so a disabled command is also hidden.
        Return MyBase.GetIsVisible AndAlso Me.GetIsEnabled
    End Function

End Class
