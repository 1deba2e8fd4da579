' Dialog that submits the entered text for module reactivation. It closes with OK only when every
' rule is valid; otherwise it shows the broken rules against the text box and stays open.
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCReactivateModuleForm

    Public Sub New()
        Me.InitializeComponent()
    End Sub

    Protected Overrides Sub OnOKClick()
        Dim objBrokenRules As CCCBrokenRulesList

        objBrokenRules = CCC_ProductDataTable.ReactivateModule(txtReactivate.Text)

        If objBrokenRules.IsAllValid Then
            DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            CCCMessagePresentation.ShowValidationMessage(objBrokenRules, Me, txtReactivate)
        End If

    End Sub

End Class
