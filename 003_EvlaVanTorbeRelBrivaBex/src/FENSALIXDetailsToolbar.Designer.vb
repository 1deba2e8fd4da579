<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXDetailsToolbar
    Inherits EvlaVan.TorbeRel.BrivaBex.CCCbaseSystemUserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnCancel = New FENSALIXCommandButton()
        Me.btnOK = New FENSALIXCommandButton()
        Me.btnApply = New FENSALIXCommandButton()
        Me.btnNextRecord = New FENSALIXCommandButton()
        Me.btnPreviousRecord = New FENSALIXCommandButton()
        Me.btnAddAnother = New FENSALIXCommandButton()
        Me.CustomButtonsPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.FensalixAuditDetailsControl1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXAuditDetailsControl()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.ShowAlways = True
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.FlowLayoutPanel1.Controls.Add(Me.btnCancel)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnOK)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnApply)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnNextRecord)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnPreviousRecord)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnAddAnother)
        Me.FlowLayoutPanel1.Controls.Add(Me.CustomButtonsPanel)
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(142, 0)
        Me.FlowLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Padding = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(487, 34)
        Me.FlowLayoutPanel1.TabIndex = 1
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(390, 1)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(2, 0, 1, 0)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 32)
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.ToolTipText = "Discard any changes made to the record and close the form."
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(290, 1)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 32)
        Me.btnOK.TabIndex = 9
        Me.btnOK.ToolTipText = "Save current record and close the form."
        '
        'btnApply
        '
        Me.btnApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnApply.Location = New System.Drawing.Point(190, 1)
        Me.btnApply.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(96, 32)
        Me.btnApply.TabIndex = 8
        Me.btnApply.ToolTipText = "Save current record (Leave the form open)"
        '
        'btnNextRecord
        '
        Me.btnNextRecord.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNextRecord.Location = New System.Drawing.Point(146, 1)
        Me.btnNextRecord.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.btnNextRecord.MaximumSize = New System.Drawing.Size(40, 32)
        Me.btnNextRecord.MinimumSize = New System.Drawing.Size(40, 32)
        Me.btnNextRecord.Name = "btnNextRecord"
        Me.btnNextRecord.Size = New System.Drawing.Size(40, 32)
        Me.btnNextRecord.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.RegularNarrow
        Me.btnNextRecord.TabIndex = 7
        Me.btnNextRecord.TextIsHidden = True
        '
        'btnPreviousRecord
        '
        Me.btnPreviousRecord.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPreviousRecord.Location = New System.Drawing.Point(102, 1)
        Me.btnPreviousRecord.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.btnPreviousRecord.MaximumSize = New System.Drawing.Size(40, 32)
        Me.btnPreviousRecord.MinimumSize = New System.Drawing.Size(40, 32)
        Me.btnPreviousRecord.Name = "btnPreviousRecord"
        Me.btnPreviousRecord.Size = New System.Drawing.Size(40, 32)
        Me.btnPreviousRecord.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.RegularNarrow
        Me.btnPreviousRecord.TabIndex = 6
        Me.btnPreviousRecord.TextIsHidden = True
        '
        'btnAddAnother
        '
        Me.btnAddAnother.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddAnother.Location = New System.Drawing.Point(2, 1)
        Me.btnAddAnother.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.btnAddAnother.Name = "btnAddAnother"
        Me.btnAddAnother.Size = New System.Drawing.Size(96, 32)
        Me.btnAddAnother.TabIndex = 0
        '
        'CustomButtonsPanel
        '
        Me.CustomButtonsPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CustomButtonsPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CustomButtonsPanel.BackColor = System.Drawing.Color.Transparent
        Me.CustomButtonsPanel.Location = New System.Drawing.Point(0, 1)
        Me.CustomButtonsPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.CustomButtonsPanel.Name = "CustomButtonsPanel"
        Me.CustomButtonsPanel.Size = New System.Drawing.Size(0, 32)
        Me.CustomButtonsPanel.TabIndex = 2
        '
        'FensalixAuditDetailsControl1
        '
        Me.FensalixAuditDetailsControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FensalixAuditDetailsControl1.Command = Nothing
        Me.FensalixAuditDetailsControl1.Location = New System.Drawing.Point(0, 0)
        Me.FensalixAuditDetailsControl1.Margin = New System.Windows.Forms.Padding(4)
        Me.FensalixAuditDetailsControl1.Name = "FensalixAuditDetailsControl1"
        Me.FensalixAuditDetailsControl1.Size = New System.Drawing.Size(139, 34)
        Me.FensalixAuditDetailsControl1.TabIndex = 0
        '
        'FENSALIXDetailsToolbar
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.FensalixAuditDetailsControl1)
        Me.MaximumSize = New System.Drawing.Size(4000, 34)
        Me.MinimumSize = New System.Drawing.Size(302, 34)
        Me.Name = "FENSALIXDetailsToolbar"
        Me.Size = New System.Drawing.Size(629, 34)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout

End Sub

    Friend WithEvents btnNextRecord As EvlaVan.TorbeRel.BrivaBex.CCCCommandButton
    Friend WithEvents btnPreviousRecord As EvlaVan.TorbeRel.BrivaBex.CCCCommandButton
    Friend WithEvents btnCancel As EvlaVan.TorbeRel.BrivaBex.CCCCommandButton
    Friend WithEvents btnOK As EvlaVan.TorbeRel.BrivaBex.CCCCommandButton
    Friend WithEvents btnAddAnother As EvlaVan.TorbeRel.BrivaBex.CCCCommandButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnApply As EvlaVan.TorbeRel.BrivaBex.CCCCommandButton
    Friend WithEvents CustomButtonsPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents FensalixAuditDetailsControl1 As EvlaVan.TorbeRel.BrivaBex.FENSALIXAuditDetailsControl
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
End Class
