' Fills an import error dialog from one import controller. Initialise copies the description, the
' broken-rules summary and a friendly form of the stage into text boxes. When there are individual
' line errors, it also builds an in-memory table of them, puts a sorted, captioned view over it
' and binds both to the grid. The grid's row formatting event then turns each row's enforcement
' level into an icon, and the copy button puts the summary text on the clipboard.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXImportWizardErrorsDisplay

    Public Overloads Sub Initialise(ByVal importer As EvlaVan.TorbeRel.VallaDor.CCCbaseImportController)
        txtSource.Text = importer.ImportDescription
        txtErrorSummary.Text = importer.ImportErrorsSummary.SummariseBrokenRules.GetBrokenRulesText
        ' The stage enum name goes through ChangeNameToFriendlyName so the status box shows a
        ' readable form rather than the raw member name.
        txtStatus.Text = FENSALIXStringLibrary.ChangeNameToFriendlyName(importer.ImportStage.ToString)

        ' With no line errors the grid is left unbound and only the three text boxes are filled.
        If importer.ImportErrorsIndividualLines.Count > 0 Then

            Dim errorsList As FENSALIXAdHocDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIXAdHocDataTable)()
            errorsList.TableName = "ImportErrors"
            ' These column names must match the names used by the view setup below and by
            ' grdErrors_FormattingRow.
            errorsList.Columns.Add("LineErrorLevel", GetType(EnforcementLevel))
            errorsList.Columns.Add("DestinationName", GetType(String))
            errorsList.Columns.Add("LineNumber", GetType(Integer))
            errorsList.Columns.Add("ErrorDescription", GetType(String))
            errorsList.Columns.Add("LineText", GetType(String))
            errorsList.InferMissingMetaData()
            For Each linerror As FENSALIXImportRowErrorsList.FENSALIXImportRowError In importer.ImportErrorsIndividualLines.Values
                Dim newRow As FENSALIXDataRow = errorsList.NewRow
                newRow.Item("LineErrorLevel") = linerror.LineErrorLevel
                newRow.Item("DestinationName") = linerror.DestinationName
                newRow.Item("LineNumber") = linerror.LineNumber
                newRow.Item("ErrorDescription") = linerror.LineBrokenRulesText
                newRow.Item("LineText") = linerror.LineText
                errorsList.Rows.Add(newRow)
            Next
            ' The table is filled here rather than from a data source, so it is flagged as loaded
            ' and not reloadable before a view is built on it.
            errorsList.AllowReloadData = False
            errorsList.HasLoadedData = True
            Dim errorDV As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(errorsList)

            Dim colError As FENSALIX_DataView_ColumnRow = errorDV.Columns.EnsureColumnIsSelected(True, False, "LineErrorLevel")
            ' The level column has a blank caption and a narrow width because FormattingRow
            ' replaces its text with an icon.
            colError.Caption = " "
            colError.ColumnWidth = 18
            errorDV.Columns.EnsureColumnIsSelected(True, False, "DestinationName").Caption = "Destination"
            errorDV.Columns.EnsureColumnIsSelected(True, False, "LineNumber").Caption = "Line"
            errorDV.Columns.EnsureColumnIsSelected(True, False, "ErrorDescription").Caption = "Error Description"
            errorDV.Columns.EnsureColumnIsSelected(True, False, "LineText").Caption = "Line Text"

            ' Rows are ordered by destination name, then by line number within each destination.
            errorDV.SortOrders.SetColumnSortOrder(SortDirection.Ascending, "DestinationName")
            errorDV.SortOrders.SetColumnSortOrder(SortDirection.Ascending, "LineNumber")

            grdErrors.SetDataSource(errorsList, errorDV)
        End If
    End Sub

    Private Sub btnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopy.Click
        ' When the summary is blank, nothing is copied and no message is shown.
        If Not FENSALIXBlankLibrary.IsBlank(txtErrorSummary.Text) Then
            My.Computer.Clipboard.SetText(txtErrorSummary.Text)
            FENSALIXMessagePresentation.ShowMessage("Error Summary copied to clipboard", "Copy", Me, btnCopy, MessageIconType.InfoMessage, MessageType.FadingMessage)
        End If
    End Sub

    Private Sub grdErrors_FormattingRow(sender As Object, e As Janus.Windows.GridEX.RowLoadEventArgs) Handles grdErrors.FormattingRow
        Try
            ' This guards against a bound table that lacks the level column; any exception raised
            ' while formatting is caught and ignored.
            If e.Row.Table.Columns.Contains("LineErrorLevel") Then
                ' The stored value is forced to a byte before becoming an EnforcementLevel.
                ' Overridable levels get the exclamation icon, strict levels get the critical
                ' icon, and any other level has its image key cleared.
                Dim eLevel As EnforcementLevel = FENSALIXIntegerLibrary.ForceToByte(e.Row.Cells("LineErrorLevel").Value)
                If eLevel = EnforcementLevel.OverridableEnforcement Then
                    e.Row.Cells("LineErrorLevel").Image = BrivaBexResourcesLibrary.ExclamationSmall
                ElseIf eLevel = EnforcementLevel.OverridableEnforcement Or eLevel = EnforcementLevel.StrictEnforcement Then
                    e.Row.Cells("LineErrorLevel").Image = BrivaBexResourcesLibrary.CriticalSmall
                Else
                    e.Row.Cells("LineErrorLevel").ImageKey = Nothing

                End If
                ' The cell text is blanked so the level shows only as an icon.
                e.Row.Cells("LineErrorLevel").Text = ""
            End If
        Catch ex As Exception

        End Try

    End Sub


End Class
