''' <summary>
''' Cuts each fixed-width line into trimmed fields using the 1-based start position and length of
''' each field definition. Field setup insists that both values exist, so parsing can read them
''' without further checks.
''' </summary>
Public Class CCCFixedWidthFileImportParser
    Inherits CCCbaseTextFileImportParser

    Protected Overrides Sub InitialiseField(ByVal data As CCCDataTable, ByVal fDef As CCC_FileImportDefinition_FieldRow)
        MyBase.InitialiseField(data, fDef)

        ' These checks let ParseFixedWidth use FieldStartPosition.Value and FieldLength.Value
        ' directly.
        CCCCheck.CheckCondition(fDef.FieldStartPosition.HasValue, "FieldStartPosition must be defined for field {0}", fDef.FieldOrder.GetValueOrDefault())
        CCCCheck.CheckCondition(fDef.FieldLength.HasValue, "FieldLength must be defined for field {0}", fDef.FieldOrder.GetValueOrDefault())
    End Sub

    Protected Overrides Sub InitialiseFields(ByVal data As CCCDataTable)
        MyBase.InitialiseFields(data)
    End Sub

    Protected Overrides Function ParseLineTextIntoSeparateStrings(LineText As String, NumberOfColumns As Integer, ByVal rules As CCCBrokenRulesList) As Object()
        Return ParseFixedWidth(LineText, m_FieldDefinitionRows, m_data, m_Cols, rules)
    End Function

    Private Shared Function ParseFixedWidth(ByVal LineText As String, ByVal FieldDefinitionRows As CCC_FileImportDefinition_FieldRow(), ByVal data As CCCDataTable, ByVal cols As List(Of CCCDataColumn), ByVal rules As CCCBrokenRulesList) As String()
        Dim DataRow(cols.Count - 1) As String
        For i As Integer = 0 To FieldDefinitionRows.Length - 1
            Dim fDef As CCC_FileImportDefinition_FieldRow = FieldDefinitionRows(i)
            Dim StartPosition As Integer = fDef.FieldStartPosition.Value
            Dim Length As Integer = fDef.FieldLength.Value
            ' Positions are 1-based: start 5, length 3 reads indexes 4 to 6 and needs a line at
            ' least 5-1+3 = 7 chars long.
            If StartPosition - 1 + Length <= LineText.Length Then
                DataRow(i) = LineText.Substring(StartPosition - 1, Length).Trim
            Else
                ' A short line leaves that element Nothing and reports the zero-based field index
                ' with the 1-based span, here characters 5 to 7.
                rules.Add(String.Format("Field {0} (which should be at located at characters {1} to {2}) cannot be read because the line is not wide enough (Line is only {3} chars wide)", i, fDef.FieldStartPosition.Value, fDef.FieldStartPosition.Value + fDef.FieldLength.Value - 1, LineText.Length))
            End If
        Next
        Return DataRow
    End Function

End Class
