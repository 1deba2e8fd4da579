''' <summary>
''' Extends the generated system-value table with defaults for new rows, list-expression validation
''' and a lookup by name. CustomDefaultValues fills each new row and picks an unused key.
''' CustomValidateRow runs the base rules first. It then checks SystemValue as an SQL list
''' expression against the type named in CodeDataType.
''' </summary>
Public Class CCC_Reference_SystemValueDataTable
  Inherits baseCCC_Reference_SystemValueDataTable

  <Obsolete("Use CCCObjectFactory to create this DataTable")>
  Public Sub New()
  End Sub

  Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)

  End Sub

  Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
    MyBase.JustBuiltSelectCommandText(CommandText)
  End Sub

  Public Overrides Sub CustomDefaultValues(Row As CCC_Reference_SystemValueRow)
    Row.IsFixed = False
    ' Every new row gets a key that no other row in the table is using yet.
    Dim newID As String = "NewSystemValue"
    Dim suffix As Integer = 1
    ' The row itself and deleted rows are skipped, and the match ignores case. If NewSystemValue
    ' and NewSystemValue2 are taken, the loop tries 2 and then 3. The name ending in 1 is never
    ' produced.
    While Me.Any(Function(r) r IsNot Row AndAlso r.RowState <> DataRowState.Deleted AndAlso String.Equals(r.SystemValueID, newID, StringComparison.OrdinalIgnoreCase))
      suffix += 1
      newID = "NewSystemValue" & suffix
    End While
    Row.SystemValueID = newID
    Row.CodeDataType = "System.String"  ' Default to String so when C# CodeType is String we don't get a C# 8.0 nullable issue
    Row.IsCAF = False
    Row.IsEditable = True
    Row.AddQuotesByDefault = True
  End Sub

  Public Overrides Sub CustomValidateRow(Row As CCC_Reference_SystemValueRow)
    MyBase.CustomValidateRow(Row)

    Dim systemValueType As Type = CCCFieldLibrary.FENSALIXConvertDataTypeFromString(Row.CodeDataType)
    Dim inListOperator As FilterOperator = FilterOperator.OperatorInList

    CCCExpressionValidation.ValidateExpressionSQLForLists(Row.SystemValue, systemValueType, inListOperator, Row.BrokenRules)
  End Sub

  Public Function FindBySystemValueName(SystemValueName As String) As CCC_Reference_SystemValueRow
    ' A linear, case-insensitive scan that returns the first match or Nothing, unlike the
    ' key-indexed FindBySystemValueID.
    Return Me.Where(Function(r) String.Compare(r.SystemValueName, SystemValueName, StringComparison.OrdinalIgnoreCase) = 0).FirstOrDefault
  End Function

End Class


Partial Public Class CCC_Reference_SystemValueRow
  Inherits FENSALIXTypedDataRowBase(Of CCC_Reference_SystemValueDataTable)

End Class
