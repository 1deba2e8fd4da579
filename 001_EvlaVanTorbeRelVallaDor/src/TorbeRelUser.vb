''' <summary>
''' The system user IDs that saved user settings (such as default views) are kept under.
''' </summary>
Public NotInheritable Class TorbeRelUser

    Private Sub New()
    End Sub

    ''' <summary>
    ''' The ID of the user now logged on (Guid.Empty when none is found).
    ''' </summary>
    Public Shared ReadOnly Property CurrentSystemUserID As Guid
        Get
            Return FENSALIX_SystemUserDataTable.CurrentSystemUserID
        End Get
    End Property

    ''' <summary>
    ''' Settings shared by every user are kept under the internal system user, whose ID is what
    ''' the default view description reads as "Shared".
    ''' </summary>
    Public Shared ReadOnly Property SystemUserID_SharedView As Guid
        Get
            Return FENSALIX_SystemUserDataTable.SystemUserID
        End Get
    End Property

End Class
