''' <summary>
''' Handler signature for events that carry FENSALIXFormClosedEventArgs.
''' </summary>
Public Delegate Sub FENSALIXFormClosedEventHandler(ByVal sender As Object, ByVal e As FENSALIXFormClosedEventArgs)
