<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXRecentRecordContextPanel
   Inherits CCCbaseContextGridPanel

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
      btnOpenCmd = New FENSALIXCommandButton()
      SuspendLayout()
      ' 
      ' btnOpenCmd
      ' 
      btnOpenCmd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
      btnOpenCmd.Location = New System.Drawing.Point(3, 414)
      btnOpenCmd.Name = "btnOpenCmd"
      btnOpenCmd.Size = New System.Drawing.Size(96, 32)
      btnOpenCmd.TabIndex = 7
      btnOpenCmd.Text = ""
      ' 
      ' FENSALIXRecentRecordContextPanel
      ' 
      AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
      Controls.Add(btnOpenCmd)
      Name = "FENSALIXRecentRecordContextPanel"
      ShowSortCommands = False
      Size = New System.Drawing.Size(220, 452)
      Controls.SetChildIndex(btnOpenCmd, 0)
      ResumeLayout(False)
   End Sub

   Public WithEvents btnOpenCmd As FENSALIXCommandButton
End Class
