<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXImportWizardStep_ImportOptions
    Inherits FENSALIXBaseWizardStep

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
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tabImportOption = New Janus.Windows.UI.Tab.UITab()
        CType(Me.tabImportOption, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabImportOption
        '
        Me.tabImportOption.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tabImportOption.Location = New System.Drawing.Point(3, 3)
        Me.tabImportOption.Name = "tabImportOption"
        Me.tabImportOption.Size = New System.Drawing.Size(698, 422)
        Me.tabImportOption.TabIndex = 0
        '
        'FENSALIXImportWizardStep_ImportOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.tabImportOption)
        Me.Name = "FENSALIXImportWizardStep_ImportOptions"
        Me.StepDescription = "Select the import behaviour and options applicable to the import"
        Me.StepName = "Behaviour and Options"
        CType(Me.tabImportOption, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabImportOption As Janus.Windows.UI.Tab.UITab

End Class
