''' <summary>
''' Holds one process-wide local storage provider. GetLocalStore creates the user-app file provider
''' on first use, unless SetLocalStore has already supplied one. Passing Nothing to SetLocalStore
''' makes the next GetLocalStore create a new default.
''' </summary>
Public Class FENSALIXLocalStorageProvider

    Private Sub New()

    End Sub

    Private Shared m_LocalStore As ICCCLocalStorageProvider

    Public Shared Function GetLocalStore() As ICCCLocalStorageProvider
        If m_LocalStore Is Nothing Then
            m_LocalStore = New FENSALIXUserAppLocalFileStorageProvider()
        End If
        Return m_LocalStore
    End Function


    Public Shared Sub SetLocalStore(ByVal LocalStore As ICCCLocalStorageProvider)
        m_LocalStore = LocalStore
    End Sub

End Class
