''' <summary>
''' Shows the generated percentage expression and lets the user edit it before it goes back to the
''' wizard.
''' </summary>
Public Class FENSALIXPercentExpressionWizard_PreviewExpressionStep
    Inherits FENSALIXBaseWizardStep

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This property (overshadows the base class implementation) to provide an
    ''' appropriately typed reference to the wizard form
    ''' </summary>
    Public Shadows ReadOnly Property MyWizard() As FENSALIXPercentExpressionWizardForm
        Get
            Return CType(MyBase.MyWizard, FENSALIXPercentExpressionWizardForm)
        End Get
    End Property

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Displays the expression we've generated for the user to preview
    ''' </summary>
    Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As WizardArgs)
        MyBase.OnWizardArriveAtStep(sender, e)
        Dim exprType As String
        If MyWizard.GenerateRDLCompatibleExpression Then
            exprType = "RDL"
        Else
            exprType = "SQL"
        End If
        ' Replaces the designer text so the description names RDL or SQL according to the wizard's
        ' flag.
        Me.StepDescription = String.Format("This step allows you to preview and modify the generated {0} expression", exprType)
        txtExpression.Text = MyWizard.Expression
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Copies the value from the textbox (allows editing) back to the wizard
    ''' </summary>
    Protected Overrides Sub OnValidated(ByVal e As System.EventArgs)
        MyBase.OnValidated(e)
        ' Every arrival reloads the textbox from Expression, so edits are kept only once they are
        ' copied back here.
        MyWizard.Expression = txtExpression.Text
    End Sub
End Class
