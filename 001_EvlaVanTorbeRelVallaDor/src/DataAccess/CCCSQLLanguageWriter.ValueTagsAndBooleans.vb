Option Explicit On
Option Strict On


Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Namespace DataAccess

  Partial Public Class CCCSQLLanguageWriter


    Private Function FindTagAsSystemValue(ByVal Tag As FENSALIXTagLocation) As TorbeRelValueTagInfo

      Dim strTag As String = Tag.GetTextAtLocationCleaned.ToLower

      If Len(strTag) > 0 Then

        ' The tag is lowercased before matching, so the returned name is lowercase too;
        ' "SystemValue/Quotes:CompanyName" gives "companyname" with quotes forced on.
        ' "systemvalue/" does not start with "systemvalue:", so the order of these checks does not
        ' matter.
        If strTag.StartsWith("systemvalue:") Then
          '  System value without quotes modifier, value in quotes automatically determined from system value, 
          '  i.e. for text they are added automatically by default.
          Dim strSystemValueName As String = strTag.Replace("systemvalue:", "")
          Return New TorbeRelValueTagInfo(strSystemValueName, AutoBoolean.Auto)


        ElseIf strTag.StartsWith("systemvalue/quotes:", StringComparison.OrdinalIgnoreCase) Then
          '  System value with quotes modifier
          Dim strSystemValueName As String = strTag.Replace("systemvalue/quotes:", "")
          Return New TorbeRelValueTagInfo(strSystemValueName, AutoBoolean.True)

        ElseIf strTag.StartsWith("systemvalue/noquotes:", StringComparison.OrdinalIgnoreCase) Then
          '  System value with noquotes modifier
          Dim strSystemValueName As String = strTag.Replace("systemvalue/noquotes:", "")
          Return New TorbeRelValueTagInfo(strSystemValueName, AutoBoolean.False)
        End If
      End If

      Return Nothing

    End Function


    ''' <summary>
    ''' Replace system values in the provided expression.
    ''' </summary>
    ''' <param name="Operator">
    ''' Operator is only used if the expression is a criteria,
    ''' otherwise it is passed as OperatorUnknown.
    ''' </param>
    Public Overridable Function ReplaceSystemValueTags(
        ByVal Expression As String,
        ByVal [Operator] As FilterOperator,
        ByVal IncludeCAST As Boolean,
        ByVal ExpressionDataType As Type) As String

      Dim tagSysValues As List(Of FENSALIXTagLocation) = FENSALIXDocumentLibrary.GetAllTags(Expression, "systemvalue")
      If tagSysValues.Count > 0 Then

        Dim tblSystemValues As FENSALIX_Reference_SystemValueDataTable = Me.GetSystemValues

        For Each Tag As FENSALIXTagLocation In tagSysValues

          Dim objSysValTag As TorbeRelValueTagInfo = FindTagAsSystemValue(Tag)
          If objSysValTag IsNot Nothing Then

            ' Also find the data type from Code_DataTypes table
            Dim rowSysVal As FENSALIX_Reference_SystemValueRow = Nothing
            ' Lookup by ID first, then by name. A tag matching neither is left in the expression
            ' unchanged.
            rowSysVal = tblSystemValues.FindBySystemValueID(objSysValTag.SystemValueName)
            If rowSysVal Is Nothing Then
              rowSysVal = tblSystemValues.FindBySystemValueName(objSysValTag.SystemValueName)
            End If

            If rowSysVal IsNot Nothing Then

              ' Trim value just in case it's got trailing spaces
              Dim strSystemValue As String = rowSysVal.SystemValue
              If strSystemValue IsNot Nothing Then strSystemValue = strSystemValue.Trim

              Dim typSystemValue As Type = Nothing
              ' The row's own data type wins. The caller's ExpressionDataType is only a fallback.
              If Len(rowSysVal.CodeDataType) > 0 Then typSystemValue = FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(rowSysVal.CodeDataType)

              ' If the system value has no predetermined data type, get it from the calling process
              If typSystemValue Is Nothing Then typSystemValue = ExpressionDataType

              ' Get quotes modifier setting. Applies to strings.
              Dim eModifier As FENSALIXDocumentLibrary.SystemValueModifierType? = Nothing

              ' void warnings by pre-assigning
              Dim bAddQuotes As Boolean = Nothing

              ' Quotes only apply to strings. With no modifier, the row's AddQuotesByDefault
              ' decides, and True is used when it is unset. If no type is known at all, bAddQuotes
              ' stays False and eModifier stays Nothing.
              If typSystemValue IsNot Nothing Then

                If typSystemValue Is GetType(String) Then

                  If objSysValTag.ShouldAddQuotes = AutoBoolean.True Then

                    eModifier = FENSALIXDocumentLibrary.SystemValueModifierType.QuotesModifier
                    bAddQuotes = True

                  ElseIf objSysValTag.ShouldAddQuotes = AutoBoolean.False Then
                    bAddQuotes = False
                    eModifier = FENSALIXDocumentLibrary.SystemValueModifierType.NoQuotesModifier
                  Else
                    eModifier = FENSALIXDocumentLibrary.SystemValueModifierType.NoModifier
                    If rowSysVal.AddQuotesByDefault.HasValue Then
                      bAddQuotes = rowSysVal.AddQuotesByDefault.Value
                    Else
                      bAddQuotes = True
                    End If
                  End If
                Else
                  ' Set to a default quotes value to avoid later warnings.
                  bAddQuotes = True
                End If
              End If

              ' A between value is formatted as a single value with OperatorUnknown, so the
              ' formatter does not build a range around it; the expression already holds the other
              ' bound.
              If [Operator] = FilterOperator.OperatorBetween Then

                '  We never add quotes to number fields, even if there was a quote modifier applied!!!!
                '  Pass the operator without the between or notbetween, because that
                '   will add the "and" things... which we do not want here as our 
                '   value is a single value.
                strSystemValue = SQLLanguageFormatter.FormatFilterValue(typSystemValue, strSystemValue, FilterOperator.OperatorNone, bAddQuotes)
              Else

                ' We never add quotes to number fields, even if there was a quote modifier applied!!!!
                strSystemValue = SQLLanguageFormatter.FormatFilterValue(typSystemValue, strSystemValue, [Operator], bAddQuotes)

              End If

              ' Dates are wrapped in CAST only when asked and only when the resolved type is Date.
              If IncludeCAST AndAlso
                 typSystemValue IsNot Nothing AndAlso
                 typSystemValue Is GetType(Date) Then
                Expression = FENSALIXDocumentLibrary.ReplaceSystemValuesInExpression(Expression, rowSysVal, String.Format("CAST({0} AS DateTime)", strSystemValue), eModifier)
              Else

                Expression = FENSALIXDocumentLibrary.ReplaceSystemValuesInExpression(Expression, rowSysVal, strSystemValue, eModifier)
              End If
            End If
          End If
        Next
      End If

      Return Expression

    End Function
    Protected Overridable Function ReplaceLocalValueTags(ByVal Expression As String, ByVal LocalValues As Dictionary(Of String, Object)) As String

      If Expression.IndexOf("<localvalue", StringComparison.OrdinalIgnoreCase) >= 0 Then
        For Each strName As String In LocalValues.Keys
          Dim objLocalValue As Object = LocalValues(strName)

          Dim strValueAsString As String = SQLLanguageFormatter.FormatFilterValue(If(objLocalValue?.GetType, GetType(Object)), objLocalValue, FilterOperator.OperatorNone, True)

          Expression = FENSALIXDocumentLibrary.ReplaceTagValues(Expression, String.Format("localvalue:{0}", strName), strValueAsString)
        Next
      End If

      Return Expression

    End Function

    ''' <summary>
    ''' Always returns three entries: true word, false word, NULL word. "Yes/No/Unknown" gives
    ''' {"Yes","No","Unknown"}, and "Yes/No" gives {"Yes","No",""}. "Yes", "a/b/c/d" and "/No" all
    ''' fall back to {"True","False",""}.
    ''' </summary>
    Private Function ParseBooleanFormat(ByVal BooleanFormat As String) As String()

      Dim strValueTrue As String = "True"
      Dim strValueFalse As String = "False"
      Dim strValueNULL As String = ""

      If Len(BooleanFormat) > 0 Then
        Dim arr() As String = BooleanFormat.Split(CChar("/"))
        If arr IsNot Nothing AndAlso
           (arr.Length = 2 OrElse arr.Length = 3) Then
          strValueTrue = Trim(arr(0))
          strValueFalse = Trim(arr(1))
        End If

        If arr IsNot Nothing AndAlso
           arr.Length = 3 Then
          strValueNULL = Trim(arr(2))
        End If
      End If

      If Len(strValueTrue) = 0 OrElse
         Len(strValueFalse) = 0 Then
        Return New String() {"True", "False", ""}
      End If

      Return New String() {strValueTrue, strValueFalse, strValueNULL}

    End Function

    Public Overridable Function FormatColumnForBoolean(ByVal MainSQL As String, ByVal SQLASClause As String, ByVal BooleanFormat As String) As String

      ' Sanitised before parsing, because the words end up inside quoted SQL literals.
      BooleanFormat = SQLLanguageFormatter.SanitiseSQLValueString(BooleanFormat, True)
      Dim strBooleanFormat() As String = ParseBooleanFormat(BooleanFormat)

      Dim strValueTrue As String = strBooleanFormat(0)
      Dim strValueFalse As String = strBooleanFormat(1)
      Dim strValueNULL As String = ""
      If strBooleanFormat.Length > 2 Then strValueNULL = strBooleanFormat(2)

      ' A blank NULL word yields SQL NULL rather than an empty string. With "Yes/No", MainSQL
      ' "t.Flag" and "AS Flag" the result is "(CASE WHEN t.Flag IS NULL THEN NULL WHEN t.Flag = 1
      ' THEN 'Yes' ELSE 'No' END) AS Flag".
      If FENSALIXBlankLibrary.IsBlankIgnoreSpaces(strValueNULL) Then strValueNULL = "NULL" Else strValueNULL = FENSALIXStringLibrary.EnsureStringIsEnclosed(strValueNULL, "'")

      Return String.Format("(CASE WHEN {0} IS NULL THEN {3} WHEN {0} = 1 THEN '{1}' ELSE '{2}' END) {4}", MainSQL, strValueTrue, strValueFalse, strValueNULL, SQLASClause)

    End Function
    Public Overridable Function FindBooleanValueAsString(ByVal BooleanFormat As String, ByVal BooleanValue As Boolean?) As String

      Dim strBooleanFormat() As String = ParseBooleanFormat(BooleanFormat)

      ' Returns "" for Nothing when the format gives no NULL word.
      If BooleanValue Is Nothing Then Return strBooleanFormat(2)

      If BooleanValue.Value Then Return strBooleanFormat(0)
      Return strBooleanFormat(1)

    End Function

    ''' <summary>
    ''' Find a boolean value as a string value. If the string value
    ''' is an empty string, this returns Nothing. It also returns 
    ''' nothing if the BooleanStringValue matches the NULL format.
    ''' </summary>
    Public Overridable Function FindBooleanStringValueAsBoolean(ByVal BooleanFormat As String, ByVal BooleanStringValue As String) As Boolean?

      BooleanStringValue = Trim(BooleanStringValue)

      Dim strBooleanFormat() As String = ParseBooleanFormat(BooleanFormat)

      ' Blank input and the NULL word both give Nothing, and this is checked before the true word.
      If FENSALIXBlankLibrary.IsBlank(BooleanStringValue) OrElse
         String.Equals(strBooleanFormat(2), BooleanStringValue, StringComparison.OrdinalIgnoreCase) Then Return Nothing

      If String.Equals(strBooleanFormat(0), BooleanStringValue, StringComparison.OrdinalIgnoreCase) Then Return True
      ' Any text other than the true word, including unrecognised text, is treated as False.
      ' Comparisons ignore case.
      Return False

    End Function

  End Class

End Namespace
