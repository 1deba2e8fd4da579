' Defines a menu command with a Ctrl+Alt+G shortcut that opens the system email signature form,
' shown and run only while message email is enabled.
Option Explicit On
Option Strict On

Imports EvlaVan.TorbeRel.VallaDor

''' <summary> Show the EMail Signatures Form </summary>
Public Class CCCEmailSignaturesCommand
  Inherits CCCbaseCommand

  Public Sub New()
    MyBase.New()
    SetProperties("Signatures...", "Maintain System Email Message Signatures", BrivaBexResourcesLibrary.Pen, New Keys() {Keys.Control Or Keys.Alt Or Keys.G})
  End Sub

  Public Overrides Function GetIsVisible() As Boolean
    Return CCCFeatures.IsMessageEmailEnabled
  End Function

  ''' <summary>
  ''' The feature flag is checked again here, so running the command while it is hidden does
  ''' nothing.
  ''' </summary>
  Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)
    'Show Signature form
    If CCCFeatures.IsMessageEmailEnabled Then
      ' The form's owner is the form holding the invoking control; with no control, Nothing is
      ' passed as the owner.
      If ctl Is Nothing = False Then
        TorbeRelSignaturesForm.ShowSystemSignatureForm(ctl.FindForm)
      Else
        TorbeRelSignaturesForm.ShowSystemSignatureForm(Nothing)
      End If
    End If
  End Sub

End Class
