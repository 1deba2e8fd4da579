' Defines one method that reinitialises an object's database connections.
Option Strict On
Option Explicit On

Public Interface ICCCResetDataBaseConnections
    Sub ReInitialiseDatabaseConnections()
End Interface
