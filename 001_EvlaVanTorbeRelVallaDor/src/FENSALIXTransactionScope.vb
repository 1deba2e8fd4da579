' Manages nested database transactions for the current thread by keeping a per-thread stack of
' scopes that are meant to be created and disposed in Using blocks. Creating a scope pushes it,
' inherits the enclosing scope's isolation level and, where allowed, its DbTransaction. Disposing
' it pops it and either commits, hands its audit records and saved-row records down to the
' enclosing scope, or rolls back. The DbTransaction itself is attached later through
' SetDBTransactionForCurrentTransactionScope. Every scope that shares a DbTransaction is flagged
' when a rollback happens, so that a later commit attempt on that transaction throws instead of
' passing silently.
Imports System.Data.Common


''' <summary>
''' Scopes must be disposed in the reverse order of creation, because EndTransaction only accepts
''' the scope on top of this thread's stack.
''' </summary>
Public Class FENSALIXTransactionScope
    Implements IDisposable

    ''' <summary>
    ''' Each thread has its own stack, so scopes nest only within the thread that created them. The
    ''' stack is enumerated from the innermost scope to the outermost, which the shared lookups
    ''' below depend on.
    ''' </summary>
    Private Shared m_TransactionScopeList As FENSALIXThreadLocal(Of Stack(Of FENSALIXTransactionScope)) = New FENSALIXThreadLocal(Of Stack(Of FENSALIXTransactionScope))("FENSALIXTransactionScope.m_TransactionScopeList")


    ''' <summary>
    ''' Holds log comments set before any audit trail exists. The AuditTrail getter moves them into
    ''' the trail when it creates one.
    ''' </summary>
    Private m_strLogComments As String = Nothing
    ''' <summary>
    ''' Reads and writes go to the audit trail's records once a trail exists, and to
    ''' m_strLogComments before that.
    ''' </summary>
    Public Property LogComments As String
        Get
            If m_AuditTrail Is Nothing Then
                Return m_strLogComments
            End If

            Return m_AuditTrail.Records.LogComments
        End Get
        Set(value As String)
            If m_AuditTrail IsNot Nothing Then
                m_AuditTrail.Records.LogComments = value
            Else
                m_strLogComments = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses the current database, Required and no explicit isolation level, so the isolation level
    ''' can later be inherited from an enclosing scope.
    ''' </summary>
    Public Sub New()
        Me.New(FENSALIXDatabaseConnectInfo.CurrentDBInfo, DataAccess.TransactionScopeOption.Required, Nothing)
    End Sub

    Public Sub New(DBInfo As FENSALIXDatabaseConnectInfo)
        Me.New(DBInfo, DataAccess.TransactionScopeOption.Required)
    End Sub

    Public Sub New(IsoLevel As DataAccess.IsolationLevel)
        Me.New(FENSALIXDatabaseConnectInfo.CurrentDBInfo, DataAccess.TransactionScopeOption.Required, IsoLevel)
    End Sub

    Public Sub New(TransactionOptions As DataAccess.TransactionScopeOption)
        Me.New(FENSALIXDatabaseConnectInfo.CurrentDBInfo, TransactionOptions)
    End Sub

    ''' <summary>
    ''' Maps this class's nested enum to DataAccess options. Allowed becomes AllowedButNotRequired,
    ''' and Suppress or any undefined value falls through to Suppress.
    ''' </summary>
    Private Shared Function GetNewOptions(TransactionOptions As FENSALIXTransactionScope.TransactionScopeOption) As DataAccess.TransactionScopeOption
        Select Case TransactionOptions
            Case FENSALIXTransactionScope.TransactionScopeOption.Required
                Return DataAccess.TransactionScopeOption.Required
            Case FENSALIXTransactionScope.TransactionScopeOption.RequiresNew
                Return DataAccess.TransactionScopeOption.RequiresNew
            Case FENSALIXTransactionScope.TransactionScopeOption.Allowed
                Return DataAccess.TransactionScopeOption.AllowedButNotRequired
            Case Else
                Return DataAccess.TransactionScopeOption.Suppress
        End Select
    End Function

    Public Sub New(DBInfo As FENSALIXDatabaseConnectInfo, TransactionOptions As DataAccess.TransactionScopeOption)
        Me.New(DBInfo, TransactionOptions, Nothing)
    End Sub

    ''' <summary>
    ''' The transaction begins in the constructor, so the object is on the stack as soon as it
    ''' exists. DBInfo is validated before anything is stored or pushed.
    ''' </summary>
    Public Sub New(DBInfo As FENSALIXDatabaseConnectInfo, TransactionOptions As DataAccess.TransactionScopeOption, IsoLevel As DataAccess.IsolationLevel?)
        MyBase.New()

        FENSALIXCheck.CheckNotNothing(DBInfo, "No DatabaseConnectInfo supplied when starting transaction (Most likely caused by application not being correctly initialised or incorrect meta data for a data source)")

        m_DBInfo = DBInfo
        m_TransactionOptions = TransactionOptions
        m_IsolationLevel = IsoLevel

        Me.BeginTransaction()
    End Sub

    ''' <summary>
    ''' Only sets a flag. The commit or rollback decision is made when the scope is disposed, so a
    ''' scope disposed without this call rolls back.
    ''' </summary>
    Public Sub Complete()
        m_IsComplete = True
    End Sub

    ''' <summary>
    ''' Context is passed on when the audit trail records are written at commit time.
    ''' </summary>
    Public Sub Complete(Context As String)
        m_IsComplete = True
        Me.Context = Context
    End Sub

    Private m_TransactionOptions As DataAccess.TransactionScopeOption
    Public ReadOnly Property TransactionOptions() As DataAccess.TransactionScopeOption
        Get
            Return m_TransactionOptions
        End Get
    End Property

    Private m_DBInfo As FENSALIXDatabaseConnectInfo
    Public ReadOnly Property DBInfo() As FENSALIXDatabaseConnectInfo
        Get
            Return m_DBInfo
        End Get
    End Property

    Public Property ReportBeingExecuted As FENSALIXReportDataSet

    ''' <summary>
    ''' Because the stack enumerates from the top, the innermost scope with a report wins. Nothing
    ''' is returned when no scope on this thread has one.
    ''' </summary>
    Public Shared Function FindAnyReportCurrentlyBeingExecuted() As FENSALIXReportDataSet
        If Not TransactionScopeList Is Nothing Then
            For Each Transaction As FENSALIXTransactionScope In TransactionScopeList
                If Transaction.ReportBeingExecuted IsNot Nothing Then
                    Return Transaction.ReportBeingExecuted
                End If
            Next
        End If

        Return Nothing
    End Function


    Private m_IsolationLevel As DataAccess.IsolationLevel?
    Public ReadOnly Property RequestedTransactionIsolationLevel As DataAccess.IsolationLevel?
        Get
            Return m_IsolationLevel
        End Get
    End Property

    ''' <summary>
    ''' Shared by reference between nested Required scopes on the same database. It stays Nothing
    ''' until an enclosing transaction is inherited or SetDBTransactionForCurrentTransactionScope
    ''' assigns one.
    ''' </summary>
    Private m_DBTransaction As DbTransaction
    Private m_IsComplete As Boolean
    ''' <summary>
    ''' Set by a rollback in any scope sharing the same DbTransaction, and checked before
    ''' committing.
    ''' </summary>
    Private m_blnRolledBack As Boolean

    Private Sub BeginTransaction()
        ' This is read before this scope is pushed, so it is the enclosing scope, not this one.
        Dim AncestorTransaction As FENSALIXTransactionScope = FENSALIXTransactionScope.CurrentTransactionScope
        If AncestorTransaction IsNot Nothing Then
            ' An isolation level given explicitly is kept. Otherwise the enclosing scope's level
            ' is inherited.
            If AncestorTransaction.RequestedTransactionIsolationLevel.HasValue AndAlso Not m_IsolationLevel.HasValue Then
                m_IsolationLevel = AncestorTransaction.RequestedTransactionIsolationLevel.Value
            End If
        End If
        ' AllowedButNotRequired takes on the enclosing scope's option. For example, inside a
        ' RequiresNew scope it becomes RequiresNew, so it skips the sharing step below. With no
        ' enclosing scope it stays AllowedButNotRequired.
        If Me.TransactionOptions = DataAccess.TransactionScopeOption.AllowedButNotRequired Then
            If AncestorTransaction IsNot Nothing Then
                m_TransactionOptions = AncestorTransaction.TransactionOptions
            End If
        End If

        ' Only a Required scope on the same database as its enclosing scope joins that scope's
        ' transaction. Other scopes wait for a transaction of their own.
        If Me.TransactionOptions = DataAccess.TransactionScopeOption.Required AndAlso
                            AncestorTransaction IsNot Nothing AndAlso
                            AncestorTransaction.DBInfo IsNot Nothing AndAlso
                            DBInfo.GetIsForSameDatabase(AncestorTransaction.DBInfo) Then
            If AncestorTransaction.HasTransactionBeenRolledback Then
                Throw New FENSALIXTechnicalException("A previous part of this transaction has been rolled back, no more database access can continue without starting a new connection and/or transaction.")
            End If

            If AncestorTransaction.DBTransaction IsNot Nothing AndAlso AncestorTransaction.DBTransaction.Connection IsNot Nothing Then
                ' CurrentTransactionScope is still the enclosing scope here, because the push
                ' happens afterwards.
                m_DBTransaction = FENSALIXTransactionScope.CurrentTransactionScope.DBTransaction
            End If
        End If

        If Not TransactionScopeList Is Nothing Then
            TransactionScopeList.Push(Me)
        End If

    End Sub

    ''' <summary>
    ''' Pops first, so from here on CurrentTransactionScope and AreTransactionsSuppressed refer to
    ''' the enclosing scopes only.
    ''' </summary>
    Private Sub EndTransaction()
        If Not TransactionScopeList Is Nothing Then
            If TransactionScopeList.Peek Is Me Then
                TransactionScopeList.Pop()
            Else
                ' The throw happens before disposedValue is set in Dispose, so a later Dispose
                ' call on the same object runs EndTransaction again.
                Throw New FENSALIXTechnicalException("FENSALIXTransactionScope objects not disposed in the correct order.")
            End If
        End If

        ' Suppress scopes, and scopes nested anywhere inside one, neither commit nor roll back.
        ' They also write no audit records; only the trail is cleared at the end.
        If Me.TransactionOptions <> DataAccess.TransactionScopeOption.Suppress Then

            If Not FENSALIXTransactionScope.AreTransactionsSuppressed Then

                Dim DBConnection As DbConnection = Nothing
                If m_DBTransaction IsNot Nothing Then
                    DBConnection = m_DBTransaction.Connection
                End If

                'Commit or rollback the transaction as appropriate
                If m_IsComplete Then
                    'Should Transaction be committed
                    Dim blnCommit As Boolean
                    ' RequiresNew always commits its own transaction.
                    If Me.TransactionOptions = DataAccess.TransactionScopeOption.RequiresNew Then
                        blnCommit = True
                    ElseIf Me.TransactionOptions = DataAccess.TransactionScopeOption.Required OrElse Me.TransactionOptions = DataAccess.TransactionScopeOption.AllowedButNotRequired Then

                        Dim AncestorTransaction As FENSALIXTransactionScope = FENSALIXTransactionScope.CurrentTransactionScope
                        ' Commit when this was the outermost scope or the enclosing scope is on
                        ' another database. Otherwise the enclosing scope owns the shared
                        ' transaction. For example, with Required A inside Required A, the inner
                        ' scope defers and the outer scope commits.
                        If AncestorTransaction Is Nothing OrElse FENSALIXTransactionScope.TransactionScopeList Is Nothing OrElse FENSALIXTransactionScope.TransactionScopeList.Count = 0 Then
                            blnCommit = True
                        Else
                            If Not Me.DBInfo.GetIsForSameDatabase(AncestorTransaction.DBInfo) Then
                                blnCommit = True
                            Else
                                blnCommit = False
                            End If
                        End If
                    End If


                    If blnCommit Then
                        ' Set when a nested scope sharing this DbTransaction rolled back. For
                        ' example, if the inner scope is disposed without Complete and the outer
                        ' scope then calls Complete, the outer scope throws here.
                        If m_blnRolledBack Then
                            Throw New FENSALIXTechnicalException("Transaction was rolled back without an exception being thrown. (Possibly transaction.Complete was not called before the end of Using block)")
                        End If
                        ' With no DbTransaction attached, nothing is committed, but the audit
                        ' records and triggered tasks are still written below.
                        If m_DBTransaction IsNot Nothing AndAlso DBConnection IsNot Nothing Then

                            Try
                                m_DBTransaction.Commit()
                            Catch ex As InvalidOperationException
                                ' Committing an already completed transaction is reported as a
                                ' silent rollback. The original exception is kept as the inner
                                ' exception.
                                Throw New FENSALIXTechnicalException("Transaction was rolled back without an exception being thrown. (Possibly transaction.Complete was not called before the end of Using block)", ex)
                            Catch ex As NullReferenceException
                                'This is OK in some cases such as when the Transaction object fell off the stack and has already been committed however we still try to commit it again

                            Catch ex As Exception
                                ' For any other failure the connection is released before the
                                ' exception is rethrown.
                                DBConnection.Dispose()
                                Throw
                            End Try

                            DBConnection.Dispose()

                            FENSALIXTrace.TraceMessage("Transaction committed and connection closed")
                        End If

                        ' Audit and task records are written only by the scope that actually
                        ' commits, after the database commit has succeeded.
                        Me.WriteAuditRecordsToDatabase()
                        Me.WriteTriggeredTasksFromDataSavedRecordsToDatabase()
                    Else
                        ' A deferring scope hands its records to the enclosing scope, so the scope
                        ' that finally commits writes everything in one place.
                        Me.PushAuditRecordsDown()
                        Me.PushDataSavedRecordsDown()
                    End If
                Else
                    ' don't roll back a connection that is already closed
                    If m_DBTransaction IsNot Nothing AndAlso DBConnection IsNot Nothing AndAlso DBConnection.State = ConnectionState.Open Then

                        ' Rollback failures are swallowed, and the connection is disposed in every
                        ' case by the Finally block.
                        Try
                            'Transaction hasn't committed so roll it back
                            m_DBTransaction.Rollback()
                            ' Flags every remaining scope sharing this DbTransaction, so that
                            ' their later Complete and Dispose throws at the rolled-back check
                            ' instead of committing.
                            For Each Transaction As FENSALIXTransactionScope In TransactionScopeList
                                If Transaction.m_DBTransaction Is m_DBTransaction Then
                                    Transaction.m_blnRolledBack = True
                                End If
                            Next
                            FENSALIXTrace.TraceMessage("Transaction rolled back and connection closed")
                        Catch ex As Exception
                            'This is OK in some cases such as when the Transaction object fell off the stack and has already been committed or rolled back
                        Finally
                            DBConnection.Dispose()
                        End Try
                    End If
                End If
            End If
        End If

        ' Cleared whatever the outcome, after the records were written or pushed down. LogComments
        ' then falls back to the field.
        m_AuditTrail = Nothing
    End Sub

    ''' <summary>
    ''' False while there is no transaction or the transaction still reports a connection. Once the
    ''' connection is gone, a failure to read IsolationLevel is taken to mean the transaction was
    ''' rolled back.
    ''' </summary>
    Public ReadOnly Property HasTransactionBeenRolledback As Boolean
        Get
            If m_DBTransaction Is Nothing Then
                Return False
            ElseIf m_DBTransaction.Connection IsNot Nothing Then
                Return False
            End If


            Try
                Dim IsolationLevel As IsolationLevel = m_DBTransaction.IsolationLevel
                'Returns False because the transaction can still be accessed
                Return False
            Catch ex As Exception
                'returns True because we can't access it
                Return True
            End Try

        End Get
    End Property

    Public ReadOnly Property DBTransaction() As DbTransaction
        Get
            Return m_DBTransaction
        End Get
    End Property


    ''' <summary>
    ''' Walks from the innermost scope outwards, giving the transaction to each scope that has none
    ''' yet and whose DBInfo matches CurrentDBInfo. The parameter's own connection is not consulted.
    ''' The walk stops after the first RequiresNew scope, which is included. For example, with a
    ''' top-to-bottom stack of Required A, RequiresNew A, Required A, only the first two get the
    ''' transaction.
    ''' </summary>
    Public Shared Sub SetDBTransactionForCurrentTransactionScope(DBTransaction As DbTransaction)
        'Sets the DBTransaction property for all Transactionscopes on stack
        If Not AreTransactionsSuppressed Then

            If Not FENSALIXTransactionScope.TransactionScopeList Is Nothing Then
                Dim currentDBInfo As FENSALIXDatabaseConnectInfo = FENSALIXDatabaseConnectInfo.CurrentDBInfo
                For Each Transaction As FENSALIXTransactionScope In FENSALIXTransactionScope.TransactionScopeList
                    If Transaction.m_DBTransaction Is Nothing Then
                        If Transaction.DBInfo.GetIsForSameDatabase(currentDBInfo) Then
                            Transaction.m_DBTransaction = DBTransaction
                        End If
                    End If
                    ' Scopes below a RequiresNew boundary keep their own transactions.
                    If Transaction.TransactionOptions = DataAccess.TransactionScopeOption.RequiresNew Then
                        Exit For 'and bail out
                    End If
                Next
            End If
        End If
    End Sub

    Private m_AuditTrail As FENSALIXAuditTrail
    Public Property AuditTrail As FENSALIXAuditTrail
        Get
            ' Created lazily, so only scopes that touch the trail carry one. Pending log comments
            ' move into the new trail and are cleared from the field.
            If m_AuditTrail Is Nothing Then
                m_AuditTrail = New FENSALIXAuditTrail()

                If Len(m_strLogComments) > 0 Then
                    m_AuditTrail.Records.LogComments = m_strLogComments
                    m_strLogComments = Nothing
                End If
            End If

            Return m_AuditTrail
        End Get
        Set(value As FENSALIXAuditTrail)
            ' Replacing the trail, even with Nothing, discards comments stored before any trail
            ' existed.
            m_strLogComments = Nothing
            m_AuditTrail = value
        End Set
    End Property

    Private m_strContext As String
    Public Property Context As String
        Get
            Return m_strContext
        End Get
        Set(value As String)
            m_strContext = value
        End Set
    End Property

    Private Sub WriteAuditRecordsToDatabase()
        If m_AuditTrail IsNot Nothing Then
            m_AuditTrail.WriteAuditTrailRecords(Context, DBInfo)
        End If
    End Sub


    Private Sub PushAuditRecordsDown()
        ' Runs after the pop, so the records go to the enclosing scope. Reading its AuditTrail
        ' property creates a trail there if it had none.
        If m_AuditTrail IsNot Nothing AndAlso FENSALIXTransactionScope.CurrentTransactionScope IsNot Nothing Then
            Dim AuditTrail As FENSALIXAuditTrail = FENSALIXTransactionScope.CurrentTransactionScope.AuditTrail
            If AuditTrail IsNot Nothing Then
                AuditTrail.AppendRecordsFromAnotherAuditTrail(m_AuditTrail)
            End If
        End If

    End Sub

    ''' <summary>
    ''' The list is passed as it stands, which is Nothing when no rows were recorded in this scope
    ''' or pushed down into it.
    ''' </summary>
    Protected Sub WriteTriggeredTasksFromDataSavedRecordsToDatabase()
        ' Write any triggered tasks found in records of DataSaved to the database
        Dim TaskLibrary As FENSALIXTaskLibrary = CCCbaseSharedReplaceableLibrary(Of FENSALIXTaskLibrary).GetInstance()
        TaskLibrary.StartWriteTriggeredTasksToDatabase(m_lstDataRecordsSaved)
    End Sub

    Private m_lstDataRecordsSaved As List(Of FENSALIXTaskLibrary.FENSALIXDataRecordsSaved)
    'a list that will be populated to enable tasks to be triggered once the transaction has completed all its data save operations
    Public Sub AddDataSavedRecords(Rows() As DataRow, DeletedRows As Boolean, UserProps As FENSALIXUserProps)
        If FENSALIXTaskLibrary.UseTaskTriggersAfterTransactionCompleteInSeparateThread Then
            If Rows IsNot Nothing AndAlso Rows.Count <> 0 Then
                If m_lstDataRecordsSaved Is Nothing Then
                    m_lstDataRecordsSaved = New List(Of FENSALIXTaskLibrary.FENSALIXDataRecordsSaved)
                End If

                ' Clone copies the schema only. ImportRow copies values and row state, so later
                ' changes to the saved rows do not reach the triggers. If the table is not a
                ' FENSALIXDataTable, the rows are not recorded.
                Dim NewTable As FENSALIXDataTable = TryCast(Rows(0).Table.Clone, FENSALIXDataTable)

                If NewTable IsNot Nothing Then
                    ' When the caller marks the rows as deleted, all of them go into one deleted
                    ' entry, whatever each row's own state is.
                    If DeletedRows Then

                        Dim theseRows() As DataRow = Rows
                        If theseRows.Count > 0 Then
                            Dim ds As New FENSALIXTaskLibrary.FENSALIXDataRecordsSaved()
                            For Each Row As DataRow In theseRows
                                NewTable.ImportRow(Row)
                            Next
                            ds.Rows = NewTable.GetCCCDataRows.ToArray
                            ds.DeletedRows = True
                            ds.UserProps = UserProps
                            m_lstDataRecordsSaved.Add(ds)
                        End If

                    Else    'Not Deleted Rows

                        ' Kept and deleted rows become separate entries and are imported into
                        ' separate tables.
                        Dim theseRows = From row As DataRow In Rows Where row.RowState <> DataRowState.Deleted
                        If theseRows.Count > 0 Then
                            Dim ds As New FENSALIXTaskLibrary.FENSALIXDataRecordsSaved()
                            For Each Row As DataRow In theseRows
                                NewTable.ImportRow(Row)
                            Next
                            ' Select() with no filter returns current rows only, which is enough
                            ' here because no imported row is deleted.
                            ds.Rows = NewTable.Select().ToArray
                            ds.DeletedRows = False
                            ds.UserProps = UserProps
                            m_lstDataRecordsSaved.Add(ds)
                        End If


                        ' For example, three rows with two modified and one deleted produce one
                        ' kept entry with two rows and one deleted entry with one row.
                        theseRows = From row As DataRow In Rows Where row.RowState = DataRowState.Deleted
                        If theseRows.Count > 0 Then
                            ' A fresh clone keeps the deleted rows apart from the kept rows
                            ' imported above.
                            NewTable = TryCast(Rows(0).Table.Clone, FENSALIXDataTable)
                            Dim ds As New FENSALIXTaskLibrary.FENSALIXDataRecordsSaved()
                            For Each Row As DataRow In theseRows
                                NewTable.ImportRow(Row)
                            Next
                            ds.Rows = NewTable.GetCCCDataRows.ToArray
                            ds.DeletedRows = True
                            ds.UserProps = UserProps
                            m_lstDataRecordsSaved.Add(ds)
                        End If
                    End If
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Appends this scope's saved-row entries to the enclosing scope's list, creating that list if
    ''' needed, so the committing scope triggers tasks for every nested save.
    ''' </summary>
    Private Sub PushDataSavedRecordsDown()
        If FENSALIXTaskLibrary.UseTaskTriggersAfterTransactionCompleteInSeparateThread Then
            'Moves lists of records that have been saved during this transaction down to the enclosing transaction scope
            If m_lstDataRecordsSaved Is Nothing Then
                m_lstDataRecordsSaved = New List(Of FENSALIXTaskLibrary.FENSALIXDataRecordsSaved)
            End If
            If m_lstDataRecordsSaved IsNot Nothing Then
                If CurrentTransactionScope IsNot Nothing Then
                    If CurrentTransactionScope.m_lstDataRecordsSaved Is Nothing Then
                        CurrentTransactionScope.m_lstDataRecordsSaved = New List(Of FENSALIXTaskLibrary.FENSALIXDataRecordsSaved)
                    End If
                    Dim lstDataSavedRecords = CurrentTransactionScope.m_lstDataRecordsSaved
                    If lstDataSavedRecords IsNot Nothing Then
                        lstDataSavedRecords.AddRange(m_lstDataRecordsSaved)
                    End If
                End If
            End If
        End If
    End Sub



    Public Enum TransactionScopeOption
        Required = 0
        RequiresNew = 1
        Suppress = 2
        Allowed = 3

    End Enum

    ''' <summary>
    ''' Creates the stack on first use on each thread.
    ''' </summary>
    Friend Shared ReadOnly Property TransactionScopeList() As Stack(Of FENSALIXTransactionScope)
        Get
            If m_TransactionScopeList.Value Is Nothing Then
                m_TransactionScopeList.Value = New Stack(Of FENSALIXTransactionScope)
            End If

            Return m_TransactionScopeList.Value
        End Get
    End Property

    ''' <summary>
    ''' Peek returns the most recently pushed scope that has not been disposed yet.
    ''' </summary>
    Public Shared ReadOnly Property CurrentTransactionScope() As FENSALIXTransactionScope
        'returns the current most deeply-nested transaction scope.
        'if there are no transaction scopes, returns nothing.
        Get
            If Not TransactionScopeList Is Nothing AndAlso TransactionScopeList.Count > 0 Then
                Return TransactionScopeList.Peek
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Any Suppress scope on this thread's stack, at any depth, disables commit, rollback and
    ''' transaction assignment for every scope nested inside it.
    ''' </summary>
    Public Shared ReadOnly Property AreTransactionsSuppressed() As Boolean
        'Checks whole stack to see if any transactions are suppressed. This allows us to set a particular DB as not supporting transactions
        'and the files from this database are never added to transaction
        Get
            If Not TransactionScopeList Is Nothing AndAlso TransactionScopeList.Count > 0 Then
                For Each Transaction As FENSALIXTransactionScope In TransactionScopeList
                    If Transaction.TransactionOptions = DataAccess.TransactionScopeOption.Suppress Then
                        Return True
                    End If
                Next
                Return False
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the innermost scope's DBInfo that either supports reports or is not fixed, or
    ''' Nothing if no scope qualifies.
    ''' </summary>
    Public Shared ReadOnly Property FindDefaultDatabaseFromTransactions() As FENSALIXDatabaseConnectInfo
        'gets the default database to be used for CCFileAccess based on Transactions.
        'Updated to check all open transactions for a report database to support when file opened when transaction open for different library files.
        Get
            If Not TransactionScopeList Is Nothing AndAlso TransactionScopeList.Count > 0 Then
                For Each Transaction As FENSALIXTransactionScope In TransactionScopeList
                    If Not Transaction.DBInfo Is Nothing Then
                        If Transaction.DBInfo.SupportsReports OrElse Not Transaction.DBInfo.IsFixed Then
                            Return Transaction.DBInfo
                        End If
                    End If
                Next
                Return Nothing
            Else
                Return Nothing
            End If
        End Get
    End Property

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ''' <summary>
    ''' EndTransaction runs only when the object is disposed through Dispose(True). Repeated calls
    ''' are ignored once disposedValue is set.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                EndTransaction()
            End If
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)

    End Sub
#End Region
End Class
