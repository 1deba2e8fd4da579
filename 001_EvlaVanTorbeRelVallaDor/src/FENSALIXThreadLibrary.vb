' Creates threads that use the application's culture for both formatting and UI text, after
' clearing any cancellation request recorded against the new thread object.
Imports System.Threading

Public Class FENSALIXThreadLibrary

#Region "Create Thread"

    Public Shared Function CreateNewThread(start As ThreadStart) As Thread
        Dim t As New Thread(start)

        ' Runs before the thread is returned and started, so no old cancel request applies to it.
        FENSALIXOperationCanceller.RemoveRequestToCancelOperation(t)

        SetCulture(t)

        Return t
    End Function

    Public Shared Function CreateNewThread(start As ParameterizedThreadStart) As Thread
        Dim t As New Thread(start)

        FENSALIXOperationCanceller.RemoveRequestToCancelOperation(t)

        SetCulture(t)

        Return t
    End Function

    Public Shared Sub SetCulture(t As Thread)
        t.CurrentCulture = FENSALIXEnvironmentLibrary.ApplicationCulture
        t.CurrentUICulture = FENSALIXEnvironmentLibrary.ApplicationCulture
    End Sub

    Public Shared Sub SetCultureOfCurrentThread()
        SetCulture(Thread.CurrentThread)
    End Sub

#End Region

End Class
