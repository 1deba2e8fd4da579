' Produces SQL Server dialect SQL for the data access layer by overriding the database formatter
' base class. Column SQL is wrapped in casts that trim date, time or text values according to each
' column's metadata, and an optional alias is appended. Separate members supply literal prefixes,
' cast type names, hints and identity handling. Template methods return text with angle-bracket
' placeholders, such as <TableName>, <Select> and repeat blocks, which other code fills in to
' build bulk MERGE, bulk UPDATE, paged and row-limited queries.
Imports EvlaVan.TorbeRel.FENSALIXLegacy

Namespace DataAccess

    Public Class CCCSQLLanguageFormatterSQLServer2000
        Inherits CCCSQLLanguageFormatterDB


#Region "Base Properties to Ensure SQLServer"


        ''' <summary>
        ''' The zero date is formatted without time, so the TimeOnly cast in
        ''' ChangeServerColumnSQLForDataType can append a time to it.
        ''' </summary>
        Public Shared ReadOnly Property ZeroDateString() As String
            Get
                Return FENSALIXDateTimeLibrary.ZeroDate.ToString("yyyy-MM-dd")
            End Get
        End Property

#End Region
#Region "SchemaBrowser and InsertUpdate"


        Friend Overrides Function ChangeServerColumnSQLForDataType(ByVal ColumnSQL As String, ByVal rowDataSourceColumn As FENSALIX_DataSource_ColumnRow, ByVal IncludeAsColumnName As Boolean) As String
            Dim aType As Type
            ' The .NET type is derived from the column's CodeDataType text and then picks which
            ' wrapping applies: DateTime, TimeSpan or String. Every other type returns the SQL
            ' unchanged.
            aType = FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(rowDataSourceColumn.CodeDataType)
            If rowDataSourceColumn.ColumnType IsNot Nothing AndAlso aType Is GetType(DateTime) Then
                If rowDataSourceColumn.DateTimeOptions IsNot Nothing Then
                    ' TimeOnly keeps the hh:mi:ss part (CONVERT style 108) and places it on the
                    ' zero date, so only the time varies between rows.
                    If CType(rowDataSourceColumn.DateTimeOptions, Byte) = DateTimeOptions.TimeOnly Then
                        Dim s = String.Format("CAST('" & ZeroDateString & " ' + CONVERT(VARCHAR,CAST({0} AS DATETIME),108) AS DATETIME)", ColumnSQL)
                        If IncludeAsColumnName Then
                            s += " AS " & FormatDBObjectName(rowDataSourceColumn.DataSourceColumnName)
                        End If
                        Return s
                    ElseIf CType(rowDataSourceColumn.DateTimeOptions, Byte) = DateTimeOptions.DateOnly Then
                        ' DateOnly casts the datetime to a float day count and floors it. For
                        ' example, 1.75 days becomes 1, which is midnight, so the time of day is
                        ' dropped.
                        Dim s = String.Format("CAST(FLOOR(CAST(CAST({0} AS DATETIME) AS FLOAT)) AS DATETIME)", ColumnSQL)
                        If IncludeAsColumnName Then
                            s += " AS " & FormatDBObjectName(rowDataSourceColumn.DataSourceColumnName)
                        End If
                        Return s
                    Else
                        ' A DateTime column with other options returns the column SQL as given.
                        ' When DateTimeOptions is Nothing, the checks below run instead and,
                        ' finding no match, return it unchanged as well.
                        Return ColumnSQL
                    End If
                End If
            End If

            If rowDataSourceColumn.ColumnType IsNot Nothing AndAlso aType Is GetType(TimeSpan) Then
                ' TimeSpan columns are converted to DATETIME using style 108, the hh:mi:ss form.
                ColumnSQL = "CONVERT(DATETIME," & ColumnSQL & ",108)"
                If IncludeAsColumnName Then
                    ColumnSQL += " AS " & FormatDBObjectName(rowDataSourceColumn.DataSourceColumnName)
                End If
                Return ColumnSQL
            End If

            If rowDataSourceColumn.ColumnType IsNot Nothing AndAlso aType Is GetType(String) Then
                ' Text is right-trimmed only when the column asks for truncation. Without that
                ' flag, string columns fall through unchanged.
                If rowDataSourceColumn.ShouldTruncateText Then
                    Dim s = String.Format("RTRIM({0})", ColumnSQL)
                    If IncludeAsColumnName Then
                        s += " AS " & FormatDBObjectName(rowDataSourceColumn.DataSourceColumnName)
                    End If
                    Return s
                End If
            End If
            Return ColumnSQL
        End Function

#End Region

        Friend Overrides Function GetIsBlankExpressionFormat(ByVal ColumnName As String, ByVal Column As ICCCAvailableColumn) As String
            Dim MyString As String
            ' Column must not be Nothing here, because its CodeDataType is read with no check.
            ' String columns with no MaxTextLength use LIKE '' instead of = '' after IsNull.
            ' Non-string types test only for NULL.
            If Len(Column.CodeDataType) > 0 AndAlso Column.CodeDataType.EndsWith("string", StringComparison.OrdinalIgnoreCase) Then
                If Not Column.MaxTextLength.HasValue Then
                    MyString = "IsNull(" + FormatDBObjectName(ColumnName) + ",'') LIKE ''"
                Else
                    MyString = "IsNull(" + FormatDBObjectName(ColumnName) + ",'') = ''"
                End If
            Else
                MyString = FormatDBObjectName(ColumnName) + " IS NULL"
            End If
            Return MyString
        End Function


        Public Overrides Function GetColumnExpression(ByVal ColumnName As String, ByVal CodeDataType As System.Type, ByVal MaxTextLength As System.Nullable(Of Short)) As String
            Dim strColumnNameWithTable As String
            strColumnNameWithTable = MyBase.GetColumnExpression(ColumnName, CodeDataType, MaxTextLength)
            ' A string column with no maximum length is cast to VARCHAR(8000) after the base class
            ' has built the column expression. Columns with a length, and all other types, keep
            ' the base result.
            If (CodeDataType IsNot Nothing) AndAlso (CodeDataType Is GetType(String)) AndAlso (Not MaxTextLength.HasValue) Then
                strColumnNameWithTable = "CAST(" + strColumnNameWithTable + " AS VARCHAR(8000))"
            End If
            Return strColumnNameWithTable
        End Function

#Region "Formatting Issues"


        Public Overrides Function ConvertDateExpressionToTextExpression(ByVal DateExpression As String, ByVal DateTimeOptions As DateTimeOptions) As String
            ' Style 103 gives the date as dd/mm/yyyy. Hours and minutes come from DATEPART without
            ' zero padding, so 9:05 yields "9:5".
            Select Case DateTimeOptions
                Case DateTimeOptions.DateOnly
                    Return "CONVERT(varchar(20)," + DateExpression + ",103)"
                Case DateTimeOptions.TimeOnly
                    Return "CAST(DATEPART(hh," + DateExpression + ") AS VARCHAR(2)) + ':' + CAST(DATEPART(mi," + DateExpression + ") AS VARCHAR(2))"
                Case Else
                    Return "CONVERT(varchar(20)," + DateExpression + ",103) + ' ' + CAST(DATEPART(hh," + DateExpression + ") AS VARCHAR(2)) + ':' + CAST(DATEPART(mi," + DateExpression + ") AS VARCHAR(2))"
            End Select
        End Function

#End Region



        Public Overrides Function AddCastExpression(ByVal Expression As String, ByVal DataType As System.Type) As String
            ' Types are matched by reference against the library's type constants. An unmatched
            ' type leaves the expression without a cast.
            If DataType Is FENSALIXTypeLibrary.ByteArrayType Then
                Return "CAST(" + Expression + " AS VARBINARY(MAX))"
            ElseIf DataType Is FENSALIXTypeLibrary.GuidType Then
                Return "CAST(" + Expression + " AS UNIQUEIDENTIFIER)"
            ElseIf DataType Is FENSALIXTypeLibrary.DateType Then
                Return "CAST(" + Expression + " AS DATETIME)"
            ElseIf DataType Is FENSALIXTypeLibrary.BooleanType Then
                Return "CAST(" + Expression + " AS BIT)"
            ElseIf DataType Is FENSALIXTypeLibrary.StringType Then
                Return "CAST(" + Expression + " AS VARCHAR(MAX))"
            Else
                Return Expression
            End If

        End Function


        Public Overrides Function FormatStringValueAfterIsEnclosed(ByVal StringValue As String, ByVal col As ICCCAvailableColumn) As String
            Dim s As String
            s = StringValue
            ' Only a FENSALIX_DataSource_ColumnRow that marks itself Unicode gets the N prefix,
            ' which turns 'abc' into N'abc'. Any other column, including Nothing, leaves the
            ' literal as it is.
            Dim columnRow = TryCast(col, FENSALIX_DataSource_ColumnRow)
            If columnRow IsNot Nothing Then
                If columnRow.IsUnicodeString.GetValueOrDefault(False) Then
                    s = "N" + s
                End If
            End If
            Return s
        End Function


#Region "Base Properties to Ensure SQLServer"

        Friend Overrides ReadOnly Property SQLServerNOLOCKHint() As String
            Get
                Return (" WITH (NOLOCK) ")
            End Get
        End Property

        Friend Overrides ReadOnly Property DoesItSupportDIFFERENCE() As Boolean
            Get
                Return True
            End Get
        End Property

        Friend Overrides ReadOnly Property TypeNameForCastAsString() As String
            Get
                Return "VARCHAR(MAX)"
            End Get
        End Property
        Friend Overrides ReadOnly Property TypeNameForCastAsInteger() As String
            Get
                Return "INT"
            End Get
        End Property

        Friend Overrides ReadOnly Property GetLastIDInsert() As String
            Get
                Return "Scope_Identity()"
            End Get
        End Property

        Friend Overrides ReadOnly Property StringJoinCollateStatement() As String
            Get
                Return "COLLATE Database_Default"
            End Get
        End Property
#End Region


        Friend Overrides Function SurroundWithIdentityInsert(ByVal SQL As String, ByVal DataSourceName As String) As String
            ' The placeholders are {0} the SQL, {1} the enclosed table name, {2} a line break and
            ' {3} the statement terminator. The output enables identity insert, runs the SQL, then
            ' disables it, with each statement terminated.
            Return String.Format("SET IDENTITY_INSERT {1} ON {3}{2}{0}{2}{3}SET IDENTITY_INSERT {1} OFF{2}{3}", _
                       SQL, _
                       FormatDBObjectName(DataSourceName), _
                       vbCrLf, _
                       EndOfStatement _
                       )
        End Function

#Region "Bulk Update"

        Public Overrides Function GetBulkSQLTemplate(ByVal BulkSQLTemplateType As BulkSQLTemplateType, ByVal SaveWithoutUsingDBChecks As Boolean) As String
            Dim strMyColumnSeparator As String = ColumnSeparator
            ' Both templates MERGE a VALUES list aliased as T into the table, joining on every
            ' primary key column. Insert only adds rows with no match. InsertUpdate also sets the
            ' non-key columns of matching rows. Any other template type throws.
            Select Case BulkSQLTemplateType
                Case BulkSQLTemplateType.Insert
                    Dim MyString As String = _
                   "MERGE INTO <TableName>" & vbCrLf & _
                    "USING (VALUES <VALUES>)  " & vbCrLf & _
                    " AS T (<repeatstart:AllColumns><ColumnName><repeatseparator>" & strMyColumnSeparator & "<repeatend>)  " & vbCrLf & _
                    "ON <repeatstart:PKColumns><TableName>.<ColumnName> = T.<ColumnName><repeatseparator> AND <repeatend>" & vbCrLf & _
                    "WHEN NOT MATCHED BY TARGET THEN  " & vbCrLf & _
                    "INSERT (<repeatstart:AllColumns><ColumnName><repeatseparator>" & strMyColumnSeparator & "<repeatend>) " & vbCrLf & _
                    "VALUES (<repeatstart:AllColumns><ColumnName><repeatseparator>" & strMyColumnSeparator & "<repeatend>);"
                    Return MyString

                Case BulkSQLTemplateType.InsertUpdate

                    Dim MyString As String = _
                    "MERGE INTO <TableName>" & vbCrLf & _
                    "USING (VALUES <VALUES>)  " & vbCrLf & _
                    " AS T (<repeatstart:AllColumns><ColumnName><repeatseparator>" & strMyColumnSeparator & "<repeatend>)  " & vbCrLf & _
                    "ON <repeatstart:PKColumns><TableName>.<ColumnName> = T.<ColumnName><repeatseparator> AND <repeatend>" & vbCrLf & _
                    "WHEN MATCHED THEN  " & vbCrLf & _
                    "UPDATE SET <repeatstart:NonePKColumns><ColumnName> = T.<ColumnName><repeatseparator>, <repeatend>" & vbCrLf & _
                     "WHEN NOT MATCHED BY TARGET THEN  " & vbCrLf & _
                     "INSERT (<repeatstart:AllColumns><ColumnName><repeatseparator>" & strMyColumnSeparator & "<repeatend>) " & vbCrLf & _
                    "VALUES (<repeatstart:AllColumns><ColumnName><repeatseparator>" & strMyColumnSeparator & "<repeatend>);"


                    Return MyString

                    'throw technical error so that I don't forget
                Case Else

                    Throw New FENSALIXTechnicalException("GetBulkSQLTemplate with BulkSQLTemplateType not implemented")
            End Select


        End Function

        Public Overrides Function GetBulkUpdateSQLTemplate() As String
            ' The filled template updates <TableName> by joining <DatabaseName> to a derived table
            ' built from <SELECT> and aliased <TableName2>, on the <JOIN> condition.
            Return "UPDATE <TableName>" & vbCrLf & _
             "SET <SET>" & vbCrLf & _
             "FROM <DatabaseName>" & vbCrLf & _
             "INNER JOIN " & vbCrLf & _
             "(<SELECT>" & vbCrLf & _
             ") AS <TableName2>" & vbCrLf & _
             "ON <JOIN>"
        End Function

#End Region

#Region "Select"
        Public Overrides Function GetSelectTemplate() As String
            Return "<Select>" & vbCrLf & _
                   "<OrderBy>"
        End Function
        Public Overrides Function GetSelectTemplateForPaging() As String
            ' Rows are numbered by <OrderByNoBlank>, and a window of rows is kept. For example,
            ' StartRowIndex 11 and MaximumNumberOfRows 10 keep numbers 11 through 20. The added
            ' [_RowNumber] column appears in the output.
            Return "SELECT * FROM (SELECT ROW_NUMBER() OVER ( <OrderByNoBlank> ) AS [_RowNumber], <TableName>.* FROM (" & vbCrLf & _
                   "<Select>" & vbCrLf & _
                   ") AS <TableName>" & vbCrLf &
                   ") AS <TableName>" & vbCrLf & _
                   "WHERE ([_RowNumber] >= <StartRowIndex> AND [_RowNumber] < <StartRowIndex> + <MaximumNumberOfRows> )" & vbCrLf & _
                   "<OrderBy>"
        End Function
        Public Overrides Function GetSelectTemplateForPaging_OrderByNoBlank() As String
            ' ROW_NUMBER requires an ORDER BY, so this constant ordering is substituted when no
            ' sort is given.
            Return "ORDER BY (SELECT 0 )"
        End Function
        Public Overrides Function GetSelectTemplateForRowLimit() As String
            ' The full select is wrapped in a derived table so that TOP can limit it, and the
            ' outer <OrderBy> then sorts the limited rows.
            Return "SELECT TOP <RowLimit> * FROM(" & vbCrLf & _
                                "<Select>" & vbCrLf & _
                                    ") AS <TableName>" & vbCrLf & _
                                    "<OrderBy>"
        End Function
#End Region

    End Class

End Namespace
