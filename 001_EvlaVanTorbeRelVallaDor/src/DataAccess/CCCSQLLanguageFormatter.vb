Namespace DataAccess

    ''' <summary>
    ''' This object helps write SQL Statements for a specific SQL language such as SQL Server or SQLite.
    ''' This class just contains some general functions that are needed for selecting data, but may 
    ''' be moved out into the CCCSQLLanguageWriter at a later date
    ''' </summary>
    Public MustInherit Class CCCSQLLanguageFormatter

#Region " Constructor and Destructor "

        ''' <summary>
        ''' Protected constructor
        ''' </summary>
        Protected Sub New()

        End Sub

#End Region

#Region " Factory Functions "

        ''' <summary>
        ''' Create a language
        ''' </summary>
        Public Shared Function CreateLanguageFormatter(dbInfo As FENSALIXDatabaseConnectInfo) As CCCSQLLanguageFormatter


            If dbInfo Is Nothing Then
                Return New CCCSQLLanguageFormatterADONET()
            Else
                Select Case dbInfo.ProviderName.ToLower()

                    Case "system.data.sqlclient"
                        Return New CCCSQLLanguageFormatterSQLServer2000
                    Case "mysql.data.mysqlclient"
                        Return New CCCSQLLanguageFormatterMySQL
                End Select
            End If

            'We no longer use OLE DB so should not get to this point
            Throw New FENSALIXTechnicalException("ProviderName '" & dbInfo.ProviderName & "' is not recognised (This is specified for database connection info '" & dbInfo.DatabaseDescription & "')")

        End Function

#End Region

#Region " Properties "

        ''' <summary>
        ''' Whether to include TenantID in the indexes
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Friend Overridable ReadOnly Property SupportsTenantID() As Boolean
            Get
                Return True
            End Get
        End Property


        ''' <summary>
        ''' The Seperator used between two columns
        ''' </summary>
        Friend Overridable ReadOnly Property ColumnSeparator() As String
            Get
                Return ", "
            End Get
        End Property

        ''' <summary>
        ''' Start of character used to enclose a Database Object name
        ''' </summary>
        Public Overridable ReadOnly Property DBObjectEncloseCharBegin() As String
            Get
                Return "["
            End Get
        End Property

        ''' <summary>
        ''' End of character used to enclose a Database Object name
        ''' </summary>
        Public Overridable ReadOnly Property DBObjectEncloseCharEnd() As String
            Get
                Return "]"
            End Get
        End Property

        ''' <summary>
        ''' Format to use for Date Only Fields
        ''' </summary>
        Public Overridable ReadOnly Property DateOnlyFormat() As String
            Get
                'Use this format as the others are not supported by this RDBMS
                'This will convert '29/12/2003' to '29-Dec-2003'
                Return "dd/MMM/yyyy"
            End Get
        End Property

        ''' <summary>
        ''' Format to use for date and time fields
        ''' </summary>
        Public Overridable ReadOnly Property DateAndTimeFormat() As String
            Get
                'Use this format as the others are not supported by this RDBMS
                'This will convert '29/12/2003' to '29-Dec-2003'
                Return "dd/MMM/yyyy HH:mm"
            End Get
        End Property

        Public Overridable ReadOnly Property DateAndTimeFormatWithSeconds() As String
            Get
                'Use this format as the others are not supported by this RDBMS
                'This will convert '29/12/2003' to '29-Dec-2003'
                Return "dd/MMM/yyyy HH:mm:ss"
            End Get
        End Property

        Public Overridable ReadOnly Property DateAndTimeFormatWithMilliseconds() As String
            Get
                'Use this format as the others are not supported by this RDBMS
                'This will convert '29/12/2003' to '29-Dec-2003'
                Return "dd/MMM/yyyy HH:mm:ss.fff"
            End Get
        End Property


        ''' <summary>
        ''' Format to use for Time fields
        ''' </summary>
        Public Overridable ReadOnly Property TimeFormat() As String
            Get
                'Use this format as the others are not supported by this RDBMS
                'This will convert '26-Jun-1899 17:30' to '17:30'
                Return "HH:mm"
            End Get
        End Property

        Public Overridable ReadOnly Property TimeFormatWithSeconds() As String
            Get
                'Use this format as the others are not supported by this RDBMS
                'This will convert '26-Jun-1899 17:30' to '17:30'
                Return "HH:mm:ss"
            End Get
        End Property
        Public Overridable ReadOnly Property TimeFormatWithMilliseconds() As String
            Get
                'Use this format as the others are not supported by this RDBMS
                'This will convert '26-Jun-1899 17:30' to '17:30'
                Return "HH:mm:ss.fff"
            End Get
        End Property

        Friend Overridable ReadOnly Property DateEncloseChar() As String
            Get
                Return "'"
            End Get
        End Property

        Friend Overridable ReadOnly Property StringEncloseChar() As String
            Get
                Return "'"
            End Get
        End Property

        ''' <summary>
        ''' The character sequence between the database name and the table name if qualifying a user table
        ''' including the schema
        ''' </summary>
        ''' <value></value>
        ''' <remarks>This is used when setting up offline data after a prepare replica</remarks>
        Friend Overridable ReadOnly Property BetweenDBAndTableIncludingSchema() As String
            Get
                Return ".dbo."
            End Get
        End Property

        ''' <summary>
        ''' The character sequence between the database name and the table name if you 
        ''' are not qualifying a user table include a schema name
        ''' </summary>
        ''' <value></value>
        ''' <remarks>This is used when setting up offline data after a prepare replica</remarks>
        Friend Overridable ReadOnly Property BetweenDBAndTableNotIncludingSchema() As String
            Get
                Return ".."
            End Get
        End Property

        ''' <summary>
        ''' For SQL Server, this uses WITH (NOLOCK) hint specifier
        ''' </summary>
        Friend Overridable ReadOnly Property SQLServerNOLOCKHint() As String
            Get
                Return " "
            End Get
        End Property

        ''' <summary>
        ''' SQL statement used before a select statement that loads data (so Aggregates work)
        ''' </summary>
        Public Overridable ReadOnly Property SQLStatementBeforeSelectToLoadData() As String
            Get
                Return ""
            End Get
        End Property

        ''' <summary>
        ''' SQL statement used after a select statement that loads data (so Aggregates work)
        ''' </summary>
        Public Overridable ReadOnly Property SQLStatementAfterSelectToLoadData() As String
            Get
                Return ""
            End Get
        End Property

        ''' <summary>
        ''' SQL statement used before a BULK UPDATE
        ''' </summary>
        Public Overridable ReadOnly Property SQLStatementBeforeBulkUpdateData() As String
            Get
                Return Me.SQLStatementBeforeSelectToLoadData
            End Get
        End Property

        ''' <summary>
        ''' SQL statement used after a BULK UPDATE
        ''' </summary>
        Public Overridable ReadOnly Property SQLStatementAfterBulkUpdateData() As String
            Get
                Return Me.SQLStatementAfterSelectToLoadData
            End Get
        End Property


        ''' <summary>
        ''' Whether the SQL language supports DIFFERENCE, used by the Soundex functionality
        ''' </summary>
        Friend Overridable ReadOnly Property DoesItSupportDIFFERENCE() As Boolean
            Get
                Return False
            End Get
        End Property

        Friend Overridable ReadOnly Property TypeNameForCastAsString() As String
            Get
                'Does not happen to be the same for supported databases, so is maintained by the sub-class
                Return ""
            End Get
        End Property

        Friend Overridable ReadOnly Property TypeNameForCastAsInteger() As String
            Get
                'Does not happen to be the same for supported databases, so is maintained by the sub-class
                Return ""
            End Get
        End Property

        Friend Overridable ReadOnly Property GetLastIDInsert() As String
            Get
                Return ""
            End Get
        End Property

        ''' <summary>
        ''' The statement, if any, to mark the end of a T-SQL statement
        ''' </summary>
        Friend Overridable ReadOnly Property EndOfStatement() As String
            Get
                Return ";" & vbCrLf
            End Get
        End Property

        ''' <summary>
        ''' The statement, if any, that comes between tables that are joined together
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        Friend Overridable ReadOnly Property StringJoinCollateStatement() As String
            Get
                Return ""
            End Get
        End Property

#End Region


#Region " Indentity Insert Support"

        ''' <summary>
        ''' Adds on code to allow insert of identity columns
        ''' </summary>
        ''' <param name="SQL"></param>
        ''' <param name="DataSourceName"></param>
        ''' <returns>The SQL, if any needed</returns>
        ''' <remarks>For Microsoft SQL Server this appends the identity insert command</remarks>
        Friend Overridable Function SurroundWithIdentityInsert(SQL As String, DataSourceName As String) As String
            Return SQL
        End Function

#End Region

#Region " Helper Routines "

        ''' <summary>
        ''' Gets the column value for blank in a specific column
        ''' </summary>
        ''' <param name="ColumnName">Name of column</param>
        Friend Overridable Function GetIsBlankExpressionFormat(ColumnName As String, Column As ICCCAvailableColumn) As String

            Dim tmpColumnName As String

            tmpColumnName = FormatDBObjectName(ColumnName)

            'Version 8.1: Check the value of acdtCodeDataType rather than the maximum length
            If Column.CodeDataType.EndsWith("string", StringComparison.OrdinalIgnoreCase) Then
                'Strings are blank if the value is also an empty string
                Return "IsNull(" & tmpColumnName & ",'')=''"
            Else
                'All other types are blank if the value is NULL
                Return tmpColumnName & " IS NULL"
            End If

        End Function

        ''' <summary>
        ''' Gets the boolean value for the value.  This is mainly to acount for Boolean columns that may need to be specified as a BIT column
        ''' </summary>
        ''' <param name="Value">Value to set</param>
        ''' <returns>String expression of the value</returns>
        Friend Overridable Function GetBooleanValueFormat(Value As Boolean) As String
            If Value Then
                Return "1"
            Else
                Return "0"
            End If

        End Function

        ''' <summary>
        ''' Gets the Guid value
        ''' </summary>
        ''' <param name="Value">Value to set</param>
        ''' <returns>String expression of the value</returns>
        ''' <remarks></remarks>
        Friend Overridable Function GetGUIDValueFormat(Value As Guid) As String
            Return "'" & Value.ToString & "'"
        End Function

        ''' <summary>
        ''' Corrects any wild cards so they work for this RDBS
        ''' </summary>
        ''' <param name="Expression">expression to correct</param>
        ''' <returns>Corrected expression</returns>
        ''' <remarks></remarks>
        Friend Overridable Function CorrectWildCardsFormat(Expression As String) As String

            'Correct wildcards used
            Expression = Expression.Replace("*", "%")
            Expression = Expression.Replace("?", "_")

            Return Expression

        End Function

        ''' <summary>
        ''' Formats an Expression for SQL Server (not including column names which should be passed through the formatfield function)
        ''' </summary>
        ''' <param name="ExpressionText">Expression</param>
        ''' <returns>Formatted Expression</returns>
        ''' <remarks></remarks>
        Overridable Function FormatExpression(ExpressionText As String) As String
            Return ExpressionText
        End Function

        ''' <summary>
        ''' Format a column for a Select statement
        ''' </summary>
        ''' <param name="rowDataSourceColumn">Data Source Column to get</param>
        ''' <param name="UseOfflineData">Whether this statement will be used for offline data</param>
        ''' <param name="DataSourceDefinition">Data Source Definition Dataset</param>
        ''' <param name="Links">The links that have been so far</param>    
        ''' <param name="UseLocalCopiesOfValues">See description for SelectSQLStatement In xFENSALIXViewSQL.vb</param>        
        ''' <returns>Column Expression</returns>
        Friend Overridable Function GetColumnSQL(rowDataSourceColumn As FENSALIX_DataSource_ColumnRow, UseOfflineData As Boolean,
                                                 DataSourceDefinition As FENSALIXDataSourceDataSet, Links As CCCSQLLanguageWriter_UniqueLinkList, UseLocalCopiesOfValues As Boolean) As String

            'Get column expression
            Return FormatDBObjectName(rowDataSourceColumn.DataSourceColumnName)

        End Function

        ''' <summary>
        ''' Checks whether the column needs wrapping to force it to be returned in the correct format
        ''' </summary>
        ''' <param name="ColumnSQL">Column Expression</param>
        ''' <param name="rowDataSourceColumn">Data Source Column</param>
        ''' <param name="IncludeAsColumnName">Whether to include as column name</param>
        ''' <returns>Changed expression so it is correct</returns>
        ''' <remarks></remarks>
        Friend Overridable Function ChangeServerColumnSQLForDataType(ColumnSQL As String, rowDataSourceColumn As FENSALIX_DataSource_ColumnRow, IncludeAsColumnName As Boolean) As String
            Return ColumnSQL
        End Function

        ''' <summary>
        ''' Format a Database Column Name so it can be used as a parameter
        ''' </summary>
        ''' <param name="DBColumnName">Column Name</param>
        Friend Overridable Function FormatColumnNameForParameter(DBColumnName As String) As String
            Return String.Format("@{0}", DBColumnName.Replace(" ", ""))
        End Function

        ''' <summary>
        ''' Format a column name so it can be used as a parameter for a Column Filter
        ''' </summary>
        ''' <param name="DBColumnName">Database Column Name</param>
        ''' <returns>Parameter name to use</returns>
        Friend Overridable Function FormatColumnNameForParameterColumnFilter(DBColumnName As String) As String
            Return FormatColumnNameForParameter(DBColumnName & "_filter")
        End Function

        ''' <summary>
        ''' Format the primary key parameter for a specific column
        ''' </summary>
        ''' <param name="DBColumnName">Database Column Name</param>
        ''' <returns>Parameter name to use</returns>
        Friend Overridable Function FormatColumnNameForParameterPK(DBColumnName As String) As String
            Return FormatColumnNameForParameter(DBColumnName & "_PK")
        End Function

        ''' <summary>
        ''' Format the original value parameter for a specific column
        ''' </summary>
        ''' <param name="DBColumnName">Database Column Name</param>
        ''' <returns>Parameter name to use</returns>
        Friend Overridable Function FormatColumnNameForParameterOriginalValue(DBColumnName As String) As String
            Return FormatColumnNameForParameter("Original_" & DBColumnName)
        End Function

        ''' <summary>
        ''' Format a Table or View name so that it can be used in a SQL statement
        ''' </summary>
        ''' <param name="DBObjectName">Database Object Name (eg Table or View Name)</param>
        Public Overridable Function FormatDBObjectName(DBObjectName As String) As String

            FENSALIXCheck.CheckNotBlank(DBObjectName, "DBObjectName")

            Return FENSALIXStringLibrary.EnsureStringIsEnclosed(DBObjectName.Trim, DBObjectEncloseCharBegin, DBObjectEncloseCharEnd)

        End Function

        ''' <summary>
        ''' Unformat a Table or View name so that there are no enclosing characters or white space
        ''' </summary>
        ''' <param name="DBObjectName">Database Object Name (such as Table or View Name)</param>
        Public Overridable Function UnformatDBObjectName(DBObjectName As String) As String

            Return FENSALIXStringLibrary.EnsureStringIsNotEnclosed(DBObjectName, DBObjectEncloseCharBegin, DBObjectEncloseCharEnd).Trim

        End Function

        ''' <summary>
        ''' Checks the table (or view) or column name does not contain any invalid characters
        ''' </summary>
        ''' <param name="DBObjectName">Table or View Name</param>
        Friend Overridable Sub CheckValidDBObjectname(DBObjectName As String)

            FENSALIXCheck.CheckNotBlank(DBObjectName, "DBObjectName")

            FENSALIXCheck.CheckCondition(CCCSQLRegExLibrary.DBObjectNameRegEx.IsMatch(DBObjectName),
                                    "DBObjectName is not a valid Table, View or Column name ({0})", DBObjectName)

        End Sub

        ''' <summary>
        ''' Parses a Date value that is passed in as an object
        ''' </summary>
        ''' <param name="DateValue">Date Value to Parse</param>
        Friend Overridable Function ParseDate(DateValue As Object) As Date

            'If a timespan, then convert into a date - this is so date and time fields work when you use an input of the same date and a timespan field
            'Could only find a simple way of doing this by using existing TimeSpan infrastructure
            If DateValue.GetType Is GetType(TimeSpan) Then

                Dim TimeValue As TimeSpan = CType(DateValue, TimeSpan)

                FENSALIXCheck.CheckCondition((TimeValue.Ticks >= 0 AndAlso TimeValue.Ticks < 864000000000),
                                        "TimeSpan must be within the range 00:00:00.0000000 and 23:59:59.9999999")

                Return New DateTime(TimeValue.Ticks)

            Else

                Try

                    Return CDate(DateValue)

                Catch ex As InvalidCastException

                    'Try parsing a date specified in SQL Format
                    Try

                        Return Date.ParseExact(CStr(DateValue).Replace("'", ""), "yyyyMMdd", Nothing)

                    Catch ex2 As FormatException

                        Try

                            'Try parsing a date specified in SQL Format with time
                            Return Date.ParseExact(CStr(DateValue).Replace("'", ""), "yyyyMMdd HH:mm:ss", Nothing)

                        Catch ex3 As FormatException

                            Throw New FormatException("'" & CStr(DateValue) & "' could not be parsed into a valid date")

                        End Try

                    End Try

                End Try

            End If

        End Function

        ''' <summary>
        ''' Replace a single ' with two sets of '' to prevent SQL Injection attacks
        ''' </summary>
        ''' <param name="Value">String value</param>
        ''' <param name="IsValueAlreadyExternallyEnclosedInQuotes">Whether the parameter passed in has been already enclosed in quotes externally.</param>
        ''' <returns>String in SQL Format</returns>
        ''' <remarks></remarks>
        Overridable Function SanitiseSQLValueString(Value As String, IsValueAlreadyExternallyEnclosedInQuotes As Boolean) As String

            Dim AlreadySanitisedButNeedsSanitising As String = Value

            If AlreadySanitisedButNeedsSanitising IsNot Nothing Then

                Dim Enclosing As Boolean = False

                If IsValueAlreadyExternallyEnclosedInQuotes = False AndAlso AlreadySanitisedButNeedsSanitising.Length > 1 AndAlso AlreadySanitisedButNeedsSanitising.StartsWith("'") AndAlso
                            AlreadySanitisedButNeedsSanitising.StartsWith("''") = False AndAlso
                            AlreadySanitisedButNeedsSanitising.EndsWith("'") AndAlso
                            AlreadySanitisedButNeedsSanitising.EndsWith("''") = False Then
                    'Value is Already Enclosed by quotes that have not been sanitised
                    Enclosing = True
                    AlreadySanitisedButNeedsSanitising = AlreadySanitisedButNeedsSanitising.Substring(1, AlreadySanitisedButNeedsSanitising.Length - 2)
                End If

                If AlreadySanitisedButNeedsSanitising.IndexOf("'") >= 0 Then

                    'Already has one of the quote characters in the string.  Sanitise the content of it
                    AlreadySanitisedButNeedsSanitising = AlreadySanitisedButNeedsSanitising.Replace("'", "''")

                End If

                AlreadySanitisedButNeedsSanitising = SanitiseSQLString(AlreadySanitisedButNeedsSanitising)

                If Enclosing Then
                    AlreadySanitisedButNeedsSanitising = "'" & AlreadySanitisedButNeedsSanitising & "'"
                End If

            End If

            Return AlreadySanitisedButNeedsSanitising

        End Function

        ''' <summary>
        ''' Replace a single ' with two sets of '' to prevent SQL Injection attacks
        ''' </summary>
        ''' <param name="Expression">Expression</param>
        ''' <returns>String in SQL Format</returns>
        ''' <remarks></remarks>
        Overridable Function SanitiseSQLExpressionString(Expression As String) As String

            Dim AlreadySanitisedButNeedsSanitising As String = Expression

            If AlreadySanitisedButNeedsSanitising IsNot Nothing Then

                Dim Enclosing As Boolean = False

                If AlreadySanitisedButNeedsSanitising.Length > 1 AndAlso AlreadySanitisedButNeedsSanitising.StartsWith("'") AndAlso
                            AlreadySanitisedButNeedsSanitising.StartsWith("''") = False AndAlso
                            AlreadySanitisedButNeedsSanitising.EndsWith("'") AndAlso
                            AlreadySanitisedButNeedsSanitising.EndsWith("''") = False Then
                    'Value is Already Enclosed by quotes that have not been sanitised
                    Enclosing = True
                    AlreadySanitisedButNeedsSanitising = AlreadySanitisedButNeedsSanitising.Substring(1, AlreadySanitisedButNeedsSanitising.Length - 2)
                End If

                If Enclosing AndAlso AlreadySanitisedButNeedsSanitising.IndexOf("'") >= 0 Then

                    'Already has one of the quote characters in the string.  Sanitise the content of it
                    AlreadySanitisedButNeedsSanitising = AlreadySanitisedButNeedsSanitising.Replace("'", "''")

                End If

                AlreadySanitisedButNeedsSanitising = SanitiseSQLString(AlreadySanitisedButNeedsSanitising)

                If Enclosing Then
                    AlreadySanitisedButNeedsSanitising = "'" & AlreadySanitisedButNeedsSanitising & "'"
                End If

            End If

            Return AlreadySanitisedButNeedsSanitising

        End Function

        ''' <summary>
        ''' Replace characters that are used to allow arbitrary malicious code to be run on the DB
        ''' </summary>
        ''' <param name="Value">String value</param>
        ''' <returns>String in SQL Format</returns>
        ''' <remarks></remarks>
        Overridable Function SanitiseSQLString(Value As String) As String

            If FENSALIXBlankLibrary.IsBlank(Value) Then
                Return Value
            Else

                'Check for String commented out with -- and ;
                If Value.Contains("--") AndAlso Value.Contains(";") Then
                    Value = Value.Replace("--", "")
                    Value = Value.Replace(";", "")
                End If

                'Check for xp_cmdshell which allows access to the underlying OS
                Value = Value.Replace("xp_cmdshell", "")

                Return Value

            End If

        End Function

        ''' <summary>
        ''' Gets the Filter Operator as it would appear in a WHERE clause
        ''' </summary>
        ''' <param name="Value">Operator to use</param>
        Friend Overridable Function FilterOperatorGetExpression(Value As FilterOperator, Column As ICCCAvailableColumn) As String

            Select Case Value
                Case FilterOperator.OperatorEquals, FilterOperator.OperatorNotEquals, FilterOperator.OperatorNotEqualsAllowBlank
                    Return "="
                Case FilterOperator.OperatorGreaterThan
                    Return ">"
                Case FilterOperator.OperatorGreaterThanOrEquals
                    Return ">="
                Case FilterOperator.OperatorLessThan
                    Return "<"
                Case FilterOperator.OperatorLessThanOrEquals
                    Return "<="
                Case FilterOperator.OperatorInList, FilterOperator.OperatorNotInList
                    Return "IN"
                Case FilterOperator.OperatorLike, FilterOperator.OperatorNotLike
                    Return "LIKE"
                Case FilterOperator.OperatorBetween
                    Return "BETWEEN"
                Case Else
                    Return ""
            End Select

        End Function

        ''' <summary>
        ''' Format a value for filtering, used with the SQL engine
        ''' </summary>
        ''' <param name="DataType">Type of data in the FilterValue</param>
        ''' <param name="FilterValue">Value to filter on</param>
        ''' <param name="Operator">Comparison operator</param>
        ''' <param name="EncloseInQuotes">Whether to enclose Values in quotes</param> 
        ''' <returns>String in SQL Format</returns>
        ''' <remarks></remarks>
        Function FormatFilterValue(DataType As Type, FilterValue As Object, [Operator] As FilterOperator, EncloseInQuotes As Boolean) As String
            Return FormatFilterValue(DataType, FilterValue, [Operator], EncloseInQuotes, Nothing, True)
        End Function

        ''' <summary>
        ''' Format a value for filtering, used with the SQL engine
        ''' </summary>
        ''' <param name="DataType">Type of data in the FilterValue</param>
        ''' <param name="FilterValue">Value to filter on</param>
        ''' <param name="Operator">Comparison operator</param>
        ''' <param name="EncloseInQuotes">Whether to enclose Values in quotes</param>
        ''' <param name="col">Column information (null if not available)</param>
        ''' <param name="Sanitise">Whether to Sanitise String Values</param>
        ''' <returns>String in SQL Format</returns>
        ''' <remarks></remarks>
        Overridable Function FormatFilterValue(DataType As Type, FilterValue As Object, [Operator] As FilterOperator, EncloseInQuotes As Boolean, col As ICCCAvailableColumn, Sanitise As Boolean) As String

            FENSALIXCheck.CheckNotNothing(DataType, "DataType")
            FENSALIXCheck.CheckNotNothing([Operator], "Operator")

            Dim strValue As String = ""

            Select Case [Operator]
                Case FilterOperator.OperatorIsBlank, FilterOperator.OperatorNotIsBlank
                    strValue = ""

                Case FilterOperator.OperatorInList, FilterOperator.OperatorNotInList

                    If FENSALIXBlankLibrary.IsBlank(FilterValue) Then

                        strValue = Nothing

                    Else

                        strValue = FormatFilterInListValue(DataType, FilterValue, EncloseInQuotes, col, Sanitise)

                    End If

                Case FilterOperator.OperatorBetween

                    If FENSALIXBlankLibrary.IsBlank(FilterValue) Then

                        strValue = Nothing

                    Else

                        Dim strFilter = FENSALIXDataTypeConverter.Convert(Of String)(FilterValue)

                        If strFilter.Split(","c).Length = 2 Then
                            strValue = FormatFilterInListValue(DataType, strFilter, EncloseInQuotes, col, Sanitise)
                        Else
                            strValue = Nothing
                        End If

                    End If

                Case Else

                    If FilterValue Is Nothing OrElse (DataType IsNot GetType(String) AndAlso FilterValue.ToString().Length = 0) Then
                        If EncloseInQuotes Then
                            strValue = "''"
                        Else
                            strValue = Nothing
                        End If
                    ElseIf FENSALIXBlankLibrary.IsNull(FilterValue) Then
                        If EncloseInQuotes Then
                            strValue = "''"
                        Else
                            strValue = ""
                        End If

                    ElseIf DataType Is GetType(String) Then

                        strValue = FENSALIXDataTypeConverter.Convert(Of String)(FilterValue)

                        If Len(strValue) = 0 Then
                            strValue = ""
                        End If

                        If FilterValue.GetType Is GetType(String) AndAlso Sanitise Then
                            strValue = SanitiseSQLValueString(strValue, False)
                        End If

                        If EncloseInQuotes Then
                            strValue = FENSALIXStringLibrary.EnsureStringIsEnclosed(strValue, StringEncloseChar)
                            strValue = FormatStringValueAfterIsEnclosed(strValue, col)
                        End If

                    ElseIf DataType Is GetType(DateTime) Then

                        If (col IsNot Nothing AndAlso String.Equals(col.CodeDataType, "System.TimeSpan", StringComparison.OrdinalIgnoreCase)) Then
                            'If Time Only column

                            Dim DateValue As DateTime = ParseDate(FilterValue)

                            strValue = Format(DateValue, TimeFormatForFilter())
                            strValue = strValue.Replace("#", "")
                            strValue = strValue.Replace("-", "/")

                            If EncloseInQuotes Then
                                strValue = FENSALIXStringLibrary.EnsureStringIsEnclosed(strValue, DateEncloseChar)
                            End If

                        Else
                            'If Date and/or Time column

                            Dim DateValue As DateTime = ParseDate(FilterValue)

                            If col IsNot Nothing Then
                                strValue = FormatDateValue(DateValue, col.DateTimeOptions.Value)
                            ElseIf DateValue.Date = Nothing Then
                                strValue = FormatDateValue(DateValue, DateTimeOptions.TimeOnly)
                            ElseIf DateValue.TimeOfDay.TotalMilliseconds = 0 Then
                                strValue = FormatDateValue(DateValue, DateTimeOptions.DateOnly)
                            Else
                                strValue = FormatDateValue(DateValue, DateTimeOptions.DateAndTimeWithMilliseconds)
                            End If

                            strValue = strValue.Replace("#", "")

                            If EncloseInQuotes Then
                                strValue = FENSALIXStringLibrary.EnsureStringIsEnclosed(strValue, DateEncloseChar)
                            End If

                        End If

                    ElseIf DataType Is GetType(TimeSpan) Then
                        'If Time Only column 

                        Dim DateValue As DateTime = ParseDate(FilterValue)

                        strValue = Format(DateValue, TimeFormatForFilter())
                        strValue = strValue.Replace("#", "")

                        If EncloseInQuotes Then
                            strValue = FENSALIXStringLibrary.EnsureStringIsEnclosed(strValue, DateEncloseChar)
                        End If

                    ElseIf DataType Is GetType(Boolean) Then

                        strValue = GetBooleanValueFormat(FENSALIXDataTypeConverter.Convert(Of Boolean)(FilterValue))

                    ElseIf DataType Is GetType(Guid) Then

                        If EncloseInQuotes Then

                            strValue = GetGUIDValueFormat(FENSALIXDataTypeConverter.Convert(Of Guid)(FilterValue))

                        Else

                            strValue = FilterValue.ToString
                            strValue = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(strValue, "CONVERT(", ",System.Guid)")
                            strValue = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(strValue, "'")
                        End If


                    ElseIf DataType Is GetType(Byte()) Then
                        strValue = FENSALIXDataTypeConverter.Convert(Of String)(FilterValue)
                        If EncloseInQuotes Then

                            strValue = FENSALIXStringLibrary.EnsureStringIsEnclosed(strValue, StringEncloseChar)
                        End If
                    Else

                        If FilterValue.GetType IsNot DataType Then
                            FilterValue = FENSALIXDataTypeConverter.Convert(FilterValue, DataType)
                        End If

                        strValue = FENSALIXDataTypeConverter.Convert(Of String)(FilterValue)

                    End If

            End Select

            Return strValue

        End Function

        ''' <summary>
        ''' Format a value for SQL Server
        ''' </summary>
        ''' <param name="columnValue">Value to filter on</param>
        ''' <param name="EncloseInQuotes">Whether to enclose Values in quotes</param>
        ''' <param name="ColInfo">Column information (or nothing if not available)</param>
        ''' <param name="Sanitise">Whether to Sanitise String Values</param>
        ''' <returns>String in SQL Format</returns>
        ''' <remarks></remarks>
        Overridable Function GetLiteralValue(columnValue As Object, EncloseInQuotes As Boolean, ColInfo As ICCCAvailableColumn, Sanitise As Boolean) As String

            Dim DataType As Type = FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(ColInfo.CodeDataType)

            If FENSALIXBlankLibrary.IsBlank(columnValue) Then

                Return GetLiteralValueForNULL(ColInfo)

            ElseIf ColInfo.CodeDataType = "System.Byte()" Then
                Dim b As Byte() = TryCast(columnValue, Byte())
                Dim hex As String = BitConverter.ToString(b).Replace("-", "")
                Dim ReturnValue As String = "0x" & hex
                Return AddCastExpression(ReturnValue, DataType)
            ElseIf ColInfo.CodeDataType = "System.String" Then

                Dim EnclosedOnceInSQL As String = columnValue.ToString
                Dim QuotesAlreadyExist As Boolean = False
                If FENSALIXStringLibrary.IsStringEnclosed(EnclosedOnceInSQL, StringEncloseChar) Then
                    QuotesAlreadyExist = True
                    EnclosedOnceInSQL = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(EnclosedOnceInSQL, StringEncloseChar)
                End If

                Dim ReturnValue As String = FormatFilterValue(DataType, EnclosedOnceInSQL, 0, False, ColInfo, True)

                If QuotesAlreadyExist Then
                    'Quotes already existed - extra enclosing character (Required for the " and " case in FORMAT_FILTER CASE)
                    ReturnValue = StringEncloseChar & StringEncloseChar & ReturnValue & StringEncloseChar & StringEncloseChar
                End If

                If EncloseInQuotes Then
                    ReturnValue = StringEncloseChar & ReturnValue & StringEncloseChar
                End If

                Return ReturnValue

            Else
                Return FormatFilterValue(DataType, columnValue, 0, True, ColInfo, True)
            End If


        End Function

        ''' <summary>
        ''' Gets the literal value to use when the value is NULL
        ''' </summary>
        ''' <param name="col">Column Info</param>
        ''' <returns>Value To Use</returns>
        ''' <remarks></remarks>
        Overridable Function GetLiteralValueForNULL(col As ICCCAvailableColumn) As String

            Return "NULL"

        End Function

        ''' <summary>
        ''' Actions taken after StringValue is already enclosed
        ''' </summary>
        ''' <param name="StringValue">Original String Value</param>
        ''' <param name="col">Column Info</param>
        ''' <returns>Changed value</returns>
        Overridable Function FormatStringValueAfterIsEnclosed(StringValue As String, col As ICCCAvailableColumn) As String
            Return StringValue
        End Function

        ''' <summary>
        ''' Format a date using the appropriate mask
        ''' </summary>
        ''' <param name="DateValue">Date Value</param>
        ''' <param name="DateTimeOptions">Type to convert the date into</param> 
        ''' <remarks>This has been made public for reporting functionality</remarks>
        Overridable Function FormatDateValue(DateValue As DateTime, DateTimeOptions As TorbeRel.VallaDor.DateTimeOptions) As String

            Select Case DateTimeOptions
                Case VallaDor.DateTimeOptions.DateOnly
                    Return Format(DateValue, DateOnlyFormat)
                Case VallaDor.DateTimeOptions.TimeOnly
                    Return Format(DateValue, TimeFormat)
                Case VallaDor.DateTimeOptions.DateAndTimeWithSeconds
                    Return Format(DateValue, DateAndTimeFormatWithSeconds)
                Case VallaDor.DateTimeOptions.DateAndTimeWithMilliseconds
                    Return Format(DateValue, DateAndTimeFormatWithMilliseconds)
                Case VallaDor.DateTimeOptions.TimeOnlyWithSeconds
                    Return Format(DateValue, TimeFormatWithSeconds)
                Case VallaDor.DateTimeOptions.TimeOnlyWithMilliseconds
                    Return Format(DateValue, TimeFormatWithMilliseconds)
                Case Else
                    Return Format(DateValue, DateAndTimeFormat)
            End Select

        End Function


        Protected Overridable Function TimeFormatForFilter() As String
            Return TimeFormatWithMilliseconds
        End Function

        Private Function Format(Value As Object, strFormat As String) As String

            Return String.Format(System.Globalization.CultureInfo.InvariantCulture, "{0:" & strFormat & "}", Value).Replace("-", "/")

        End Function

        ''' <summary>
        ''' Format a value for filtering using the In List operator
        ''' </summary>
        ''' <param name="DataType">Type of data in the FilterValue</param>
        ''' <param name="FilterValue">Value to filter on</param>
        ''' <param name="EncloseInQuotes">Whether to enclose Values in quotes</param>
        ''' <param name="col">Column information (optional)</param>
        ''' <param name="Sanitise">Whether to sanitise the values</param>
        ''' <returns>String in SQL Format</returns>
        ''' <remarks></remarks>
        Overridable Function FormatFilterInListValue(DataType As Type, FilterValue As Object, EncloseInQuotes As Boolean,
                                                     Optional col As ICCCAvailableColumn = Nothing, Optional Sanitise As Boolean = True) As String

            FENSALIXCheck.CheckCondition(FilterValue IsNot Nothing, "Cannot format a value for an In List operator if there is no text")

            Dim FilterText As String = FENSALIXDataTypeConverter.Convert(Of String)(FilterValue)

            FENSALIXCheck.CheckCondition(Len(FilterText) > 0, "Cannot format a value for an In List operator if there is no text")

            'SQL Expression Handling
            If FilterText.StartsWith("(") AndAlso
                    FilterText.EndsWith(")") AndAlso
                    FilterText.IndexOf("select ", StringComparison.OrdinalIgnoreCase) >= 0 AndAlso
                    FilterText.IndexOf(" from ", StringComparison.OrdinalIgnoreCase) > 7 Then
                Return FilterText
            End If

            'Check for [ instead of (
            If FilterText.StartsWith("[") AndAlso FilterText.EndsWith("]") Then
                Return FilterText.Replace("[", "(").Replace("]", ")")
            End If

            'Ensure string is not enclosed in (), then add to each value if necessary
            FilterText = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(FilterText, "(", ")")

            If EncloseInQuotes Then
                Dim FilterValueArr() As String = FENSALIXStringEscapingLibrary.SplitString(FilterText)

                For pointer = 0 To FilterValueArr.Length - 1

                    Dim ColumnValue As String = FilterValueArr(pointer).Trim

                    'Remove other quotes if added by user
                    ColumnValue = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(ColumnValue, StringEncloseChar, StringEncloseChar)

                    FilterValueArr(pointer) = FormatFilterValue(DataType, ColumnValue, 0, True, col, Sanitise)
                Next

                'Reset Value in list
                FilterText = String.Join(",", FilterValueArr)

                'Closing bracket
                FilterText = FENSALIXStringLibrary.EnsureStringIsEnclosed(FilterText, "(", ")")
            End If

            Return FilterText

        End Function

        ''' <summary>
        ''' Determines whether a column in a data source should be loaded into the offline database
        ''' </summary>
        ''' <param name="DataSourceColumn">Information about the DataSourceCoumn</param>
        ''' <param name="DataSource">Data Source Definition Dataset</param>
        ''' <returns>True if it should be loaded into the offline database</returns>        
        Overridable Function ShouldColumnBeAvailableOffline(DataSourceColumn As ICCCAvailableColumn, DataSource As FENSALIXDataSourceDataSet) As Boolean

            'Never available offline if not using SQL format
            If DataSource.IsOLEDB Then Return False

            Dim UseOfflineOrOnlineData As DataToUse

            If DataSource.Columns.GetPrimaryKeyColumns.Count = 0 Then
                'If no primary key then always use offline data  
                UseOfflineOrOnlineData = DataToUse.OfflineOrOnline
            ElseIf DataSourceColumn.UseOfflineOrOnlineData.HasValue Then
                UseOfflineOrOnlineData = DataSourceColumn.UseOfflineOrOnlineData.Value
            Else

                Dim ColumnType As Type = FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(DataSourceColumn.CodeDataType)

                If ColumnType Is GetType(String) AndAlso DataSourceColumn.MaxTextLength Is Nothing Then
                    'So that Notes field is always instantly available

                    UseOfflineOrOnlineData = DataToUse.OnlineOnly
                ElseIf ColumnType.IsArray AndAlso ColumnType.GetElementType() Is GetType(Byte) Then
                    'Exclude any link to RowVersion
                    UseOfflineOrOnlineData = DataToUse.OnlineOnly
                Else

                    UseOfflineOrOnlineData = DataToUse.OfflineOrOnline

                End If

            End If

            Return UseOfflineOrOnlineData <> DataToUse.OnlineOnly
        End Function

        ''' <summary>
        ''' Whether a column should be updated in a datatable
        ''' </summary>
        ''' <param name="Column">Column to check</param>
        ''' <param name="OnlyUpdateColumnsThatAreMarkedAsLoaded">Indicates whether it is ok to only update fields which are marked, as opposed to all columns</param>
        ''' <returns>True to update the column</returns>
        Overridable Function ShouldColumnBeUpdated(Column As FENSALIXDataColumn, OnlyUpdateColumnsThatAreMarkedAsLoaded As Boolean) As Boolean
            'Do not update the following:

            '- If the UniqueItemDefinition indicates not to save it
            '- If it is a linked Data Source
            '- If it is a Read-Only Column (here we rely on the fact that ColumnIsLoaded in this case will need be false) or OnlyUpdateColumnsThatAreMarkedAsLoaded is false
            '- If the Data Source Column indicates the column is set to Auto-Number
            '- If the Data Type of the Column is binary (stream or rowversion etc) (here we rely on the fact that a column will be marked as loaded if it has changed)
            '- Is not a DBColumn (eg a filler)

            FENSALIXCheck.CheckNotNothing(Column, "Column")

            Dim DataSourceColumn As ICCCAvailableColumn = Column.DataSourceColumnInfo

            If DataSourceColumn Is Nothing Then Return False

            Dim AutoNumber As Boolean = DataSourceColumn.IsAutoNumber.GetValueOrDefault

            Dim IsDatabaseBinaryType As Boolean = (Column.DataType Is GetType(Byte())) AndAlso (Column.ColumnName.IndexOf("rowversion", StringComparison.OrdinalIgnoreCase) >= 0 OrElse
                    Column.ColumnName.IndexOf("timestamp", StringComparison.OrdinalIgnoreCase) >= 0)

            Return IIf(Column.ForceColumnNotToBeSaved OrElse
                            CCCbaseAvailableColumnsDataSet.IsColumnLinkedDataSourceColumn(Column.ColumnName) OrElse
                            (OnlyUpdateColumnsThatAreMarkedAsLoaded AndAlso Column.IsColumnLoaded = False) OrElse
                            AutoNumber OrElse
                            IsDatabaseBinaryType OrElse
                            DataSourceColumn.ColumnType.GetValueOrDefault() <> ColumnType.DBColumn, False, True)

        End Function

        ''' <summary>
        ''' Whether a column should be inserted in a datatable
        ''' </summary>
        ''' <param name="Column">Column to check</param>
        ''' <param name="AllowIdentityInsert">Whether the identity column can be included in an insert (the main code must be updated as necessary)</param>
        ''' <returns>True to insert the column</returns>
        Overridable Function ShouldColumnBeInserted(Column As FENSALIXDataColumn, AllowIdentityInsert As Boolean) As Boolean
            'Do not insert the following:

            '- If the UniqueItemDefinition indicates not to save it
            '- If it is a linked Data Source
            '- If the Data Source Column indicates the column is set to Auto-Number (unless we are specifically allowing this feature)

            FENSALIXCheck.CheckNotNothing(Column, "Column")

            Dim dsCol As ICCCAvailableColumn = Column.DataSourceColumnInfo

            If dsCol IsNot Nothing Then
                If Column.ForceColumnNotToBeSaved = False AndAlso
                            CCCbaseAvailableColumnsDataSet.IsColumnLinkedDataSourceColumn(Column.ColumnName) = False Then

                    If dsCol.IsAutoNumber.GetValueOrDefault = False OrElse AllowIdentityInsert Then
                        Return dsCol.ColumnType.GetValueOrDefault() = ColumnType.DBColumn
                    End If

                End If
            End If

            Return False


        End Function

        ''' <summary>
        ''' Sets the Column Expression in a Select Statement
        ''' </summary>
        ''' <param name="ColumnName">Column Name</param>
        ''' <param name="CodeDataType">Data Type</param>
        ''' <param name="MaxTextLength">Maximum Length of Text Fields</param>
        ''' <returns>Column Expression</returns>
        ''' <remarks></remarks>
        Overridable Function GetColumnExpression(ColumnName As String, CodeDataType As Type, MaxTextLength As Short?) As String

            Return FormatDBObjectName(ColumnName)

        End Function

        ''' <summary>
        ''' Format a Column Caption for a Database column
        ''' </summary>
        ''' <param name="ColumnCaption">Column Caption</param>
        ''' <returns>Cleaned Column Caption</returns>
        Overridable Function CleanColumnCaption(ColumnCaption As String) As String

            If ColumnCaption IsNot Nothing Then

                'MS SQL Caters for [ instead of ""
                ColumnCaption = ColumnCaption.Replace("]", "]]")

            End If

            Return ColumnCaption

        End Function

        ''' <summary>
        ''' Gets the expression needed to retrieve the specific column from ITS DB Table / View
        ''' </summary>
        ''' <param name="DataViewColumnName">Name of the column from the DB Table / View</param>
        ''' <param name="MainDBObjectAlias">Alias of DB Table / View</param>
        ''' <param name="ChangeLinkedDataSourceColumns">Whether to update linked data source columns.  Only set to true when loading the individual records which need to be changed</param>
        ''' <returns>Expression to change the column</returns>
        Overridable Function GetColumnNameWithAlias(DataViewColumnName As String, MainDBObjectAlias As String, ChangeLinkedDataSourceColumns As Boolean) As String

            Dim strColumnName As String
            strColumnName = FormatDBObjectName(DataViewColumnName)

            Return strColumnName

        End Function

        ''' <summary>
        ''' Gets the alias used for a data source
        ''' </summary>
        ''' <param name="DataSourceDefinition">Data Source Definition Dataset</param>
        ''' <returns>The alias for the data source</returns>
        Overridable Function GetDBObjectAlias(DataSourceDefinition As FENSALIXDataSourceDataSet, UseOfflineData As Boolean) As String

            FENSALIXCheck.CheckNotNothing(DataSourceDefinition, "DataSourceDefinition")

            If UseOfflineData Then
                Return FormatDBObjectName(DataSourceDefinition.GetOfflineDBObjectName)
            ElseIf DataSourceDefinition.IsOLEDB Then
                'For OLE DB, alias is the same as the name of the table
                Return FormatDBObjectName(DataSourceDefinition.DataSourceRow.Caption)
            Else
                Return FormatDBObjectName(DataSourceDefinition.GetDBObjectName)
            End If

        End Function

        ''' <summary>
        ''' Gets the alias used for a data source
        ''' </summary>
        ''' <param name="DataSourceDefinition">Data Source Definition Dataset</param>
        ''' <returns>The alias for the data source</returns>
        ''' <remarks></remarks>
        Public Function GetDBObjectAlias(DataSourceDefinition As FENSALIXDataSourceDataSet) As String

            Return GetDBObjectAlias(DataSourceDefinition, False)

        End Function

        ''' <summary>
        ''' Used to convert a Date Expression into a text expression using the standard 
        ''' date and time options
        ''' </summary>
        ''' <param name="DateExpression">Expression to change</param>
        ''' <param name="DateTimeOptions">Output Format Type</param>
        ''' <remarks></remarks>
        Overridable Function ConvertDateExpressionToTextExpression(DateExpression As String, DateTimeOptions As VallaDor.DateTimeOptions) As String
            Return DateExpression
        End Function

        ''' <summary>
        ''' Change an Expression so it is cast as a specific Data Type
        ''' </summary>
        ''' <param name="Expression">Expression to convert</param>
        ''' <param name="DataType">Data Type of Expression</param>
        ''' <returns>Cast Expression</returns>
        ''' <remarks></remarks>
        Overridable Function AddCastExpression(Expression As String, DataType As Type) As String
            Return Expression
        End Function

        ''' <summary>
        ''' Whether a data type needs enclosing in quotes
        ''' </summary>
        ''' <param name="DataType">Data Type</param>
        ''' <returns>Whether a data type needs enclosing in quotes</returns>
        ''' <remarks></remarks>
        Overridable Function DoesDataTypeNeedEnclosingInQuotes(DataType As Type) As Boolean

            If DataType Is GetType(String) Then
                Return True
            ElseIf DataType Is GetType(DateTime) Then
                Return True
            ElseIf DataType Is GetType(TimeSpan) Then
                Return True
            ElseIf DataType Is GetType(Guid) Then
                Return True
            Else
                Return False
            End If

        End Function

        ''' <summary>
        ''' Gets a quote to enclose a value around, if the datatype specifies that
        ''' </summary>
        ''' <param name="DataType">Data Type of the value</param>
        ''' <returns>Quote if it is needed to selfclose the value</returns>
        ''' <remarks></remarks>
        Overridable Function GetQuoteForEnclosingValue(DataType As Type) As String

            If DataType Is GetType(String) Then
                Return "'"
            ElseIf DataType Is GetType(DateTime) Then
                Return "'"
            ElseIf DataType Is GetType(TimeSpan) Then
                Return "'"
            ElseIf DataType Is GetType(Guid) Then
                Return "'"
            Else
                Return ""
            End If

        End Function

#End Region

#Region " SQL Generation Routines "

        ''' <summary>
        ''' Get a Template to do a Bulk Table Operation (Add/Update/Delete)
        ''' </summary>
        ''' <param name="BulkSQLTemplateType">Type of Bulk Template</param>
        ''' <returns>Empty Select Statement with [ColumnList] placeholder under the Insert area</returns>
        ''' <param name="SaveWithoutUsingDBChecks">Whether to save without using checks from the DB</param>
        ''' <remarks></remarks>
        Overridable Function GetBulkSQLTemplate(BulkSQLTemplateType As BulkSQLTemplateType, SaveWithoutUsingDBChecks As Boolean) As String

            Throw New FENSALIXTechnicalException("GetBulkSQLTemplate not implemented")

        End Function

        ''' <summary>
        ''' Gets a template to use for doing a Bulk Update
        ''' </summary>
        ''' <returns>SQL Text</returns>
        ''' <remarks></remarks>
        Overridable Function GetBulkUpdateSQLTemplate() As String

            Throw New FENSALIXTechnicalException("GetBulkUpdateSQLTemplate not implemented")

        End Function

        ''' <summary>
        ''' Gets a template to use for doing a select
        ''' </summary>
        ''' <returns>SQL Text</returns>
        ''' <remarks></remarks>
        Overridable Function GetSelectTemplate() As String

            Throw New FENSALIXTechnicalException("GetSelectTemplate not implemented")

        End Function

        ''' <summary>
        ''' Gets a template to use for doing a select
        ''' </summary>
        ''' <returns>SQL Text</returns>
        ''' <remarks></remarks>
        Overridable Function GetSelectTemplateForPaging() As String

            Throw New FENSALIXTechnicalException("GetSelectTemplateForPaging not implemented")

        End Function

        ''' <summary>
        ''' Gets a template to use for doing a select
        ''' </summary>
        ''' <returns>SQL Text</returns>
        ''' <remarks></remarks>
        Overridable Function GetSelectTemplateForPaging_OrderByNoBlank() As String

            Return ""

        End Function

        ''' <summary>
        ''' Gets a template to use for doing a select that limits the number of rows returned
        ''' </summary>
        ''' <returns>SQL Text</returns>
        ''' <remarks></remarks>
        Overridable Function GetSelectTemplateForRowLimit() As String

            Throw New FENSALIXTechnicalException("GetSelectTemplateForRowLimit not implemented")

        End Function

        ''' <summary>
        ''' Gets whteher the select statement that limits the record set for database engines like SQL Server needs a column list of the columns to return
        ''' </summary>
        ''' <returns>Whether a column list is needed</returns>
        ''' <remarks></remarks>
        Overridable Function GetSelectTemplateForRowLimitNeedsColumnList() As Boolean

            Return False

        End Function

        ''' <summary>
        ''' Changes the Column Expression (for Select)
        ''' </summary>
        ''' <param name="ColumnExpression">Column Expression</param>
        ''' <returns>Changed Column Expression</returns>
        ''' <remarks></remarks>
        Public Overridable Function FixColumnExpression(ColumnExpression As String) As String

            Return ColumnExpression

        End Function

#End Region

    End Class


End Namespace
