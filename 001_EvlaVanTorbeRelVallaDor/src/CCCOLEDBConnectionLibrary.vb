Imports System.Data.OleDb

Public Class CCCOLEDBConnectionLibrary
    Public Enum ParameterTypeEnum
        TableName = 0
        [Query] = 1
    End Enum
    ''' <summary>
    ''' Returns a CCCBrokenrulesList if the specified Query has any problems
    ''' - Checks the ConnectionType is valid
    ''' - Checks the parameter is not blank
    ''' - Tries to run the query
    ''' Doesn't validate the data in any way.
    ''' </summary>
    ''' <param name="ConnectionType"></param>
    ''' <param name="ParameterType"></param>
    ''' <param name="strParameter"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function TestQueryOrTable(ByVal ConnectionType As CCCOLEDBBaseConnectionType, ByVal ParameterType As ParameterTypeEnum, ByVal strParameter As String) As CCCBrokenRulesList
        ' Delegates with blnTreatErrorsAsWarnings = False, so every problem found is added at
        ' StrictEnforcement.
        Return TestQueryOrTable(ConnectionType, ParameterType, strParameter, False)
    End Function
    Public Shared Function TestQueryOrTable(ByVal ConnectionType As CCCOLEDBBaseConnectionType, ByVal ParameterType As ParameterTypeEnum, ByVal strParameter As String, ByVal blnTreatErrorsAsWarnings As Boolean) As CCCBrokenRulesList
        Dim rules As New CCCBrokenRulesList()
        ' Picked once here and used for every rule this call adds, whether the parameter is blank
        ' or the query fails.
        Dim EnforcementLevel As EnforcementLevel = EnforcementLevel.StrictEnforcement
        If blnTreatErrorsAsWarnings Then
            EnforcementLevel = EnforcementLevel.WarningEnforcement
        End If
        ' A missing ConnectionType throws rather than adding a rule; only a blank parameter or a
        ' failed run becomes a rule.
        CCCCheck.CheckNotNothing(ConnectionType, "ConnectionType")
        If Len(strParameter) = 0 Then
            If ParameterType = ParameterTypeEnum.Query Then
                rules.Add("query is blank", EnforcementLevel)
            Else
                rules.Add(ConnectionType.GetCaptionForTableName() & " is blank", EnforcementLevel)
            End If
        Else


            Dim OLEDBConnectionLibrary As CCCOLEDBConnectionLibrary = Nothing
            Dim con As OleDbConnection = Nothing
            Dim strErrorMessage As String = ""
            Try

                ' A throwaway library is built so the test runs the same command text a real
                ' import would, without touching any caller's cached column list.
                OLEDBConnectionLibrary = New CCCOLEDBConnectionLibrary(ConnectionType)
                OLEDBConnectionLibrary.SourceType = ParameterType
                OLEDBConnectionLibrary.Source = strParameter
                'Try to connect
                con = OLEDBConnectionLibrary.CreateOLEDBConnection()
                Dim cmd As OleDbCommand = OLEDBConnectionLibrary.CreateOLEDBCommandForData(con)
                ' For a table name this runs the connection type's full data query, not just a
                ' name check. Any rows returned are discarded; only success or the exception
                ' message matters.
                cmd.ExecuteNonQuery()

            Catch ex As Exception
                'We have an error when running the query
                strErrorMessage = ex.Message
                ' Cancellation propagates; any other exception becomes a rule below.
                CCCOperationCanceller.ReThrowIfExceptionIsOperationCancelledException(ex)
            End Try

            'Close the connection if open
            If Not OLEDBConnectionLibrary Is Nothing Then
                OLEDBConnectionLibrary.CloseConnectionIfOpen(con)
            End If
            ' An empty message means the command ran without an exception.
            If Len(strErrorMessage) > 0 Then
                rules.Add(strErrorMessage, EnforcementLevel)
            End If

        End If
        Return rules
    End Function

    'Set if known that we are importing a Query (or Stored Procedure) or Table from the database (can figure it out from ConnectionTypeParameters, but automatically set by code for simplicity!)
    Private m_ConnectionType As CCCOLEDBBaseConnectionType = Nothing
    Private m_SourceType As ParameterTypeEnum = ParameterTypeEnum.TableName
    Private m_strSource As String = ""

    ''' <summary>
    ''' Returns a readonly version of the source type and source being used for this connection library
    ''' This is used where we want to hide the actual source, for example in an error message
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks> 
    Public ReadOnly Property ConnectionType As CCCOLEDBBaseConnectionType
        Get
            Return m_ConnectionType
        End Get
    End Property
    Public ReadOnly Property SourceDescription As String
        Get
            If Not m_ConnectionType Is Nothing Then
                Return m_ConnectionType.GetSourceDescriptionForSingleSource(SourceType = ParameterTypeEnum.Query, Source)
            Else
                Return ""
            End If
        End Get
    End Property
    Public Property SourceType As ParameterTypeEnum
        Get
            Return m_SourceType
        End Get
        Set(value As ParameterTypeEnum)
            ' The cached column list belongs to the old source, so it must be dropped before the
            ' source changes.
            ClearCache()
            m_SourceType = value
        End Set
    End Property
    Public Property Source As String
        Get
            Return m_strSource
        End Get
        Set(value As String)
            ClearCache()
            ' Nothing is stored as "" so Len checks and command text never see Nothing.
            If IsNothing(value) Then value = ""
            m_strSource = value
        End Set
    End Property

    'Cached values used by this class
    Private m_CachedColumnList As String() = Nothing
    Private m_blnIsColumnListLoaded As Boolean = False

    ''' <summary>
    ''' Creates a connection library from connection type and a parameter Type
    ''' Defaults to Table name
    ''' </summary>
    ''' <param name="ConnectionType"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal ConnectionType As CCCOLEDBBaseConnectionType)
        CCCCheck.CheckNotNothing(ConnectionType, "ConnectionType")
        m_SourceType = ParameterTypeEnum.TableName
        m_ConnectionType = ConnectionType
        m_strSource = ""
        ClearCache()
    End Sub

    ''' <summary>
    ''' Creates a connection to the server using the connection details
    ''' </summary>
    ''' <remarks></remarks>
    Public Function CreateOLEDBConnection() As OleDb.OleDbConnection
        Dim con As OleDbConnection = Nothing
        Try
            ' On success the caller owns the open connection and must close it. On failure it is
            ' closed here and the original exception is rethrown.
            con = New OleDbConnection(m_ConnectionType.ConnectionString)
            con.Open()
            Return con

        Catch ex As Exception
            CloseConnectionIfOpen(con)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Creates either a 'Find Columns' Command or a 'Get data' command - depending on the type of parameter that was passed in when initialising this object
    ''' else it is a query or stored procedure query, in which case this query is used
    ''' </summary>
    ''' <param name="con"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CreateOLEDBCommandForColumnList(ByVal con As OleDbConnection) As OleDbCommand
        CCCCheck.CheckNotNothing(con, "con")

        ' No CommandTimeout is set here, so the column-list command uses the provider default
        ' rather than OLEDBCommandTimeOut.
        Dim cmd As OledbCommand = con.CreateCommand
        If m_SourceType = ParameterTypeEnum.TableName Then
            cmd.CommandText = m_ConnectionType.GetQueryToFindDataSourceColumns(m_strSource)
        Else
            'else a command - execute it
            cmd.CommandText = m_strSource
        End If
        cmd.CommandType = CommandType.Text
        Return cmd
    End Function

    ''' <summary>
    ''' In seconds: 600 is 10 minutes. It is read when CreateOLEDBCommandForData builds the command,
    ''' so set it before that call.
    ''' </summary>
    Public Property OLEDBCommandTimeOut As Integer = 600


    ''' <summary>
    ''' Creates either a 'Find Columns' Command or a 'Get data' command - depending on the type of parameter that was passed in when initialising this object
    ''' else it is a query or stored procedure query, in which case this query is used
    ''' </summary>
    ''' <param name="con"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CreateOLEDBCommandForData(ByVal con As OleDbConnection) As OleDbCommand
        CCCCheck.CheckNotNothing(con, "con")

        Dim cmd As OleDbCommand = con.CreateCommand
        If m_SourceType = ParameterTypeEnum.TableName Then
            'This will get all data from the source
            cmd.CommandText = m_ConnectionType.GetQueryToFindDataSourceData(m_strSource)
        Else
            'else a command - execute it
            cmd.CommandText = m_strSource
        End If
        cmd.CommandType = CommandType.Text
        cmd.CommandTimeout = OLEDBCommandTimeOut

        Return cmd
    End Function
    Public Function FindQueryForRowCount() As CCCDataRowCountQuery
        If m_SourceType = ParameterTypeEnum.TableName Then
            ' For a query or stored procedure, no wrapper is built here; the source text goes
            ' through unchanged with False as the second argument.
            Return m_ConnectionType.GetQueryToFindDataSourceRowCount(m_strSource)
        Else
            'else a command - try SELECT COUNT(*) FROM (queryorsp_here)
            Return New CCCDataRowCountQuery(m_strSource, False)
        End If
    End Function

    Private Sub ClearCache()
        m_CachedColumnList = Nothing
        m_blnIsColumnListLoaded = False
    End Sub

    'If column list is not valid we return nothing
    Public Function FindColumnList() As String()
        ' The loaded flag is also set after a failure. A failed lookup keeps returning Nothing
        ' without reconnecting until Source or SourceType changes.
        If m_blnIsColumnListLoaded Then Return m_CachedColumnList
        Dim con As OleDbConnection = Nothing
        Dim rdr As OleDbDataReader = Nothing
        Try
            'Make a connection
            con = CreateOLEDBConnection()
            'Run a command and read results into a dataReader object
            rdr = CreateOLEDBCommandForColumnList(con).ExecuteReader()
            Dim ReaderObject As CCCOLEDBReaderColumnInfo = CCCObjectFactory.CreateObject(Of CCCOLEDBReaderColumnInfo)(Me)
            ReaderObject.Initialise(rdr)
            ' Names come back sorted by Initialise, so this array is alphabetical, not in source
            ' column order.
            m_CachedColumnList = ReaderObject.ToArray
            'Close the readers
            rdr.Close()
            con.Close()
            m_blnIsColumnListLoaded = True
            Return m_CachedColumnList
        Catch ex As Exception
            CloseDataReaderIfOpen(rdr)
            CloseConnectionIfOpen(con)
            m_CachedColumnList = Nothing
            ' The cache is marked loaded before the cancellation check. After a cancel, later
            ' calls return Nothing until the cache is cleared.
            m_blnIsColumnListLoaded = True
            CCCOperationCanceller.ReThrowIfExceptionIsOperationCancelledException(ex)
            Return m_CachedColumnList
        End Try

    End Function


    ''' <summary>
    ''' Returns a datatable from this data connection containing the schema of the current table or query defined by this object
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetColumnListAsDataTable() As DataTable
        Dim con As OleDbConnection = Nothing
        Dim rdr As OleDbDataReader = Nothing
        Try
            'Make a connection
            con = CreateOLEDBConnection()
            'Run a command and read results into a dataReader object
            rdr = CreateOLEDBCommandForColumnList(con).ExecuteReader(CommandBehavior.KeyInfo)
            Dim DT As DataTable = rdr.GetSchemaTable
            'Close the readers
            rdr.Close()
            con.Close()
            Return DT
        Catch ex As Exception
            CloseDataReaderIfOpen(rdr)
            CloseConnectionIfOpen(con)
            Throw
        End Try

    End Function


    ''' <summary>
    ''' Runs the query or table and counts the number of rows returned (if possible) otherwise returns unknown
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FindRowCount() As Nullable(Of Integer)
        ' Starts at 0 so the counting loop below adds to a value, not to Nothing.
        Dim NumberOfQueriedRows As Nullable(Of Integer) = 0
        Dim con As OleDbConnection = Nothing
        Dim rdr As OleDbDataReader = Nothing
        Try
            'Make a connection
            con = CreateOLEDBConnection()
            Dim cmd As OleDbCommand = con.CreateCommand
            Dim RowCountQuery As CCCDataRowCountQuery = FindQueryForRowCount()
            cmd.CommandText = RowCountQuery.Query
            cmd.CommandType = CommandType.Text


            If RowCountQuery.IsQueryACountQuery Then
                ' DirectCast only accepts a boxed Integer or Nothing. A scalar of any other type
                ' throws, and the catch turns that into an unknown count.
                NumberOfQueriedRows = DirectCast(cmd.ExecuteScalar, Nullable(Of Integer))
            Else
                'Run a command and read results into a dataReader object
                rdr = cmd.ExecuteReader()
                ' Every row is fetched just to count it, so the cost grows with the size of the
                ' source.
                While rdr.Read
                    NumberOfQueriedRows += 1
                End While
                'Close the readers
                rdr.Close()
            End If
            con.Close()
            Return NumberOfQueriedRows
        Catch ex As Exception
            CloseDataReaderIfOpen(rdr)
            CloseConnectionIfOpen(con)
            CCCOperationCanceller.ReThrowIfExceptionIsOperationCancelledException(ex)
            ' Nothing means the count is unknown. Callers must not treat it as 0.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Accepts Nothing or an already closed reader, so catch blocks can call it without checking.
    ''' </summary>
    Public Sub CloseDataReaderIfOpen(ByVal rdr As OleDbDataReader)
        If Not rdr Is Nothing Then
            If rdr.IsClosed = False Then rdr.Close()
        End If
    End Sub
    ''' <summary>
    ''' Accepts Nothing or a connection that is not open.
    ''' </summary>
    Public Sub CloseConnectionIfOpen(ByVal con As OleDbConnection)
        If Not con Is Nothing Then
            If con.State = ConnectionState.Open Then con.Close()
        End If
    End Sub

    ''' <summary>
    ''' The reader should be open and not yet read. The returned names are sorted.
    ''' </summary>
    Public Function GetDataReaderColumns(ByVal rdr As OleDbDataReader) As CCCOLEDBReaderColumnInfo
        Dim ReaderObject As CCCOLEDBReaderColumnInfo = CCCObjectFactory.CreateObject(Of CCCOLEDBReaderColumnInfo)(Me)
        ReaderObject.Initialise(rdr)
        Return ReaderObject
    End Function

    Public Shared Function GetImportSourceType(ConnectionTypeKey As String) As ImportSourceType
        ' Keys are matched exactly and are case-sensitive.
        Select Case ConnectionTypeKey
            Case "Access"
                Return ImportSourceType.Access
            Case "SQLServer"
                Return ImportSourceType.SQLServer
            Case "Excel"
                Return ImportSourceType.Excel
            Case "Custom"
                Return ImportSourceType.Custom
            Case Else
                ' Nothing for an enum is its zero value, so an unknown key cannot be told apart
                ' from whichever ImportSourceType member equals 0.
                Return Nothing
        End Select
    End Function

End Class
