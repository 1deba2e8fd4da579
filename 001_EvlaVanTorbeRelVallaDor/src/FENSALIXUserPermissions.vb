''' <summary>
''' Holds one user's name and a concurrent map from permission key to granted flag; Clear empties
''' the same dictionary instance instead of replacing it.
''' </summary>
Public Class FENSALIXUserPermissions

#Region " Methods "

  Public Sub New()
    MyBase.New()

    Me.Permissions = New System.Collections.Concurrent.ConcurrentDictionary(Of String, Boolean)
  End Sub

#End Region

#Region " Properties "

  Public Property UserName() As String
  Public Property Permissions() As System.Collections.Concurrent.ConcurrentDictionary(Of String, Boolean)

#End Region

#Region " Methods "

  Public Sub Clear()
    Me.UserName = Nothing
    Me.Permissions.Clear()
  End Sub

#End Region

End Class
