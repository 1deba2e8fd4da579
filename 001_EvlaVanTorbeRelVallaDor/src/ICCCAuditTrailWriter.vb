' Defines a contract for writing audit trail and action log records, each passed as a
' FENSALIXAuditRowList with connection information or a context string.
Option Strict On
Option Explicit On
Imports EvlaVan.TorbeRel.VallaDor.DataAccess


Public Interface ICCCAuditTrailWriter
    Sub WriteAuditTrailRecords(Records As FENSALIXAuditRowList, DBInfo As FENSALIXDatabaseConnectInfo)
    Sub WriteActionLogRecords(Records As FENSALIXAuditRowList, Context As String)
    Sub WriteAuditTrailRecords_UpdateRecords(records As FENSALIXAuditRowList, DBInfo As FENSALIXDatabaseConnectInfo)

End Interface
