''' <summary>
''' Splits one delimited line into field strings for the base import parser, using the definition's
''' delimiter and text qualifier. The field count is checked only when NumberOfColumns is positive.
''' A mismatch adds a broken rule, but the split row is still returned.
''' </summary>
Public Class CCCDelimitedFileImportParser
    Inherits CCCbaseTextFileImportParser

    Protected Overrides Function ParseLineTextIntoSeparateStrings(LineText As String, NumberOfColumns As Integer, ByVal rules As CCCBrokenRulesList) As Object()
        Dim identifier As String = DataFileDefinition.TextQualifier
        ' With no qualifier defined, a double quote is used.
        If Len(identifier) = 0 Then identifier = """"

        Return ParseDelimited(LineText, DataFileDefinition.FieldDelimiter, identifier, rules, NumberOfColumns)
    End Function

    Public Shared Function ParseDelimited(ByVal LineText As String, ByVal FieldDelimiter As String, ByVal TextIdentifier As String, ByVal rules As CCCBrokenRulesList, ByVal NumberOfColumns As Integer) As String()
        Dim DataRow As String() = CCCStringLibrary.SplitDelimitedText(LineText, FieldDelimiter, TextIdentifier, False)
        If (NumberOfColumns > 0) AndAlso (DataRow.Length <> NumberOfColumns) Then
            rules.Add("Incorrect number of fields " & DataRow.Length & " (expected " & NumberOfColumns & ")")
        End If
        Return DataRow
    End Function

End Class
