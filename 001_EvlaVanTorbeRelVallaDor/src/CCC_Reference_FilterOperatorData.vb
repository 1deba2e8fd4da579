Partial Public Class CCC_Reference_FilterOperatorDataTable
  Inherits baseCCC_Reference_FilterOperatorDataTable

End Class


Partial Public Class CCC_Reference_FilterOperatorRow
  Inherits FENSALIXTypedDataRowBase(Of CCC_Reference_FilterOperatorDataTable)

End Class
