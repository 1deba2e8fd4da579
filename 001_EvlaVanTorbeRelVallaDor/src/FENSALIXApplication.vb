''' <summary>
''' Facts about the running application that data tables stamp onto rows.
''' </summary>
Public NotInheritable Class FENSALIXApplication

    Private Sub New()
    End Sub

    ''' <summary>
    ''' The name of the user the application runs for.
    ''' </summary>
    Public Shared Function GetCurrentUserName() As String
        Return CCCAuthenticationLibrary.GetCurrentUserName()
    End Function

End Class
