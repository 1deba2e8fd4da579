<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SFXProgress
    Inherits System.Windows.Forms.Form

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
        Me.prgZip = New System.Windows.Forms.ProgressBar()
        Me.SuspendLayout()
        '
        'prgZip
        '
        Me.prgZip.Location = New System.Drawing.Point(23, 49)
        Me.prgZip.Name = "prgZip"
        Me.prgZip.Size = New System.Drawing.Size(276, 27)
        Me.prgZip.Step = 1
        Me.prgZip.TabIndex = 0
        '
        'SFXProgress
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(326, 128)
        Me.ControlBox = False
        Me.Controls.Add(Me.prgZip)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SFXProgress"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Uncompressing Files..."
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents prgZip As System.Windows.Forms.ProgressBar

End Class
