<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FENSALIXMessageSenderStep_Send
    Inherits FENSALIXBaseWizardStep

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.prgSending = New Janus.Windows.EditControls.UIProgressBar()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'prgSending
        '
        Me.prgSending.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.prgSending.Location = New System.Drawing.Point(70, 62)
        Me.prgSending.Name = "prgSending"
        Me.prgSending.Size = New System.Drawing.Size(554, 23)
        Me.prgSending.TabIndex = 1
        Me.prgSending.Value = 50
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(71, 46)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(237, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Saving messages (ready for sending/printing...)"
        '
        'FENSALIXMessageSenderStep_Send
        '
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.prgSending)
        Me.Name = "FENSALIXMessageSenderStep_Send"
        Me.Size = New System.Drawing.Size(699, 427)
        Me.StepDescription = "Saving Messages ready for Sending/Printing - Please wait..."
        Me.StepName = "Saving Messages"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents prgSending As Janus.Windows.EditControls.UIProgressBar
    Friend WithEvents Label1 As Label
End Class
