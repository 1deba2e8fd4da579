<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class baseSetupWizardStep
    Inherits EvlaVan.TorbeRel.BrivaBex.FENSALIXBaseWizardStep

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblLinkInstallInstructions = New System.Windows.Forms.LinkLabel()
        Me.SuspendLayout()
        '
        'lblLinkInstallInstructions
        '
        Me.lblLinkInstallInstructions.AutoSize = True
        Me.lblLinkInstallInstructions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLinkInstallInstructions.Image = Global.EvlaVan.TorreNo.My.Resources.Resources.infosmall
        Me.lblLinkInstallInstructions.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblLinkInstallInstructions.LinkArea = New System.Windows.Forms.LinkArea(35, 25)
        Me.lblLinkInstallInstructions.Location = New System.Drawing.Point(3, 407)
        Me.lblLinkInstallInstructions.Name = "lblLinkInstallInstructions"
        Me.lblLinkInstallInstructions.Size = New System.Drawing.Size(420, 18)
        Me.lblLinkInstallInstructions.TabIndex = 4
        Me.lblLinkInstallInstructions.TabStop = True
        Me.lblLinkInstallInstructions.Text = "        For more information click Installation Instructions to read the pdf document."
        Me.lblLinkInstallInstructions.UseCompatibleTextRendering = True
        '
        'baseSetupWizardStep
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.lblLinkInstallInstructions)
        Me.Name = "baseSetupWizardStep"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents lblLinkInstallInstructions As System.Windows.Forms.LinkLabel

End Class
