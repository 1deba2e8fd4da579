' Defines the contract for running database commands: each method takes command parameters and
' connection information, then either executes, returns a scalar, fills a DataTable or named
' tables in a DataSet, or saves DataTable rows.
Option Strict On
Option Explicit On

Namespace DataAccess
    Public Interface ICCCDataCommandLibraryProvider
        Sub CommandExecute(ByVal Params As FENSALIXDataCommandParameters, ByVal DBInfo As FENSALIXDatabaseConnectInfo, ByVal Table As System.Data.DataTable)
        Function CommandExecuteScalar(ByVal Params As FENSALIXDataCommandParameters, ByVal DBInfo As FENSALIXDatabaseConnectInfo) As Object
        Sub CommandExecuteFillDataTable(ByVal Params As FENSALIXDataCommandParameters, ByVal DBInfo As FENSALIXDatabaseConnectInfo, ByVal Table As System.Data.DataTable)
        ''' <summary>
        ''' TableNames is a ParamArray, so callers may pass any number of table names, including
        ''' none.
        ''' </summary>
        Sub CommandExecuteFillDataSet(ByVal Params As FENSALIXDataCommandParameters, ByVal DBInfo As FENSALIXDatabaseConnectInfo, ByVal DataSet As System.Data.DataSet, ByVal ParamArray TableNames As String())
        ''' <summary>
        ''' Saving takes FENSALIXDataTableCommandParameters rather than the plain parameter type,
        ''' plus the rows to save.
        ''' </summary>
        Sub CommandExecuteSaveDataTable(ByVal Params As FENSALIXDataTableCommandParameters, ByVal DBInfo As FENSALIXDatabaseConnectInfo, ByVal Table As System.Data.DataTable, ByVal rows As System.Data.DataRow())
    End Interface
End Namespace
