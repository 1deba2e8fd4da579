''' <summary>
''' Adds no members; all behaviour comes from FENSALIXDataTableAdapter.
''' </summary>
Public Class FENSALIX_DataView_SortOrderExpressionDataTableAdapter
  Inherits DataAccess.FENSALIXDataTableAdapter


End Class
