''' <summary>
''' Red menu-strip item for notifications. After the base click handling runs, a click opens a new
''' notifications form as an MDI child of the main form.
''' </summary>
Public Class CCCNotificationMenuItem
    Inherits ToolStripMenuItem

    Public Sub New()
        Name = "NotificationsToolStripMenuItem"
        Size = New System.Drawing.Size(25, 19)
        Text = ""
        ToolTipText = "Open list of Notifications for you" & vbCrLf & "NOTE: Shows number of unopened notification messages next to menu item"
        SetAppearance()
    End Sub

    Public Sub SetAppearance()
        ForeColor = Color.Red
        ' Sets the default image only when none is set, so an image assigned earlier survives
        ' repeated calls.
        If Me.Image Is Nothing Then
            Me.Image = BrivaBexResourcesLibrary.Notifications
        End If
    End Sub

    Protected Overrides Sub OnClick(e As EventArgs)
        MyBase.OnClick(e)
        Dim frmNotifications As New CCCNotifications()
        TryCast(BrivaBexLibrary.MainForm, CCCbaseMainForm).OpenFormMDI(frmNotifications)
    End Sub
End Class
