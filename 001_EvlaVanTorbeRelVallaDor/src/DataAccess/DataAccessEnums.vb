' Declares, inside the DataAccess namespace, the command type, isolation level, parameter
' direction, row version and transaction scope options, plus a delegate for row-updated
' notifications that carry System.Data.Common.RowUpdatedEventArgs.
Option Strict On
Option Explicit On

Namespace DataAccess
#Region "Enum CommandType"
    ''' <summary>
    ''' Text = 1 and StoredProcedure = 4 match the numbers System.Data.CommandType gives the same
    ''' names.
    ''' </summary>
    Public Enum CommandType
        Text = 1
        StoredProcedure = 4
    End Enum
#End Region

#Region "Enum IsolationLevel"
    Public Enum IsolationLevel
        ReadCommitted = 0
        ReadUncommitted
        RepeatableRead
        Snapshot
        Serializable
    End Enum
#End Region

#Region "Enum ParameterDirection"
    Public Enum ParameterDirection
        Input = 0
        Output
        InputOutput
    End Enum
#End Region

#Region "Enum RowVersion"
    Public Enum RowVersion
        Current = 0
        [Default]
        Original
        Proposed
    End Enum
#End Region

#Region "Enum TransactionScopeOption"
    Public Enum TransactionScopeOption
        Required = 0
        RequiresNew
        Suppress
        AllowedButNotRequired
    End Enum
#End Region

#Region "Delegate RowUpdatedEventHandler"
    Public Delegate Sub RowUpdatedEventHandler(ByVal sender As Object, ByVal e As System.Data.Common.RowUpdatedEventArgs)
#End Region
End Namespace
