<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXStatusMessage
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
        Me.lblMainMessage = New System.Windows.Forms.Label()
        Me.lblMessageHistory = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblMainMessage
        '
        Me.lblMainMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMainMessage.Location = New System.Drawing.Point(6, 3)
        Me.lblMainMessage.Name = "lblMainMessage"
        Me.lblMainMessage.Size = New System.Drawing.Size(396, 27)
        Me.lblMainMessage.TabIndex = 0
        '
        'lblMessageHistory
        '
        Me.lblMessageHistory.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMessageHistory.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lblMessageHistory.Location = New System.Drawing.Point(6, 36)
        Me.lblMessageHistory.Name = "lblMessageHistory"
        Me.lblMessageHistory.Size = New System.Drawing.Size(396, 108)
        Me.lblMessageHistory.TabIndex = 1
        '
        'FENSALIXStatusMessage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(408, 147)
        Me.Controls.Add(Me.lblMessageHistory)
        Me.Controls.Add(Me.lblMainMessage)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "FENSALIXStatusMessage"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.Text = "Status Messages"
        Me.ResumeLayout(False)

    End Sub
   Friend WithEvents lblMainMessage As System.Windows.Forms.Label
   Friend WithEvents lblMessageHistory As System.Windows.Forms.Label
End Class
