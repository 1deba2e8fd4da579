''' <summary>
''' Returns False from ShouldEnableTasks, so the base command disables each selected task that is
''' still enabled.
''' </summary>
Public Class FENSALIXTaskManager_ConfiguredTask_DisableSelectedTasksCommand
    Inherits FENSALIXTaskManager_ConfiguredTask_BaseEnableDisableSelectedTasksCommand

    Protected Overrides ReadOnly Property ShouldEnableTasks() As Boolean
        Get
            Return False
        End Get
    End Property

End Class
