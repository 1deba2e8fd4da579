' Builds MySQL-flavoured SQL text for the shared formatter base class: backtick name quoting,
' MySQL CAST type names, date and time formats, and the bulk, update, select and paging templates.
' Where MySQL syntax differs, it overrides how column expressions, literals, blank tests and
' insert or update column choices are produced, and falls back to MyBase for the other cases.
' Column expressions come from ColumnExpressionTextMySQL when it is set. Otherwise the generic
' expression is passed through FixColumnExpression, which lazily creates and keeps an
' instance-level converter. The Shared DontUseTrim flag changes select-column generation for every
' instance at once.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Namespace DataAccess

    Public Class CCCSQLLanguageFormatterMySQL
        Inherits CCCSQLLanguageFormatterDB

        ''' <summary>
        ''' The ZeroDate value is formatted as year-month-day with dashes, which differs from the
        ''' slash-separated DateOnlyFormat below, and it is recomputed on each read.
        ''' </summary>
        Public Shared ReadOnly Property ZeroDateString As String
            Get
                Return FENSALIXDateTimeLibrary.ZeroDate.ToString("yyyy-MM-dd")
            End Get
        End Property
        ''' <summary>
        ''' This is Shared, so setting it to True affects every MySQL formatter in the process:
        ''' ChangeServerColumnSQLForDataType then never wraps text columns in RTRIM.
        ''' </summary>
        Public Shared Property DontUseTrim As Boolean = False

        ''' <summary>
        ''' Created on the first FixColumnExpression call with non-empty text, then reused for later
        ''' calls on this instance.
        ''' </summary>
        Private m_mySQLformatter As FENSALIXChangeSQLServerIntoMySQL

        ''' <summary>
        ''' Picks a wrapper from the CLR type parsed out of CodeDataType. Each rewrite needs
        ''' ColumnType to have a value, otherwise the SQL comes back unchanged. When
        ''' IncludeAsColumnName is set, an alias made from DataSourceColumnName through
        ''' FormatDBObjectName is appended. For example, a TimeOnly column t becomes
        ''' CONVERT(CONCAT('1900-01-01 ',CONVERT(t,CHAR)),DATETIME) followed by the alias.
        ''' </summary>
        Friend Overrides Function ChangeServerColumnSQLForDataType(ColumnSQL As String, rowDataSourceColumn As FENSALIX_DataSource_ColumnRow, IncludeAsColumnName As Boolean) As String
            Dim theType As Type = FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(rowDataSourceColumn.CodeDataType)

            ' If we are loading to the FENSALIXDateOnly or FENSALIXTimeOnly types, then we need to convert the date or time from the database into the corresponding 1899/12/30 date time
            If rowDataSourceColumn.ColumnType.HasValue AndAlso theType Is GetType(DateTime) AndAlso rowDataSourceColumn.DateTimeOptions.HasValue Then
                ' Only TimeOnly is rewritten. Every other DateTimeOptions value, including
                ' TimeOnlyWithSeconds, falls to the Else and returns the SQL as given.
                If (CType(rowDataSourceColumn.DateTimeOptions, Byte?) = DateTimeOptions.TimeOnly) Then
                    ' The time is first cast to text and then prefixed with a fixed date, so MySQL
                    ' can convert the joined string into a DATETIME.
                    Dim theString As String = String.Format("CONVERT(CONCAT('1900-01-01 ',CONVERT({0},CHAR)),DATETIME)", ColumnSQL)
                    If IncludeAsColumnName Then
                        theString &= " AS " & FormatDBObjectName(rowDataSourceColumn.DataSourceColumnName)
                    End If
                    Return theString
                Else
                    Return ColumnSQL
                End If
            ElseIf rowDataSourceColumn.ColumnType.HasValue AndAlso theType Is GetType(TimeSpan) Then
                ' TimeSpan columns are converted straight to DATETIME, with no date prefix and no
                ' DateTimeOptions check.
                ColumnSQL = "CONVERT(" & ColumnSQL & ",DATETIME)"
                If IncludeAsColumnName Then
                    ColumnSQL &= " AS " & FormatDBObjectName(rowDataSourceColumn.DataSourceColumnName)
                End If
                Return ColumnSQL
            Else
                If Not DontUseTrim Then
                    'MySQL does not have fixed-size text values so we need to trim the text
                    If rowDataSourceColumn.ColumnType.HasValue AndAlso theType Is GetType(String) AndAlso rowDataSourceColumn.ShouldTruncateText = True AndAlso Not rowDataSourceColumn.IsPrimaryKey.GetValueOrDefault() Then
                        Dim theString As String = String.Format("RTRIM({0})", ColumnSQL)
                        If IncludeAsColumnName Then
                            theString &= " AS " & FormatDBObjectName(rowDataSourceColumn.DataSourceColumnName)
                        End If
                        Return theString
                    Else
                        Return ColumnSQL
                    End If
                End If
                ' Reached only when DontUseTrim is True.
                Return ColumnSQL
            End If
        End Function

        Friend Overrides Function GetIsBlankExpressionFormat(ColumnName As String, Column As ICCCAvailableColumn) As String

            ' The type test is a case-insensitive suffix match on the CodeDataType text. A Nothing
            ' Column or any non-string type gets only the IS NULL test below.
            If Column IsNot Nothing AndAlso Len(Column.CodeDataType) > 0 AndAlso Column.CodeDataType.EndsWith("string", StringComparison.OrdinalIgnoreCase) Then
                ' COALESCE makes NULL and empty text both count as blank. A column with no
                ' MaxTextLength is compared with LIKE '' and a length-limited one with = ''. For
                ' example, Name with no length gives COALESCE(<formatted Name>,'') LIKE ''.
                If Not Column.MaxTextLength.HasValue Then
                    Return "COALESCE(" & FormatDBObjectName(ColumnName) & ",'') LIKE ''"
                Else
                    Return "COALESCE(" & FormatDBObjectName(ColumnName) & ",'') = ''"
                End If
            Else
                Return FormatDBObjectName(ColumnName) & " IS NULL"
            End If

        End Function

        Public Overrides Function ShouldColumnBeUpdated(Column As FENSALIXDataColumn, OnlyUpdateColumnsThatAreMarkedAsLoaded As Boolean) As Boolean
            ' The base decision comes first, so a column the base rejects is never added back
            ' here. The check below can only remove a column.
            Dim boolInclude As Boolean = MyBase.ShouldColumnBeUpdated(Column, OnlyUpdateColumnsThatAreMarkedAsLoaded)
            If boolInclude Then
                ' Key columns are kept out of the update column list even when the base would
                ' include them. A null IsPrimaryKey does not exclude the column.
                If Column.DataSourceColumnInfo.IsPrimaryKey = True Then
                    boolInclude = False
                End If
            End If

            Return boolInclude
        End Function

        Public Overrides ReadOnly Property DBObjectEncloseCharBegin As String
            Get
                ' The same backtick is used on both sides, so object names are quoted as `name`.
                Return "`"
            End Get
        End Property

        Public Overrides ReadOnly Property DBObjectEncloseCharEnd As String
            Get
                Return "`"
            End Get
        End Property

        Friend Overrides ReadOnly Property BetweenDBAndTableIncludingSchema As String
            Get
                ' In MySQL a schema is a database, so the separator is a single dot whether or not
                ' a schema is included.
                Return "."
            End Get
        End Property

        Friend Overrides ReadOnly Property BetweenDBAndTableNotIncludingSchema As String
            Get
                Return "."
            End Get
        End Property

        Friend Overrides ReadOnly Property TypeNameForCastAsString As String
            Get
                ' MySQL CAST accepts CHAR and SIGNED as target types rather than VARCHAR or INT.
                Return "CHAR"
            End Get
        End Property

        Friend Overrides ReadOnly Property TypeNameForCastAsInteger As String
            Get
                Return "SIGNED"
            End Get
        End Property

        Friend Overrides ReadOnly Property GetLastIDInsert As String
            Get
                ' last_insert_id() returns the auto-increment value produced by the most recent
                ' insert on the same connection.
                Return "last_insert_id()"
            End Get
        End Property

        Public Overrides Function GetColumnSQL_ColumnExpressionText(rowDataSourceColumn As FENSALIX_DataSource_ColumnRow) As String
            ' The MySQL-specific expression is used as written and never goes through the SQL
            ' Server conversion.
            Dim theString As String = ProcessTenantLink(rowDataSourceColumn.ColumnExpressionTextMySQL)

            ' The generic expression is converted only when the MySQL text is blank after tenant
            ' processing and the generic text is not blank. Tag replacement is the last step on
            ' both paths.
            If FENSALIXBlankLibrary.IsBlank(theString) = True AndAlso FENSALIXBlankLibrary.IsBlank(rowDataSourceColumn.ColumnExpressionText) = False Then
                theString = ProcessTenantLink(rowDataSourceColumn.ColumnExpressionText)
                theString = FixColumnExpression(theString)
            End If

            Return GetColumnSQL_ColumnExpressionTextReplaceTags(theString, rowDataSourceColumn)
        End Function

        Public Overrides Function GetColumnExpression(ColumnName As String, CodeDataType As Type, MaxTextLength As Short?) As String
            Dim theString As String = MyBase.GetColumnExpression(ColumnName, CodeDataType, MaxTextLength)

            ' Strings that have a length, and all other types, keep the base expression unchanged.
            If CodeDataType IsNot Nothing AndAlso CodeDataType Is GetType(String) AndAlso Not MaxTextLength.HasValue Then
                ' MySQL forces a length for an CAST AS CHAR - works fine for text with a length ( e.g. CAST(col AS CHAR(30)) )
                ' - but fails to compile for CAST(col AS CHAR) if no length is specified.
                'However, SQL Server requires CAST AS VARCHAR(MAX)
                theString = "CAST(" & theString & " AS CHAR)"
            End If

            Return theString
        End Function

        Public Overrides Function ConvertDateExpressionToTextExpression(DateExpression As String, DateTimeOptions As DateTimeOptions) As String
            Dim theString As String

            ' DateOnly is cast to text. TimeOnly gives 24-hour hours:minutes. Every other value,
            ' including TimeOnlyWithSeconds and the seconds or milliseconds date-time options,
            ' gives day/month/year hours:minutes, so seconds are dropped.
            Select Case DateTimeOptions
                Case DateTimeOptions.DateOnly
                    theString = "CONVERT(" & DateExpression & ",CHAR)"
                Case DateTimeOptions.TimeOnly
                    theString = "DATE_FORMAT(" & DateExpression & ",'%H:%i')"
                Case Else
                    theString = "DATE_FORMAT(" & DateExpression & ",'%d/%m/%Y %H:%i')"
            End Select

            Return theString
        End Function

        Public Overrides Function AddCastExpression(Expression As String, DataType As Type) As String
            ' The type is matched by reference, and the first matching branch wins. Nothing and
            ' any type not listed come back with no CAST.
            If DataType Is Nothing Then
                Return Expression
            ElseIf DataType Is FENSALIXTypeLibrary.ByteArrayType Then
                Return "CAST(" & Expression & " AS BINARY)"
            ElseIf DataType Is FENSALIXTypeLibrary.GuidType Then
                Return "CAST(" & Expression & " AS CHAR)"
            ElseIf DataType Is FENSALIXTypeLibrary.DateType Then
                Return "CAST(" & Expression & " AS DATETIME)"
            ElseIf DataType Is FENSALIXTypeLibrary.DecimalType Then
                ' DECIMAL(65,30) is MySQL's largest precision and scale, which keeps as many
                ' digits as a decimal column can hold.
                Return "CAST(" & Expression & " AS DECIMAL(65,30))"
            ElseIf DataType Is FENSALIXTypeLibrary.DoubleType OrElse DataType Is FENSALIXTypeLibrary.SingleType Then
                Return "CAST(" & Expression & " AS DOUBLE)"
            ElseIf DataType Is FENSALIXTypeLibrary.StringType Then
                Return "CAST(" & Expression & " AS CHAR)"
            ElseIf DataType Is GetType(Integer) OrElse DataType Is GetType(Short) OrElse DataType Is GetType(Long) Then
                Return "CAST(" & Expression & " AS SIGNED)"
            ElseIf DataType Is FENSALIXTypeLibrary.BooleanType Then
                Return "CAST(" & Expression & " AS CHAR)"
            ElseIf DataType Is FENSALIXTypeLibrary.ByteType Then
                Return "CAST(" & Expression & " AS UNSIGNED)"
            Else
                Return Expression
            End If
        End Function

        Public Overrides Function GetLiteralValue(columnValue As Object, EncloseInQuotes As Boolean, ColInfo As ICCCAvailableColumn, Sanitise As Boolean) As String
            ' ColInfo is read before any check, so it must not be Nothing.
            Dim theType As Type = FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(ColInfo.CodeDataType)

            Dim selDBColumnReader As FENSALIX_DataSource_ColumnRow = TryCast(ColInfo, FENSALIX_DataSource_ColumnRow)
            ' Hack code to manage Dates that require no timezone or timeonly
            Dim ColumnType As String = ""
            If selDBColumnReader IsNot Nothing AndAlso Len(selDBColumnReader.DBColumnType) > 0 Then
                ColumnType = selDBColumnReader.DBColumnType
            End If

            ' Handled here only when the value is a non-blank DateTime and DBColumnType is blank
            ' or "datetime". Blank values and other database column types go to the base at the
            ' end.
            If theType Is GetType(DateTime) AndAlso Not FENSALIXBlankLibrary.IsBlank(columnValue) Then
                If FENSALIXBlankLibrary.IsBlank(ColumnType) OrElse String.Equals(ColumnType, "datetime", StringComparison.OrdinalIgnoreCase) Then
                    ' This is being saved into a standard datetime column. Parse the string as if it is datetime.
                    'Note: need to ensure that we save dates as local datetime rather than UTC datetime as getdate() values are saved in local time.
                    Dim theDateValue As DateTime = ParseDate(columnValue)
                    'Use datetime (not timestamp) because 1) we want a datetime column and 2) MySQL does not support timestamps < 1970

                    Dim theValue As String = ""
                    'We know we have a datetime object. If ParseDateTimeString identified a date and a time, then we know we should save as a date and time value.
                    If ColInfo.DateTimeOptions.HasValue Then
                        ' Time-only options are widened to the matching date-and-time option,
                        ' keeping their precision: minutes, seconds or milliseconds. With no
                        ' options set, DateAndTime is used, so seconds are not written.
                        If ColInfo.DateTimeOptions = TorbeRel.VallaDor.DateTimeOptions.TimeOnly Then
                            'The underlying column has no date, but we still need to save the date value - otherwise we get invalid value.
                            theValue = FormatDateValue(theDateValue, TorbeRel.VallaDor.DateTimeOptions.DateAndTime)

                        ElseIf ColInfo.DateTimeOptions = TorbeRel.VallaDor.DateTimeOptions.TimeOnlyWithSeconds Then
                            theValue = FormatDateValue(theDateValue, TorbeRel.VallaDor.DateTimeOptions.DateAndTimeWithSeconds)

                        ElseIf ColInfo.DateTimeOptions = TorbeRel.VallaDor.DateTimeOptions.TimeOnlyWithMilliseconds Then
                            theValue = FormatDateValue(theDateValue, TorbeRel.VallaDor.DateTimeOptions.DateAndTimeWithMilliseconds)
                        Else
                            theValue = FormatDateValue(theDateValue, ColInfo.DateTimeOptions.Value)
                        End If
                    Else
                        theValue = FormatDateValue(theDateValue, TorbeRel.VallaDor.DateTimeOptions.DateAndTime)
                    End If
                    ' On this path the literal is wrapped in DateEncloseChar, and EncloseInQuotes
                    ' and Sanitise are not consulted.
                    theValue = FENSALIXStringLibrary.EnsureStringIsEnclosed(theValue, DateEncloseChar)
                    Return theValue
                End If
            End If

            Return MyBase.GetLiteralValue(columnValue, EncloseInQuotes, ColInfo, Sanitise)

        End Function

        Public Overrides Function GetLiteralValueForNULL(col As ICCCAvailableColumn) As String
            Dim theType As Type = FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(col.CodeDataType)
            ' NULL is cast to the column's type so it carries a type in the generated SQL. For
            ' example, a Decimal column gives CAST(NULL AS DECIMAL(65,30)). Unmapped types give a
            ' bare NULL.
            Return AddCastExpression("NULL", theType)
        End Function

        Public Overrides Function FormatStringValueAfterIsEnclosed(StringValue As String, col As ICCCAvailableColumn) As String
            Dim Value As String = StringValue
            ' The N prefix is added only for data source column rows whose IsUnicodeString is
            ' True, so an already enclosed 'abc' becomes N'abc'. Other column kinds are returned
            ' unchanged.
            Dim rowDBColumn = TryCast(col, FENSALIX_DataSource_ColumnRow)
            If rowDBColumn IsNot Nothing Then
                If rowDBColumn.IsUnicodeString = True Then
                    'Nvarchar
                    Value = "N" & Value
                End If
            End If
            Return Value
        End Function

        Public Overrides Function FormatExpression(ExpressionText As String) As String

            Return MyBase.FormatExpression(ExpressionText)

        End Function

        Public Overrides Function FixColumnExpression(ColumnExpression As String) As String
            ' Len of Nothing is 0, so Nothing and empty text are returned as given and the
            ' converter is not created.
            If Len(ColumnExpression) = 0 Then
                Return ColumnExpression
            Else
                If m_mySQLformatter Is Nothing Then m_mySQLformatter = FENSALIXObjectFactory.CreateObject(Of FENSALIXChangeSQLServerIntoMySQL)()
                Return m_mySQLformatter.ConvertSQLServerIntoMySQL(ColumnExpression, True)
            End If

        End Function

        Public Overrides Function SanitiseSQLValueString(Value As String, IsValueAlreadyExternallyEnclosedInQuotes As Boolean) As String
            ' The base sanitising runs first, and then each backslash is doubled. MySQL treats a
            ' backslash as an escape character inside string literals by default, so a\b becomes
            ' a\\b.
            Dim s As String = MyBase.SanitiseSQLValueString(Value, IsValueAlreadyExternallyEnclosedInQuotes)
            If Len(s) > 0 Then
                s = s.Replace("\", "\\")
            End If
            Return s
        End Function

        Public Overrides ReadOnly Property DateOnlyFormat As String
            Get
                ' These date formats are year-first and slash-separated. The time formats use the
                ' 24-hour HH and add seconds or milliseconds as their names state.
                Return "yyyy/MM/dd"
            End Get
        End Property

        Public Overrides ReadOnly Property DateAndTimeFormat As String
            Get
                Return "yyyy/MM/dd HH:mm"
            End Get
        End Property

        Public Overrides ReadOnly Property DateAndTimeFormatWithSeconds As String
            Get
                Return "yyyy/MM/dd HH:mm:ss"
            End Get
        End Property

        Public Overrides ReadOnly Property DateAndTimeFormatWithMilliseconds As String
            Get
                Return "yyyy/MM/dd HH:mm:ss.fff"
            End Get
        End Property


        Public Overrides ReadOnly Property TimeFormat As String
            Get
                Return "HH:mm"
            End Get
        End Property

        Public Overrides ReadOnly Property TimeFormatWithSeconds As String
            Get
                Return "HH:mm:ss"
            End Get
        End Property

        Public Overrides ReadOnly Property TimeFormatWithMilliseconds As String
            Get
                Return "HH:mm:ss.fff"
            End Get
        End Property

        Public Overrides Function GetBulkSQLTemplate(BulkSQLTemplateType As BulkSQLTemplateType, SaveWithoutUsingDBChecks As Boolean) As String
            Dim strColumnSeparator As String = Me.ColumnSeparator
            ' Autocommit is switched off so the whole statement is committed once, by the COMMIT
            ' at the end of the template.
            Dim SetLine As String = "SET autocommit=0; " & vbCrLf
            Dim CommitLine As String = "COMMIT;" & vbCrLf
            ' With SaveWithoutUsingDBChecks, unique and foreign key checks are turned off before
            ' the insert. They are turned back on in reverse order before COMMIT.
            If (SaveWithoutUsingDBChecks) Then
                SetLine = SetLine & "SET unique_checks=0; " & vbCrLf & "SET foreign_key_checks=0; " & vbCrLf
                CommitLine = "SET foreign_key_checks=1; " & vbCrLf & "SET unique_checks=1; " & vbCrLf & CommitLine
            End If
            Select Case BulkSQLTemplateType
                Case TorbeRel.VallaDor.BulkSQLTemplateType.Insert
                    ' The angle-bracket tags are placeholders. The repeat block lists every
                    ' column, joined by ColumnSeparator, and <VALUES> stands for the row value
                    ' lists.
                    Return SetLine & "INSERT INTO <TableName> (<repeatstart:AllColumns><ColumnName><repeatseparator>" & strColumnSeparator & "<repeatend>)" & vbCrLf &
                           "VALUES <VALUES>; " & vbCrLf & CommitLine
                Case TorbeRel.VallaDor.BulkSQLTemplateType.InsertUpdate
                    ' ON DUPLICATE KEY UPDATE turns a key clash into an update that sets each
                    ' non-key column to its incoming VALUES(column).
                    Return SetLine & "INSERT INTO <TableName> (<repeatstart:AllColumns><ColumnName><repeatseparator>" & strColumnSeparator & "<repeatend>)" & vbCrLf &
                            "VALUES <VALUES> " & vbCrLf &
                            "ON DUPLICATE KEY UPDATE " & vbCrLf &
                            "<repeatstart:NonePKColumns><ColumnName> = VALUES(<ColumnName>)<repeatseparator>" & strColumnSeparator & "<repeatend>;" & vbCrLf & CommitLine

                Case Else
                    ' Any template type other than Insert and InsertUpdate throws.
                    Throw New FENSALIXTechnicalException("GetBulkSQLTemplate with BulkSQLTemplateType not implemented")
            End Select
        End Function

        Public Overrides Function GetBulkUpdateSQLTemplate() As String
            ' MySQL's multi-table UPDATE puts the join to the derived table, aliased <TableName2>,
            ' before the SET clause.
            Return "UPDATE <TableName>" & vbCrLf &
                    "<JoinOption>" & vbCrLf &
                    "(<SELECT>" & vbCrLf &
                    ") AS <TableName2>" & vbCrLf &
                    "ON <JOIN>" & vbCrLf &
                    "SET <SET>"
        End Function

        Public Overrides Function GetSelectTemplate() As String
            Return "<Select>" & vbCrLf &
                    "<OrderBy>"
        End Function

        Public Overrides Function GetSelectTemplateForPaging() As String
            ' LIMIT takes a zero-based offset and then a count. For example, StartRowIndex0 20
            ' with MaximumNumberOfRows 10 returns rows 21 to 30.
            Return "<Select>" & vbCrLf &
                    "<OrderBy>" & vbCrLf &
                    "LIMIT <StartRowIndex0>, <MaximumNumberOfRows>"
        End Function

        Public Overrides Function GetSelectTemplateForRowLimit() As String
            Return "<Select>" & vbCrLf &
                    "<OrderBy>" & vbCrLf &
                    "LIMIT <RowLimit>"
        End Function

        Public Overrides Function GetSelectTemplateForRowLimitNeedsColumnList() As Boolean
            Return True
        End Function

        Public Overrides ReadOnly Property SQLStatementBeforeSelectToLoadData As String
            Get
                ' SESSION level applies to later transactions on the same connection too, not only
                ' to this load. The COMMIT below closes the read.
                Return "SET SESSION TRANSACTION ISOLATION LEVEL READ UNCOMMITTED ;"
            End Get
        End Property

        Public Overrides ReadOnly Property SQLStatementAfterSelectToLoadData As String
            Get
                Return "COMMIT ;"
            End Get
        End Property

        Public Overrides Function ShouldColumnBeInserted(Column As FENSALIXDataColumn, AllowIdentityInsert As Boolean) As Boolean
            ' Columns flagged ExcludeInMySQL are left out of inserts whatever the base rules say.
            ' Column info that is not a FENSALIX_DataSource_ColumnRow skips this check and goes
            ' straight to the base.
            Dim selDBColumnReader As FENSALIX_DataSource_ColumnRow = TryCast(Column.DataSourceColumnInfo, FENSALIX_DataSource_ColumnRow)
            If selDBColumnReader IsNot Nothing AndAlso
               selDBColumnReader.ExcludeInMySQL = True Then
                Return False
            End If
            Return MyBase.ShouldColumnBeInserted(Column, AllowIdentityInsert)
        End Function
    End Class

End Namespace
