''' <summary>
''' Database action settings, extended with a BackupPath string for backups.
''' </summary>
Public Class FENSALIXBackupDatabaseActionData
  Inherits FENSALIXDatabaseActionData

  Public Property BackupPath As String


End Class
