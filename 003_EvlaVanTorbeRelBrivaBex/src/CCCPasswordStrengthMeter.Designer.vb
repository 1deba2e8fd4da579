<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class CCCPasswordStrengthMeter
    Inherits System.Windows.Forms.UserControl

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
        Me.prgStrength = New System.Windows.Forms.ProgressBar()
        Me.lblStrength = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'prgStrength
        '
        Me.prgStrength.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.prgStrength.ForeColor = System.Drawing.Color.Red
        Me.prgStrength.Location = New System.Drawing.Point(0, 0)
        Me.prgStrength.Name = "prgStrength"
        Me.prgStrength.Size = New System.Drawing.Size(321, 23)
        Me.prgStrength.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.prgStrength.TabIndex = 0
        Me.prgStrength.Value = 50
        '
        'lblStrength
        '
        Me.lblStrength.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblStrength.Location = New System.Drawing.Point(4, 30)
        Me.lblStrength.Name = "lblStrength"
        Me.lblStrength.Size = New System.Drawing.Size(317, 16)
        Me.lblStrength.TabIndex = 1
        Me.lblStrength.Text = "Label1"
        '
        'CCCPasswordStrengthMeter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.lblStrength)
        Me.Controls.Add(Me.prgStrength)
        Me.Name = "CCCPasswordStrengthMeter"
        Me.Size = New System.Drawing.Size(321, 50)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents prgStrength As System.Windows.Forms.ProgressBar
    Friend WithEvents lblStrength As System.Windows.Forms.Label

End Class
