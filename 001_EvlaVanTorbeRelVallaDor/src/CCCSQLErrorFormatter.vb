' Turns database errors raised while saving into readable messages, using data-source metadata to
' replace table and column names with captions. Callers use the shared wrappers, which forward to
' a lazily created shared instance; a subclass produced by CCCObjectFactory or assigned to
' ErrorFormatter can override the Core and Reformat methods. An exception is classified by its SQL
' error number and a failed row by phrases in its RowError, and both routes reach the same
' Reformat methods, which parse the text with CCCSQLRegExLibrary regexes. Unique-key and
' foreign-key messages also query the schema to list the columns or tables involved.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Public Class CCCSQLErrorFormatter
    Inherits CCCbaseDataLibrary(Of CCCSQLErrorFormatter)

    Public Sub New()
        MyBase.New(False)
    End Sub

    Public Sub New(UseAsLocalInstance As Boolean)
        MyBase.New(UseAsLocalInstance)
    End Sub

#Region "Singleton Pattern"
    Private Shared m_ErrorFormatter As CCCSQLErrorFormatter
    Public Shared Property ErrorFormatter() As CCCSQLErrorFormatter
        Get
            If m_ErrorFormatter Is Nothing Then
                ' Created through CCCObjectFactory, so a registered subclass can take over all
                ' formatting done by the shared wrappers.
                m_ErrorFormatter = CCCObjectFactory.CreateObject(Of CCCSQLErrorFormatter)()
            End If
            Return m_ErrorFormatter
        End Get
        Set(value As CCCSQLErrorFormatter)
            m_ErrorFormatter = value
        End Set
    End Property
#End Region

#Region " Wrapper Methods "
    Public Shared Function CreateMeaningfulException(ByVal ex As Exception, table As CCCDataTable, DataAdapter As CCCDataTableCommandParameters, Command As CCCDataCommandParameters) As Exception
        Return ErrorFormatter.CreateMeaningfulExceptionCore(ex, table, DataAdapter, Command)
    End Function
    Public Shared Function CreateMeaningfulRowError(ByVal Row As DataRow, table As CCCDataTable, DataAdapter As CCCDataTableCommandParameters) As String
        Return ErrorFormatter.CreateMeaningfulRowErrorCore(Row, table, DataAdapter)
    End Function
    Public Shared Function IsDataConflictsError(ByVal Row As DataRow) As Boolean
        ' Concurrency failures are recognised by the text the row error starts with, ignoring
        ' case; an empty RowError is never one.
        If (Len(Row.RowError) > 0) AndAlso (Row.RowError.StartsWith("Concurrency violation", StringComparison.OrdinalIgnoreCase)) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Looks only one level deep, at the exception itself and then its direct InnerException; it
    ''' returns Nothing when neither is a SqlException.
    ''' </summary>
    Public Shared Function TryConvertExceptionToSQLException(ByVal ex As Exception) As SqlException
        Dim SQLex As SqlException
        SQLex = TryCast(ex, SqlException)
        If SQLex Is Nothing Then
            If ex.InnerException IsNot Nothing Then
                SQLex = TryCast(ex.InnerException, SqlException)
            End If
        End If
        Return SQLex
    End Function
#End Region

#Region " Implementation "
    Protected Friend Overridable Function CreateMeaningfulExceptionCore(ByVal ex As Exception, table As CCCDataTable, DataAdapter As CCCDataTableCommandParameters, Command As CCCDataCommandParameters) As Exception
        ' A table is required because every reformatter reads table.DataSourceDefinition.
        CCCCheck.CheckNotNothing(table, NameOf(table))

        Dim NewEx As Exception
        Dim SqlEx As SqlException
        SqlEx = TryConvertExceptionToSQLException(ex)

        Dim BrokenRules As New CCCBrokenRulesList
        If SqlEx IsNot Nothing Then
            With SqlEx
                ' Each of these four error numbers sends the message to the reformatter for that
                ' kind of failure and records the result as a strict broken rule; any other number
                ' adds nothing here.
                Select Case .Number
                    Case 547
                        Dim message As String
                        message = ReformatCheckConstraintMessage(.Message, table.DataSourceDefinition)
                        BrokenRules.Add(message, EnforcementLevel.StrictEnforcement)
                    Case 2627
                        Dim message As String
                        message = ReformatDuplicateKeyMessage(.Message, table.DataSourceDefinition)
                        BrokenRules.Add(message, EnforcementLevel.StrictEnforcement)
                    Case 2601
                        Dim message As String
                        message = ReformatUniqueIndexMessage(.Message, table.DataSourceDefinition)
                        BrokenRules.Add(message, EnforcementLevel.StrictEnforcement)
                    Case 515
                        Dim message As String
                        message = ReformatNullColumnMessage(.Message, table.DataSourceDefinition)
                        BrokenRules.Add(message, EnforcementLevel.StrictEnforcement)
                End Select
            End With
        End If
        ' The test is made on the original exception, not the SqlException, so a concurrency
        ' failure adds its rule even when no SQL error was found.
        If TypeOf ex Is DBConcurrencyException Then
            BrokenRules.Add("The data to be updated couldn't be located in the database, another user may have deleted the data, or the system may have prevented the update.")
        End If
        ' Any collected rule produces a validation exception listing the reasons. Otherwise the
        ' failure is treated as technical and wrapped together with the SQL text of whichever
        ' commands are present. Both keep ex as the inner exception.
        If BrokenRules.IsAllValid = False Then
            NewEx = New CCCDataValidationException("The requested changes could not be made to the data due to the following reasons:", BrokenRules, ex)
        Else
            Dim sb As New System.Text.StringBuilder

            If DataAdapter IsNot Nothing Then
                If DataAdapter.DeleteCommand IsNot Nothing Then
                    sb.Append("Delete SQL: ").Append(DataAdapter.DeleteCommand.CommandText).AppendLine
                End If
                If DataAdapter.InsertCommand IsNot Nothing Then
                    sb.Append("Insert SQL: ").Append(DataAdapter.InsertCommand.CommandText).AppendLine
                End If
                If DataAdapter.UpdateCommand IsNot Nothing Then
                    sb.Append("Update SQL: ").Append(DataAdapter.UpdateCommand.CommandText).AppendLine
                End If
                If DataAdapter.SelectCommand IsNot Nothing Then
                    sb.Append("Select SQL: ").Append(DataAdapter.SelectCommand.CommandText)
                End If
            End If
            If Command IsNot Nothing Then
                sb.Append("Command SQL: ").Append(Command.CommandText)
            End If

            NewEx = New CCCDataAccessException("Technical problem with sql server database or connection: " & ex.Message, sb.ToString, ex, Nothing)
        End If
        Return NewEx
    End Function
    ''' <summary>
    ''' Row counterpart of CreateMeaningfulExceptionCore: with no error number to go on, the kind of
    ''' failure is inferred from phrases in RowError, tested in the order below.
    ''' </summary>
    Protected Friend Overridable Function CreateMeaningfulRowErrorCore(ByVal Row As DataRow, table As CCCDataTable, DataAdapter As CCCDataTableCommandParameters) As String
        CCCCheck.CheckNotNothing(Row, "Row")
        CCCCheck.CheckNotNothing(table, NameOf(table))

        Dim message As String = Row.RowError
        If IsDataConflictsError(Row) = True Then
            message = "Data Conflict: Since you started editing this record, another user has also saved some changes"
        ElseIf message.Contains("statement conflicted with") Then
            message = ReformatCheckConstraintMessage(message, table.DataSourceDefinition)
        ElseIf message.Contains("Cannot insert duplicate key in object") Then
            message = ReformatDuplicateKeyMessage(message, table.DataSourceDefinition)
        ElseIf message.Contains("Cannot insert duplicate key") Then
            message = ReformatUniqueIndexMessage(message, table.DataSourceDefinition)
        ElseIf message.Contains("column does not allow nulls") Then
            message = ReformatNullColumnMessage(message, table.DataSourceDefinition)
        End If
        ' Text that matches none of the phrases is returned unchanged.
        Return message
    End Function

    Public Overridable Function ReformatCheckConstraintMessage(Message As String, DataSourceDefinition As CCCDataSourceDataSet) As String
        ' When the regex does not match, every named group below is empty, and the message falls
        ' to the generic branch that quotes the whole text.
        Message = Message.Replace("Error occurred whilst executing database command:", "").Trim

        Dim Newmessage As String

        Dim Match As Match = CCCSQLRegExLibrary.CheckConstraintMessageRegEx.Match(Message)
        Dim statementtype As String = Match.Groups("statementtype").Value
        Dim constrainttype As String = Match.Groups("constrainttype").Value
        Dim constraintname As String = Match.Groups("constraintname").Value
        Dim tablename As String = Match.Groups("tablename").Value
        If Len(tablename) > 0 Then
            ' Only "dbo." is removed, so a table name in another schema keeps its prefix when
            ' passed to FindDataSource.
            tablename = tablename.Replace("dbo.", "")
        End If
        Dim columnname As String = Match.Groups("columnname").Value

        Dim relatedtablename As String = tablename
        ' The related table is shown by its caption when the metadata knows it, and by its raw
        ' name otherwise.
        Dim RelatedDataSource As CCCDataSourceDataSet = FindDataSource(relatedtablename)
        If RelatedDataSource IsNot Nothing Then
            relatedtablename = RelatedDataSource.DataSourceRow.Caption
        End If

        Dim dsr As CCC_DataSourceRow = DataSourceDefinition.DataSourceRow
        ' When no constraint name was parsed, unknown or empty constraint types use the generic
        ' wording, which quotes the whole message.
        Select Case constrainttype.ToUpper.Trim
            Case "COLUMN CHECK"
                Dim columncaption As String
                If Len(columnname) > 0 AndAlso DataSourceDefinition.Columns.ContainsColumn(columnname) = True Then
                    columncaption = DataSourceDefinition.Columns.FindByDataSourceColumnName(columnname).Caption
                Else
                    columncaption = columnname
                End If
                Newmessage = (String.Format("The '{0}' data is invalid. (The data in column '{1}' violated the check '{2}').", dsr.Caption, columncaption, constraintname))
            Case "TABLE CHECK"
                Newmessage = (String.Format("The '{0}' data is invalid. (The data violated the check '{1}').", dsr.Caption, constraintname))
            Case "COLUMN FOREIGN KEY", "COLUMN REFERENCE", "FOREIGN KEY", "REFERENCE", "SAME TABLE REFERENCE"
                ' For reference constraints the statement decides the meaning: a blocked DELETE
                ' means dependent data exists, and any other statement means the referenced data
                ' is missing.
                Select Case statementtype.ToUpper().Trim()
                    Case "DELETE"
                        Dim relatedtables As String = GetRelatedTables(DataSourceDefinition)
                        Dim finalmessage As String = String.Format("The {0} could not be deleted. There is {1} data present that relates to this {0}.", dsr.Caption, relatedtablename)
                        ' The NOTE is added only when the list contains a comma, meaning two or
                        ' more tables. A single table, or the error text from GetRelatedTables,
                        ' yields just the first sentence.
                        If Len(relatedtables) > 0 AndAlso relatedtables.IndexOf(",") > 0 Then
                            Newmessage = (finalmessage & vbNewLine & vbNewLine & "NOTE: The delete action would also be prevented by the presence of any of the following related data: " & relatedtables)
                        Else
                            Newmessage = (finalmessage)
                        End If
                    Case Else
                        Newmessage = (String.Format("The {0} data is invalid. The {1} data related to this {0} data is not present.", dsr.Caption, relatedtablename))
                End Select
            Case Else
                If Len(constraintname) = 0 Then
                    Newmessage = (String.Format("The {0} data is invalid. (Error Message: {1}).", dsr.Caption, Message))
                Else
                    Newmessage = (String.Format("The {0} data is invalid. (The data violated the {2} '{1}').", dsr.Caption, constraintname, constrainttype))
                End If
        End Select
        Return Newmessage
    End Function
    Public Overridable Function ReformatDuplicateKeyMessage(Message As String, DataSourceDefinition As CCCDataSourceDataSet) As String

        ' Only the constraint name is parsed here; the full text is passed on so that the
        ' duplicated value can be extracted later.
        Dim match As Match = CCCSQLRegExLibrary.DuplicateKeyMessageRegEx.Match(Message)
        Dim constraintname = match.Groups("constraintname").Value

        Return GetUniqueIndexMessageText(Message, constraintname, DataSourceDefinition)
    End Function
    Public Overridable Function ReformatUniqueIndexMessage(Message As String, DataSourceDefinition As CCCDataSourceDataSet) As String
        Dim match As Match = CCCSQLRegExLibrary.UniqueIndexMessageRegEx.Match(Message)
        Dim constraintname = match.Groups("constraintname").Value
        Return GetUniqueIndexMessageText(Message, constraintname, DataSourceDefinition)
    End Function
    Public Overridable Function GetUniqueIndexMessageText(Message As String, constraintname As String, DataSourceDefinition As CCCDataSourceDataSet) As String

        Dim Newmessage As String
        ' Called twice: first for the captions shown to the user, then for raw table and column
        ' names used in the technical details.
        Dim fieldnames As String = GetUniqueColumns(constraintname, DataSourceDefinition, False)
        ' An empty list (no unique index of that name was found) falls back to a one-line message
        ' naming the index. The failure text from GetUniqueColumns is not empty, so it is shown as
        ' the field list.
        If Len(fieldnames) > 0 Then
            Dim fieldnames2 As String = GetUniqueColumns(constraintname, DataSourceDefinition, ShowTableColumnNames:=True)
            Dim msg = String.Format("The field(s) '{0}' must be unique across all {1} data.", fieldnames, DataSourceDefinition.DataSourceRow.Caption)
            Dim keyvalue = GetDuplicateKeyValue(Message)
            If Len(keyvalue) > 0 Then
                msg += vbNewLine & vbNewLine & "NOTE: Duplicated Value is '" & keyvalue & "'"
            End If
            msg += vbNewLine & vbNewLine & "TECHNICAL DETAILS: Database Constraint '" & constraintname & "' on " & fieldnames2
            Newmessage = msg
        Else
            Newmessage = String.Format("The {0} data must be unique. (Index: {1})", DataSourceDefinition.DataSourceRow.Caption, constraintname)
        End If
        Return Newmessage
    End Function
    Public Overridable Function GetDuplicateKeyValue(Message As String) As String
        '  Cannot insert duplicate key in object 'dbo.tblState'. The duplicate key value is (NCAA).
        'The statement has been terminated.

        Dim keyvalue As String = ""
        Dim startfind As String = "The duplicate key value is ("
        ' Example: for "...The duplicate key value is (NCAA)." the start lands just after the
        ' opening parenthesis and the end at the next ")", which yields NCAA; a value containing
        ' ")" is cut at its first one.
        Dim indexvalue As Integer = Message.IndexOf(startfind)
        If indexvalue > 0 Then
            indexvalue += Len(startfind)
            Dim endindex = Message.IndexOf(")", indexvalue)
            If endindex > 0 Then
                keyvalue = (Message.Substring(indexvalue, Message.IndexOf(")", indexvalue) - indexvalue))
            End If
        End If
        Return keyvalue
    End Function

    Public Overridable Function ReformatNullColumnMessage(Message As String, DataSourceDefinition As CCCDataSourceDataSet) As String
        'Cannot insert the value NULL into column 'PhoneExtension', table 'x_training.dbo.ContactPhone'; column does not allow nulls. INSERT fails.
        'The statement has been terminated.

        Dim m As String = Message
        ' When no metadata column matches the parsed name, the raw column name from the message is
        ' shown in place of a caption.
        Dim fieldname As String = CCCSQLRegExLibrary.NullColumnMessageRegEx.Match(m).Groups("columnname").Value
        Dim dsc As CCC_DataSource_ColumnRow = DataSourceDefinition.Columns.FindByDataSourceColumnName(fieldname)
        Dim fieldcaption As String
        If dsc Is Nothing Then
            fieldcaption = fieldname
        Else
            fieldcaption = dsc.Caption
        End If
        ' The placeholders are swapped, so the source caption comes first: a PhoneExtension column
        ' captioned "Phone Extension" in a source captioned "Contact Phone" gives "The Contact
        ' Phone field 'Phone Extension' cannot be blank."
        Return String.Format("The {1} field '{0}' cannot be blank.", fieldcaption, DataSourceDefinition.DataSourceRow.Caption)
    End Function
    Protected Overridable Function GetUniqueColumns(constraintname As String, DataSourceDefinition As CCCDataSourceDataSet, ShowTableColumnNames As Boolean) As String
        Try
            ' Reads the unique index's columns from the catalog views in key order. The name is
            ' embedded as a literal with single quotes doubled rather than passed as a parameter.
            Dim sql = String.Format("SELECT TABLE_NAME = t.name,INDEX_NAME = ind.name,COLUMN_NAME = col.name, " & vbCrLf &
"CASE WHEN ind.is_primary_key =1 THEN 'Primary Key' WHEN ind.is_unique_constraint =1 THEN 'Unique Key' ELSE 'Index' END AS INDEX_TYPE " & vbCrLf &
"FROM sys.indexes ind " & vbCrLf &
"INNER JOIN sys.index_columns ic ON  ind.object_id = ic.object_id and ind.index_id = ic.index_id " & vbCrLf &
"INNER JOIN sys.columns col ON ic.object_id = col.object_id And ic.column_id = col.column_id " & vbCrLf &
"INNER JOIN sys.tables t ON ind.object_id = t.object_id " & vbCrLf &
"WHERE ind.is_unique = 1 " & vbCrLf &
"AND ind.name = '{0}' " & vbCrLf &
"ORDER BY t.name, ind.name, ind.index_id, ic.index_column_id ", constraintname.Trim.Replace("'", "''"))

            Dim cmdInputParams As New CCCDataCommandParameters(sql, CommandType.Text, "SCHEMA", DataSourceDefinition.UserProps)
            Dim dt As DataTable = CommandExecuteDataTable(cmdInputParams)

            Dim tablename As String = ""
            Dim sb As New System.Text.StringBuilder
            Dim rows = dt.Select()
            For Each row As DataRow In rows
                If sb.Length > 0 Then
                    sb.Append(", ")
                End If
                Dim columnname As String = row("COLUMN_NAME").ToString
                ' With raw names, each column is bracketed and the table name kept is the one from
                ' the last row. Otherwise each column is shown by AlternativeCaption when set, by
                ' Caption under a BulkUpdates execution context, and by its raw name when it has
                ' no metadata.
                If ShowTableColumnNames = True Then
                    tablename = row("TABLE_NAME").ToString
                    sb.Append("[" & columnname & "]")
                Else
                    Dim dsc As CCC_DataSource_ColumnRow = DataSourceDefinition.Columns.FindByDataSourceColumnName(columnname)
                    If dsc Is Nothing Then
                        sb.Append(columnname)
                    Else
                        If CCCExecutionContext.Contains("BulkUpdates") Then
                            sb.Append(dsc.Caption)
                        ElseIf Len(dsc.AlternativeCaption) > 0 Then
                            sb.Append(dsc.AlternativeCaption)
                        Else
                            sb.Append(dsc.Caption)
                        End If
                    End If
                End If
            Next
            If ShowTableColumnNames = True Then
                ' Example: an index on Code and Region of tblState gives "table [tblState] with
                ' column(s) [Code], [Region]".
                sb.Insert(0, "table [" & tablename & "] with column(s) ")
            End If
            Return sb.ToString
        Catch ex As Exception
            Return "(Error calculating unique fields for constraint:" & constraintname & ")"
        End Try
    End Function
    Protected Overridable Function GetRelatedTables(DataSourceDefinition As CCCDataSourceDataSet) As String
        Try
            ' Finds tables whose foreign keys reference this data source's table with a NO ACTION
            ' delete rule, that is, those that block a delete. A missing DataSourceName is
            ' searched as an empty string.
            Dim sql = String.Format("SELECT R.CONSTRAINT_NAME, PK.TABLE_NAME AS PKTableName, FK.TABLE_NAME AS FKTableName FROM INFORMATION_SCHEMA.REFERENTIAL_CONSTRAINTS R INNER JOIN INFORMATION_SCHEMA.CONSTRAINT_TABLE_USAGE FK ON R.CONSTRAINT_NAME = FK.CONSTRAINT_NAME INNER JOIN INFORMATION_SCHEMA.CONSTRAINT_TABLE_USAGE PK ON R.UNIQUE_CONSTRAINT_NAME = PK.CONSTRAINT_NAME WHERE R.DELETE_RULE = 'NO ACTION' AND PK.TABLE_NAME = '{0}'", If(DataSourceDefinition.DataSourceRow.DataSourceName, "").Replace("'", "''"))
            Dim cmdInputParams As New CCCDataCommandParameters(sql, CommandType.Text, "SCHEMA", DataSourceDefinition.UserProps)
            Dim dt As DataTable = CommandExecuteDataTable(cmdInputParams)
            Dim sb As New System.Text.StringBuilder
            Dim rows = dt.Select()
            For Each row As DataRow In rows
                If sb.Length > 0 Then
                    sb.Append(", ")
                End If
                Dim tablename As String = row("FKTableName").ToString
                ' Each referencing table is shown by its metadata caption when known; a table with
                ' several such keys appears once per key.
                Dim dsd As CCCDataSourceDataSet = FindDataSource(tablename)
                If dsd IsNot Nothing Then
                    sb.Append(dsd.DataSourceRow.Caption)
                Else
                    sb.Append(tablename)
                End If
            Next
            Return sb.ToString
        Catch ex As Exception
            Return "(Error calculating related tables)"
        End Try
    End Function

    ''' <summary>
    ''' The Suppress scope runs these schema lookups outside any ambient transaction the failed save
    ''' may still have open.
    ''' </summary>
    Private Function CommandExecuteDataTable(params As CCCDataCommandParameters) As DataTable
        Using scope As New CCCTransactionScope(TransactionScopeOption.Suppress)
            Return DataCommandLibrary.CommandExecuteDataTable(params)
        End Using
    End Function

    ''' <summary>
    ''' The same suppression applies to metadata lookups; callers pass a table name here.
    ''' </summary>
    Private Function FindDataSource(RelatedDataCaption As String) As CCCDataSourceDataSet
        Using scope As New CCCTransactionScope(TransactionScopeOption.Suppress)
            Return CCCMetaData.FindDataSource(RelatedDataCaption)
        End Using
    End Function
#End Region

End Class
