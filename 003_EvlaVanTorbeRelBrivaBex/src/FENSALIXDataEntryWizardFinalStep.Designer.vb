<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<Global.System.ComponentModel.ToolboxItem(False)> _
Partial Class FENSALIXDataEntryWizardFinalStep
    Inherits FENSALIXBaseWizardStep

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblChanges = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblChanges
        '
        Me.lblChanges.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblChanges.BackColor = System.Drawing.Color.Transparent
        Me.lblChanges.Location = New System.Drawing.Point(55, 49)
        Me.lblChanges.Name = "lblChanges"
        Me.lblChanges.Size = New System.Drawing.Size(579, 266)
        Me.lblChanges.TabIndex = 0
        Me.lblChanges.Text = "Data changes:"
        '
        'FENSALIXDataEntryWizardFinalStep
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.lblChanges)
        Me.Name = "FENSALIXDataEntryWizardFinalStep"
        Me.StepDescription = "Click Finish to save changes (or cancel to close form and discard changes)"
        Me.StepName = "Final Step"
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents lblChanges As System.Windows.Forms.Label

End Class
