''' <summary>
''' A dialog base form with OK and Cancel buttons in Panel1. When it is first shown at run time with
''' the new-style right-hand command setting on, SetupLayout swaps the buttons so OK takes Cancel's
''' right-hand spot and becomes the AcceptButton. If only Cancel is visible, Cancel is the
''' AcceptButton instead. Clicks go through the overridable OnOKClick and OnCancelClick, which set
''' DialogResult and close. Derived forms reach the buttons through the protected properties.
''' </summary>
Public Class CCCbaseDialogFormWithButtons
    Inherits FENSALIXBaseDialogForm

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub SetupLayout()
        If Not IsDesignTime AndAlso BrivaBexStandardAppearanceLibrary.UseNewStyleRHSForCommands Then
            Dim existingOkLocation = btnOK.Location
            Dim existingCancelLocation = btnCancel.Location
            ' If OK is already to the right of Cancel, the swap has been done, so a second Shown
            ' does not swap them back.
            If existingOkLocation.X > existingCancelLocation.X Then Exit Sub
            Dim isOKVisible As Boolean = btnOK.Visible
            Dim isCancelVisible = btnCancel.Visible
            ' This is true only when OK is hidden and Cancel is shown, so both-hidden or
            ' both-visible takes the swap branch.
            Dim OKButtonNotVisible = Not isOKVisible AndAlso isCancelVisible

            'Move the default button to the right hand location if only one visible
            Panel1.SuspendLayout()

            ' Clear removes every control from Panel1, and only the buttons are added back, giving
            ' Cancel tab index 1 before OK.
            Panel1.Controls.Clear()
            btnCancel.TabIndex = 1
            btnOK.TabIndex = 2
            If OKButtonNotVisible Then
                Panel1.Controls.Add(btnCancel)
                btnCancel.Location = existingCancelLocation
                AcceptButton = btnCancel
            Else
                Panel1.Controls.Add(btnCancel)
                Panel1.Controls.Add(btnOK)
                ' For example, with OK at X=10 and Cancel at X=100, OK moves to 100 and Cancel to
                ' 10.
                btnOK.Location = existingCancelLocation
                btnCancel.Location = existingOkLocation
                AcceptButton = btnOK
            End If
            Panel1.ResumeLayout()
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        OnOKClick()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        OnCancelClick()
    End Sub

    ''' <summary>
    ''' An override can check input before calling the base, or skip the base to keep the dialog
    ''' open.
    ''' </summary>
    Protected Overridable Sub OnOKClick()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Protected Overridable Sub OnCancelClick()
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub CCCbaseDialogFormWithButtons_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        SetupLayout()
    End Sub

    Protected ReadOnly Property OKButtonControl As FENSALIXButton
        Get
            Return btnOK
        End Get
    End Property

    Protected ReadOnly Property CancelButtonControl As FENSALIXButton
        Get
            Return btnCancel
        End Get
    End Property

End Class
