' Stands in for Windows PowerShell's hosting API (System.Management.Automation), which this machine does not
' have: a runspace opens and closes, and running a script fails as it does where PowerShell cannot start.
' Each script asked for is written to the trace (System.Diagnostics.Trace).

Public Class PSPropertyInfo
    Public Property Name As String
    Public Property Value As Object
End Class

Public Class PSObject
    Public ReadOnly Property Properties As New List(Of PSPropertyInfo)
End Class

Namespace Runspaces

    Public Enum RunspaceState
        BeforeOpen = 0
        Opening = 1
        Opened = 2
        Closed = 3
        Closing = 4
        Broken = 5
        Disconnecting = 6
        Disconnected = 7
        Connecting = 8
    End Enum

    Public Class RunspaceStateInfo
        Public Property State As RunspaceState
    End Class

    Public Class RunspaceFactory
        Public Shared Function CreateRunspace() As Runspace
            Return New Runspace
        End Function
    End Class

    Public Class Runspace
        Implements IDisposable

        Public Shared Property DefaultRunspace As Runspace

        Public ReadOnly Property RunspaceStateInfo As New RunspaceStateInfo With {.State = RunspaceState.BeforeOpen}

        Public Sub Open()
            RunspaceStateInfo.State = RunspaceState.Opened
        End Sub

        Public Sub Close()
            RunspaceStateInfo.State = RunspaceState.Closed
        End Sub

        Public Function CreatePipeline() As Pipeline
            Return New Pipeline
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class CommandCollection
        Friend ReadOnly Scripts As New List(Of String)
        Public Sub AddScript(ByVal ScriptContents As String)
            Scripts.Add(ScriptContents)
        End Sub
    End Class

    Public Class Pipeline
        Implements IDisposable

        Public ReadOnly Property Commands As New CommandCollection

        Public Function Invoke() As Collection(Of PSObject)
            For Each script As String In Commands.Scripts
                Diagnostics.Trace.WriteLine("PowerShell stand-in asked to run: " & script)
            Next
            Throw New PlatformNotSupportedException("Windows PowerShell is not available on this machine.")
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
