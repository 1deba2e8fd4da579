<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXTroubleshooterWizard_RunJobStep
   Inherits FENSALIXBaseWizardStep

   'Required by the Windows Form Designer
   Private components As System.ComponentModel.IContainer

   'NOTE: The following procedure is required by the Windows Form Designer
   'It can be modified using the Windows Form Designer.  
   'Do not modify it using the code editor.
   <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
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
       Me.lblInfo = New System.Windows.Forms.Label
       Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
       Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker
       Me.SuspendLayout()
       '
       'lblInfo
       '
       Me.lblInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                   Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
       Me.lblInfo.AutoEllipsis = True
       Me.lblInfo.Location = New System.Drawing.Point(3, 29)
       Me.lblInfo.Name = "lblInfo"
       Me.lblInfo.Size = New System.Drawing.Size(698, 16)
       Me.lblInfo.TabIndex = 0
       Me.lblInfo.Text = "Please click Next to start running the job"
       '
       'ProgressBar1
       '
       Me.ProgressBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                   Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
       Me.ProgressBar1.Location = New System.Drawing.Point(3, 3)
       Me.ProgressBar1.Name = "ProgressBar1"
       Me.ProgressBar1.Size = New System.Drawing.Size(698, 23)
       Me.ProgressBar1.TabIndex = 1
       '
       'BackgroundWorker1
       '
       Me.BackgroundWorker1.WorkerReportsProgress = True
       Me.BackgroundWorker1.WorkerSupportsCancellation = True
       '
       'FENSALIXTroubleshooterWizard_RunJobStep
       '
       Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
       Me.Controls.Add(Me.ProgressBar1)
       Me.Controls.Add(Me.lblInfo)
       Me.Name = "FENSALIXTroubleshooterWizard_RunJobStep"
       Me.StepDescription = "The troubleshooter is currently running, please wait. The result will be automatic" & _
           "ally displayed when finished"
       Me.StepName = "Run Troubleshooter"
       Me.ResumeLayout(False)

   End Sub
   Friend WithEvents lblInfo As System.Windows.Forms.Label
   Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
   Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
End Class
