' Runs parameterised database work (non-query commands, scalar queries, DataTable and DataSet
' fills, and batched DataTable saves) through connections, commands and adapters built by a
' CCCDataObjectFactory. The command and fill methods each open a CCCTransactionScope that joins
' any ambient one, build a DbCommand from CCCDataCommandParameters, and route the actual database
' call through an overridable helper. Each helper retries once after a delay when
' ShouldCommandBeRetried judges the exception transient. Failures are rethrown as
' CCCDataAccessException, CCCDataValidationException or CCCDataConflictException, with
' CCCSQLErrorFormatter used when the table is a CCCDataTable. CCCDataTableCommandParameters
' carries the four save commands and the batching options that CreateAdapterFromTableParams turns
' into adapter settings.
Imports System.Runtime.Serialization
Imports System.Threading
Imports System.Data.Common
Imports System.Data.SqlClient
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Namespace DataAccess

    ''' <summary>
    ''' A provider for data object and function methods
    ''' </summary>
    <CCCReplaceType(GetType(ICCCDataCommandLibraryProvider), Nothing)>
    Public Class CCCDataCommandLibraryProvider
        Implements ICCCDataCommandLibraryProvider

        ''' <summary>
        ''' When set, this factory is returned for every call, and the DBInfo passed to later calls
        ''' is not applied to it.
        ''' </summary>
        Private m_factory As CCCDataObjectFactory

#Region " Find objects "

        ''' <summary>
        ''' Affects all later calls on this instance. Passing Nothing restores per-call factory
        ''' creation.
        ''' </summary>
        Public Sub SetDataObjectFactory(factory As CCCDataObjectFactory)
            m_factory = factory
        End Sub

        ''' <summary>
        ''' Returns the injected factory if one exists; otherwise it builds a new factory from
        ''' DBInfo on every call. Subclasses may override this to supply their own.
        ''' </summary>
        Protected Overridable Function GetDataObjectFactory(DBInfo As CCCDatabaseConnectInfo) As CCCDataObjectFactory
            If m_factory IsNot Nothing Then
                Return m_factory
            End If
            Dim Factory As New CCCDataObjectFactory
            Factory.SetDBInfo(DBInfo)
            Return Factory

        End Function

        ''' <summary>
        ''' After the command runs, every parameter's final value is handed back to Params, so
        ''' output parameters set by the database become visible to the caller. Errors are formatted
        ''' by CCCSQLErrorFormatter when Table is a CCCDataTable, and otherwise wrapped in
        ''' CCCDataAccessException.
        ''' </summary>
        Public Sub CommandExecute(Params As CCCDataCommandParameters, DBInfo As CCCDatabaseConnectInfo, Table As DataTable) Implements ICCCDataCommandLibraryProvider.CommandExecute

            ' Nothing for a plain DataTable or a Nothing table, which selects the generic
            ' exception path below.
            Dim CccTable As CCCDataTable = TryCast(Table, CCCDataTable)

            ' AllowedButNotRequired lets the work join an enclosing scope. ts.Complete is reached
            ' only if no exception escapes the Try.
            Using ts As New CCCTransactionScope(DBInfo, TransactionScopeOption.AllowedButNotRequired)
                Dim Factory As CCCDataObjectFactory = GetDataObjectFactory(DBInfo)
                Dim cmd As DbCommand = CreateCommandFromParams(Params, Factory)
                Dim ConnectionWasOpen As Boolean

                Try
                    ' The starting state is recorded so that Finally closes the connection only if
                    ' this method opened it. A connection already open, for example one shared
                    ' with an enclosing transaction, is left open.
                    If cmd.Connection.State = ConnectionState.Closed Then
                        ConnectionWasOpen = False
                        cmd.Connection.Open()
                    Else
                        ConnectionWasOpen = True
                    End If

                    DBCommandExecuteNonQuery(cmd) ' cmd.ExecuteNonQuery()

                    For Each Parameter As DbParameter In cmd.Parameters
                        ' Each parameter is passed back with its post-execution value and Input
                        ' direction, so the caller reads output values through the same Params
                        ' object.
                        Params.AddParameter(Parameter.ParameterName, Parameter.Value, ParameterDirection.Input, True, Nothing, 0)
                    Next

                Catch ex As Exception
                    If CccTable IsNot Nothing Then
                        Throw CCCSQLErrorFormatter.CreateMeaningfulException(ex, CccTable, Nothing, Params)
                    Else
                        Throw New CCCDataAccessException("Error occurred whilst executing database command: " & ex.Message, Params.CommandText, ex, cmd)
                    End If
                Finally
                    If (cmd IsNot Nothing) AndAlso (cmd.Connection.State <> ConnectionState.Closed) Then
                        If Not ConnectionWasOpen Then
                            cmd.Connection.Close()
                        End If
                        cmd.Dispose()
                    End If
                End Try

                ' Completing only after success means a failed command leaves the scope
                ' uncompleted.
                ts.Complete()
            End Using
        End Sub

        ''' <summary>
        ''' Gives one retry. On a transient error it waits DelayBeforeRetry, reopens the connection
        ''' if it is closed or broken, and runs the command again. A failure on the second attempt
        ''' propagates unfiltered, and a non-transient first failure is rethrown unchanged.
        ''' </summary>
        Protected Overridable Sub DBCommandExecuteNonQuery(cmd As DbCommand)
            Try
                cmd.ExecuteNonQuery()
            Catch ex As Exception When ShouldCommandBeRetried(ex, cmd)
                WaitBeforeRetry()
                EnsureConnectionIsStillOpen(cmd.Connection)
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' Wraps every error in CCCDataAccessException. A database NULL comes back as Nothing, so
        ''' callers test only for Nothing.
        ''' </summary>
        Public Function CommandExecuteScalar(Params As CCCDataCommandParameters, DBInfo As CCCDatabaseConnectInfo) As Object Implements ICCCDataCommandLibraryProvider.CommandExecuteScalar
            Dim obj As Object = Nothing

            Using ts As New CCCTransactionScope(DBInfo, TransactionScopeOption.AllowedButNotRequired)
                Dim Factory As CCCDataObjectFactory = GetDataObjectFactory(DBInfo)
                Dim cmd As DbCommand = CreateCommandFromParams(Params, Factory)
                Dim ConnectionWasOpen As Boolean

                Try
                    If cmd.Connection.State = ConnectionState.Closed Then
                        ConnectionWasOpen = False
                        cmd.Connection.Open()
                    Else
                        ConnectionWasOpen = True
                    End If

                    obj = DBCommandExecuteScalar(cmd) ' cmd.ExecuteScalar()

                    ' ExecuteScalar returns DBNull.Value for a NULL first column and Nothing when
                    ' there is no row, so both cases end up as Nothing.
                    If obj Is DBNull.Value Then
                        obj = Nothing
                    End If

                Catch ex As Exception
                    Throw New CCCDataAccessException("Error occurred whilst executing database command: " & ex.Message, Params.CommandText, ex, cmd)
                Finally
                    If (cmd IsNot Nothing) AndAlso (cmd.Connection.State <> ConnectionState.Closed) Then
                        If Not ConnectionWasOpen Then
                            cmd.Connection.Close()
                        End If
                        cmd.Dispose()
                    End If
                End Try

                ts.Complete()
            End Using

            Return obj
        End Function


        ''' <summary>
        ''' Uses the same single-retry pattern as DBCommandExecuteNonQuery, including reopening the
        ''' connection before the second attempt.
        ''' </summary>
        Protected Overridable Function DBCommandExecuteScalar(cmd As DbCommand) As Object
            Try
                Return cmd.ExecuteScalar()
            Catch ex As Exception When ShouldCommandBeRetried(ex, cmd)
                WaitBeforeRetry()
                EnsureConnectionIsStillOpen(cmd.Connection)
                Return cmd.ExecuteScalar()
            Catch ex As Exception
                Throw
            End Try
        End Function

        ''' <summary>
        ''' The adapter's Fill opens a closed connection itself and closes it again, so no
        ''' connection handling appears here.
        ''' </summary>
        Public Sub CommandExecuteFillDataTable(Params As CCCDataCommandParameters, DBInfo As CCCDatabaseConnectInfo, Table As DataTable) Implements ICCCDataCommandLibraryProvider.CommandExecuteFillDataTable

            Using ts As New CCCTransactionScope(DBInfo, TransactionScopeOption.AllowedButNotRequired)


                Dim Factory As CCCDataObjectFactory = GetDataObjectFactory(DBInfo)
                Dim command As DbCommand = CreateCommandFromParams(Params, Factory)
                Dim da As DbDataAdapter = Factory.CreateDataAdapter(command)
                Try
                    DbDataAdapterFillTable(da, Table)
                Catch ex As ConstraintException
                    ' A ConstraintException during load is reported together with the per-row
                    ' problems collected from Table.
                    Dim Problems As CCCBrokenRulesList = CCCDataSetLibrary.GetConstraintExceptionProblems(Table)
                    Throw New CCCDataValidationException("Data could not be loaded. Data does not match with schema defined in DataTable '" & Table.TableName & "'. Either data has not been loaded correctly or the database table must have changed since the DataTable object was defined.", Problems, ex)
                Catch ex As System.InvalidOperationException When ex.Message.StartsWith("There is already an open DataReader", StringComparison.OrdinalIgnoreCase)
                    Throw New CCCDataAccessException("Data could not be loaded. Another 'CommandExecuteFillDataTable' is currently running against the current DBConnection. NOTE: This can happen if you access the database during events from a table that is already currently being loaded from the database.", Params.CommandText, ex, Nothing)
                Catch ex As Exception
                    Throw New CCCDataAccessException("Error occurred whilst executing database command: " & ex.Message, Params.CommandText, ex, command)
                Finally
                    ts.Complete()
                End Try
            End Using
        End Sub

        ''' <summary>
        ''' Retries once. Unlike the command path, the connection is not reopened here; Fill opens a
        ''' closed connection itself.
        ''' </summary>
        Protected Overridable Sub DbDataAdapterFillTable(da As DbDataAdapter, Table As DataTable)
            Try
                da.Fill(Table)
            Catch ex As Exception When ShouldCommandBeRetried(ex, da.SelectCommand)
                WaitBeforeRetry()
                da.Fill(Table)
            Catch ex As Exception
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' Maps each TableNames entry, in order, to one result set of the command. If a name is
        ''' absent from DataSet, the same name with its leading underscore toggled is tried. For
        ''' example, "_Orders" falls back to "Orders", and "Orders" falls back to "_Orders". A name
        ''' that matches neither is mapped as given.
        ''' </summary>
        Public Sub CommandExecuteFillDataSet(Params As CCCDataCommandParameters, DBInfo As CCCDatabaseConnectInfo, DataSet As DataSet, ParamArray TableNames As String()) Implements ICCCDataCommandLibraryProvider.CommandExecuteFillDataSet
            Using ts As New CCCTransactionScope(DBInfo, TransactionScopeOption.AllowedButNotRequired)
                Dim Factory As CCCDataObjectFactory = GetDataObjectFactory(DBInfo)
                Dim command As DbCommand = CreateCommandFromParams(Params, Factory)
                Dim da As DbDataAdapter = Factory.CreateDataAdapter(command)

                For Each tname In TableNames
                    Dim table As DataTable = DataSet.Tables(tname)
                    If table Is Nothing AndAlso tname.StartsWith("_") Then table = DataSet.Tables(tname.Substring(1))
                    If table Is Nothing AndAlso tname.StartsWith("_") = False Then table = DataSet.Tables("_" & tname)
                    If table IsNot Nothing Then tname = table.TableName

                    ' Source names follow the adapter's default naming for successive result sets.
                    ' Three names starting with no mappings give "Table", "Table1" and "Table2".
                    Dim map = "Table"
                    If da.TableMappings.Count > 0 Then map = map + da.TableMappings.Count.ToString
                    da.TableMappings.Add(map, tname)
                Next

                DbDataAdapterFillDataSet(da, DataSet)
                ts.Complete()
            End Using
        End Sub

        ''' <summary>
        ''' Before retrying, the whole DataSet is cleared so rows loaded by the failed attempt are
        ''' not duplicated. This also empties any rows the DataSet held before the call.
        ''' </summary>
        Protected Overridable Sub DbDataAdapterFillDataSet(da As DbDataAdapter, DataSet As DataSet)
            Try
                da.Fill(DataSet)
            Catch ex As Exception When ShouldCommandBeRetried(ex, da.SelectCommand)
                DataSet.Clear()
                WaitBeforeRetry()
                da.Fill(DataSet)
            Catch ex As Exception
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' Opens no transaction scope of its own; CreateAdapterFromTableParams picks up any ambient
        ''' one. ContinueUpdateOnError makes a failing row record its RowError instead of stopping
        ''' the batch. AcceptChangesDuringUpdate = False leaves the row states as they were after
        ''' the update. Row errors are then gathered into a data-conflict or a validation exception.
        ''' </summary>
        Public Overridable Sub CommandExecuteSaveDataTable(SaveCommand As CCCDataTableCommandParameters, DBInfo As CCCDatabaseConnectInfo, Table As DataTable, rows() As DataRow) Implements ICCCDataCommandLibraryProvider.CommandExecuteSaveDataTable
            Dim CCCTable As CCCDataTable = TryCast(Table, CCCDataTable)
            Try
                Dim Factory As CCCDataObjectFactory = GetDataObjectFactory(DBInfo)
                Dim da As DbDataAdapter = CreateAdapterFromTableParams(SaveCommand, Factory)
                da.ContinueUpdateOnError = True
                da.AcceptChangesDuringUpdate = False

                DbDataAdapterUpdate(da, rows)
                ' The lists are Lazy so nothing is allocated when every row saves cleanly;
                ' IsValueCreated below detects that case.
                Dim Problems As New Lazy(Of CCCBrokenRulesList)
                Dim ConflictedRows As New Lazy(Of List(Of CCCDataRow))

                For Each row As DataRow In rows
                    If Len(row.RowError) > 0 Then
                        ' Only CCCDataRow instances can be reported as conflicts. Other
                        ' conflicting rows still contribute their error to Problems.
                        If CCCSQLErrorFormatter.IsDataConflictsError(row) Then
                            Dim ccRow As CCCDataRow = TryCast(row, CCCDataRow)
                            If ccRow IsNot Nothing Then
                                ConflictedRows.Value.Add(ccRow)
                            End If
                        End If
                        ' Overwriting RowError means the caller also sees the formatted message on
                        ' the row itself.
                        If CCCTable IsNot Nothing Then
                            'Format the row error to make it more meaningful
                            row.RowError = CCCSQLErrorFormatter.CreateMeaningfulRowError(row, CCCTable, SaveCommand)
                        End If
                        Problems.Value.Add(row.RowError)
                    End If
                Next

                ' Conflicts are checked first, so when both kinds of error occur only the conflict
                ' exception is thrown.
                If ConflictedRows.IsValueCreated Then
                    If ConflictedRows.Value.Count > 0 Then
                        Throw New CCCDataConflictException(ConflictedRows.Value.ToArray)
                    End If
                End If

                If Problems.IsValueCreated Then
                    If Problems.Value.IsAllValid = False Then
                        Throw New CCCDataValidationException("The requested changes could not be made to the data due to the following reasons:", Problems.Value, Nothing)
                    End If
                End If
            Catch ex As CCCDataValidationException
                Throw
            Catch ex2 As CCCDataConflictException
                Throw
            Catch ex As Exception
                If CCCTable IsNot Nothing Then
                    Throw CCCSQLErrorFormatter.CreateMeaningfulException(ex, CCCTable, SaveCommand, Nothing)
                Else
                    Throw
                End If
            End Try
        End Sub

        ''' <summary>
        ''' The retry decision uses the SelectCommand even though Update runs the insert, update and
        ''' delete commands. The retry resubmits the same rows.
        ''' </summary>
        Protected Overridable Sub DbDataAdapterUpdate(da As DbDataAdapter, Rows() As DataRow)
            Try
                da.Update(Rows)
            Catch ex As Exception When ShouldCommandBeRetried(ex, da.SelectCommand)
                WaitBeforeRetry()
                da.Update(Rows)
            Catch ex As Exception
                Throw
            End Try
        End Sub

#End Region

#Region " SQL Connection Stuff "

        ''' <summary>
        ''' A Nothing command yields a Nothing connection. The overload below looks only at the
        ''' exception.
        ''' </summary>
        Public Shared Function ShouldCommandBeRetried(ex As Exception, command As DbCommand) As Boolean
            Dim Connection As DbConnection = Nothing
            If command IsNot Nothing Then Connection = command.Connection
            Return ShouldCommandBeRetried(ex, Connection)
        End Function

        Public Shared Function ShouldCommandBeRetried(ex As Exception, connection As DbConnection) As Boolean
            ' If SqlException, check here if it is one of the errors worthy of retrying.
            Dim ErrorSqlException As SqlException = TryCast(ex, SqlException)
            Dim ShouldRetry As Boolean = False

            If (ErrorSqlException IsNot Nothing) Then
                ' A SqlException is retried only when its ErrorCode equals this value and its
                ' message contains one of the listed phrases. The check depends on English message
                ' text.
                ShouldRetry = (ErrorSqlException.ErrorCode = -2146232060 _
                           AndAlso (ex.Message.Contains("existing connection was forcibly closed") _
                                    OrElse ex.Message.Contains("transport-level error has occurred") _
                                    OrElse ex.Message.Contains("server failed to resume the transaction") _
                                    OrElse ex.Message.Contains("client was unable to reuse a session") _
                                    OrElse ex.Message.Contains("Physical connection is not usable")))
            ElseIf ex.GetType Is GetType(System.InvalidOperationException) AndAlso ex.Message.StartsWith("Internal connection fatal error", StringComparison.OrdinalIgnoreCase) Then
                ' If other error types that we should retry on, they could be manually checked here
                ShouldRetry = True
            End If

            If ShouldRetry Then
                ' Each retry is traced with the original message, so swallowed first failures
                ' remain visible.
                CCCTrace.TraceMessage("SQLException ignored, about to retry. Message:{0}", ex.Message)
            End If

            Return ShouldRetry
        End Function

        ''' <summary>
        ''' A Closed connection is opened. A Broken connection is closed and then reopened, because
        ''' it cannot be opened directly from that state. Nothing is done for a Nothing connection
        ''' or any other state.
        ''' </summary>
        Public Shared Sub EnsureConnectionIsStillOpen(connection As DbConnection)
            If connection IsNot Nothing Then
                If connection.State = ConnectionState.Closed Then
                    connection.Open()
                ElseIf connection.State = ConnectionState.Broken Then
                    connection.Close()
                    connection.Open()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Defaults to 500 milliseconds. Because it is Shared, changing it affects every retry in
        ''' the process.
        ''' </summary>
        Public Shared Property DelayBeforeRetry As TimeSpan = New TimeSpan(0, 0, 0, 0, 500)
        Public Shared Sub WaitBeforeRetry()
            ' Blocks the calling thread for the whole delay.
            Threading.Thread.Sleep(DelayBeforeRetry)
            CCCTrace.TraceMessage("Delay before retry command")
        End Sub

        Protected Shared Function CreateCommandFromParams(Params As CCCDataCommandParameters, DataObjectFactory As CCCDataObjectFactory) As DbCommand
            Return CreateCommandFromParams(Params, DataObjectFactory, Nothing)
        End Function

        ''' <summary>
        ''' Without ExistingConnection, each call creates its own connection from the factory, so
        ''' commands built separately do not share one.
        ''' </summary>
        Protected Shared Function CreateCommandFromParams(Params As CCCDataCommandParameters, DataObjectFactory As CCCDataObjectFactory, ExistingConnection As DbConnection) As DbCommand
            Dim Connection As DbConnection = ExistingConnection
            If Connection Is Nothing Then
                'Get a new connection from the connection pool
                Connection = DataObjectFactory.CreateConnection()
            End If

            Dim CommandText = Params.CommandText

            'Change SQL Server syntax to MySql syntax
            If String.Equals(Connection.GetType.Name, "MySqlConnection", StringComparison.OrdinalIgnoreCase) Then
                ' Only SQL text is translated. An empty OriginalFileName or one such as
                ' "query.sql" is translated, while "query.txt" is sent unchanged.
                If Len(Params.OriginalFileName) = 0 OrElse Params.OriginalFileName.EndsWith(".sql", StringComparison.OrdinalIgnoreCase) Then
                    CommandText = CCCObjectFactory.CreateObject(Of CCCChangeSQLServerIntoMySQL).FixSQLServerToMySQL(CommandText)
                End If
            End If

            Dim command As DbCommand = DataObjectFactory.CreateCommand(CommandText, Connection, Params.TimeoutType)

            ' The base timeout chosen from TimeoutType is scaled. A base of 30 seconds with factor
            ' 3 gives 90 seconds.
            command.CommandTimeout = command.CommandTimeout * Params.CommandTimeoutFactor
            command.CommandType = CCCDataObjectFactory.GetCommandType(Params.CommandType)
            'Add parameters
            If (Params IsNot Nothing) Then
                For Each myParameter As DataAccess.FENSALIXDataCommandParameters.FENSALIXDataCommandParameter In Params.GetParameters
                    Dim ParamObj As DbParameter = DataObjectFactory.CreateParameter(Connection, myParameter)
                    ' In ADO.NET a parameter whose Value is Nothing counts as not supplied,
                    ' whereas DBNull.Value sends SQL NULL.
                    If ParamObj.Value Is Nothing Then ParamObj.Value = DBNull.Value
                    command.Parameters.Add(ParamObj)
                Next
            End If

            Return command
        End Function

        ''' <summary>
        ''' All four commands share one connection and carry the ambient transaction, so a save
        ''' joins whatever transaction is in progress. With a scope but no DBTransaction, a new
        ''' connection is created. Without a scope, Connection stays Nothing, and each command gets
        ''' its own connection from CreateCommandFromParams.
        ''' </summary>
        Protected Shared Function CreateAdapterFromTableParams(Params As CCCDataTableCommandParameters, DataObjectFactory As CCCDataObjectFactory) As DbDataAdapter
            Dim ts As CCCTransactionScope = CCCTransactionScope.CurrentTransactionScope

            Dim Connection As DbConnection = Nothing
            If ts IsNot Nothing Then
                If ts.DBTransaction IsNot Nothing Then
                    Connection = ts.DBTransaction.Connection
                Else
                    Connection = DataObjectFactory.CreateConnection
                End If
            End If

            Dim da As DbDataAdapter = DataObjectFactory.CreateDataAdapter(Connection)
            da.SelectCommand = CreateCommandFromParams(Params.SelectCommand, DataObjectFactory, Connection)
            da.DeleteCommand = CreateCommandFromParams(Params.DeleteCommand, DataObjectFactory, Connection)
            da.InsertCommand = CreateCommandFromParams(Params.InsertCommand, DataObjectFactory, Connection)
            da.UpdateCommand = CreateCommandFromParams(Params.UpdateCommand, DataObjectFactory, Connection)

            If ts IsNot Nothing Then
                da.SelectCommand.Transaction = ts.DBTransaction
                da.InsertCommand.Transaction = ts.DBTransaction
                da.UpdateCommand.Transaction = ts.DBTransaction
                da.DeleteCommand.Transaction = ts.DBTransaction
            End If

            ' This sets UpdateBatchSize on the caller's Params object, so the value of 1 persists
            ' after this call.
            If Params.NeedsToUpdateIdentityColumn() = True Then
                'if the datatable has an identity column then we have to do one at a time to make sure the new identity value
                'is copied back into the datatable for the next run of this loop
                Params.UpdateBatchSize = 1

                ' Reading back the first returned record copies database-generated values, such as
                ' a new identity, into the inserted row.
                da.InsertCommand.UpdatedRowSource = UpdateRowSource.FirstReturnedRecord
            End If


            da.UpdateBatchSize = Params.UpdateBatchSize
            ' ADO.NET rejects FirstReturnedRecord or Both when batching. A batch size of 0 (as
            ' large as possible) or 50 therefore switches row refresh off, while 1 keeps whatever
            ' was set.
            If Params.UpdateBatchSize <> 1 Then
                da.InsertCommand.UpdatedRowSource = UpdateRowSource.None
                da.UpdateCommand.UpdatedRowSource = UpdateRowSource.None
            End If

            Return da
        End Function

#End Region
    End Class

    ''' <summary>
    ''' Contains the commands for retrieving and saving a datatable.
    ''' </summary>
    <DataContract()>
    Public Class CCCDataTableCommandParameters
        ''' <summary>
        ''' Command used to retrieve the data.
        ''' </summary>
        <DataMember()>
        Public Property SelectCommand As CCCDataCommandParameters
        ''' <summary>
        ''' Command used to delete data.
        ''' </summary>
        <DataMember()>
        Public Property DeleteCommand As CCCDataCommandParameters
        ''' <summary>
        ''' Command used to update changes to the data.
        ''' </summary>
        <DataMember()>
        Public Property UpdateCommand As CCCDataCommandParameters
        ''' <summary>
        ''' Command used to insert changes to the data.
        ''' </summary>
        <DataMember()>
        Public Property InsertCommand As CCCDataCommandParameters
        ''' <summary>
        ''' Indicates if we need to update the identity column after insert (only if the table [CCCDataTable] has an identity or primary key column.)
        ''' </summary>
        <DataMember()>
        Public Property NeedsToUpdateIdentityColumn As Boolean
        ''' <summary>
        ''' Determine how many records to persist per batch when saving.
        ''' </summary>
        <DataMember()>
        Public Property UpdateBatchSize As Integer

        ''' <summary>
        ''' Lists the non-empty insert, update and delete texts, one per line; the select command is
        ''' omitted. Every label except "InsertCommand" starts with a space, so an object holding
        ''' only an update text yields " UpdateCommand: ...".
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim sb As New System.Text.StringBuilder
            If InsertCommand IsNot Nothing AndAlso Len(InsertCommand.CommandText) > 0 Then
                sb.AppendLine("InsertCommand: " & InsertCommand.CommandText)
            End If
            If UpdateCommand IsNot Nothing AndAlso Len(UpdateCommand.CommandText) > 0 Then
                sb.AppendLine(" UpdateCommand: " & UpdateCommand.CommandText)
            End If
            If DeleteCommand IsNot Nothing AndAlso Len(DeleteCommand.CommandText) > 0 Then
                sb.AppendLine(" DeleteCommand: " & DeleteCommand.CommandText)
            End If
            Return sb.ToString
        End Function

    End Class

End Namespace
