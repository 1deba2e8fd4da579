' Deletes validation rules that are selected in the grid. Both the single-row and multiple-row
' overrides call the table adapter's DeleteRule with each row's DataValidationRuleID. These
' overrides receive the rows after the base delete command has handled its own flow.
Imports EvlaVan.TorbeRel.VallaDor
Public Class FENSALIXValidationRuleDeleteCommand
    Inherits FENSALIXGridDeleteNoneFixedDataCommand

    Public Sub New()
    End Sub

    Protected Overrides Sub PerformDeleteSingleRecord(ByVal row As System.Data.DataRow, ByVal blnDeleteChildData As Boolean, ByVal State As PromptUserToConfirmDeleteState)
        ' A row that is not a validation rule row makes CType throw InvalidCastException.
        Dim ValidationRule As FENSALIX_DataValidationRuleRow = CType(row, FENSALIX_DataValidationRuleRow)
        FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataValidationRuleDataTable)(Me).TableAdapter.DeleteRule(ValidationRule.DataValidationRuleID.Value, Nothing)
    End Sub

    Protected Overrides Sub PerformDeleteMultipleRecords(ByVal rows() As System.Data.DataRow, ByVal blnDeleteChildData As Boolean, ByVal State As PromptUserToConfirmDeleteState)
        ' One table instance is created, and its adapter is reused for every row. The rows are
        ' deleted one at a time, in the order given.
        Dim ValidationRuleDataTable As FENSALIX_DataValidationRuleDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataValidationRuleDataTable)(Me)
        For Each row As DataRow In rows
            Dim ValidationRule As FENSALIX_DataValidationRuleRow = CType(row, FENSALIX_DataValidationRuleRow)
            ValidationRuleDataTable.TableAdapter.DeleteRule(ValidationRule.DataValidationRuleID.Value, Nothing)
        Next
    End Sub

End Class
