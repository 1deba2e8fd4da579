Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Imports System.Data.Common
Imports System.Threading

''' <summary>
''' Writes audit trail rows and action-log rows, either directly or through a shared queue
''' drained on thread pool threads.
''' </summary>
Public Class FENSALIXAuditTrailWriter
    Inherits CCCbaseDataLibrary(Of FENSALIXAuditTrailWriter)
    Implements ICCCAuditTrailWriter


    '    Begin User Code - Regions("GlobalVariables")
    Protected Shared m_intAuditQueue As Integer = 0
    '    End User Code - Regions("GlobalVariables")

    '    Begin User Code - Regions("Constructors")
    Public Sub New()
        MyBase.New(False)
    End Sub

    Public Sub New(UseAsLocalInstance As Boolean)
        MyBase.New(UseAsLocalInstance)
    End Sub

    Public Shared Function GetAreAllAuditSavesComplete() As Boolean

        ' True when no background audit write is pending or running.
        Return (m_intAuditQueue = 0)

    End Function


    '    End User Code - Regions("Constructors")

    '    Begin User Code - Regions("PublicPropertiesAndMethods")
    Public Shared Property AuditQueue As New System.Collections.Generic.Queue(Of FENSALIXAuditRowList)
    ''' <summary>
    ''' If the UseSeparateThread is not set to TRUE then ignore this as it only applies to separate thread operations
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Property AuditLastRefreshed As Date?
    ''' <summary>
    ''' If set to TRUE then audit records will be written on a separate operating system thread.  This requires a larger number of database connections in order to be efficient.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Property RecordAuditInSeparateThread As Boolean = False

    ''' <summary>
    ''' Thread pool worker. It adds lookup descriptions to each queued list, then writes it.
    ''' </summary>
    Protected Friend Overridable Sub WriteAnyAuditRecordsDoWork(state As Object)

        'Get all audit records in the Audit Queue... If any...

        FENSALIXThreadLibrary.SetCultureOfCurrentThread()

        Dim RecordsToWrite As New System.Collections.Generic.List(Of FENSALIXAuditRowList)
        Dim CurrentAuditRow As FENSALIXAuditRowList

        'Get all audit records from Audit Queue
        SyncLock AuditQueue
            While AuditQueue.Count() > 0
                ' Drains the whole queue, so this work item may write lists queued by other calls.
                ' Later work items can then find the queue empty and only decrement the counter.
                CurrentAuditRow = AuditQueue.Dequeue
                RecordsToWrite.Add(CurrentAuditRow)
            End While
        End SyncLock

        If RecordsToWrite.Count() > 0 Then
            'MUST DEQUEUE ITEMS NEARLY IMMEDIATELY AS WriteAuditTrailRecords() ROUTINE MIGHT CALL ITSELF IF THERE IS AN ERROR WRITING TO THE DATABASE SO THE AUDIT DATA CAN BE WRITTEN TO THE ALTERNATE DATABASE)

            For Each Records As FENSALIXAuditRowList In RecordsToWrite

                Dim DBInfo As FENSALIXDatabaseConnectInfo
                ' The queue holds only row lists and not the DBInfo the caller passed, so
                ' background writes always start from the main system database info.
                DBInfo = FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo

                'If one thread dies then we just go on as the next records might succeed
                Try
                    Try
                        WriteAuditTrailRecords_UpdateRecords(Records, DBInfo)
                    Catch ex As Exception
                        ' Outside development, lookup failures are swallowed so that the audit
                        ' rows are still written.
                        If IsDevelopmentEnvironment() Then Throw
                    End Try

                    ' Runs even if the description lookup failed, so the rows are still written,
                    ' just without lookup descriptions.
                    WriteAuditTrailRecordsWriteData(Records, DBInfo)
                Catch exWrite As Exception
                    WriteApplicationLogEntry("Failed to write audit trail records to database: " & exWrite.Message, LogMessageType.Warning)
                End Try

            Next
        End If

        ' One decrement per work item, matching the one increment made when its list was
        ' queued. The count reaches zero only after every queued work item has run this far.
        System.Threading.Interlocked.Decrement(m_intAuditQueue)

    End Sub

    ''' <summary>
    ''' Stamps the rows with user, time, product and context, then writes them now or queues
    ''' them for a background thread.
    ''' </summary>
    Public Overridable Sub WriteAuditTrailRecords(ByVal Records As FENSALIXAuditRowList, DBInfo As FENSALIXDatabaseConnectInfo) Implements ICCCAuditTrailWriter.WriteAuditTrailRecords

        ' User, time, product and context are taken once and stamped on every row, so rows in
        ' one call share the same values.
        Dim Record As FENSALIXAuditRow = Records.FirstOrDefault()

        Dim CurrentUserProps As FENSALIXUserProps = Nothing
        Dim CurrentUserName As String

        'Get current user from first row in the table
        If Record IsNot Nothing Then
            CurrentUserProps = Record.UserProps
        End If

        CurrentUserName = GetUserNameForAuditTrail(CurrentUserProps)

        'Set ProductName
        Dim ProductName As String = GetProductNameForAuditTrail()

        'Set Environment
        Dim ContextText As String = GetContextForAuditTrail()

        ' One timestamp for the whole batch.
        Dim RightNow As Date = FENSALIXDateTimeLibrary.Now

        For Each DetailRecord As FENSALIXAuditRow In Records
            DetailRecord.ModifiedBy = NoBlank(CurrentUserName, "Unknown")
            DetailRecord.ModifiedOn = RightNow
            DetailRecord.ProductName = ProductName
            DetailRecord.Context = ContextText
        Next

        If RecordAuditInSeparateThread Then
            ' Separate-thread writing is allowed only in the Windows client or under unit
            ' tests.
            If IsRunningInUnitTests = False AndAlso IsRunningInWindowsClient = False Then
                Throw New FENSALIXTechnicalException("FENSALIXAuditTrailWriter.UseNewFENSALIXAuditTask can only be set to True in the Windows Client (Looking at FENSALIXEnvironmentLibrary.IsRunningInWindowsClient)")
            End If

            ' Empty lists are not queued, so the counter is not incremented for them.
            If Records.Count <> 0 Then
                SyncLock AuditQueue
                    AuditQueue.Enqueue(Records)
                End SyncLock

                System.Threading.Interlocked.Increment(m_intAuditQueue)

                ' The work item gets no state. It writes whatever is in the queue when it
                ' runs.
                ThreadPool.QueueUserWorkItem(AddressOf WriteAnyAuditRecordsDoWork)
            End If
        Else
            ' On this path no lookup descriptions are filled in here.
            WriteAuditTrailRecordsWriteData(Records, DBInfo)
        End If



    End Sub

    ''' <summary>
    ''' Inserts one audit trail row per audit row. Older databases without the tenant columns
    ''' fall back once to the default database.
    ''' </summary>
    Public Overridable Sub WriteAuditTrailRecordsWriteData(Records As FENSALIXAuditRowList, DBInfo As FENSALIXDatabaseConnectInfo)

        FENSALIXCheck.CheckNotNothing(Records, "Records")

        'Exit here if there is no work to write...
        If Records.Count = 0 Then
            Exit Sub
        End If

        Dim UseAlternateDatabase As Boolean = False

        ' A null DBInfo, or one not marked Yes, is replaced by the default database info. This
        ' is also how the retry with Nothing reaches the default database.
        If DBInfo Is Nothing OrElse (DBInfo IsNot Nothing AndAlso DBInfo.CanWriteAuditTrail <> DBConnectionCanWriteAuditTrail.Yes) Then
            'The database passed in cannot be used to write the audit trail to, so write it to the default transaction database.
            DBInfo = FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo
        End If

        Dim Record As FENSALIXAuditRow = Records.FirstOrDefault()
        ' Records has at least one row here, so Record is not Nothing.
        Dim CurrentUserName As String = GetUserNameForAuditTrail(Record.UserProps)

        Using DbContext As New FENSALIXTransactionScope(DBInfo, TransactionScopeOption.Suppress)

            Dim Cmd As IDbCommand = Nothing
            Dim Con As DbConnection
            With DataObjectFactory
                Cmd = .CreateCommand()
                Con = TryCast(Cmd.Connection, DbConnection)

                Cmd.CommandType = CommandType.Text

                ' The VARCHAR(7000) conversion is applied for every provider except MySQL,
                ' which takes the parameter as it is.
                Dim ChangeinfoParameter As String = "CONVERT(VARCHAR(7000),@ChangeInfo)"
                If DBInfo.GetProviderType = FENSALIXDatabaseConnectInfo.ProviderType.MySQL Then ChangeinfoParameter = "@ChangeInfo"

                Dim MultiTenantIDColumn As String = ""
                Dim MultiTenantIDParameter As String = ""
                If FENSALIXFeatures.UseMultiTenantID Then
                    ' The column list and the parameter list must change together, and both
                    ' must match the parameters added when the feature is on.
                    MultiTenantIDColumn = ", TenantID, RowVersion"
                    MultiTenantIDParameter = ", @TenantID, @RowVersion"
                End If

                Cmd.CommandText = "INSERT INTO _FENSALIX_AuditTrail (TableName, WhereClause, RowDescription, ChangeInfo, ChangeType, ModifiedBy, ModifiedOn, Context, ProductName, AuditTrailAPILinkID" & MultiTenantIDColumn & ") " &
                                  "VALUES (@TableName, @WhereClause, @RowDescription, " & ChangeinfoParameter & ", @ChangeType, @ModifiedBy, @ModifiedOn, @Context, @ProductName, @AuditTrailAPILinkID" & MultiTenantIDParameter & ")"

                Cmd.Parameters.Add(.CreateParameter(Con, "@TableName", Nothing, GetType(String), 128))
                Cmd.Parameters.Add(.CreateParameter(Con, "@WhereClause", Nothing, GetType(String), 255))
                Cmd.Parameters.Add(.CreateParameter(Con, "@RowDescription", Nothing, GetType(String), 255))
                Cmd.Parameters.Add(.CreateParameter(Con, "@ChangeInfo", Nothing, GetType(String), 7000))
                Cmd.Parameters.Add(.CreateParameter(Con, "@ChangeType", Nothing, GetType(Int32), 0))
                Cmd.Parameters.Add(.CreateParameter(Con, "@ModifiedBy", Nothing, GetType(String), 50))
                Cmd.Parameters.Add(.CreateParameter(Con, "@ModifiedOn", Nothing, GetType(Date), 0))
                Cmd.Parameters.Add(.CreateParameter(Con, "@Context", Nothing, GetType(String), 100))
                Cmd.Parameters.Add(.CreateParameter(Con, "@ProductName", Nothing, GetType(String), 100))
                Cmd.Parameters.Add(.CreateParameter(Con, "@AuditTrailAPILinkID", Nothing, GetType(System.Guid), 0))
                ' These two parameters exist only when the feature is on. Setting them
                ' elsewhere must use the same check.
                If FENSALIXFeatures.UseMultiTenantID Then
                    Cmd.Parameters.Add(.CreateParameter(Con, "@TenantID", Nothing, GetType(Int32), 0))
                    Cmd.Parameters.Add(.CreateParameter(Con, "@RowVersion", Nothing, GetType(Date), 0))
                End If
            End With

            If Con IsNot Nothing Then
                ' The factory's connection is reused only when both server and database match
                ' DBInfo, compared case-insensitively. Otherwise the command gets a new
                ' connection. When Con is Nothing the command's connection is left as it is.
                If Con.DataSource.Equals(DBInfo.ServerName, StringComparison.OrdinalIgnoreCase) AndAlso
                     Con.Database.Equals(DBInfo.PhysicalDatabaseName, StringComparison.OrdinalIgnoreCase) Then
                    '''The same database, leave it open.
                Else
                    '''Different database from the one the dataFactory is set to
                    Cmd.Connection = DataObjectFactory.CreateConnection()
                End If

            End If

            ' Reset on every call, so a link ID set by an earlier use of the parameter cannot
            ' carry over.
            SetCommandParameterValue(Cmd, "@AuditTrailAPILinkID", DBNull.Value)

            If Record IsNot Nothing Then
                If Len(Record.ForSavingDataUserName) > 0 Then
                    SetCommandParameterValue(Cmd, "@ModifiedBy", Record.ForSavingDataUserName)
                End If
                If Len(Record.ForSavingDataContext) > 0 Then
                    SetCommandParameterValue(Cmd, "@Context", Record.ForSavingDataContext)
                End If
                ' The link ID comes from the first row only and is used for every row inserted
                ' below.
                If Record.AuditTrailAPILinkID.HasValue Then
                    SetCommandParameterValue(Cmd, "@AuditTrailAPILinkID", Record.AuditTrailAPILinkID.Value)
                End If
            End If
            Try
                Cmd.Connection.Open()

                For Each DetailCmd As FENSALIXAuditRow In Records
                    SetCommandParameterValue(Cmd, "@TableName", DetailCmd.TableName)
                    SetCommandParameterValue(Cmd, "@ChangeType", CInt(DetailCmd.ChangeType))
                    SetCommandParameterValue(Cmd, "@WhereClause", DetailCmd.RowWhereClause)

                    SetCommandParameterValue(Cmd, "@ModifiedBy", If(Len(Record.ForSavingDataUserName) > 0, Record.ForSavingDataUserName, NoBlank(DetailCmd.ModifiedBy, "Unknown")))
                    ' A row with no ModifiedOn gets the time of the insert.
                    SetCommandParameterValue(Cmd, "@ModifiedOn", NoBlank(DetailCmd.ModifiedOn, FENSALIXDateTimeLibrary.Now))
                    SetCommandParameterValue(Cmd, "@Context", If(Len(Record.ForSavingDataContext) > 0, Record.ForSavingDataContext, DetailCmd.Context))
                    SetCommandParameterValue(Cmd, "@ProductName", GetProductNameForAuditTrail)

                    Dim ChangeInfo As String = DetailCmd.ChangeInfo
                    If Len(ChangeInfo) > 7000 Then
                        ' Keeps 6950 characters plus a line break (2) and "...Information
                        ' truncated" (24), so 6976 characters in all, under the 7000 limit of
                        ' the parameter and the CONVERT. Text of exactly 7000 characters is
                        ' kept whole.
                        ChangeInfo = ChangeInfo.Substring(0, 6950) & vbCrLf & "...Information truncated"
                    End If

                    SetCommandParameterValue(Cmd, "@ChangeInfo", ChangeInfo)

                    'Rowdescription could be up to 4000 (2000 characters) in length...
                    Dim RowDescription As String = DetailCmd.RowDescription
                    If Len(RowDescription) > 255 Then
                        ' 252 characters plus "..." gives 255, the size of the @RowDescription
                        ' parameter.
                        RowDescription = RowDescription.Substring(0, 252) & "..."
                    End If
                    SetCommandParameterValue(Cmd, "@RowDescription", RowDescription)

                    If FENSALIXFeatures.UseMultiTenantID Then
                        SetCommandParameterValue(Cmd, "@TenantID", DetailCmd.UserProps.TenantID)
                        SetCommandParameterValue(Cmd, "@RowVersion", FENSALIXDateTimeLibrary.Now)
                    End If

                    Cmd.ExecuteNonQuery()
                Next
            Catch ex As Exception
                ' Retries only while the flag is still Yes, and the flag is set to No before
                ' the retry. A second "invalid column name" failure on the same DBInfo is
                ' therefore thrown, so there is at most one retry per DBInfo.
                If ex.Message.ToLower.Contains("invalid column name") AndAlso DBInfo.CanWriteAuditTrail = DBConnectionCanWriteAuditTrail.Yes Then
                    'This should ERROR when the application is working with a system database that has not been 
                    'updated to a level that includes TENANTID and ROWVERSION columns in the AUDIT TRAIL table 
                    'to work with an application that has an older level of the Audit Trail writing routines and 
                    'expects TenantID to NOT be included in the FENSALIXAuditTrail table
                    DBInfo.CanWriteAuditTrail = DBConnectionCanWriteAuditTrail.No
                    WriteApplicationLogEntry("Failed to write audit trail records to database: " & ex.Message, LogMessageType.Warning)
                    UseAlternateDatabase = True 'Go back in and try to write the audit trail using the default DBInfo instead - this should work. (Apps can connect now to latest Audit Trail implementation).
                Else
                    Throw New FENSALIXTechnicalException("Failed to write audit trail records to database: " & ex.Message, ex)
                End If
            Finally
                ' Closes the connection even after a failure. The retry below may open another
                ' one.
                If Cmd.Connection.State <> ConnectionState.Closed Then
                    Cmd.Connection.Close()
                End If
            End Try

            DbContext.Complete()
        End Using

        If UseAlternateDatabase Then
            ' The retry starts after the Using block ends, so this connection is already
            ' closed. It goes back through WriteAuditTrailRecords, which stamps the rows again
            ' with the current user and time. In separate-thread mode it puts them back on the
            ' queue instead of writing them.
            WriteAuditTrailRecords(Records, Nothing)
        End If
    End Sub

    Private Sub SetCommandParameterValue(cmd As IDbCommand, ParamName As String, ParamValue As Object)
        'Helper to make setting parameter values easier to read in code...
        FENSALIXCheck.CheckNotBlank(ParamName, "")
        DirectCast(cmd.Parameters.Item(ParamName), IDbDataParameter).Value = ParamValue
    End Sub

    ''' <summary>
    ''' Writes one action-log entry for the call, plus a row entry and value entries for each
    ''' row marked AlsoRecordLog.
    ''' </summary>
    Public Sub WriteActionLogRecords(Records As FENSALIXAuditRowList, Context As String) Implements ICCCAuditTrailWriter.WriteActionLogRecords

        FENSALIXCheck.CheckNotNothing(Records, "Records")

        Dim CurrentUserProps As FENSALIXUserProps = Nothing

        Using DbContext As New FENSALIXTransactionScope(FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo, TransactionScopeOption.Suppress)
            Dim dtCRAuditRow As FENSALIXAuditRow
            Dim RecordsToWrite As Boolean = False

            ' Takes the first non-null UserProps and stops at the first row marked
            ' AlsoRecordLog. Rows after that one are not looked at here.
            For Each dtCRAuditRow In Records
                If CurrentUserProps Is Nothing Then CurrentUserProps = dtCRAuditRow.UserProps
                If dtCRAuditRow.AlsoRecordLog Then
                    RecordsToWrite = True
                    Exit For
                End If
            Next

            If RecordsToWrite = False Then
                ' Nothing is written when no row is marked AlsoRecordLog.
                Exit Sub
            End If

            'Get current userName as we must (may) write it below
            Dim CurrentUserName As String = FENSALIXAuthenticationLibrary.GetCurrentUserName(CurrentUserProps)

            'Set Context to "[Unknown]" if none was given
            If Len(Context) = 0 Then
                Context = "[Unknown]"
            End If

            Dim Con As DbConnection = DataObjectFactory.CreateConnection
            Dim MultiTenantIDColumn As String = ""
            Dim MultiTenantIDParameter As String = ""
            If FENSALIXFeatures.UseMultiTenantID Then
                MultiTenantIDColumn = ", TenantID"
                MultiTenantIDParameter = ", @TenantID"
            End If

            ' All three commands share one connection, opened once below.
            Dim cmd1 As IDbCommand = DataObjectFactory.CreateCommand(Con, TimeOutType.ShortOperations)
            With cmd1
                .CommandType = CommandType.Text

                .CommandText = "INSERT INTO _FENSALIX_ActionLog (ActionLogID, ActionedDate, ActionedBy, ActionContext, RowsUpdated, ValuesUpdated, TablesUpdated, Status, Comments" & MultiTenantIDColumn & ") " &
                                  "VALUES (@ActionLogID, @ActionedDate, @ActionedBy, @ActionContext, @RowsUpdated, @ValuesUpdated, @TablesUpdated ,'Updated', @Comments" & MultiTenantIDParameter & ")"
                .Parameters.Add(DataObjectFactory.CreateParameter(Con, "@ActionLogID", Nothing, GetType(Guid), 0))
                .Parameters.Add(DataObjectFactory.CreateParameter(Con, "@ActionedDate", Nothing, GetType(Date), 0))
                .Parameters.Add(DataObjectFactory.CreateParameter(Con, "@ActionedBy", Nothing, GetType(String), 50))
                .Parameters.Add(DataObjectFactory.CreateParameter(Con, "@ActionContext", Nothing, GetType(String), 100))
                .Parameters.Add(DataObjectFactory.CreateParameter(Con, "@RowsUpdated", Nothing, GetType(Int32), 0))
                .Parameters.Add(DataObjectFactory.CreateParameter(Con, "@ValuesUpdated", Nothing, GetType(Int32), 0))
                .Parameters.Add(DataObjectFactory.CreateParameter(Con, "@TablesUpdated", Nothing, GetType(Int32), 0))
                .Parameters.Add(DataObjectFactory.CreateParameter(Con, "@Comments", Nothing, GetType(String), 0))
                If FENSALIXFeatures.UseMultiTenantID Then .Parameters.Add(DataObjectFactory.CreateParameter(Con, "@TenantID", Nothing, GetType(Int32), 0))
            End With

            Dim cmd2 As IDbCommand = DataObjectFactory.CreateCommand(Con, TimeOutType.ShortOperations)
            With cmd2
                .CommandType = CommandType.Text

                .CommandText = "INSERT INTO _FENSALIX_ActionLogRow (ActionLogRowID, ActionLogID, DatasourceID, RowPrimaryKeyValue, RowDescription, TableName" & MultiTenantIDColumn & ") " &
                                  "VALUES (@ActionLogRowID, @ActionLogID, @DatasourceID, @RowPrimaryKeyValue, @RowDescription, @TableName" & MultiTenantIDParameter & "); "
                .Parameters.Add(DataObjectFactory.CreateParameter(Con, "@ActionLogRowID", Nothing, GetType(Guid), 0))
                .Parameters.Add(DataObjectFactory.CreateParameter(Con, "@ActionLogID", Nothing, GetType(Guid), 0))
                .Parameters.Add(DataObjectFactory.CreateParameter(Con, "@DatasourceID", Nothing, GetType(Guid), 0))
                .Parameters.Add(DataObjectFactory.CreateParameter(Con, "@RowPrimaryKeyValue", Nothing, GetType(String), 100))
                .Parameters.Add(DataObjectFactory.CreateParameter(Con, "@RowDescription", Nothing, GetType(String), 255))
                .Parameters.Add(DataObjectFactory.CreateParameter(Con, "@TableName", Nothing, GetType(String), 128))
                If FENSALIXFeatures.UseMultiTenantID Then .Parameters.Add(DataObjectFactory.CreateParameter(Con, "@TenantID", Nothing, GetType(Int32), 0))
            End With


            Dim cmd3 As IDbCommand = DataObjectFactory.CreateCommand(Con, TimeOutType.ShortOperations)
            With cmd3
                .CommandType = CommandType.Text

                .CommandText = "INSERT INTO _FENSALIX_ActionLogRowValue (ActionLogRowValueID, ActionLogRowID, DBColumnName, NewValue, OldValue" & MultiTenantIDColumn & ") " &
                               "VALUES (@ActionLogRowValueID, @ActionLogRowID, @DBColumnName, @NewValue, @OldValue" & MultiTenantIDParameter & ")"

                .Parameters.Add(DataObjectFactory.CreateParameter(Con, "@ActionLogRowValueID", Nothing, GetType(Guid), 0))
                .Parameters.Add(DataObjectFactory.CreateParameter(Con, "@ActionLogRowID", Nothing, GetType(Guid), 0))
                .Parameters.Add(DataObjectFactory.CreateParameter(Con, "@DBColumnName", Nothing, GetType(String), 128))
                .Parameters.Add(DataObjectFactory.CreateParameter(Con, "@NewValue", Nothing, GetType(String), 1000))
                .Parameters.Add(DataObjectFactory.CreateParameter(Con, "@OldValue", Nothing, GetType(String), 1000))
                If FENSALIXFeatures.UseMultiTenantID Then .Parameters.Add(DataObjectFactory.CreateParameter(Con, "@TenantID", Nothing, GetType(Int32), 0))
            End With

            Try

                ' One parent ID for this call. Row entries use each audit row's own
                ' ActionLogRowID, and each value entry gets a new ID.
                Dim ActionLogID As Guid = Guid.NewGuid()
                Con.Open()

                'Write the ActionLog row
                DirectCast(cmd1.Parameters.Item("@ActionLogID"), IDbDataParameter).Value = ActionLogID
                DirectCast(cmd1.Parameters.Item("@ActionedDate"), IDbDataParameter).Value = FENSALIXDateTimeLibrary.Now
                DirectCast(cmd1.Parameters.Item("@ActionedBy"), IDbDataParameter).Value = CurrentUserName
                DirectCast(cmd1.Parameters.Item("@ActionContext"), IDbDataParameter).Value = Context
                ' The counts cover every row in the list, not only those marked AlsoRecordLog.
                DirectCast(cmd1.Parameters.Item("@RowsUpdated"), IDbDataParameter).Value = Records.Count()
                DirectCast(cmd1.Parameters.Item("@ValuesUpdated"), IDbDataParameter).Value = Records.CountOfValues()
                DirectCast(cmd1.Parameters.Item("@TablesUpdated"), IDbDataParameter).Value = Records.CountOfTables()
                If Len(Records.LogComments) = 0 Then
                    DirectCast(cmd1.Parameters.Item("@Comments"), IDbDataParameter).Value = System.DBNull.Value
                Else
                    DirectCast(cmd1.Parameters.Item("@Comments"), IDbDataParameter).Value = Records.LogComments
                End If
                ' The tenant of the first row's user is used for the parent, row and value
                ' entries alike.
                If FENSALIXFeatures.UseMultiTenantID Then SetCommandParameterValue(cmd1, "@TenantID", CurrentUserProps.TenantID)

                ' The parent row is written first, then each row entry, then its values, since
                ' each refers to the ID written before it.
                cmd1.ExecuteNonQuery()

                'Write the RowLog entries
                For Each dtCRAuditRow In Records
                    If dtCRAuditRow.AlsoRecordLog Then
                        Dim RowValuesEnumerable As FENSALIXAuditRow.AuditRowValue() = dtCRAuditRow.GetRowValues()

                        'Don't add the CRAuditRow if it has no values - that means nothing updated - like SUM Column in a Table but no fields actually updated
                        If RowValuesEnumerable.Length > 0 OrElse dtCRAuditRow.ChangeType <> AuditTrailChangeType.Update Then

                            DirectCast(cmd2.Parameters.Item("@ActionLogRowID"), IDbDataParameter).Value = dtCRAuditRow.ActionLogRowID
                            DirectCast(cmd2.Parameters.Item("@ActionLogID"), IDbDataParameter).Value = ActionLogID
                            DirectCast(cmd2.Parameters.Item("@DatasourceID"), IDbDataParameter).Value = dtCRAuditRow.DataSourceID
                            DirectCast(cmd2.Parameters.Item("@RowPrimaryKeyValue"), IDbDataParameter).Value = dtCRAuditRow.RowPrimaryKeyValue
                            DirectCast(cmd2.Parameters.Item("@RowDescription"), IDbDataParameter).Value = dtCRAuditRow.RowDescription
                            DirectCast(cmd2.Parameters.Item("@TableName"), IDbDataParameter).Value = dtCRAuditRow.TableName
                            If FENSALIXFeatures.UseMultiTenantID Then SetCommandParameterValue(cmd2, "@TenantID", CurrentUserProps.TenantID)

                            cmd2.ExecuteNonQuery()

                            For Each RowValue As FENSALIXAuditRow.AuditRowValue In RowValuesEnumerable
                                DirectCast(cmd3.Parameters.Item("@ActionLogRowValueID"), IDbDataParameter).Value = Guid.NewGuid()
                                DirectCast(cmd3.Parameters.Item("@ActionLogRowID"), IDbDataParameter).Value = dtCRAuditRow.ActionLogRowID
                                DirectCast(cmd3.Parameters.Item("@DBColumnName"), IDbDataParameter).Value = RowValue.ColumnName
                                DirectCast(cmd3.Parameters.Item("@NewValue"), IDbDataParameter).Value = RowValue.NewValue
                                DirectCast(cmd3.Parameters.Item("@OldValue"), IDbDataParameter).Value = RowValue.OldValue
                                If FENSALIXFeatures.UseMultiTenantID Then SetCommandParameterValue(cmd3, "@TenantID", CurrentUserProps.TenantID)

                                cmd3.ExecuteNonQuery()
                            Next RowValue
                        End If
                    End If
                Next
            Catch expCatch As Exception
                ' Inserts that ran before the failure are not undone by this method.
                Throw New FENSALIXTechnicalException("Failed to write action log records to database: " & expCatch.Message, expCatch)
            Finally
                If Con.State <> ConnectionState.Closed Then
                    Con.Close()
                End If
            End Try

            DbContext.Complete()
        End Using
    End Sub

    ''' <summary>
    ''' Replaces nothing in the values themselves. It adds old and new descriptions for lookup
    ''' columns, using one query per data source and column.
    ''' </summary>
    Protected Overridable Sub WriteAuditTrailRecords_UpdateRecords(Records As FENSALIXAuditRowList, DBInfo As FENSALIXDatabaseConnectInfo)

        ' Groups rows by data source and column, so each lookup column's values are loaded
        ' once for all rows that use it.
        Dim DictionaryOfDSIDAndColumnNameToTheDataStored As New Dictionary(Of String, List(Of FENSALIXAuditRow))

        Dim CurrentUserProps As FENSALIXUserProps = Nothing
        For Each DetailRecord In Records
            If CurrentUserProps Is Nothing Then CurrentUserProps = DetailRecord.UserProps

            'Read through the records and store all column names that need to have 
            'their lookup values found in a list:

            'NOTE: This has never been set up to update the AuditInfo for values that are stored in Child Rows (They do not have access to the AuditinfoColumn from the Parent Row)
            For Each ValueInfo As FENSALIXAuditRow.AuditRowValue In DetailRecord.GetRowValues()
                ' A GUID's string form has hyphens but no underscores, so the first "_" in the
                ' key always ends the ID. Column names may contain underscores, and everything
                ' after that first "_" is the column name.
                Dim DSID_ColumnNameKey As String = DetailRecord.DataSourceID.ToString() & "_" & ValueInfo.ColumnName
                Dim ListOfDetailRecordsToReplace As List(Of FENSALIXAuditRow)
                If DictionaryOfDSIDAndColumnNameToTheDataStored.ContainsKey(DSID_ColumnNameKey) Then
                    ListOfDetailRecordsToReplace = DictionaryOfDSIDAndColumnNameToTheDataStored(DSID_ColumnNameKey)
                Else
                    ListOfDetailRecordsToReplace = New List(Of FENSALIXAuditRow)
                    DictionaryOfDSIDAndColumnNameToTheDataStored(DSID_ColumnNameKey) = ListOfDetailRecordsToReplace
                End If
                ListOfDetailRecordsToReplace.Add(DetailRecord)
            Next
        Next

        '''All Column entries needing lookup information are stored in the Dictionary.
        '''For each KeyValue pair we can load a distinct set of values from the database.
        '''Once they are loaded we can have the CRAuditRow populate the lookup information for each one.
        '''This should reduce the number of database calls for lookup information significantly.

        For Each ColumnInfo As KeyValuePair(Of String, List(Of FENSALIXAuditRow)) In DictionaryOfDSIDAndColumnNameToTheDataStored

            'Find the DataSourceid for this oldValuesColumn item.
            Dim IndexOfColumnName As Integer = ColumnInfo.Key.IndexOf("_")
            ' If the ID part does not convert, DS stays Nothing and this column gets no
            ' descriptions.
            Dim DataSourceID As Guid? = FENSALIXDataTypeConverter.TryConvert(Of Guid?)(ColumnInfo.Key.Substring(0, IndexOfColumnName))
            Dim ColumnName As String = ColumnInfo.Key.Substring(IndexOfColumnName + 1)


            Dim DS As FENSALIXDataSourceDataSet = Nothing
            If DataSourceID.HasValue Then
                DS = FENSALIXMetaData.GetDataSource(DataSourceID.Value, CurrentUserProps, Nothing)
            End If

            Dim ColumnRow As FENSALIX_DataSource_ColumnRow = Nothing
            If DS IsNot Nothing Then
                ColumnRow = DS.Columns.FindByDataSourceColumnName(ColumnName)
            End If


            Dim ValuesList As New List(Of String)
            If ColumnRow IsNot Nothing Then
                If ColumnRow.LookupType.HasValue AndAlso ColumnRow.LookupType.Value = ColumnLookupType.EitherDataSourceOrAdHocRowList Then
                    '''We have a Datasource look up column, ready to load the appropriate values

                    'The following code fails to find columns with values that have just been updated back to 
                    'the original value... For that reason we correct all values in the AuditDetail and 
                    'add those values to the list regardless.
                    '''Load the values and store them in the appropriate DetailRow entries.
                    '''This could be a list as the old value and new value could be different.
                    '''A Hashset of values should be fine to avoid duplicates.
                    For Each DetailRecord In ColumnInfo.Value
                        For Each ValueInfo In DetailRecord.GetRowValues()
                            If ValueInfo.ColumnName = ColumnName Then
                                ' Empty values are not looked up. Duplicate values are added
                                ' once.
                                If Len(ValueInfo.OldValue) > 0 Then
                                    If ValuesList.Contains(ValueInfo.OldValue) = False Then
                                        ValuesList.Add(ValueInfo.OldValue)
                                    End If
                                End If
                                If Len(ValueInfo.NewValue) > 0 Then
                                    If ValuesList.Contains(ValueInfo.NewValue) = False Then
                                        ValuesList.Add(ValueInfo.NewValue)
                                    End If
                                End If
                            End If
                        Next
                    Next
                End If
            End If

            'Look up the VALUES in the Dictionary (As Strings)
            'We need to look up any values that we need to use to get descriptions to load below

            Dim DataTable As FENSALIXDataTable = Nothing
            Dim valueDataColumn As FENSALIXDataColumn = Nothing

            If ValuesList.Count > 0 Then
                ' ColumnRow cannot be Nothing here, because ValuesList only gets values when
                ' ColumnRow was found.
                If ColumnRow.LookupType.HasValue AndAlso ColumnRow.LookupType.Value = ColumnLookupType.EitherDataSourceOrAdHocRowList Then

                    'Now look in the Dictionary for values to look up - connect to database (FindDataSource) IF we have to...
                    Dim LookupDS As FENSALIXDataSourceDataSet = FindDataSourceForAuditInfoUpdating(ColumnRow.LookupDataSourceName, ColumnRow.LookupDatabaseLogicalName, CurrentUserProps)
                    If LookupDS IsNot Nothing Then
                        'Load the data from the database - it will require one database hit - 
                        'BUT then it will allow all possible values to be completed from a single database call
                        DataTable = FENSALIXDataTableFactory.CreateDataTable(LookupDS)
                        DataTable.UserProps = CurrentUserProps

                        Dim dv As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(DataTable)
                        dv.Columns.AddPKColumns()
                        dv.Columns.AddDescriptionColumns()
                        valueDataColumn = DataTable.FindColumn(ColumnRow.LookupDataSourceColumnName, True)
                        ' A single InList filter loads every wanted key in one query instead
                        ' of one query per value.
                        dv.Filters.SetColumnFilter(valueDataColumn, ValuesList, FilterOperator.OperatorInList)

                        ' This table holds values for many fields, so the results are narrowed
                        ' to this column's data source and column name.
                        If LookupDS.IsCAF = True AndAlso String.Equals(LookupDS.DataSourceRow.DataSourceName, "_FENSALIX_UserDefinedFieldLookupValues", StringComparison.OrdinalIgnoreCase) Then
                            'If we have _FENSALIX_UserDefinedFieldLookupValues array - Build the filters necessary to find the correct lookup values
                            Dim UserDefinedFieldLookupValues As FENSALIX_UserDefinedFieldLookupValuesDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_UserDefinedFieldLookupValuesDataTable)()
                            dv.Filters.AddRow(LogicAndOr.And, UserDefinedFieldLookupValues.DataSourceIDColumn, FilterOperator.OperatorEquals, ColumnRow.DataSourceID.GetValueOrDefault(), False)
                            dv.Filters.AddRow(LogicAndOr.And, UserDefinedFieldLookupValues.DataSourceColumnNameColumn, FilterOperator.OperatorEquals, ColumnName, False)
                        End If

                        DataTable.TableAdapter.Load(DataTable, dv)
                    End If

                End If
            End If

            'For each record we need to use keys stored in the lookupValues dictionary to find data that has been loaded to try and look up a description 
            'If we have values we are trying to find, the location to find them in _setValueItem and _GetValuesItem, then we replace them with the descriptions followed by the keys in parentheses.
            If DataTable IsNot Nothing AndAlso valueDataColumn IsNot Nothing Then
                For Each DetailRecord In ColumnInfo.Value
                    For Each ValueInfo In DetailRecord.GetRowValues()
                        If ValueInfo.ColumnName = ColumnName Then
                            If Len(ValueInfo.OldValue) > 0 Then
                                ' Keys are matched as strings, ignoring case. Each value scans
                                ' the loaded rows once.
                                Dim RowOldValue As FENSALIXDataRow = TryCast(DataTable.Select().Where(Function(r) String.Equals(ValueInfo.OldValue, FENSALIXDataTypeConverter.Convert(Of String)(r(valueDataColumn)), StringComparison.OrdinalIgnoreCase)).FirstOrDefault(), FENSALIXDataRow)
                                If RowOldValue IsNot Nothing Then
                                    ' The description is set only when a matching row was
                                    ' loaded. Unmatched values are left unchanged.
                                    ValueInfo.OldValueDescription = RowOldValue.GetRowDescription()
                                End If
                            End If
                            If Len(ValueInfo.NewValue) > 0 Then
                                Dim RowNewValue As FENSALIXDataRow = TryCast(DataTable.Select().Where(Function(r) String.Equals(ValueInfo.NewValue, FENSALIXDataTypeConverter.Convert(Of String)(r(valueDataColumn)), StringComparison.OrdinalIgnoreCase)).FirstOrDefault(), FENSALIXDataRow)
                                If RowNewValue IsNot Nothing Then
                                    ValueInfo.NewValueDescription = RowNewValue.GetRowDescription()
                                End If
                            End If
                        End If
                    Next
                Next
            End If
        Next

    End Sub


    ''' <summary>
    ''' Returns Nothing for core data source tables, otherwise the data source definition found
    ''' by name.
    ''' </summary>
    Private Function FindDataSourceForAuditInfoUpdating(LookupDataSourceName As String, LookupDatabaseLogicalName As String, Optional UserProps As FENSALIXUserProps = Nothing) As FENSALIXDataSourceDataSet
        'If at all possible we will not use a transaction scope here - because that is just trying to load a data source - the data source likely already exists, and we want to attempt to read the existing
        'data source rather than trying to load the non-existing data source...

        'Look in the actual Core Data Sources that the design is supposed to use.
        Dim DataSourcesThatExist As List(Of FENSALIXDataTable) = FENSALIXMetaData.GetCCCCoreDataSourceTables()
        For Each ExistingTable As FENSALIXDataTable In DataSourcesThatExist
            ' A lookup on a core data source table returns Nothing, so no descriptions are
            ' added for such columns.
            If ExistingTable.TableName = FENSALIXDesignTimeLibrary.FixName(LookupDataSourceName, True) Then
                'Exit using the core data source table that exists in the code here...
                Return Nothing
            End If
        Next

        'Since the CoreDataSource systems did not exist, then it needs to be a regular datasource
        'we will look for this datasources definition and use that to read in the lookup information.
        Using DbContext As New FENSALIXTransactionScope(TransactionScopeOption.RequiresNew)
            Return FENSALIXMetaData.FindDataSource(LookupDataSourceName, LookupDatabaseLogicalName, UserProps, Nothing)
        End Using
    End Function

    ''' <summary>
    ''' Forwards to the overridable method so that overrides also apply through the interface.
    ''' </summary>
    Private Sub ICCCAuditTrailWriter_WriteAuditTrailRecords_UpdateRecords(Records As FENSALIXAuditRowList, DBInfo As FENSALIXDatabaseConnectInfo) Implements ICCCAuditTrailWriter.WriteAuditTrailRecords_UpdateRecords
        WriteAuditTrailRecords_UpdateRecords(Records, DBInfo)
    End Sub

    '    End User Code - Regions("PublicPropertiesAndMethods")

End Class
'    Begin User Code - Regions("Classes")

'    End User Code - Regions("Classes")
