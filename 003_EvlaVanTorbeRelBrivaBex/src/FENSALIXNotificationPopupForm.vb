Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXNotificationPopupForm
    Inherits CCCbaseForm

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The label always gets the same fixed text, whatever the row holds. The main form's
    ''' notification count is refreshed only when the main form is a CCCbaseMainForm.
    ''' </summary>
    Public Sub Initialise(ByVal Message As FENSALIX_NotificationRow)
        lblText.Text = "Notification Message Just Arrived..."

        'refresh the notification count
        Dim CCCbaseMainFormInstance As CCCbaseMainForm = TryCast(BrivaBexLibrary.MainForm(), CCCbaseMainForm)
        If (CCCbaseMainFormInstance IsNot Nothing) Then
            CCCbaseMainFormInstance.UpdateCountOfNotificationsForMe(True)
        End If
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)

        BackColor = FENSALIXColourLibrary.FromArgb(200, 229, 243)
        ForeColor = FENSALIXColourLibrary.FromArgb(49, 112, 143)

        lblText.AutoSize = True
        ' The label wraps at its fixed 250 width, so the form grows with the text. A 16 px label
        ' gives 66, which the form's 100 minimum height raises to 100.
        Height = lblText.Height + 50
        StartFadeAway()
    End Sub

    Private Sub FENSALIXNotificationPopupForm_Click(sender As Object, e As EventArgs) Handles Me.Click
        OpenNotificationsForm()
    End Sub

    Private Sub OpenNotificationsForm()
        Dim oform As New FENSALIXNotifications
        Dim CCCbaseMainFormInstance As CCCbaseMainForm = TryCast(BrivaBexLibrary.MainForm(), CCCbaseMainForm)
        If (CCCbaseMainFormInstance IsNot Nothing) Then
            CCCbaseMainFormInstance.OpenFormMDI(oform)
        End If
    End Sub

    Public Sub StartFadeAway()
        ' Only a fully opaque form waits, so calling this again mid-fade just restarts the timer
        ' without a second delay.
        If (Me.Opacity = 1) Then
            Application.DoEvents() 'Allow the form to be displayed before the fade away - this is also to allow for a 5 second delay with a message box or login where the form will become visible but, if we are not careful, disappear again before ever becoming visible. The delay it then due to the code waiting until the message box/login is closed.
            Timer1.Interval = 5000
        Else
            Timer1.Interval = 100
        End If

        Timer1.Start()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        ' At 100 ms a tick, 1.0 down to 0.4 takes 60 ticks (about 6 s), then 0.05 steps reach 0.1
        ' in about 6 more, and the form closes.
        Timer1.Interval = 100
        If (Me.Opacity > 0.4) Then
            Opacity -= 0.01
        ElseIf ((Me.Opacity <= 0.4) And (Me.Opacity > 0.1)) Then
            Opacity -= 0.05
        Else
            Timer1.Stop()
            Me.Close()
        End If
    End Sub
End Class
