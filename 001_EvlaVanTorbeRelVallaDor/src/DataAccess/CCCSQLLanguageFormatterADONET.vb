' Produces filter and expression text for ADO.NET in-memory data by overriding the base SQL
' language formatter. Dates are wrapped in # marks, and GUID and date-to-text conversions use
' CONVERT with a .NET type name. Blank checks use IsNull, parameters are refused, and wildcard
' filters are validated before the base class formats them.
Namespace DataAccess

    Public Class CCCSQLLanguageFormatterADONET
        Inherits CCCSQLLanguageFormatter


        Friend Overrides ReadOnly Property SupportsTenantID As Boolean
            Get
                Return False
            End Get
        End Property

        Friend Overrides ReadOnly Property DateEncloseChar As String
            Get
                Return "#"
            End Get
        End Property

        Friend Overrides Function GetBooleanValueFormat(ByVal Value As Boolean) As String
            Return Value.ToString()
        End Function

        Friend Overrides Function GetGUIDValueFormat(ByVal Value As System.Guid) As String
            Return "CONVERT('" + Value.ToString + "',System.Guid)"
        End Function

        Protected Overrides Function TimeFormatForFilter() As String
            Return DateAndTimeFormatWithMilliseconds
        End Function

        Friend Overrides Function FormatColumnNameForParameter(ByVal DBColumnName As String) As String
            ' Callers that build parameterized SQL cannot use this formatter, because this call
            ' always throws.
            Throw (New NotSupportedException("Parameters are not supported for this ADO.NET SQL Language"))
        End Function

        Public Overrides Function FormatDBObjectName(ByVal DBObjectName As String) As String
            ' Len gives 0 for both Nothing and empty strings, so both get the fallback name before
            ' enclosing, and Trim is never called on Nothing.
            If Len(DBObjectName) = 0 Then
                'this section added for the SmarterQuery System which needs to query a query that has no tables in it.
                DBObjectName = "CustomDataSource"
            End If
            Return FENSALIXStringLibrary.EnsureStringIsEnclosed(DBObjectName.Trim, _
                                                             DBObjectEncloseCharBegin, DBObjectEncloseCharEnd)
        End Function

        Friend Overrides Function GetIsBlankExpressionFormat(ByVal ColumnName As String, _
                                                       ByVal Column As ICCCAvailableColumn) As String

            ColumnName = FormatDBObjectName(ColumnName)

            ' Example: a column with CodeDataType "System.String" gives IsNull(name,'')='', which
            ' treats null and empty text alike. A null Column or a non-string type gives "name IS
            ' NULL".
            If Column IsNot Nothing AndAlso Len(Column.CodeDataType) > 0 AndAlso Column.CodeDataType.EndsWith("string", StringComparison.OrdinalIgnoreCase) Then
                Return String.Format("IsNull({0},'')=''", ColumnName)
            Else
                Return String.Format("{0} IS NULL", ColumnName)
            End If

        End Function

        Public Overrides Function CleanColumnCaption(ByVal ColumnCaption As String) As String
            Return ColumnCaption
        End Function

        Friend Overrides Function CorrectWildCardsFormat(ByVal Expression As String) As String
            ' Expressions that fail the library check, such as 'a*b', are rejected before the base
            ' class rewrites wildcards.
            If Not FENSALIXStringLibrary.IsFilterExpressionValidForADONET(Expression) Then
                Throw New FENSALIXBusinessException("The filter expression '" & Expression & _
                  "' is invalid." & vbCrLf & _
                  "Wildcard characters are not allowed in the middle of a string." & _
                  " For example, 'a*b' is not allowed.")
            End If
            Return MyBase.CorrectWildCardsFormat(Expression)
        End Function

        Public Overrides Function ConvertDateExpressionToTextExpression(ByVal DateExpression As String, ByVal DateTimeOptions As DateTimeOptions) As String
            ' DateTimeOptions is ignored here, so the whole value becomes text.
            Return "CONVERT(" + DateExpression + ",System.String)"
        End Function

    End Class

End Namespace
