''' <summary>
''' Base for idle tasks. Subclasses decide in ExecuteIfRequired whether to run and report whether
''' they did. IsRecurringTask keeps a task listed after it runs, HasExpired (False unless
''' overridden) lets the runner drop it, and ToString supplies the type name used in trace messages.
''' </summary>
Public MustInherit Class FENSALIXTask
    Implements IDisposable

    Public IsRecurringTask As Boolean
    Public MustOverride Function ExecuteIfRequired(ByVal IdleState As EvlaVan.TorbeRel.VallaDor.ApplicationIdleState) As Boolean

#Region " IDisposable "
    Protected Sub New()
    End Sub

    Public Overridable ReadOnly Property HasExpired() As Boolean
        Get
            Return False
        End Get
    End Property

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
    End Sub

    Public Overrides Function ToString() As String
        Return Me.GetType().Name
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
