' Deletes the checked or selected category rows through the base grid delete, then restores check
' marks on the categories that remain. Checked category names are captured before deletion and
' looked up again afterwards. The command is disabled whenever any selected category row is
' temporary.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXCategoryDeleteCommand
    Inherits FENSALIXGridDeleteCommand

    Protected Overrides Sub ExecuteCore(ctl As Windows.Forms.Control)
        Dim auditColumn As FENSALIXWinDataGrid = Me.Grid

        'Load all checked items
        Dim checkedItems As New List(Of String)()
        ' Names rather than row objects are kept, so the surviving rows can be found again in the
        ' table after the base delete.
        For Each row As FENSALIX_CategoryRow In CType(auditColumn.DataTable, FENSALIX_CategoryDataTable).Rows
            If auditColumn.IsRowChecked(row) Then
                checkedItems.Add(row.Category)
            End If
        Next

        'Delete the checked/selected rows
        MyBase.ExecuteCore(ctl)

        Dim categoryDt As FENSALIX_CategoryDataTable = auditColumn.DataTable

        'Re-Check the remaining categories that are still in the datasource
        For Each category As String In checkedItems
            Dim rows As FENSALIX_CategoryRow() = categoryDt.FindByCategoryName(category)
            ' A name with no match was deleted, and more than one match is skipped.
            If (Not IsNothing(rows) AndAlso rows.Length = 1) Then
                auditColumn.CheckRow(rows(0))
            End If
        Next
    End Sub

    Public Overrides Function GetIsEnabled() As Boolean
        If (MyBase.GetIsEnabled() = False) Then Return False

        Dim isTemporary As Boolean = False
        For Each row As FENSALIXDataRow In Me.Grid.SelectedRows
            Dim audit As FENSALIX_CategoryRow = TryCast(row, FENSALIX_CategoryRow)
            If (audit IsNot Nothing) Then
                If (audit.IsTemporary) Then
                    isTemporary = True
                    Exit For
                End If
            End If
        Next
        Return Not isTemporary
    End Function
End Class
