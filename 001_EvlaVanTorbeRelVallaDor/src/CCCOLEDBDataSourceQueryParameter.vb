''' <summary>
''' Pairs a data source column name with a query parameter name.
''' </summary>
Public Class CCCOLEDBDataSourceQueryParameter
    Public Property DataSourceColumnName As String
    Public Property ParameterName As String
End Class
