' Edits one snapshot index row and, while its name is empty, derives the name from the selected
' column list. Each change of the column field is copied into its lookup control before the name
' is derived.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXSnapshotIndexDetailsForm
  Inherits CCCbaseDetailsForm(Of FENSALIX_DataSource_SnapshotIndexRow, FENSALIXDataSet)

  Private Sub IndexColumnNamesFENSALIXField_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles IndexColumnNamesFENSALIXField.ValueChanged
    Dim il As ICCCLookupControl = TryCast(IndexColumnNamesFENSALIXField.DataControl, ICCCLookupControl)
    If il IsNot Nothing Then
      il.Text = CStr(IndexColumnNamesFENSALIXField.Value)
      UpdateColumnName(il.Text)
    End If
  End Sub

  Private Sub UpdateColumnName(ByVal ColumnCSVText As String)
    'See if the IndexName field is empty. If it is, auto-set the name from the column names
    If Len(ColumnCSVText) > 0 AndAlso (IndexNameFENSALIXField.Value Is Nothing OrElse Len(IndexNameFENSALIXField.Value) = 0) Then

      ' For example, "OrderID, CustomerID" becomes "OrderID__CustomerID", because the comma and
      ' the space after it each turn into an underscore.
      Dim newTableName = ColumnCSVText.Replace(",", "_").Replace(" ", "_")
      If DataRow.Table.IndexNameColumn.MaxLength > 0 Then
        newTableName = FENSALIXStringLibrary.TruncateText(DataRow.Table.IndexNameColumn.MaxLength, newTableName, False)
      End If
      IndexNameFENSALIXField.Value = newTableName
    End If
  End Sub

End Class
