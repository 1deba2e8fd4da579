Imports System.Text.RegularExpressions
Imports System.Math

''' <summary>
''' Supplies a set of Check functions that all debug after the function is called.
''' </summary>
Public Class CCCCheck

#Region "check() functions"

  ''' <summary>
  ''' Check a condition, that was calculated already
  ''' </summary>
  ''' <param name="Condition">The condition result</param>
  ''' <param name="ConditionDescription">the description of the condition</param>
  ''' <remarks>Throws an exception if the condition is not met</remarks>
  <Diagnostics.DebuggerStepThrough()>
  Public Shared Sub CheckCondition(ByVal Condition As Boolean, ByVal ConditionDescription As String)

    ' Check if the result of the condition is false
    CCCCheck.CheckCondition(Condition, CType(Nothing, Exception), ConditionDescription)
  End Sub

  ''' <summary>
  ''' Check a condition, that was calculated already
  ''' </summary>
  ''' <param name="Condition">The condition result</param>
  ''' <param name="ConditionDescriptionWithFormat">the description of the condition that has a format</param>
  ''' <remarks>Throws an exception if the condition is not met</remarks>
  <Diagnostics.DebuggerStepThrough()>
  Public Shared Sub CheckCondition(ByVal Condition As Boolean, _
                                   ByVal ConditionDescriptionWithFormat As String, _
                                   ByVal ParamArray ConditionFormatArgs() As Object)

    CCCCheck.CheckCondition(Condition, CType(Nothing, Exception), ConditionDescriptionWithFormat, ConditionFormatArgs)
  End Sub

  ''' <summary>
  ''' Check a condition, that was calculated already
  ''' </summary>
  ''' <param name="Condition">The condition result</param>
  ''' <param name="ExceptionToThrow">The exception to throw if the condition fails</param>
  ''' <param name="ConditionDescriptionWithFormat">the description of the condition that has a format</param>
  ''' <remarks>Throws an exception if the condition is not met</remarks>
  <Diagnostics.DebuggerStepThrough()>
  Public Shared Sub CheckCondition(ByVal Condition As Boolean, _
                                   ByVal ExceptionToThrow As Exception, _
                                   ByVal ConditionDescriptionWithFormat As String, _
                                   ByVal ParamArray ConditionFormatArgs() As Object)

    ' Check if the result of the condition is false
    If Condition = False Then
      ' A supplied exception takes precedence and is thrown as is. The formatted description is
      ' then never built.
      If ExceptionToThrow IsNot Nothing Then
        Throw ExceptionToThrow
      End If

      ' Braces in the description are read as format items even when no arguments are passed, so
      ' literal braces must be doubled.
      Throw New CCCTechnicalException(String.Format("The application's internal validation has failed the check condition: {0} - '{1}'", vbCrLf, String.Format(ConditionDescriptionWithFormat, ConditionFormatArgs)))

    End If

  End Sub

  ''' <summary>
  ''' Checks that the text matches the pattern supplied.
  ''' </summary>
  ''' <param name="Text">The text to check the pattern against</param>
  ''' <param name="RegExPattern">The regular expression pattern to check</param>
  <Diagnostics.DebuggerStepThrough()>
  Public Shared Sub CheckMatches(ByVal Text As String, ByVal RegExPattern As String)

    ' Ignores case and succeeds on a match anywhere in Text unless the pattern is anchored.
    CCCCheck.CheckCondition(Regex.Match(Text, RegExPattern, RegexOptions.IgnoreCase).Success, "Text does not match required pattern '{0}'", RegExPattern)

  End Sub

  ''' <summary>
  ''' Checks that the text does not match the pattern supplied.
  ''' </summary>
  ''' <param name="Text">The text to NOT check the pattern against</param>
  ''' <param name="RegExPattern">The regular expression pattern to check</param>
  <Diagnostics.DebuggerStepThrough()>
  Public Shared Sub CheckNotMatches(ByVal Text As String, ByVal RegExPattern As String)

    CCCCheck.CheckCondition(Regex.Match(Text, RegExPattern, RegexOptions.IgnoreCase).Success = False, "Text matches an invalid pattern '{0}'", RegExPattern)

  End Sub
  ''' <summary>
  ''' Checks that the text contains the value
  ''' </summary>
  ''' <param name="Text">The text to check</param>
  ''' <param name="ContainsValue">The value to find</param>
  <Diagnostics.DebuggerStepThrough()>
  Public Shared Sub CheckContains(Text As String, ContainsValue As String)
    ' Ordinal substring search that ignores case. Text must not be Nothing.
    CCCCheck.CheckCondition(Text.IndexOf(ContainsValue, StringComparison.OrdinalIgnoreCase) >= 0, _
                            "'{0}' should contain text '{1}'", Text, ContainsValue)
  End Sub
  ''' <summary>
  ''' Checks that the text contains the value
  ''' </summary>
  ''' <param name="Text">The text to check</param>
  ''' <param name="ContainsValue">The value to find</param>
  ''' <param name="TextName">The name of the text to check</param>
  <Diagnostics.DebuggerStepThrough()>
  Public Shared Sub CheckContains(Text As String, ContainsValue As String, TextName As String)
    CCCCheck.CheckCondition(Text.IndexOf(ContainsValue, StringComparison.OrdinalIgnoreCase) >= 0, _
                            "'{0}' should contain text '{1}'", TextName, ContainsValue)
  End Sub
  ''' <summary>
  ''' Checks that one of the texts contain the value
  ''' </summary>
  ''' <param name="ListOfTexts">A list of texts to check</param>
  ''' <param name="ContainsValue">The value to find</param>
  ''' <param name="TextName">The name of the text to check</param>
  <Diagnostics.DebuggerStepThrough()>
  Public Shared Sub CheckContains(ListOfTexts As IEnumerable(Of String), ContainsValue As String, Optional TextName As String = "")

    ' Unlike the single-text overloads, an item must equal the value as a whole, ignoring case. A
    ' substring is not enough.
    Dim fit = ListOfTexts.Where(Function(txt) txt.Equals(ContainsValue, StringComparison.OrdinalIgnoreCase))

    If Len(TextName) = 0 Then
      ' With no name given, the collection's own ToString text names it in the message.
      TextName = ListOfTexts.ToString
    End If

    CCCCheck.CheckCondition(fit.Count > 0, _
                            "'{0}' should contain text '{1}'", TextName, ContainsValue)
  End Sub
  ''' <summary>
  ''' Checks that the text does not contain the value
  ''' </summary>
  ''' <param name="Text">The text to NOT check</param>
  ''' <param name="ContainsValue">The value to find</param>
  <Diagnostics.DebuggerStepThrough()>
  Public Shared Sub CheckNotContains(Text As String, ContainsValue As String)
    CCCCheck.CheckCondition(Text.IndexOf(ContainsValue, StringComparison.OrdinalIgnoreCase) < 0, _
                            "'{0}' should not contain text '{1}'", Text, ContainsValue)
  End Sub
  ''' <summary>
  ''' Checks that the text does not contain the value
  ''' </summary>
  ''' <param name="Text">The text to check</param>
  ''' <param name="ContainsValue">The value to find</param>
  ''' <param name="TextName">The name of the text to check</param>
  <Diagnostics.DebuggerStepThrough()>
  Public Shared Sub CheckNotContains(Text As String, ContainsValue As String, TextName As String)
    CCCCheck.CheckCondition(Text.IndexOf(ContainsValue, StringComparison.OrdinalIgnoreCase) < 0, _
                            "'{0}' should not contain text '{1}'", TextName, ContainsValue)
  End Sub
  ''' <summary>
  ''' Checks that none of the texts contain the value
  ''' </summary>
  ''' <param name="ListOfTexts">A list of texts to NOT check</param>
  ''' <param name="ContainsValue">The value to find</param>
  ''' <param name="TextName">The name of the texts to check</param>
  <Diagnostics.DebuggerStepThrough()>
  Public Shared Sub CheckNotContains(ListOfTexts As IEnumerable(Of String), ContainsValue As String, Optional TextName As String = "")

    ' Whole-item match, ignoring case, as in CheckContains.
    Dim fit = ListOfTexts.Where(Function(txt) txt.Equals(ContainsValue, StringComparison.OrdinalIgnoreCase))
    If Len(TextName) = 0 Then
      TextName = ListOfTexts.ToString
    End If

    CCCCheck.CheckCondition(fit.Count <= 0, _
                            "'{0}' should not contain text '{1}'", TextName, ContainsValue)
  End Sub
  ''' <summary>
  ''' Checks that the value is Not Blank
  ''' </summary>
  ''' <param name="Value">The value to check</param>
  ''' <param name="ValueName">The name of the value, to be added to the error message</param>
  <Diagnostics.DebuggerStepThrough()>
  Public Shared Sub CheckNotBlank(ByVal Value As String, ByVal ValueName As String)
    ' Check that the Value is not blank

    If Len(Value) = 0 Then
      ' Len of Nothing is 0, so Nothing counts as blank here.
      CCCCheck.CheckCondition(False, "'{0}' should not be blank", ValueName)
    End If

  End Sub
  ''' <summary>
  ''' Checks that the value is Blank
  ''' </summary>
  ''' <param name="Value">The value to check</param>
  ''' <param name="ValueName">The name of the value, to be added to the error message</param>
  <Diagnostics.DebuggerStepThrough()>
  Public Shared Sub CheckBlank(ByVal Value As String, ByVal ValueName As String)
    ' Check that the Value is blank

    If Len(Value) > 0 Then
      ' Nothing counts as blank and passes.
      CCCCheck.CheckCondition(False, "'{0}' should be blank", ValueName)
    End If

  End Sub
  ''' <summary>
  ''' Checks that the value is Equal to the expected value
  ''' </summary>
  ''' <param name="ExpectedValue">The Expected Value to be checked against</param>
  ''' <param name="ActualValue">The Actual Value to check</param>
  ''' <param name="ValueName">The Name of the Value to be added to the error message</param>
  <Diagnostics.DebuggerStepThrough()>
  Public Shared Sub CheckEquals(ByVal ExpectedValue As String, ByVal ActualValue As String, ByVal ValueName As String)

    ' Replace any nothings with string.empty
    If ExpectedValue Is Nothing Then
      ExpectedValue = String.Empty
    End If
    If ActualValue Is Nothing Then
      ActualValue = String.Empty
    End If

    ' First fix the strings
    ExpectedValue = CCCStringLibrary.FixString(ExpectedValue)
    ActualValue = CCCStringLibrary.FixString(ActualValue)

    ' Comparison ignores case. Nothing on either side has already become an empty string, so
    ' Nothing and empty are equal.
    If Not ExpectedValue.Equals(ActualValue, StringComparison.OrdinalIgnoreCase) Then

      ' If our string is over 30 characters then let's not check entire string (a bit silly)
      ' but show on where they differ
      If Len(ExpectedValue) > 30 Then

        ' Check if lengths differ
        If Len(ExpectedValue) = Len(ActualValue) Then
          ' Position-by-position reporting is used only when the expected value is longer than 30
          ' characters and both lengths are the same.
          Dim intDifferenceStart As Integer? = Nothing

          ' They are of equal length - so let's find out where they differ
          For index As Integer = 0 To ExpectedValue.Length - 1
            If ActualValue.Length <= index Then
              If intDifferenceStart IsNot Nothing Then
                ' We have started to find differences
                ' but we have reached the end of the Actual string
                ' so check the last bit of the string and exit the loop
                StringNotMatching(ExpectedValue, ActualValue, ValueName, index, intDifferenceStart.Value)
              End If
            Else
              ' Check the characters
              If Not String.Equals(ExpectedValue(index), ActualValue(index), StringComparison.OrdinalIgnoreCase) Then
                ' The characters do not match
                If intDifferenceStart Is Nothing Then
                  ' This is the first difference - so store the beginning of the difference
                  intDifferenceStart = index
                End If

                ' A run of differences is cut off once it reaches 50 characters past its start, so
                ' the report shows at most that much.
                If intDifferenceStart IsNot Nothing AndAlso index >= intDifferenceStart.Value + 50 Then
                  ' We have found the start of a difference and we continue for 50 characters
                  ' so we have found the entire extent of the difference
                  ' Check the last bit of the string and exit the loop
                  StringNotMatching(ExpectedValue, ActualValue, ValueName, index, intDifferenceStart.Value)
                End If

              Else
                ' Both characters are matching
                If intDifferenceStart IsNot Nothing Then
                  ' we have found a difference so we need to check it

                  StringNotMatching(ExpectedValue, ActualValue, ValueName, index, intDifferenceStart.Value)

                End If

              End If
            End If
          Next

          If intDifferenceStart IsNot Nothing Then
            ' The difference runs to the end of the string
            StringNotMatching(ExpectedValue, ActualValue, ValueName, ExpectedValue.Length, intDifferenceStart.Value)
          End If

          Return

        End If

      End If

      ' Short values, or values of different lengths, fail here with both full values in the
      ' message.
      CCCCheck.CheckCondition(False, "Value of '{2}' is not valid: '{1}' (Expected to equal '{0}')", ExpectedValue, ActualValue, ValueName)

    End If

  End Sub
  ''' <summary>
  ''' Checks that 2 strings are Not Equal
  ''' </summary>
  ''' <param name="ExpectedValue">The Expected Value to be checked against</param>
  ''' <param name="ActualValue">The Actual Value to check</param>
  ''' <param name="ValueName">The Name of the Value to be added to the error message</param>
  ''' <param name="intDifferenceStart">The Start Index of the Difference</param>
  ''' <param name="intDifferenceEnd">The End Index of the Difference</param>
  Private Shared Sub StringNotMatching(ByVal ExpectedValue As String, ByVal ActualValue As String, ByVal ValueName As String, ByVal intDifferenceEnd As Integer, ByVal intDifferenceStart As Integer)
    ' The end index comes before the start in this signature. With start 40 and end 45, the
    ' differing parts are the five characters from position 40 of each string.
    Dim ExpectedValueDifferencePart As String = ExpectedValue.Substring(intDifferenceStart, intDifferenceEnd - intDifferenceStart)
    Dim ActualValueDifferencePart As String = ActualValue.Substring(intDifferenceStart, intDifferenceEnd - intDifferenceStart)


    ' Ten characters of context are shown on either side. Start 40 and end 45 show positions 30 to
    ' 55 of the actual value, clamped to 0 and to its length.
    Dim intDisplayDifferenceStart As Integer = intDifferenceStart - 10
    Dim intDisplayDifferenceEnd As Integer = intDifferenceEnd + 10

    If intDisplayDifferenceStart < 0 Then intDisplayDifferenceStart = 0
    If intDisplayDifferenceEnd > Len(ActualValue) Then intDisplayDifferenceEnd = Len(ActualValue)
    Dim ActualValueDifferenceDisplay As String = ActualValue.Substring(intDisplayDifferenceStart, intDisplayDifferenceEnd - intDisplayDifferenceStart)

    CCCCheck.CheckCondition(False, _
                            "Value of '{2}' is not valid starting at character position {3}: '{1}' (Expected to equal '{0}')   Area of difference: {4}", _
                            ExpectedValueDifferencePart, ActualValueDifferencePart, ValueName, _
                            intDifferenceStart, _
                            ActualValueDifferenceDisplay)
  End Sub

  ''' <summary>
  ''' Checks that 2 numbers are Equal
  ''' </summary>
  ''' <param name="ExpectedValue">The Expected Value to be checked against</param>
  ''' <param name="ActualValue">The Actual Value to check</param>
  ''' <param name="ValueName">The Name of the Value to be added to the error message</param>
  <Diagnostics.DebuggerStepThrough()>
  Public Shared Sub CheckEquals(ByVal ExpectedValue As Integer, ByVal ActualValue As Integer, ByVal ValueName As String)
    ' Check that the values are Equal
    CCCCheck.CheckCondition(ExpectedValue = ActualValue, "Value of '{2}' is not valid: '{1}' (Expected to equal '{0}')", ExpectedValue, ActualValue, ValueName)
  End Sub
  ''' <summary>
  ''' Checks that 2 GUIDs are Equal
  ''' </summary>
  ''' <param name="ExpectedValue">The Expected Value to be checked against</param>
  ''' <param name="ActualValue">The Actual Value to check</param>
  ''' <param name="ValueName">The Name of the Value to be added to the error message</param>
  <Diagnostics.DebuggerStepThrough()>
  Public Shared Sub CheckEquals(ByVal ExpectedValue As Guid, ByVal ActualValue As Guid, ByVal ValueName As String)
    ' Check that the values are Equal
    CCCCheck.CheckCondition(ExpectedValue.Equals(ActualValue), "Value of '{2}' is not valid: '{1}' (Expected to equal '{0}')", ExpectedValue, ActualValue, ValueName)
  End Sub
  ''' <summary>
  ''' Checks that 2 booleans are Equal
  ''' </summary>
  ''' <param name="ExpectedValue">The Expected Value to be checked against</param>
  ''' <param name="ActualValue">The Actual Value to check</param>
  ''' <param name="ValueName">The Name of the Value to be added to the error message</param>
  <Diagnostics.DebuggerStepThrough()>
  Public Shared Sub CheckEquals(ByVal ExpectedValue As Boolean, ByVal ActualValue As Boolean, ByVal ValueName As String)
    ' Check that the values are Equal
    CCCCheck.CheckCondition(ExpectedValue = ActualValue, "Value of '{2}' is not valid: '{1}' (Expected to equal '{0}')", ExpectedValue, ActualValue, ValueName)
  End Sub
  ''' <summary>
  ''' Checks that 2 dates are Equal
  ''' </summary>
  ''' <param name="ExpectedValue">The Expected Value to be checked against</param>
  ''' <param name="ActualValue">The Actual Value to check</param>
  ''' <param name="ValueName">The Name of the Value to be added to the error message</param>
  <Diagnostics.DebuggerStepThrough()>
  Public Shared Sub CheckEquals(ByVal ExpectedValue As Date, ByVal ActualValue As Date, ByVal ValueName As String)
    ' Check that the values are Equal
    CCCCheck.CheckCondition(Date.Compare(ExpectedValue, ActualValue) = 0, "Value of '{2}' is not valid: '{1}' (Expected to equal '{0}')", ExpectedValue, ActualValue, ValueName)
  End Sub
  ''' <summary>
  ''' Checks that 2 times are Equal
  ''' </summary>
  ''' <param name="ExpectedValue">The Expected Value to be checked against</param>
  ''' <param name="ActualValue">The Actual Value to check</param>
  ''' <param name="ValueName">The Name of the Value to be added to the error message</param>
  <Diagnostics.DebuggerStepThrough()>
  Public Shared Sub CheckEquals(ByVal ExpectedValue As TimeSpan, ByVal ActualValue As TimeSpan, ByVal ValueName As String)
    ' Check that the values are Equal
    CCCCheck.CheckCondition(ExpectedValue.Equals(ActualValue), "Value of '{2}' is not valid: '{1}' (Expected to equal '{0}')", ExpectedValue, ActualValue, ValueName)
  End Sub
  ''' <summary>
  ''' Equality comes from CCCArrayLibrary.IsArrayEqual. The message is fixed and does not include
  ''' ValueName.
  ''' </summary>
  <Diagnostics.DebuggerStepThrough()>
  Public Shared Sub CheckEquals(ByVal ExpectedValue As Byte(), ByVal ActualValue As Byte(), ByVal ValueName As String)
    ' Check that the values are Equal
    CCCCheck.CheckCondition(CCCArrayLibrary.IsArrayEqual(Of Byte)(ExpectedValue, ActualValue), "Byte arrays are not of equal values")
  End Sub
  ''' <summary>
  ''' Colours are compared by ARGB value, so a named colour equals an unnamed one with the same
  ''' components.
  ''' </summary>
  <Diagnostics.DebuggerStepThrough()>
  Public Shared Sub CheckEquals(ByVal ExpectedValue As System.Drawing.Color, ByVal ActualValue As System.Drawing.Color, ByVal ValueName As String)
    ' Check that the values are Equal
    CCCCheck.CheckCondition(ExpectedValue.ToArgb.Equals(ActualValue.ToArgb), "Value of '{2}' is not valid: '{1}' (Expected to equal '{0}')", ExpectedValue, ActualValue, ValueName)
  End Sub

  ''' <summary>
  ''' Checks that 2 DATATABLES have the same data (rows and columns)
  ''' </summary>
  ''' <param name="ExpectedValue">The Expected Value to be checked against</param>
  ''' <param name="ActualValue">The Actual Value to check</param>
  ''' <param name="ValueName">The Name of the Value to be added to the error message</param>
  Public Shared Sub CheckSameData(ExpectedValue As DataTable, ActualValue As DataTable, ValueName As String)

    ' Remove the TenantID field which is always added to the datasets
    If ExpectedValue.Columns("TenantID") IsNot Nothing Then ExpectedValue.Columns.Remove("TenantID")
    ' These removals, and the default table names set below, change the caller's tables, not
    ' copies of them.
    If ActualValue.Columns("TenantID") IsNot Nothing Then ActualValue.Columns.Remove("TenantID")

    'Remove columns that are computed values
    For Each column In CCCDataTable.GetColumns(ActualValue)
      ' Expression columns are dropped from both tables so computed values take no part in the
      ' comparison.
      If Len(column.Expression) > 0 Then ActualValue.Columns.Remove(column)
    Next
    For Each column In CCCDataTable.GetColumns(ExpectedValue)
      If Len(column.Expression) > 0 Then ExpectedValue.Columns.Remove(column)
    Next
    'Checks
    For Each col In CCCDataTable.GetColumns(ExpectedValue)
      ' Checked in both directions, so each table must have every column name of the other.
      CheckNotNothing(CCCDataSetLibrary.FindColumn(ActualValue, col.ColumnName, True), _
                      "col from ActualValue with ColumnName=" & col.ColumnName)
    Next

    For Each col In CCCDataTable.GetColumns(ActualValue)
      CheckNotNothing(CCCDataSetLibrary.FindColumn(ExpectedValue, col.ColumnName, True), _
                      "col from ExpectedValue with ColumnName=" & col.ColumnName)
    Next
    ' Row and column counts are compared after the column removals above.
    CheckEquals(ExpectedValue.Rows.Count, ActualValue.Rows.Count, ValueName & " (Rows.Count)")
    CheckEquals(ExpectedValue.Columns.Count, ActualValue.Columns.Count, ValueName & " (Columns.Count)")

    ' Both unnamed tables get the same name, so the XML comparison below does not differ on the
    ' table name alone.
    If Len(ExpectedValue.TableName) = 0 Then
      ExpectedValue.TableName = "Table1"
    End If
    If Len(ActualValue.TableName) = 0 Then
      ActualValue.TableName = "Table1"
    End If

    ' Rows are matched by key only when each table has exactly one primary key column. Otherwise
    ' the whole tables are compared as serialized XML text.
    If ExpectedValue.PrimaryKey.Count = 1 AndAlso ActualValue.PrimaryKey.Count = 1 Then
      For Each row1 As DataRow In ExpectedValue.Select()
        Dim keyValue = row1(ExpectedValue.PrimaryKey(0))
        ' Each lookup scans all actual rows, so the cost grows with the product of the two row
        ' counts.
        Dim row2 = ActualValue.Select.Where(Function(row) CCCDataTypeConverter.IsEqual(row(ActualValue.PrimaryKey(0)), keyValue)).FirstOrDefault

        ' Every expected key must appear in the actual table, with key values compared by
        ' CCCDataTypeConverter.IsEqual.
        CheckNotNothing(row2, "No row found for key value " & CCCDataTypeConverter.Convert(Of String)(keyValue))

        For Each c1 As DataColumn In ExpectedValue.Columns
          Dim c2 As DataColumn = CCCDataSetLibrary.FindColumn(ActualValue, c1.ColumnName, True)
          CheckNotNothing(c2, "No column found for " & c1.ColumnName)

          If c2.DataType Is GetType(String) Then
            ' A string cell is skipped when CCCBlankLibrary.IsBlank holds for both sides.
            If Not (CCCBlankLibrary.IsBlank(row1(c1)) AndAlso CCCBlankLibrary.IsBlank(row2(c2))) Then
              CheckEquals(row1(c1), row2(c2), "Checking " & c1.ColumnName & " column value is the same")
            End If
          ElseIf c2.DataType Is GetType(Date) Then
            ' A Nothing result becomes the default Date through GetValueOrDefault, so two Nothing
            ' results match. The date part is compared first, then the time of day in whole
            ' milliseconds.
            Dim v1 = CCCDataTypeConverter.Convert(Of Date?)(row1(c1))
            Dim v2 = CCCDataTypeConverter.Convert(Of Date?)(row2(c2))
            CheckEquals(v1.GetValueOrDefault.Date, v2.GetValueOrDefault.Date, "Checking " & c1.ColumnName & " column value is the same")
            ' Floor drops fractions of a millisecond. 10:00:00.1234 and 10:00:00.1239 both give
            ' 36000123 and count as equal.
            Dim dt1 = Floor(v1.GetValueOrDefault.TimeOfDay.TotalMilliseconds)
            Dim dt2 = Floor(v2.GetValueOrDefault.TimeOfDay.TotalMilliseconds)
            ' CObj sends the Doubles to the Object overload.
            CheckEquals(CObj(dt1), CObj(dt2), "Checking " & c1.ColumnName & " column value is the same")
          Else
            ' Other types go through the Object overload, which converts the actual value to the
            ' expected type first.
            CheckEquals(row1(c1), row2(c2), "Checking " & c1.ColumnName & " column value is the same")
          End If
        Next
      Next
    Else
      Dim xml1 As New System.IO.StringWriter
      CCCDataSerializationLibrary.WriteTableData(xml1, ExpectedValue, True, True)

      Dim xml2 As New System.IO.StringWriter
      CCCDataSerializationLibrary.WriteTableData(xml2, ActualValue, True, True)

      ' This goes through the string overload, so case is ignored and a long same-length mismatch
      ' is reported by position.
      CheckEquals(xml1.ToString, xml2.ToString, ValueName)
    End If
  End Sub
  ''' <summary>
  ''' Checks that 2 datasets have the same data (rows and columns)
  ''' </summary>
  ''' <param name="ExpectedValue">The Expected Value to be checked against</param>
  ''' <param name="ActualValue">The Actual Value to check</param>
  ''' <param name="ValueName">The Name of the Value to be added to the error message</param>
  <Diagnostics.DebuggerStepThrough()>
  Public Shared Sub CheckSameData(ExpectedValue As DataSet, ActualValue As DataSet, ValueName As String)

    ' Table counts must match before the tables are compared one by one.
    CheckEquals(ExpectedValue.Tables.Count, ActualValue.Tables.Count, ValueName & " (Table.Count)")

    For Each tbl1 As DataTable In ExpectedValue.Tables
      ' Tables are paired by name, not by position.
      Dim tbl2 As DataTable = ActualValue.Tables(tbl1.TableName)
      ' Each pair goes through the DataTable overload, which removes columns from these tables
      ' too.
      CheckSameData(tbl1, tbl2, ValueName & " (Table:" & tbl1.TableName & " data)")
    Next

  End Sub
  ''' <summary>
  ''' Checks that the 2 objects are Equal
  ''' </summary>
  ''' <param name="ExpectedValue">The Expected Value to be checked against</param>
  ''' <param name="ActualValue">The Actual Value to check</param>
  ''' <param name="ValueName">The Name of the Value to be added to the error message</param>
  <Diagnostics.DebuggerStepThrough()>
  Public Shared Sub CheckEquals(ByVal ExpectedValue As Object, ByVal ActualValue As Object, ByVal ValueName As String)

    ' Two Nothing values, or two DBNull values, count as equal.
    If ExpectedValue Is Nothing AndAlso ActualValue Is Nothing Then
      Return
    End If
    If ExpectedValue Is DBNull.Value AndAlso ActualValue Is DBNull.Value Then
      Return
    End If

    ' Expected Nothing with any other actual value fails. DBNull only matches DBNull above.
    If ExpectedValue Is Nothing Then
      CheckCondition(False, "Value of '{2}' is not valid: '{1}' (Expected to equal '{0}')", {ExpectedValue, ActualValue, ValueName})
      Return
    End If

    ' Try to convert the objects types to equal one another
    Try
      ' If conversion fails, ActualValue keeps its own type, and the Equals below then compares
      ' values of different types.
      ActualValue = CCCDataTypeConverter.Convert(ActualValue, ExpectedValue.GetType)
    Catch ex As Exception
      ' It cannot be converted
    End Try

    ' If both are strings then trim them before checking (get rid of trailing characters which do not matter)
    If ExpectedValue.GetType Is GetType(String) Then
      ' Both strings are trimmed, so 'abc ' equals 'abc'. Case still matters here, unlike in the
      ' string overload.
      ExpectedValue = ExpectedValue.ToString.Trim
    End If
    If ActualValue IsNot Nothing AndAlso ActualValue.GetType Is GetType(String) Then
      ActualValue = ActualValue.ToString.Trim
    End If


    If Not ExpectedValue.Equals(ActualValue) Then
      CheckCondition(False, "Value of '{2}' is not valid: '{1}' (Expected to equal '{0}')", {ExpectedValue, ActualValue, ValueName})
    End If
  End Sub
  ''' <summary>
  ''' Checks that 2 Objects are Not Equal
  ''' </summary>
  ''' <param name="ExpectedValue">The Expected Value to be checked against</param>
  ''' <param name="ActualValue">The Actual Value to check</param>
  ''' <param name="ValueName">The Name of the Value to be added to the error message</param>
  <Diagnostics.DebuggerStepThrough()>
  Public Shared Sub CheckNotEquals(ByVal ExpectedValue As Object, ByVal ActualValue As Object, ByVal ValueName As String)
    ' Two Nothing values are equal, so this fails.
    If ExpectedValue Is Nothing AndAlso ActualValue Is Nothing Then
      CheckCondition(False, "Value of '{2}' is not valid: '{1}' (Expected not to equal '{0}')", {ExpectedValue, ActualValue, ValueName})
      Return
    End If

    ' When only ExpectedValue is Nothing, the values differ and nothing is thrown.
    If ExpectedValue IsNot Nothing Then
      Dim ActualValueSameType As Object = Nothing

      ' Try to convert the objects types to equal one another
      Try
        ' If conversion fails, ActualValueSameType stays Nothing, so values that cannot be
        ' converted count as not equal. The message shows the unconverted value.
        ActualValueSameType = CCCDataTypeConverter.Convert(ActualValue, ExpectedValue.GetType)
      Catch ex As Exception
        ' It cannot be converted
      End Try

      CheckCondition(Not ExpectedValue.Equals(ActualValueSameType), "Value of '{2}' is not valid: '{1}' (Expected not to equal '{0}')", {ExpectedValue, ActualValue, ValueName})
    End If
  End Sub
  ''' <summary>
  ''' Checks that 2 DataTables have different data (some difference in data somewhere in the table)
  ''' </summary>
  ''' <param name="ExpectedValue">The Expected Value to be checked against</param>
  ''' <param name="ActualValue">The Actual Value to check</param>
  ''' <param name="ValueName">The Name of the Value to be added to the error message</param>
  <Diagnostics.DebuggerStepThrough()>
  Public Shared Sub CheckNotSameData(ExpectedValue As DataTable, ActualValue As DataTable, ValueName As String)

    Dim xml1 = New System.IO.StringWriter
    ' Unlike CheckSameData, no columns are removed before writing.
    ' WriteXml cannot write a DataTable that has no TableName, so unnamed tables get the same name.
    If Len(ExpectedValue.TableName) = 0 Then
      ExpectedValue.TableName = "Table1"
    End If
    If Len(ActualValue.TableName) = 0 Then
      ActualValue.TableName = "Table1"
    End If
    ExpectedValue.WriteXml(xml1)
    Dim xml2 = New System.IO.StringWriter
    ActualValue.WriteXml(xml2)

    ' The XML texts are compared case-sensitively and untrimmed, since both are strings.
    CheckNotEquals(xml1.ToString, xml2.ToString, ValueName)

  End Sub
  ''' <summary>
  ''' Checks that 2 datasets have different data (some difference in data in a table somewhere)
  ''' </summary>
  ''' <param name="ExpectedValue">The Expected Value to be checked against</param>
  ''' <param name="ActualValue">The Actual Value to check</param>
  ''' <param name="ValueName">The Name of the Value to be added to the error message</param>
  <Diagnostics.DebuggerStepThrough()>
  Public Shared Sub CheckNotSameData(ExpectedValue As DataSet, ActualValue As DataSet, ValueName As String)

    Dim xml1 = New System.IO.StringWriter
    ' DataSet.WriteXml writes every table, so a difference in any table makes the texts differ.
    ExpectedValue.WriteXml(xml1)
    Dim xml2 = New System.IO.StringWriter
    ActualValue.WriteXml(xml2)

    CheckNotEquals(xml1.ToString, xml2.ToString, ValueName)

  End Sub

  ''' <summary>
  ''' Checks that the GUID is Not Empty
  ''' </summary>
  ''' <param name="Value">The value to check</param>
  ''' <param name="ValueName">The name of the value, to be added to the error message</param>
  <Diagnostics.DebuggerStepThrough()>
  Public Shared Sub CheckGuidNotEmpty(ByVal Value As Guid, ByVal ValueName As String)
    ' Check the GUID is not empty

    CCCCheck.CheckCondition(Value <> Guid.Empty, "Value of '{0}' is Empty (Expected to be not Empty)", ValueName)

  End Sub
  ''' <summary>
  ''' Checks that the object is Not Nothing
  ''' </summary>
  ''' <param name="ObjectRef">The object reference to check</param>
  ''' <param name="ObjectName">The object name, to be added to the error message</param>
  <Diagnostics.DebuggerStepThrough()>
  Public Shared Sub CheckNotNothing(ByVal ObjectRef As Object, ByVal ObjectName As String)
    If ObjectRef Is Nothing Then
      ' The ArgumentNullException is what gets thrown, and the formatted message is not used.
      CCCCheck.CheckCondition(False, New ArgumentNullException(ObjectName), "Value of '{0}' is Nothing (Expected to be not Nothing)", ObjectName)
    End If
  End Sub
  ''' <summary>
  ''' Checks that the object is Nothing
  ''' </summary>
  ''' <param name="ObjectRef">The object reference to check</param>
  ''' <param name="ObjectName">The object name, to be added to the error message</param>
  <Diagnostics.DebuggerStepThrough()>
  Public Shared Sub CheckNothing(ByVal ObjectRef As Object, ByVal ObjectName As String)
    If ObjectRef IsNot Nothing Then
      ' As above, the given ArgumentNullException is thrown and the message is not used.
      CCCCheck.CheckCondition(False, New ArgumentNullException(ObjectName), "Value of '{0}' is there. (Expected to be Nothing)", ObjectName)
    End If
  End Sub

  ''' <summary>
  ''' Checks that a value is within range (inclusive)
  ''' </summary>
  ''' <param name="MinValue">The minimum value of the range.</param>
  ''' <param name="MaxValue">The maximum value of the range.</param>
  ''' <param name="ActualValue">The value to check.</param>
  ''' <param name="ValueName">The name of the value to be added to the error message</param>
  <Diagnostics.DebuggerStepThrough()>
  Public Shared Sub CheckWithinRange(MinValue As Long, MaxValue As Long, ActualValue As Long, ValueName As String)
    ' Both ends are inclusive. With 1 to 10, the values 1 and 10 pass and 0 and 11 fail.
    CCCCheck.CheckCondition(ActualValue >= MinValue AndAlso ActualValue <= MaxValue, "Value of '{0}' is not valid: '{1}' (Expected to be within range {2} to {3})", ValueName, ActualValue, MinValue, MaxValue)
  End Sub

  ''' <summary>
  ''' Checks that all rules in a rules collection are valid.
  ''' </summary>
  ''' <param name="rules">The rules.</param>
  ''' <param name="description">The description.</param>
  <Diagnostics.DebuggerStepThrough()>
  Public Shared Sub CheckIsValid(rules As CCCBrokenRulesList, Description As String)

    ' The broken-rules text is only built when some rule fails.
    Dim valid As Boolean = CCCBrokenRulesList.GetRulesAreAllValid(rules)
    If Not valid Then
      CheckCondition(False, "Rules collection {0} not valid: {1}", Description, rules.GetBrokenRulesText())
    End If
  End Sub

  <Diagnostics.DebuggerStepThrough()>
  Public Shared Sub CheckIsValid(rules As CCCBrokenRulesList)
    ' The empty description leaves a blank spot in the failure message.
    CheckIsValid(rules, "")
  End Sub
#End Region

  <Diagnostics.DebuggerStepThrough()>
  Public Shared Sub DeveloperWarning(ByVal Message As String)
    If CCCDebugFeatures.DebugFeaturesEnabled AndAlso CCCEnvironmentLibrary.IsDevelopmentEnvironment() Then
      If Not CCCEnvironmentLibrary.IsRunningInUnitTests Then
      End If
    End If
  End Sub

End Class
