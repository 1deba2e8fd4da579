' Opens the selected import definition in the import definition builder. Outside the development
' environment, a fixed definition instead gets a message saying it cannot be edited or deleted,
' and the base details action is skipped.
Imports EvlaVan.TorbeRel.VallaDor
Public Class FENSALIXImportDefinitionBuilderSelectionFrom_DetailsCommand
    Inherits FENSALIXGridDetailsCommand

    Public Sub New()
        DataEntryFormName = GetType(FENSALIXImportDefinitionBuilder).Name
    End Sub

    Protected Overrides Sub ExecuteCore(ctl As Control)
        If Not IsFixedReport(Grid) Then
            MyBase.ExecuteCore(ctl)
        End If

    End Sub
    Private Function IsFixedReport(grd As FENSALIXWinDataGrid) As Boolean

        Dim bln As Boolean
        ' In the development environment, fixed definitions open like any other.
        If FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment() Then
            bln = False
        Else
            ' With no selected row, bln stays False and the base details action runs.
            If grd.SelectedRow IsNot Nothing Then
                Dim imp As FENSALIX_FileImportDefinitionRow = TryCast(grd.SelectedRow, FENSALIX_FileImportDefinitionRow)
                If imp.IsFixed Then
                    FENSALIXMessagePresentation.ShowMessage(String.Format("The selected Import - '{0}' is a fixed definition and cannot be edited or deleted.", imp.FileImportDefinitionName), "Fixed Import Definition", CType(grd.FindForm, Form), grd)
                    bln = True
                Else
                    bln = False
                End If
            End If
        End If
        Return bln
    End Function
End Class
