''' <summary>
''' Moves filter conditions between a simple list and the data view's filter table.
''' ImportFilterToDataViewDataSet appends one table row per list entry, converting each field and
''' marking the row user editable. AddFilterToList rebuilds a list from the table's non-deleted,
''' user-editable rows, so rows imported earlier come back out.
''' </summary>
Public Class CCCFilterValue
  Public Property FilterName As String
  Public Property ExpressionAndOr As LogicAndOr
  Public Property StartBrackets As String
  Public Property EndBrackets As String
  Public Property [Operator] As FilterOperator
  Public Property Value As Object

  Public Shared Sub ImportFilterToDataViewDataSet(FilterTable As CCC_DataView_FilterExpressionDataTable, ListOfFilter As List(Of CCCFilterValue))
    ' A null table is ignored. Otherwise rows are appended in list order, and existing rows stay
    ' in place.
    If FilterTable IsNot Nothing Then
      Dim lngNewFilterRow As CCC_DataView_FilterExpressionRow
      For Each lngFilterValue As CCCFilterValue In ListOfFilter
        lngNewFilterRow = FilterTable.NewRow
        With lngNewFilterRow
          .Expression1 = CCCDataTypeConverter.Convert(Of String)(lngFilterValue.FilterName)
          .Expression2 = CCCDataTypeConverter.Convert(Of String)(lngFilterValue.Value)
          .ExpressionAndOr = CCCDataTypeConverter.Convert(Of LogicAndOr)(lngFilterValue.ExpressionAndOr)
          .StartBrackets = CCCDataTypeConverter.Convert(Of String)(lngFilterValue.StartBrackets)
          .EndBrackets = CCCDataTypeConverter.Convert(Of String)(lngFilterValue.EndBrackets)
          ._Operator = CCCDataTypeConverter.Convert(Of FilterOperator)(lngFilterValue.[Operator])
          .IsUserEditable = True
        End With
        FilterTable.Rows.Add(lngNewFilterRow)
      Next
    End If
  End Sub

  ''' <summary>
  ''' ByRef lets the method hand back a new list when the caller passes Nothing. An existing list is
  ''' cleared, so the result replaces its earlier contents. A null data set leaves the list
  ''' untouched.
  ''' </summary>
  Public Shared Sub AddFilterToList(ByRef FilterList As List(Of CCCFilterValue), Filter As CCCDataViewDataSet)
    If Filter IsNot Nothing Then
      If FilterList Is Nothing Then
        FilterList = CCCObjectFactory.CreateObject(Of List(Of CCCFilterValue))()
      Else
        FilterList.Clear()
      End If
      Dim lngNewFilterListValue As CCCFilterValue
      For Each lngFilterRow As CCC_DataView_FilterExpressionRow In Filter.Filters.Rows
        If lngFilterRow.RowState <> DataRowState.Deleted Then
          ' Together with the next check, only rows whose flag is explicitly True are copied. With
          ' flags True, False and Nothing, just the first row is added.
          If lngFilterRow.IsUserEditable.HasValue = False OrElse lngFilterRow.IsUserEditable.GetValueOrDefault = True Then
            If lngFilterRow.IsUserEditable.HasValue Then
              lngNewFilterListValue = CCCObjectFactory.CreateObject(Of CCCFilterValue)()
              With lngNewFilterListValue
                .FilterName = lngFilterRow.Expression1
                .Value = lngFilterRow.Expression2
                .[Operator] = lngFilterRow._Operator
                .ExpressionAndOr = lngFilterRow.ExpressionAndOr
                .StartBrackets = lngFilterRow.StartBrackets
                .EndBrackets = lngFilterRow.EndBrackets
                FilterList.Add(lngNewFilterListValue)
              End With
            End If
          End If
        End If
      Next
    End If
  End Sub
End Class
