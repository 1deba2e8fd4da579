' Fills a Janus combo box with plain column-name strings and replaces any items it already held.
' Callers must pass a non-empty array, or the checks reject it.
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCOLEDBColumnPickerCombo
    Inherits Janus.Windows.EditControls.UIComboBox

#Region " Public Procedures "

    Public Sub Initialise(ByVal AvailableColumns() As String)
        FENSALIXCheck.CheckNotNothing(AvailableColumns, "AvailableColumns")
        FENSALIXCheck.CheckCondition(AvailableColumns.Length > 0, "There must be at least pone column specified")

        Me.Items.Clear()

        For Each Column As String In AvailableColumns
            Me.Items.Add(Column)
        Next
    End Sub

#End Region '=================================================================================================

End Class
