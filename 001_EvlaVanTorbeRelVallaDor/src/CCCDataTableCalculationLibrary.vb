Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' Shared helpers that run Sum, Min, Max and Count over a CCCDataTable with DataTable.Compute and
''' Select. Every overload ends in the filter-string version of ComputeAggregate.
''' </summary>
Public Class CCCDataTableCalculationLibrary

#Region "COMPute"
  ''' <summary>
  ''' Calculates the specified aggregate function on the table
  ''' </summary>
  Public Shared Function ComputeAggregate(Of T)(table As CCCDataTable, _
                                                Column As CCCDataColumn, _
                                                AggregateFunction As AggregateFunction, _
                                                view As CCCDataViewDataSet) As T
    Dim filter As String = ""
    If view IsNot Nothing Then
      ' The view is turned into a filter string by the ADO.NET SQL writer. With no view the filter
      ' stays empty and every row is used.
      filter = CCCSQLLanguageWriter.CreateSQLWriterForADONET().BuildWhereClause(view, False, True, Nothing, False)
    End If
    Return ComputeAggregate(Of T)(table, Column, AggregateFunction, filter)
  End Function
  ''' <summary>
  ''' Calculates the specified aggregate function on the table
  ''' </summary>
  Public Shared Function ComputeAggregate(Of T)(table As CCCDataTable, _
                                                Column As CCCDataColumn, _
                                                AggregateFunction As AggregateFunction, _
                                                filter As String) As T

    Dim computeFilter As String = filter
    Dim mathStr As String = CCCSQLLanguageWriter.GetAggregateFunction(AggregateFunction, DataFilteringType.ADO_NET_InMemory)
    Dim ans As T

    'HACK: for COUNT() we should simply use the computed row count
    If AggregateFunction = AggregateFunction.Count Then
      ' Count is the number of rows the filter selects, so Column is never read here and may be
      ' Nothing. Rows with a null in the column are still counted.
      ans = CCCDataTypeConverter.Convert(Of T)(table.Select(computeFilter).Length)
    Else
      ' Brackets let names with spaces or reserved words parse. A column named Unit Price gives an
      ' expression of the form mathStr([Unit Price]).
      Dim ColumnStr As String = CCCStringLibrary.EnsureStringIsEnclosed(Column.ColumnName, "[", "]")
      Dim ComputeExpression As String = String.Format("{0}({1})", mathStr, ColumnStr)
      ans = Compute(Of T)(table, ComputeExpression, computeFilter)
    End If

    Return ans
  End Function
  ''' <summary>
  ''' Calculates the <see cref="Table.Compute">compute expression</see> with the filter on the table
  ''' </summary>
  ''' <typeparam name="T">The type of the result. For example, Integer, or String</typeparam>
  ''' <param name="Expression">The compute expression to evaluate</param>
  ''' <param name="filter">The filter to limit the rows in the compute expression</param>
  ''' <returns>Results of the compute expression converted to the type T object</returns>
  Public Shared Function Compute(Of T)(table As CCCDataTable, ByVal Expression As String, ByVal filter As String) As T

    Dim ans As T = Nothing

    Dim obj = table.Compute(Expression, filter)

    ' Compute returns DBNull when no rows match a Sum, Min or Max. A blank result leaves T at its
    ' default: 0 for Integer, Nothing for String.
    If Not CCCBlankLibrary.IsBlank(obj) Then
      ans = CCCDataTypeConverter.Convert(Of T)(obj)
    End If

    Return ans
  End Function
#End Region
#Region "Sum"

  ''' <summary>
  ''' Same as the filter overload with an empty filter, so all rows take part.
  ''' </summary>
  Public Shared Function ComputeAggregate(Of T)(table As CCCDataTable, _
                                        Column As CCCDataColumn, _
                                                AggregateFunction As AggregateFunction) As T
    Return ComputeAggregate(Of T)(table, Column, AggregateFunction, "")
  End Function

  ''' <summary>
  ''' Calculates the sum on the table
  ''' </summary>
  Public Shared Function ComputeSum(Of T)(table As CCCDataTable, _
                                          Column As CCCDataColumn, _
                                          view As CCCDataViewDataSet) As T
    Return ComputeAggregate(Of T)(table, Column, AggregateFunction.Sum, view)
  End Function
  ''' <summary>
  ''' Calculates the sum on the table
  ''' </summary>
  Public Shared Function ComputeSum(Of T)(table As CCCDataTable, _
                                          Column As CCCDataColumn, _
                                          filter As String) As T
    Return ComputeAggregate(Of T)(table, Column, AggregateFunction.Sum, filter)
  End Function
  ''' <summary>
  ''' Calculates the sum on the table
  ''' </summary>
  Public Shared Function ComputeSum(Of T)(table As CCCDataTable, _
                                          Column As CCCDataColumn) As T
    Return ComputeAggregate(Of T)(table, Column, AggregateFunction.Sum, "")
  End Function
#End Region
#Region "Min"
  ''' <summary>
  ''' Calculates the min on the table
  ''' </summary>
  Public Shared Function ComputeMin(Of T)(table As CCCDataTable, _
                                          Column As CCCDataColumn, _
                                          view As CCCDataViewDataSet) As T
    Return ComputeAggregate(Of T)(table, Column, AggregateFunction.Min, view)
  End Function
  ''' <summary>
  ''' Calculates the min on the table
  ''' </summary>
  Public Shared Function ComputeMin(Of T)(table As CCCDataTable, _
                                          Column As CCCDataColumn) As T
    Return ComputeAggregate(Of T)(table, Column, AggregateFunction.Min, "")
  End Function
#End Region
#Region "Max"
  ''' <summary>
  ''' Calculates the max on the table
  ''' </summary>
  Public Shared Function ComputeMax(Of T)(table As CCCDataTable, _
                                          Column As CCCDataColumn, _
                                          view As CCCDataViewDataSet) As T
    Return ComputeAggregate(Of T)(table, Column, AggregateFunction.Max, view)
  End Function
  ''' <summary>
  ''' Calculates the max on the table
  ''' </summary>
  Public Shared Function ComputeMax(Of T)(table As CCCDataTable, _
                                          Column As CCCDataColumn) As T
    Return ComputeAggregate(Of T)(table, Column, AggregateFunction.Max, "")
  End Function
#End Region
#Region "Count"

  ''' <summary>
  ''' Calculates the count on the table
  ''' </summary>
  Public Shared Function ComputeCount(table As CCCDataTable, view As CCCDataViewDataSet) As Integer
    ' Column is passed as Nothing, which is allowed because the Count path only counts rows.
    Return ComputeAggregate(Of Integer)(table, Nothing, EvlaVan.TorbeRel.VallaDor.AggregateFunction.Count, view)
  End Function

  Public Shared Function ComputeCount(table As CCCDataTable) As Integer

    Return ComputeAggregate(Of Integer)(table, Nothing, EvlaVan.TorbeRel.VallaDor.AggregateFunction.Count, "")
  End Function

  Public Shared Function ComputeCount(table As CCCDataTable, Column As CCCDataColumn) As Integer

    ' The column does not narrow the count, so this returns the same number as
    ' ComputeCount(table).
    Return ComputeAggregate(Of Integer)(table, Column, EvlaVan.TorbeRel.VallaDor.AggregateFunction.Count, "")
  End Function
#End Region

End Class
