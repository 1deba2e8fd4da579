<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXCodeCheckIgnoreFiltersForm
  Inherits CCCbaseForm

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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXCodeCheckIgnoreFiltersForm))
    Me.lblInfo = New System.Windows.Forms.Label()
    Me.lblThisTopic = New System.Windows.Forms.Label()
    Me.txtThisTopic = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
    Me.txtChildTopics = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
    Me.lblChildTopics = New System.Windows.Forms.Label()
    Me.btnOK = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
    Me.btnCancel = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
    Me.SuspendLayout()
    '
    'lblInfo
    '
    Me.lblInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.lblInfo.Location = New System.Drawing.Point(7, 7)
    Me.lblInfo.Name = "lblInfo"
    Me.lblInfo.Size = New System.Drawing.Size(846, 127)
    Me.lblInfo.TabIndex = 0
    Me.lblInfo.Text = resources.GetString("lblInfo.Text")
    '
    'lblThisTopic
    '
    Me.lblThisTopic.AutoSize = True
    Me.lblThisTopic.Location = New System.Drawing.Point(7, 144)
    Me.lblThisTopic.Name = "lblThisTopic"
    Me.lblThisTopic.Size = New System.Drawing.Size(58, 13)
    Me.lblThisTopic.TabIndex = 1
    Me.lblThisTopic.Text = "This Topic:"
    '
    'txtThisTopic
    '
    Me.txtThisTopic.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.txtThisTopic.Location = New System.Drawing.Point(10, 160)
    Me.txtThisTopic.Multiline = True
    Me.txtThisTopic.Name = "txtThisTopic"
    Me.txtThisTopic.Size = New System.Drawing.Size(843, 95)
    Me.txtThisTopic.TabIndex = 2
    '
    'txtChildTopics
    '
    Me.txtChildTopics.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.txtChildTopics.Location = New System.Drawing.Point(10, 275)
    Me.txtChildTopics.Multiline = True
    Me.txtChildTopics.Name = "txtChildTopics"
    Me.txtChildTopics.Size = New System.Drawing.Size(843, 95)
    Me.txtChildTopics.TabIndex = 4
    '
    'lblChildTopics
    '
    Me.lblChildTopics.AutoSize = True
    Me.lblChildTopics.Location = New System.Drawing.Point(7, 259)
    Me.lblChildTopics.Name = "lblChildTopics"
    Me.lblChildTopics.Size = New System.Drawing.Size(67, 13)
    Me.lblChildTopics.TabIndex = 3
    Me.lblChildTopics.Text = "Child Topics:"
    '
    'btnOK
    '
    Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnOK.Location = New System.Drawing.Point(655, 380)
    Me.btnOK.Name = "btnOK"
    Me.btnOK.Size = New System.Drawing.Size(96, 32)
    Me.btnOK.TabIndex = 5
    Me.btnOK.Text = "OK"
    '
    'btnCancel
    '
    Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.btnCancel.Location = New System.Drawing.Point(757, 380)
    Me.btnCancel.Name = "btnCancel"
    Me.btnCancel.Size = New System.Drawing.Size(96, 32)
    Me.btnCancel.TabIndex = 6
    Me.btnCancel.Text = "Cancel"
    '
    'FENSALIXCodeCheckIgnoreFiltersForm
    '
    Me.AcceptButton = Me.btnOK
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
    Me.CancelButton = Me.btnCancel
    Me.ClientSize = New System.Drawing.Size(859, 418)
    Me.Controls.Add(Me.btnCancel)
    Me.Controls.Add(Me.btnOK)
    Me.Controls.Add(Me.txtChildTopics)
    Me.Controls.Add(Me.lblChildTopics)
    Me.Controls.Add(Me.txtThisTopic)
    Me.Controls.Add(Me.lblThisTopic)
    Me.Controls.Add(Me.lblInfo)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "FENSALIXCodeCheckIgnoreFiltersForm"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Check Code Filters"
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub

  Friend WithEvents lblInfo As System.Windows.Forms.Label
  Friend WithEvents lblThisTopic As System.Windows.Forms.Label
  Friend WithEvents txtThisTopic As FENSALIXEditBox
  Friend WithEvents txtChildTopics As FENSALIXEditBox
  Friend WithEvents lblChildTopics As System.Windows.Forms.Label
  Friend WithEvents btnOK As FENSALIXButton
  Friend WithEvents btnCancel As FENSALIXButton
End Class
