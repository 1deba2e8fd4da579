#Region "CCCbaseTextFileImportParser"

''' <summary>
''' Base for parsers that split a line of text into column values and store them as a row.
''' </summary>
Public MustInherit Class CCCbaseTextFileImportParser
    Inherits CCCbaseImportParser

#Region " Member Variables "

#End Region

#Region " Properties "

#End Region

#Region " Methods "

    ''' <summary>Parses a line of text</summary>
    ''' <param name="LineText">The line of text to parse</param>
    ''' <returns>A string array of all the values on the line parsed in order</returns>
    ''' <remarks>Throws an error if the line could not be parsed</remarks>
    Protected MustOverride Function ParseLineTextIntoSeparateStrings(ByVal LineText As String, ByVal NumberOfColumns As Integer, ByVal rules As CCCBrokenRulesList) As Object()

    ''' <summary>
    ''' This method can be overridden so that a more complex logic can be applied to reject lines
    ''' </summary>
    Public Overridable Function CanParseThisLine(ByVal LineOfText As String) As Boolean
        ' The default accepts every line.
        Return True
    End Function

    ''' <summary>Converts the passed line into the passed data set</summary>
    ''' <param name="LineText">The line to parse</param>
    ''' <param name="lineNumber">The line number of the line to be parsed</param>
    ''' <param name="UniqueFileID">The ID of the File the data came from (used to uniquely identify each batch of imports)</param>
    ''' <returns>Any rules broken during this converion.</returns>
    Public Overridable Function ParseLineTextIntoDataTable(ByVal LineText As String, ByVal lineNumber As Integer, ByVal UniqueFileID As Guid) As CCCBrokenRulesList
        ' Initialise must have set m_data and the columns before any line is parsed.
        CCCCheck.CheckCondition(m_Initialised, "Initialise must have been run successfully before calling this method")
        CCCCheck.CheckCondition(m_data IsNot Nothing, "DataTable to import data into is Nothing (Initialise method may not have been run)")

        Dim rules As New CCCBrokenRulesList(Me.GetUserProps())

        Dim strColumns() As Object
        Dim intNumOfColumns As Integer

        intNumOfColumns = m_Cols.Count

        If DataFileDefinition.IncludesRowHeader.GetValueOrDefault() AndAlso lineNumber = 1 Then
            ' do nothing, it's a header line
        ElseIf Len(LineText) = 0 Then
            ' don't allow empty lines
            rules.Add("An extra blank line was in the file at line " + lineNumber.ToString() + " this line has not been imported", EnforcementLevel.WarningEnforcement)
        Else

            'Cut the line up into a string for each column
            strColumns = ParseLineTextIntoSeparateStrings(LineText, intNumOfColumns, rules)


            ' If we suceessfully parsed we add that to our dataset
            If rules.IsAllValid Then
                StoreRow(strColumns, rules, UniqueFileID, lineNumber, LineText)
            End If

        End If

        Return rules
    End Function

#End Region

End Class

#End Region
