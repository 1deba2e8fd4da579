Imports System.Threading

''' <summary>
''' Idle task run once after start-up: reads (on a pool thread) the version of each database
''' connection, which each connection keeps, so later checks find it at once.
''' </summary>
Public Class FENSALIXDatabaseConnectionVersionLoad
    Inherits FENSALIXTask

    Public Sub New()
        IsRecurringTask = False
    End Sub

    Public Overrides Function ExecuteIfRequired(ByVal IdleState As EvlaVan.TorbeRel.VallaDor.ApplicationIdleState) As Boolean
        If IdleState <> EvlaVan.TorbeRel.VallaDor.ApplicationIdleState.Entering_Idle Then Return False
        ThreadPool.QueueUserWorkItem(AddressOf DoWork)
        Return True
    End Function

    Private Sub DoWork(ByVal state As Object)
        VallaDor.FENSALIXThreadLibrary.SetCultureOfCurrentThread()
        For Each DBInfo As VallaDor.FENSALIXDatabaseConnectInfo In VallaDor.FENSALIXDatabaseConnectInfoList.GetDatabaseConnectInfos()
            Try
                DBInfo.IsCAFMainDataBase()
            Catch ex As Exception
                ' A database that cannot be reached now is read again when it is first used.
            End Try
        Next
    End Sub
End Class

''' <summary>
''' Idle task run once after start-up: has the main form start listening for the user's
''' notifications and show how many are unread.
''' </summary>
Public Class FENSALIXNotificationSetupTask
    Inherits FENSALIXTask

    Public Sub New()
        IsRecurringTask = False
    End Sub

    Public Overrides Function ExecuteIfRequired(ByVal IdleState As EvlaVan.TorbeRel.VallaDor.ApplicationIdleState) As Boolean
        Dim MainForm As CCCbaseMainForm = TryCast(BrivaBexLibrary.MainForm(), CCCbaseMainForm)
        If MainForm Is Nothing OrElse Not MainForm.IsHandleCreated Then Return False
        MainForm.EnsureNotificationsIsSetup()
        Return True
    End Function
End Class
