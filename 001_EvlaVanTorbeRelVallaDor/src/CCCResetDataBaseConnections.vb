Public Class CCCResetDataBaseConnections

  Public Sub New()

    'THIS CLASS IS USED TO ENABLE ENCRYPTION OF ALL CONNECTIONS IN EXTERNAL APPLICATIONS
    'THE EXTERNAL APPLICATION JUST HAS TO SET THE INTERFACE, CALL ReInitialiseDatabaseConnections() AND THEN RESET THE INTERFACE IF APPROPRIATE

  End Sub

  ''' <summary>
  ''' Holds a single hook. Setting it replaces any earlier one.
  ''' </summary>
  Public Shared Property ResetDataBaseConnectionsInterface As ICCCResetDataBaseConnections = Nothing
  ''' <summary>
  ''' Does nothing when no interface has been set.
  ''' </summary>
  Public Shared Sub ReInitialiseDatabaseConnections()
    If (ResetDataBaseConnectionsInterface Is Nothing = False) Then
      ResetDataBaseConnectionsInterface.ReInitialiseDatabaseConnections()
    End If
  End Sub

End Class
