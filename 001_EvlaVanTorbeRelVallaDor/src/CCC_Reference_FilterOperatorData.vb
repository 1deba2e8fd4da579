Partial Public Class CCC_Reference_FilterOperatorDataTable
  Inherits baseCCC_Reference_FilterOperatorDataTable

  <Obsolete("Use CCCObjectFactory to create this DataTable")>
  Public Sub New()
  End Sub

  ''' <summary>
  ''' Friend overload lets code in this assembly build the table without raising the Obsolete
  ''' warning on the parameterless constructor.
  ''' </summary>
  Friend Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)

  End Sub

End Class


Partial Public Class CCC_Reference_FilterOperatorRow
  Inherits CCCTypedDataRowBase(Of CCC_Reference_FilterOperatorDataTable)

End Class
