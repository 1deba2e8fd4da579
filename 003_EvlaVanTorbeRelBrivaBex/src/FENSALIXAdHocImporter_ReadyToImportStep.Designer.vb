<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXAdHocImporter_ReadyToImportStep
    Inherits FENSALIXBaseWizardStep

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'UserControl overrides dispose to clean up the component list.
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.FensalixAdHocSummaryPanel1 = New BrivaBex.FENSALIXAdHocSummaryPanel()
        Me.SuspendLayout()
        '
        'FensalixAdHocSummaryPanel1
        '
        Me.FensalixAdHocSummaryPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.FensalixAdHocSummaryPanel1.Location = New System.Drawing.Point(4, 4)
        Me.FensalixAdHocSummaryPanel1.Name = "FensalixAdHocSummaryPanel1"
        Me.FensalixAdHocSummaryPanel1.Size = New System.Drawing.Size(697, 421)
        Me.FensalixAdHocSummaryPanel1.TabIndex = 0
        '
        'FENSALIXAdHocImporter_ReadyToImportStep
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.FensalixAdHocSummaryPanel1)
        Me.Name = "FENSALIXAdHocImporter_ReadyToImportStep"
        Me.StepDescription = "The AdHoc importer has all the information required to start importing. Click 'Ne" & _
    "xt' to continue or 'Back' to make changes"
        Me.StepName = "Ready To Start Importing"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents FensalixAdHocSummaryPanel1 As FENSALIXAdHocSummaryPanel
End Class
