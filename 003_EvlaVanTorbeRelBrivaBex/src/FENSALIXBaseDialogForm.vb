' Base for dialogs that keep themselves out of the application context and, once shown, may move
' OK to the right of Cancel when the new-style right-hand command layout is on.
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports Janus.Windows
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXBaseDialogForm
    Inherits BrivaBex.CCCbaseForm

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Dialogs report IgnoreMeImNotHere, which the context code answers by walking up to the
    ''' calling context rather than making the dialog current.
    ''' </summary>
    Protected Overrides Function GetContextType() As ContextType
        Return ContextType.IgnoreMeImNotHere
    End Function
    Protected Overridable Shadows Sub SwitchOKCancelIfNeeded()
        If BrivaBexStandardAppearanceLibrary.UseNewStyleRHSForCommands Then
            Dim btnOk As EditControls.UIButton = FENSALIXFormLibrary.FindControl(Of EditControls.UIButton)(Me, "btnOK")
            Dim btnCancel As EditControls.UIButton = FENSALIXFormLibrary.FindControl(Of EditControls.UIButton)(Me, "btnCancel")

            If btnOk IsNot Nothing AndAlso btnCancel IsNot Nothing Then
                ' Swaps only when OK sits left of Cancel, e.g. OK at X=10 and Cancel at X=100
                ' become 100 and 10, so a repeat call leaves them alone.
                If btnOk.Location.X < btnCancel.Location.X Then
                    If Not (btnOk.Visible = False AndAlso btnCancel.Visible = True) Then
                        Dim origOkLocation As Point = btnOk.Location

                        btnOk.Location = btnCancel.Location
                        btnCancel.Location = origOkLocation

                    End If
                End If
            End If
        End If
    End Sub

    Private Sub FENSALIXBaseDialogForm_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown
        SwitchOKCancelIfNeeded()
    End Sub
End Class
