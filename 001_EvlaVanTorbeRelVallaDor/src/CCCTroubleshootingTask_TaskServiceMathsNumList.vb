''' <summary>
''' Checks that _CCC_Maths_NumberList holds exactly the numbers 1 to 65536, each with Dummy set, and
''' reports a strict broken rule otherwise.
''' </summary>
Public Class CCCTroubleshootingTask_TaskServiceMathsNumList
  Inherits CCCBaseTroubleshootingTask

  Public Overrides ReadOnly Property TaskName() As String
    Get
      Return "Check that the table _CCC_Maths_NumberList is populated with the correct data"
    End Get
  End Property

  Protected Overrides Sub ExecuteCore(ByVal Issues As CCCTroubleshootingTaskIssues)


    Dim NumberListData As CCC_Maths_NumberListDataTable = Nothing
    NumberListData = CCCObjectFactory.CreateObject(Of CCC_Maths_NumberListDataTable)()
    Dim dv As CCCDataViewDataSet = Nothing
    dv = CCCDataViewDataSet.CreateDataView(NumberListData)
    dv.Columns.AddAllColumns()
    dv.SortOrders.SetColumnSortOrder(SortDirection.Ascending, NumberListData.NumberColumn)

    NumberListData.RowLoadLimit = Nothing
    NumberListData.TableAdapter.Load(NumberListData, dv)

    Dim ContainsUnexpectedData As Boolean = False

    ' Count = Nothing compares with 0, so this is the empty-table case.
    If (NumberListData.Count = Nothing) Then
      Issues.BrokenRules.Add("The table _CCC_Maths_NumberList is empty scheduled tasks will not execute as expected", EnforcementLevel.StrictEnforcement)
    Else
      ' 256 * 256 is 65536; any other row count is flagged without checking values.
      If (NumberListData.Count <> 256 * 256) Then
        ContainsUnexpectedData = True
      Else
        For I As Integer = 1 To 256 * 256

          Dim Row As CCC_Maths_NumberListRow = NumberListData(I - 1)
          ' Stops at the first mismatch, for example a gap where row index 4 holds 6 instead of 5.
          If (Row.Number.Value <> I) OrElse (Row.Dummy.Value = False) Then
            ContainsUnexpectedData = True
            Exit For
          Else
            ' Cancellation is polled every 100 rows; a cancelled scan leaves
            ' ContainsUnexpectedData false, so no issue is added.
            If (I Mod 100 = 0) Then
              If (Me.GetShouldCancelTask() = True) Then Exit For
            End If
          End If
        Next
      End If

      If (ContainsUnexpectedData = True) Then
        Issues.BrokenRules.Add("The table _CCC_Maths_NumberList does not have the correct data so scheduled tasks may not execute as expected", EnforcementLevel.StrictEnforcement)
      End If
    End If

  End Sub

End Class
