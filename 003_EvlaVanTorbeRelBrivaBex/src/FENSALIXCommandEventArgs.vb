''' <summary>
''' Handler signatures for command events, in a plain form and a cancel form.
''' </summary>
Public Delegate Sub FENSALIXCommandEventHandler(ByVal sender As Object, ByVal e As FENSALIXCommandEventArgs)
Public Delegate Sub FENSALIXCommandCancelEventHandler(ByVal sender As Object, ByVal e As FENSALIXCommandCancelEventArgs)
