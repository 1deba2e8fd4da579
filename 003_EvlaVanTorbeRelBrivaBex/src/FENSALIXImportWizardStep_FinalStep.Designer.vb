<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXImportWizardStep_FinalStep
    Inherits FENSALIXBaseWizardStep

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblImportResults = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label1.Location = New System.Drawing.Point(89, 350)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(537, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Importing is now complete, please click Finish to close the wizard."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblImportResults
        '
        Me.lblImportResults.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblImportResults.Location = New System.Drawing.Point(110, 32)
        Me.lblImportResults.Name = "lblImportResults"
        Me.lblImportResults.Size = New System.Drawing.Size(493, 282)
        Me.lblImportResults.TabIndex = 1
        '
        'FENSALIXImportWizardStep_FinalStep
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.lblImportResults)
        Me.Controls.Add(Me.Label1)
        Me.Name = "FENSALIXImportWizardStep_FinalStep"
        Me.Size = New System.Drawing.Size(729, 390)
        Me.StepDescription = "Importing completed"
        Me.StepName = "Import final step"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblImportResults As Label
End Class
