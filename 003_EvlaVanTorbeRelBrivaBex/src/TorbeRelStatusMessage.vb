Option Explicit On
Option Strict On

''' <summary> Form to show te System Status </summary>
Public Class TorbeRelStatusMessage

  ''' <summary>
  ''' Creates a new instance of the TorbeRelStatusMessage class.
  ''' </summary>
  Public Sub New()
    ' This call is required by the Windows Form Designer.
    InitializeComponent()
    ' Add code here to initialize the application object.
    lblLock.Image = BrivaBex.BrivaBexResourcesLibrary.Permissions
  End Sub

  ''' <summary>
  ''' Raises the load event.
  ''' </summary>
  Protected Overrides Sub OnLoad(ByVal e As EventArgs)
    ' The lock state is read only once, when the form loads. A later lock or unlock does not
    ' update the caption or title.
    MyBase.OnLoad(e)

    'Add message and change look and feel if system is locked
    If CCCbaseMainForm.AreUsersKickedOut = True Then
      Me.Text = "System Status - Locked"
      Me.lblTitle.Text = "The system is locked by an administrator, please wait..."
      Me.lblLock.Visible = True
    Else
      Me.Text = "System Status"
      Me.lblTitle.Text = "System Status Message, please read..."
      Me.lblLock.Visible = False
    End If

  End Sub

  ''' <summary> If the Application is locked, do not close this form </summary>
  Private Sub TorbeRelStatusMessage_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    ' While users are locked out, every close is cancelled whatever the reason. The window can
    ' close only once AreUsersKickedOut is False.
    If CCCbaseMainForm.AreUsersKickedOut = True Then
      e.Cancel = True
      CCCMessagePresentation.ShowMessage("Please wait until your system administrator unlocks the application on the server", "Application Locked", _
                          Me, Nothing, MessageIconType.WarningMessage, MessageType.FadingMessage)
    End If

  End Sub
End Class
