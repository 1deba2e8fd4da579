' Reads space usage from SQL Server's sp_spaceused, either for a whole database or for one object,
' and parses the text columns it returns into a CCCDBSize holding megabyte figures. Each query
' runs inside a FENSALIXTransactionScope for the chosen connection and goes through the shared
' instance's DataCommandLibrary. The public object-size overloads only pick the object name and
' connection, then delegate to the private worker.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class FENSALIXDatabaseInfoLibrary
    Inherits CCCbaseDataLibrary(Of FENSALIXDatabaseInfoLibrary)

    Public Sub New()
        MyBase.New(False)
    End Sub

    Public Sub New(ByVal UseAsLocalInstance As Boolean)
        MyBase.New(UseAsLocalInstance)
    End Sub

    Public Shared Function GetDatabaseSize(ByVal DBinfo As FENSALIXDatabaseConnectInfo) As CCCDBSize
        Dim DBsize As New CCCDBSize

        Using transaction As New FENSALIXTransactionScope(DBinfo)

            ' Get DB total size in MB (convert to double)
            Dim DatabaseSizeTXT As String
            Dim cmd As New FENSALIXDataCommandParameters("sp_spaceused", CommandType.StoredProcedure, "", Nothing)
            Dim MasterTable1 As DataTable = GetInstance().DataCommandLibrary.CommandExecuteDataTable(cmd)

            ' Get Total size
            DatabaseSizeTXT = CStr(MasterTable1.Rows(0)("database_size"))
            ' The column is text such as "512.00 MB"; lowering the case and removing " mb" leaves
            ' a number that CDbl can parse.
            DBsize.TotalSizeInMB = CDbl(DatabaseSizeTXT.ToLower.Replace(" mb", ""))

            ' Get Free Size
            DatabaseSizeTXT = CStr(MasterTable1.Rows(0)("unallocated space"))
            DBsize.FreeSpaceSizeInMB = CDbl(DatabaseSizeTXT.ToLower.Replace(" mb", ""))

            ' Complete is reached only after both values have parsed; a missing row or unparsable
            ' text throws out of the Using before this line.
            transaction.Complete()
        End Using

        Return DBsize
    End Function

    ' get the table size for a single table
    Public Shared Function GetDatabaseObjectOfflineSize(ByVal DataSource As FENSALIXDataSourceDataSet) As CCCDBSize
        Dim ObjectName As String = DataSource.GetOfflineDBObjectName()
        Return GetDatabaseObjectSize(ObjectName, FENSALIXDatabaseConnectInfoList.GetOfflineDatabaseConnectInfo(DataSource))
    End Function
    Public Shared Function GetDatabaseObjectSize(ByVal DataSource As FENSALIXDataSourceDataSet) As CCCDBSize
        Dim ObjectName As String = DataSource.GetDBObjectName()
        Return GetDatabaseObjectSize(ObjectName, FENSALIXDatabaseConnectInfoList.FindDatabaseConnectInfo(DataSource, True))
    End Function
    Private Shared Function GetDatabaseObjectSize(ByVal ObjectName As String, ByVal DBInfo As FENSALIXDatabaseConnectInfo) As CCCDBSize
        Dim ObjectSize As New CCCDBSize

        Using transaction As New FENSALIXTransactionScope(DBInfo)

            ' Get object total size in MB (convert to double)
            Dim ObjectSizeTXT As String
            Dim cmd As New FENSALIXDataCommandParameters("", CommandType.Text, "", Nothing)
            ' Doubling single quotes keeps a name that contains ' inside the SQL literal, and a
            ' Nothing name becomes ''.
            cmd.CommandText = $"EXEC sp_spaceused '{If(ObjectName, "").Replace("'", "''")}'"
            Dim MasterTable1 As DataTable = GetInstance().DataCommandLibrary.CommandExecuteDataTable(cmd)

            ' Get Total size : convert from kB to mB
            ObjectSizeTXT = CStr(MasterTable1.Rows(0)("reserved"))
            ' Object figures come back in kilobytes, so "2048 KB" gives 2048 / 1000 = 2.048.
            ObjectSize.TotalSizeInMB = CInt(ObjectSizeTXT.ToLower.Replace(" kb", "")) / 1000

            ' Get Free Size: convert from kB to mB
            ObjectSizeTXT = CStr(MasterTable1.Rows(0)("unused"))
            ObjectSize.FreeSpaceSizeInMB = CInt(ObjectSizeTXT.ToLower.Replace(" kb", "")) / 1000

            transaction.Complete()
        End Using

        Return ObjectSize
    End Function


End Class

''' <summary>
''' Plain result holder; both fields are in megabytes, as computed by the methods above.
''' </summary>
Public Class CCCDBSize
    Public TotalSizeInMB As Double
    Public FreeSpaceSizeInMB As Double
End Class
