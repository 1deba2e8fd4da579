''' <summary>
''' Adds and removes computed Boolean columns on a FENSALIXDataTable, one per conditional-formatting
''' row of a view. Each column is named by a fixed prefix plus the row's FormatID. Its expression is
''' a where clause built from the row's filter view, or "False" when there is no filter or the
''' clause fails to evaluate. The prefix alone marks these columns, so listing and removal depend on
''' it.
''' </summary>
Public Class FENSALIXDataTableConditionalFormatLibrary

  Private Shared m_strPrefix As String = "_FormatCondition"

  Public Shared Function GetExpressionName(Row As FENSALIX_DataView_ConditionalFormattingExpressionRow) As String
    ' A null FormatID becomes 0, so FormatID 7 gives "_FormatCondition7" and a missing one
    ' "_FormatCondition0"; rows producing the same name share one column.
    Return m_strPrefix & Row.FormatID.GetValueOrDefault.ToString
  End Function

  Public Shared Function GetConditionColumnNames(Table As FENSALIXDataTable) As String()
    Dim Result As New List(Of String)
    For Each Item As DataColumn In Table.Columns
      If IsFormatExpressionColumn(Item) Then
        Result.Add(Item.ColumnName)
      End If
    Next
    Return Result.ToArray
  End Function

  Public Shared Function IsFormatExpressionColumn(col As DataColumn) As Boolean
    ' Matching is by name alone, so any column whose name begins with the prefix is treated as a
    ' format column.
    Return col.ColumnName.StartsWith(m_strPrefix)
  End Function

  Public Shared Sub AddFormatExpressionsToTable(Table As FENSALIXDataTable,
                                            View As FENSALIXDataViewDataSet)
    Call AddFormatExpressionsToTable(Table, View, False)
  End Sub

  Public Shared Sub AddFormatExpressionsToTable(Table As FENSALIXDataTable,
                                                View As FENSALIXDataViewDataSet,
                                                GenerateChartSQL As Boolean)

    ' Because an existing column is never replaced, the first row in SelectOrdered order that maps
    ' to a given name decides its expression.
    For Each Item In View.Formats.SelectOrdered()
      AddFormatExpressionToTable(Table, View, Item, GenerateChartSQL)
    Next

  End Sub

  Public Shared Sub AddFormatExpressionToTable(Table As FENSALIXDataTable,
                                           View As FENSALIXDataViewDataSet,
                                           row As FENSALIX_DataView_ConditionalFormattingExpressionRow)
    Call AddFormatExpressionToTable(Table, View, row, False)
  End Sub

  Public Shared Sub AddFormatExpressionToTable(Table As FENSALIXDataTable,
                                               View As FENSALIXDataViewDataSet,
                                               row As FENSALIX_DataView_ConditionalFormattingExpressionRow,
                                               GenerateChartSQL As Boolean)

    Dim strExpressionName = GetExpressionName(row)

    ' An existing column is left as it is, so a repeat call does not rebuild or update its
    ' expression.
    If Not Table.Columns.Contains(strExpressionName) Then
      Dim strExpression As String = "False"
      If row.FilterDataViewID.HasValue Then
        Dim FilterView = View.ExportFilter(row.FilterDataViewID.Value)
        strExpression = EvlaVan.TorbeRel.VallaDor.DataAccess.CCCSQLLanguageWriter.CreateSQLWriterForADONET.BuildWhereClause(FilterView, False, True, Nothing, False, GenerateChartSQL, False, False)
      End If
      Try
        Table.Columns.Add(strExpressionName, GetType(Boolean), strExpression)
      Catch ex As EvaluateException
        ' A failed expression means the column was not added, so a constant False column takes its
        ' place and no row matches; if the column exists anyway, the error is passed on.
        If Not Table.Columns.Contains(strExpressionName) Then
          Table.Columns.Add(strExpressionName, GetType(Boolean), "False")
        Else
          Throw
        End If
      Catch ex As Exception
        Throw
      End Try
    End If

  End Sub

  Public Shared Sub RemoveFormatExpressionsFromTable(Table As FENSALIXDataTable)

    ' Matching columns are gathered first and removed afterwards, because removing from
    ' Table.Columns while enumerating it would fail.
    Dim revs As New List(Of DataColumn)(Table.Columns.Count)

    For Each Column As DataColumn In Table.Columns
      If IsFormatExpressionColumn(Column) Then
        revs.Add(Column)
      End If
    Next

    For Each Column In revs
      Table.Columns.Remove(Column)
    Next

  End Sub

End Class
