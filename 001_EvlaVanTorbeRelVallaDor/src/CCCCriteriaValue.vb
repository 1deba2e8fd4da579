''' <summary>
''' Carries one named criterion's value, operator and display text between the data view's criteria
''' table and callers, and checks required criteria. GetValuesFromCriteria reads table rows into a
''' list, and UpdateCriteriaWithValues writes edited values back to the rows by matching names.
''' ValidateCriteria reports each required entry left blank.
''' </summary>
Public Class CCCCriteriaValue
  Public Property CriteriaName As String
  Public Property [Operator] As FilterOperator
  Public Property Value As String
  Public Property ValueDisplay As String
  Public Property IsRequired As Boolean
  Public Property IsUserEditable As Boolean
  Public Property AdditionExpression1 As String
  Public Property AdditionExpression2 As String

  ''' <summary>
  ''' Rows are matched to values by name, ignoring case. Each row is checked against every value, so
  ''' if two values share a name the later one wins. IsRequired is not written back, and an empty or
  ''' null table is skipped.
  ''' </summary>
  Public Shared Sub UpdateCriteriaWithValues(CriteriaToBeUpdated As CCC_DataView_CriteriaExpressionDataTable, CriteriaValues As List(Of CCCCriteriaValue))
    If CriteriaToBeUpdated IsNot Nothing Then
      If CriteriaToBeUpdated.Rows.Count <> 0 Then
        For Each lngRow As CCC_DataView_CriteriaExpressionRow In CriteriaToBeUpdated.Rows
          For lngLoopv1 = 0 To CriteriaValues.Count - 1
            If String.Equals(CriteriaValues(lngLoopv1).CriteriaName, lngRow.CriteriaName, StringComparison.OrdinalIgnoreCase) Then
              With lngRow
                .Expression2 = CriteriaValues(lngLoopv1).Value
                .Expression2DisplayValues = CriteriaValues(lngLoopv1).ValueDisplay
                ._Operator = CriteriaValues(lngLoopv1).[Operator]
                ' Written values are always stored as hard-coded values, whatever expression type
                ' the row had before.
                .Expression2Type = ColumnType.HardCodedValue
                .IsUserEditable = CriteriaValues(lngLoopv1).IsUserEditable
                .AdditionalExpression1 = CriteriaValues(lngLoopv1).AdditionExpression1
                .AdditionalExpression2 = CriteriaValues(lngLoopv1).AdditionExpression2
              End With
            End If
          Next
        Next
      End If
    End If
  End Sub

  ''' <summary>
  ''' Appends to the given list without clearing it. Null row fields become their defaults, so a
  ''' missing required flag reads as False.
  ''' </summary>
  Public Shared Sub GetValuesFromCriteria(Criteria As CCC_DataView_CriteriaExpressionDataTable, CriteriaValues As List(Of CCCCriteriaValue))
    If Criteria IsNot Nothing Then
      For Each lngRow As CCC_DataView_CriteriaExpressionRow In Criteria.Rows
        Dim lngValue As CCCCriteriaValue = CCCObjectFactory.CreateObject(Of CCCCriteriaValue)()
        lngValue.CriteriaName = lngRow.CriteriaName
        lngValue.Value = lngRow.Expression2
        lngValue.ValueDisplay = lngRow.Expression2DisplayValues
        With lngValue
          .[Operator] = lngRow._Operator.GetValueOrDefault
          .IsRequired = lngRow.IsRequired.GetValueOrDefault
          .IsUserEditable = lngRow.IsUserEditable.GetValueOrDefault
          .AdditionExpression1 = lngRow.AdditionalExpression1
          .AdditionExpression2 = lngRow.AdditionalExpression2
        End With
        CriteriaValues.Add(lngValue)
      Next 'lngRow
    End If
  End Sub

  Public Shared Function ValidateCriteria(CriteriaList As List(Of CCCCriteriaValue)) As CCCBrokenRulesList
    Dim lngResult As CCCBrokenRulesList = CCCObjectFactory.CreateObject(Of CCCBrokenRulesList)()
    For Each lngCriteria As CCCCriteriaValue In CriteriaList
      If lngCriteria.IsRequired Then
        ' Len returns 0 for Nothing as well as for an empty string, so both count as blank. For
        ' example, a required criterion named Region with no value adds the rule "Criteria
        ' 'Region' cannot be left blank".
        If Len(lngCriteria.Value) = 0 Then
          lngResult.Add("Criteria '" & lngCriteria.CriteriaName & "' cannot be left blank", EnforcementLevel.StrictEnforcement)
        End If
      End If
    Next
    Return lngResult
  End Function
End Class
