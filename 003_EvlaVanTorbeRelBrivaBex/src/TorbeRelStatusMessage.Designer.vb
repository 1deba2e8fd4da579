<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TorbeRelStatusMessage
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
    Me.lblTitle = New System.Windows.Forms.Label()
    Me.lblText = New System.Windows.Forms.Label()
    Me.lblLock = New System.Windows.Forms.Label()
    Me.SuspendLayout()
    '
    'lblTitle
    '
    Me.lblTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.lblTitle.BackColor = System.Drawing.Color.Transparent
    Me.lblTitle.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblTitle.Location = New System.Drawing.Point(34, 7)
    Me.lblTitle.Name = "lblTitle"
    Me.lblTitle.Size = New System.Drawing.Size(492, 33)
    Me.lblTitle.TabIndex = 0
    Me.lblTitle.Text = "System Status Message"
    '
    'lblText
    '
    Me.lblText.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.lblText.BackColor = System.Drawing.Color.Transparent
    Me.lblText.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblText.Location = New System.Drawing.Point(37, 42)
    Me.lblText.Name = "lblText"
    Me.lblText.Size = New System.Drawing.Size(489, 194)
    Me.lblText.TabIndex = 1
    Me.lblText.Text = "System Status Message"
    '
    'lblLock
    '
    Me.lblLock.Location = New System.Drawing.Point(2, 4)
    Me.lblLock.Name = "lblLock"
    Me.lblLock.Size = New System.Drawing.Size(26, 23)
    Me.lblLock.TabIndex = 2
    '
    'TorbeRelStatusMessage
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
    Me.ClientSize = New System.Drawing.Size(554, 245)
    Me.Controls.Add(Me.lblLock)
    Me.Controls.Add(Me.lblText)
    Me.Controls.Add(Me.lblTitle)
    Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "TorbeRelStatusMessage"
    Me.Opacity = 0.9R
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "System Status"
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents lblTitle As System.Windows.Forms.Label
  Friend WithEvents lblText As System.Windows.Forms.Label
  Friend WithEvents lblLock As System.Windows.Forms.Label

End Class
