' A recurring idle task that queues a cache-to-database synchronisation on a thread-pool thread
' when the cache reports it is due. It needs an Entering_Idle signal, either in this call or
' remembered since the last sync, so after a sync another one waits for a fresh Entering_Idle.
Imports System.Threading

Public Class FENSALIXSyncCacheInfoWithDatabaseTask
    Inherits FENSALIXTask

    Private m_blnHasBeenActiveSinceLastSync As Boolean

    Public Sub New()
        IsRecurringTask = True
    End Sub

    Public Overrides Function ExecuteIfRequired(ByVal IdleState As EvlaVan.TorbeRel.VallaDor.ApplicationIdleState) As Boolean
        ' With caching disabled the remembered flag is left untouched.
        If VallaDor.FENSALIXDataCache.DisableAllCaching Then
            Return False
        End If

        ' Example: Entering_Idle arrives while the cache is not due, so the flag is set. A later
        ' Still_Idle finds the cache due, so work is queued, the flag is cleared and True returns
        ' before the sync finishes.
        If (m_blnHasBeenActiveSinceLastSync Or IdleState = EvlaVan.TorbeRel.VallaDor.ApplicationIdleState.Entering_Idle) AndAlso TorbeRel.VallaDor.FENSALIXDataCache.IsCacheDueForSynchronisation Then
            StartWork()
            m_blnHasBeenActiveSinceLastSync = False
            Return True
        Else
            m_blnHasBeenActiveSinceLastSync = m_blnHasBeenActiveSinceLastSync Or IdleState = TorbeRel.VallaDor.ApplicationIdleState.Entering_Idle
        End If

        Return False
    End Function

    Protected Sub StartWork()
        'Do this on a background thread
        ThreadPool.QueueUserWorkItem(AddressOf Me.DoWork)
    End Sub

    Protected Sub DoWork(ByVal state As Object)
        'We're running on a totally different thread - make sure it
        'has the correct culture.
        VallaDor.FENSALIXThreadLibrary.SetCultureOfCurrentThread()

        'Sync it
        TorbeRel.VallaDor.FENSALIXDataCache.SyncCacheInfoWithDatabase()
    End Sub
End Class
