<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FENSALIXTeamsTemplateBuilderStep_FinalWizardStep
    Inherits FENSALIXDataEntryWizardFinalStep

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()

        Me.SuspendLayout()
        '
        'lblChanges
        '
        Me.lblChanges.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblChanges.Location = New System.Drawing.Point(33, 31)
        Me.lblChanges.Size = New System.Drawing.Size(624, 170)
        '
        'FENSALIXTeamsTemplateBuilderStep_FinalWizardStep
        '
        Me.Name = "FENSALIXTeamsTemplateBuilderStep_FinalWizardStep"
        Me.StepDescription = "Click Finish to save changes (or cancel to close form and discard changes)"
        Me.ResumeLayout(False)

    End Sub

End Class
