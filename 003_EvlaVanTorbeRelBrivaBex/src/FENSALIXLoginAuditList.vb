Public Class FENSALIXLoginAuditList

  Public Sub New()

    ' This call is required by the designer.
    InitializeComponent()

  End Sub

  Protected Overrides Sub OnLoadSafe(ByVal e As System.EventArgs)
    MyBase.OnLoadSafe(e)

    ' Called without a user, so every user's logins are listed.
    Me.FensalixLoginAuditGrid1.Initialise()
  End Sub

End Class
