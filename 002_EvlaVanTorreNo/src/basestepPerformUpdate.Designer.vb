<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class basestepPerformUpdate
    Inherits EvlaVan.TorreNo.baseSetupWizardStep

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
        Me.lblUpgrade = New EvlaVan.TorreNo.iwLabel()
        Me.prgOverallProgress = New Janus.Windows.EditControls.UIProgressBar()
        Me.lblOverallProgress = New System.Windows.Forms.Label()
        Me.prgTaskProgress = New Janus.Windows.EditControls.UIProgressBar()
        Me.lblTaskProgress = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblUpgrade
        '
        Me.lblUpgrade.AutoSize = True
        Me.lblUpgrade.Location = New System.Drawing.Point(26, 44)
        Me.lblUpgrade.Name = "lblUpgrade"
        Me.lblUpgrade.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblUpgrade.Size = New System.Drawing.Size(59, 13)
        Me.lblUpgrade.TabIndex = 0
        Me.lblUpgrade.Text = "set in code"
        '
        'prgOverallProgress
        '
        Me.prgOverallProgress.Location = New System.Drawing.Point(190, 119)
        Me.prgOverallProgress.Name = "prgOverallProgress"
        Me.prgOverallProgress.Size = New System.Drawing.Size(327, 22)
        Me.prgOverallProgress.TabIndex = 2
        '
        'lblOverallProgress
        '
        Me.lblOverallProgress.AutoSize = True
        Me.lblOverallProgress.Location = New System.Drawing.Point(187, 103)
        Me.lblOverallProgress.Name = "lblOverallProgress"
        Me.lblOverallProgress.Size = New System.Drawing.Size(86, 13)
        Me.lblOverallProgress.TabIndex = 1
        Me.lblOverallProgress.Text = "Overall Progress"
        '
        'prgTaskProgress
        '
        Me.prgTaskProgress.Location = New System.Drawing.Point(190, 185)
        Me.prgTaskProgress.Name = "prgTaskProgress"
        Me.prgTaskProgress.Size = New System.Drawing.Size(327, 22)
        Me.prgTaskProgress.TabIndex = 4
        '
        'lblTaskProgress
        '
        Me.lblTaskProgress.AutoSize = True
        Me.lblTaskProgress.Location = New System.Drawing.Point(187, 169)
        Me.lblTaskProgress.Name = "lblTaskProgress"
        Me.lblTaskProgress.Size = New System.Drawing.Size(74, 13)
        Me.lblTaskProgress.TabIndex = 3
        Me.lblTaskProgress.Text = "Task Progress"
        '
        'basestepPerformUpdate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblTaskProgress)
        Me.Controls.Add(Me.prgTaskProgress)
        Me.Controls.Add(Me.lblOverallProgress)
        Me.Controls.Add(Me.prgOverallProgress)
        Me.Controls.Add(Me.lblUpgrade)
        Me.Name = "basestepPerformUpdate"
        Me.StepDescription = ""
        Me.StepName = "<Action>"
        Me.Controls.SetChildIndex(Me.lblUpgrade, 0)
        Me.Controls.SetChildIndex(Me.prgOverallProgress, 0)
        Me.Controls.SetChildIndex(Me.lblOverallProgress, 0)
        Me.Controls.SetChildIndex(Me.prgTaskProgress, 0)
        Me.Controls.SetChildIndex(Me.lblTaskProgress, 0)
        Me.Controls.SetChildIndex(Me.lblLinkInstallInstructions, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents lblUpgrade As EvlaVan.TorreNo.iwLabel
    Public WithEvents prgOverallProgress As Janus.Windows.EditControls.UIProgressBar
    Public WithEvents lblOverallProgress As System.Windows.Forms.Label
    Public WithEvents prgTaskProgress As Janus.Windows.EditControls.UIProgressBar
    Public WithEvents lblTaskProgress As System.Windows.Forms.Label
End Class
