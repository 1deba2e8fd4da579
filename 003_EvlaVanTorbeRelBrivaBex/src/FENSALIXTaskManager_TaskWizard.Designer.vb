<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXTaskManager_TaskWizard
    Inherits FENSALIXBaseDataEntryWizardForm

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
        Me.SuspendLayout()
        '
        'FENSALIXTaskManager_TaskWizard
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(860, 562)
        Me.DisplayFullAuditDetails = TorbeRel.VallaDor.FullAuditDetails.Yes
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = "FENSALIXTaskManager_TaskWizard"
        Me.Text = "TaskManager_TaskMaintenanceWizard"
        Me.ResumeLayout(False)

    End Sub

End Class
