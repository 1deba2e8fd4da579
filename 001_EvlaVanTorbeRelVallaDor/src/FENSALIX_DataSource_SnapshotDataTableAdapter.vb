' Maintains the snapshot table. It deletes snapshots that no offline-info row still needs, makes
' sure the nightly snapshot row (SnapshotID 0, description 'Nightly Snapshot') exists, and finds
' that row again by its description. Each method builds plain SQL text and runs it through
' DataCommandLibrary with the adapter's UserProps.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Imports System.ComponentModel
Imports Newtonsoft.Json
Public Class FENSALIX_DataSource_SnapshotDataTableAdapter
    Inherits FENSALIXDataTableAdapter
    Public Sub DeleteRedundantSnapshots()
        'Unused snapshots are those that are no longer referenced by any OfflineInfo records
        Dim Command As String =
            "DELETE DSS " &
            "FROM dbo.[_FENSALIX_DataSource_Snapshot] AS DSS " &
            "LEFT JOIN  (SELECT DISTINCT SnapshotID FROM dbo.[_FENSALIX_DataSource_OfflineInfo] WHERE SnapshotID <> 0 AND IsManualSnapshot <> 1) AS DSOI " &
                    "ON DSOI.SnapshotID = DSS.SnapshotID " &
            "WHERE DSOI.SnapshotID IS NULL AND DSS.SnapshotID <> 0 "
        ' Deletes snapshots that no OfflineInfo row references. References from manual
        ' snapshots and from ID 0 do not count, so such a snapshot is still deleted. The
        ' nightly snapshot (ID 0) itself is never deleted.
        Dim NewCommandParameters As New FENSALIXDataCommandParameters(Command, CommandType.Text, "_FENSALIX_DataSource_Snapshot", UserProps)
        ' Runs under the long-operations timeout because one statement joins and deletes across
        ' both snapshot tables.
        NewCommandParameters.TimeoutType = VallaDor.TimeOutType.LongOperations
        DataCommandLibrary.CommandExecute(NewCommandParameters)
    End Sub
    Public Sub MakeSureNightlySnapshotIDAddedinTable(Optional ByVal UserProps As FENSALIXUserProps = Nothing)
        Dim Command As String
        ' The MySQL branch detects an existing row by description, while the other branch detects
        ' it by SnapshotID = 0.
        If FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo.GetProviderType = FENSALIXDatabaseConnectInfo.ProviderType.MySQL Then
            Command = "INSERT INTO _FENSALIX_DataSource_Snapshot (SnapshotID, Description) SELECT 0, 'Nightly Snapshot' WHERE NOT EXISTS(SELECT * FROM _FENSALIX_DataSource_Snapshot WHERE Description = 'Nightly Snapshot' );"
            ' Stores the argument on the instance, so later calls on this adapter use it too, even
            ' when it is Nothing.
            Me.UserProps = UserProps
            Dim NewCommandParameters As New FENSALIXDataCommandParameters(Command, CommandType.Text, "_FENSALIX_DataSource_Snapshot", Me.UserProps)
            DataCommandLibrary.CommandExecute(NewCommandParameters)
        Else
            ' An explicit 0 can only go into the identity column while IDENTITY_INSERT is ON.
            ' Turning it OFF afterwards restores automatic numbering, and IF NOT EXISTS makes
            ' repeated calls insert nothing.
            Command = "IF NOT EXISTS(SELECT * FROM _FENSALIX_DataSource_Snapshot WHERE SnapshotID = 0) BEGIN " &
                      "SET IDENTITY_INSERT _FENSALIX_DataSource_Snapshot ON " &
                      "INSERT INTO _FENSALIX_DataSource_Snapshot (SnapshotID, Description) VALUES(0, 'Nightly Snapshot') " &
                      "SET IDENTITY_INSERT _FENSALIX_DataSource_Snapshot OFF " &
                      "END "

            ' This branch passes the argument straight through and leaves the instance's UserProps
            ' unchanged.
            Dim NewCommandParameters As New FENSALIXDataCommandParameters(Command, CommandType.Text, "_FENSALIX_DataSource_Snapshot", UserProps)
            DataCommandLibrary.CommandExecute(NewCommandParameters)
        End If
    End Sub
    Public Function GetNightlySnapshotID() As Integer?
        ' Matches on description alone, as the MySQL insert check does.
        Dim Command = "SELECT SnapshotID FROM _FENSALIX_DataSource_Snapshot WHERE Description = 'Nightly Snapshot';"
        Dim NewCommandParameters As New FENSALIXDataCommandParameters(Command, CommandType.Text, "_FENSALIX_DataSource_Snapshot", UserProps)
        Return DataCommandLibrary.CommandExecuteScalar(Of Integer?)(NewCommandParameters)
    End Function
End Class
