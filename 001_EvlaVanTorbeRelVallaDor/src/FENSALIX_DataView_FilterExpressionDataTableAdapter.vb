''' <summary>
''' Adds no members; all behaviour comes from FENSALIXDataTableAdapter.
''' </summary>
Public Class FENSALIX_DataView_FilterExpressionDataTableAdapter
  Inherits DataAccess.FENSALIXDataTableAdapter


End Class
