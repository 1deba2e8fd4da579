Imports System.Data.OleDb
Imports System.Text

Public Class CCCOLEDBImportParser
    Inherits CCCbaseImportParser

    Public Sub New()

    End Sub



    ''' <summary>
    ''' Parses a line of text in this file and into its field values and returns a string which shows what the line is 
    ''' (as close as possible with original) which is used in error messages to show what issue is occuring and which line the issue has occured on.
    ''' It is recommended to surround the calling of this function with a Try Catch with no exception handling, in case there is a corrupt line in a file. 
    ''' In any case it will always return a readable value. 
    ''' (NOTE this function should never fail - only exceptions due to coding errors may occur in this routine, which must be avoided at all costs!)
    ''' </summary>
    ''' <param name="rdr"></param>
    ''' <param name="rowNumber"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetLineTextForRow(ByVal rdr As System.Data.OleDb.OleDbDataReader, ByVal OLEDBReaderColumnInfo As CCCOLEDBReaderColumnInfo, ByVal rowNumber As Integer) As String
        ' A Nothing reader throws before the Try, outside the placeholder fallback.
        CCCCheck.CheckNotNothing(rdr, "OleDbDataReader")

        Dim Values As Object()
        Dim BR As New CCCBrokenRulesList

        Try
            ' BR is local and discarded. It only decides whether the text or the placeholder is
            ' returned.
            Values = ParseLineTextIntoSeparateStrings(rdr, OLEDBReaderColumnInfo, rowNumber, BR)
            If BR.IsAllValid() Then Return GetLineTextForRow(Values)
            Return "(Line text not available)"
        Catch ex As Exception
            'This function should never fail
            CCCOperationCanceller.ReThrowIfExceptionIsOperationCancelledException(ex)
            Return "(Line text not available)"
        End Try

    End Function

    Protected Overridable Function GetLineTextForRow(ByVal values() As Object) As String
        ' Returns Nothing, not "", when there are no field definitions.
        If values Is Nothing OrElse values.Length = 0 Then Return Nothing
        Dim sb As New StringBuilder()

        For Each value As Object In values
            ' A comma goes before every value and the leading one is dropped. {1, Nothing, "A"} gives "1,,A",
            ' and {Nothing, "A"} gives ",A". DBNull values print as empty and are treated the same way.
            sb.Append(",")
            If Not value Is Nothing Then sb.Append(value.ToString)
        Next

        Dim str As String = sb.ToString(1, sb.Length - 1)

        Return str
    End Function


    ''' <summary>
    ''' Parses the line of text passed in into the fields specified.
    ''' For every field specified it checks the required data and tries to extracts it from the data row passed in.
    ''' Validates that all required data is present and that there are no inconsistencies and adds broken rules to the brokenrules list passed in if there are issues with this line of text.
    ''' Correctly parses all fields, including those which may have linebreaks in their text, ie fields surrounded by double-quotes which may have unquoted double-quotes inside them and/or carriage returns and line-feeds.
    ''' It is recommended to surround the calling of this function with a Try Catch with no exception handling, in case there is a corrupt line in a file. 
    ''' In any case it will always return a broken rule if there was a failure. (NOTE this function should never fail - only exceptions due to coding errors may occur in this routine, which must be avoided at all costs!)
    ''' 
    ''' It then imports the row into m_data (which must be initialised before calling this function)
    ''' 
    ''' </summary>
    ''' <param name="rdr"></param>
    ''' <param name="rowNumber"></param>
    ''' <param name="UniqueFileID">File ID which uniquely identifies this file - this is stored in the __RowHeader column in the row (provides a link back to the source file and location, so it can easily be found)</param>
    ''' <returns>Broken rules found if row is badly formed or has invalid data in it</returns>
    ''' <remarks>CONSIDER optimising - this function may be slow for large files (if it is the bottleneck - so far it doesn't appear to be)</remarks>
    Public Overridable Function ParseLineTextIntoDataTable(ByVal rdr As System.Data.OleDb.OleDbDataReader, ByVal OLEDBReaderColumnInfo As CCCOLEDBReaderColumnInfo, ByVal rowNumber As Integer, ByVal UniqueFileID As System.Guid) As CCCBrokenRulesList
        ' Both preconditions throw rather than adding rules, since they come from call order, not
        ' from row data.
        CCCCheck.CheckCondition(m_Initialised, "Initialise must have been run successfully before calling this method")
        CCCCheck.CheckCondition(Not m_data Is Nothing, "DataTable to import data into is Nothing (Initialise method may not have been run)")

        Dim BrokenRules As New CCCBrokenRulesList

        Dim ColsInFile As Integer = m_Cols.Count
        'Parse the row into a vals array
        Dim vals As Object() = ParseLineTextIntoSeparateStrings(rdr, OLEDBReaderColumnInfo, rowNumber, BrokenRules)

        ' The row is stored only when parsing added no rule that IsAllValid rejects. Otherwise
        ' only the rules are returned.
        If BrokenRules.IsAllValid Then
            Dim rowAsString As String = GetLineTextForRow(vals)

            StoreRow(vals, BrokenRules, UniqueFileID, rowNumber, rowAsString)
        End If

        Return BrokenRules
    End Function


    ''' <summary>
    ''' Parses a line of text and returns the values as an object array and updates the brokenrules passed in. (Only adds to the brokenrules - so the Brokenrules can be already populated)
    ''' Takes the values from the m_fieldList (so requires the datasource and field definitions to have been initialised before calling)
    ''' The function should never fail. It handles badly formed lines and adds broken rules.
    ''' </summary>
    ''' <param name="rdr"></param>
    ''' <param name="rowNumber"></param>
    ''' <param name="rules"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function ParseLineTextIntoSeparateStrings(ByVal rdr As OleDbDataReader, ByVal OLEDBReaderColumnInfo As CCCOLEDBReaderColumnInfo, ByVal rowNumber As Integer, ByVal rules As CCCBrokenRulesList) As Object()
        ' One slot per field definition, in definition order, whatever order the source columns
        ' are in.
        Dim vals(m_FieldDefinitionRows.Length - 1) As Object
        For i = 0 To m_FieldDefinitionRows.Length - 1
            Dim FileInfoRow As CCC_FileImportDefinition_FieldRow = m_FieldDefinitionRows(i)
            Dim OLEDBColumn As String = FileInfoRow.OLEDBColumnName
            Dim ColumnNameDestination As String = FileInfoRow.DataSourceColumnName
            ' A Nothing IsRequiredField counts as optional.
            Dim blnIsRequiredField As Boolean = FileInfoRow.IsRequiredField.GetValueOrDefault()

            ' Blank names add a rule but the loop goes on. A blank OLEDBColumn then also fails
            ' DoesColumnExist.
            If Len(Trim(OLEDBColumn)) = 0 Then rules.Add("No Database source Column specified in the field list", EnforcementLevel.StrictEnforcement)
            If Len(Trim(ColumnNameDestination)) = 0 Then rules.Add("No destination column specified in the field list", EnforcementLevel.StrictEnforcement)


            Dim ColumnValue As Object = Nothing

            ' Checked against the column list first, so a missing optional column gives Nothing
            ' without raising an exception from GetOrdinal.
            Dim ColExists As Boolean = OLEDBReaderColumnInfo.DoesColumnExist(OLEDBColumn)
            Try
                If ColExists Then
                    ColumnValue = rdr.GetValue(rdr.GetOrdinal(OLEDBColumn))
                Else
                    If blnIsRequiredField Then rules.Add(String.Format("The Database Source Column '{0}' does not exist", OLEDBColumn), EnforcementLevel.StrictEnforcement)
                End If
            Catch ex As Exception
                ' Any read failure is reported as a missing column at StrictEnforcement, even for
                ' optional fields. The rule is added before cancellation is rethrown.
                rules.Add(String.Format("The Database Source Column '{0}' does not exist", OLEDBColumn), EnforcementLevel.StrictEnforcement)
                CCCOperationCanceller.ReThrowIfExceptionIsOperationCancelledException(ex)
            End Try

            'Add the column value to the val.
            vals(i) = ColumnValue
        Next

        Return vals

    End Function

End Class
