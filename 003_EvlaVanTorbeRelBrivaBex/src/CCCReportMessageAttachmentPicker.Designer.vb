<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCReportMessageAttachmentPicker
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CCCReportMessageAttachmentPicker))
        Me.AttachmentContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ClearToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ClearAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.btnAttach = New Janus.Windows.EditControls.UIButton
        Me.lblAttachment = New System.Windows.Forms.Label
        Me.pnlAttachment = New System.Windows.Forms.FlowLayoutPanel
        Me.AttachmentContextMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'AttachmentContextMenu
        '
        Me.AttachmentContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ClearToolStripMenuItem, Me.ToolStripSeparator2, Me.ClearAllToolStripMenuItem})
        Me.AttachmentContextMenu.Name = "ContextMenuStrip1"
        Me.AttachmentContextMenu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.AttachmentContextMenu.ShowImageMargin = False
        Me.AttachmentContextMenu.Size = New System.Drawing.Size(94, 54)
        '
        'ClearToolStripMenuItem
        '
        Me.ClearToolStripMenuItem.Enabled = False
        Me.ClearToolStripMenuItem.Name = "ClearToolStripMenuItem"
        Me.ClearToolStripMenuItem.Size = New System.Drawing.Size(93, 22)
        Me.ClearToolStripMenuItem.Text = "Clear"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(90, 6)
        '
        'ClearAllToolStripMenuItem
        '
        Me.ClearAllToolStripMenuItem.Enabled = False
        Me.ClearAllToolStripMenuItem.Name = "ClearAllToolStripMenuItem"
        Me.ClearAllToolStripMenuItem.Size = New System.Drawing.Size(93, 22)
        Me.ClearAllToolStripMenuItem.Text = "Clear All"
        '
        'btnAttach
        '
        Me.btnAttach.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAttach.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAttach.Image = CType(resources.GetObject("btnAttach.Image"), System.Drawing.Image)
        Me.btnAttach.Location = New System.Drawing.Point(417, -1)
        Me.btnAttach.Margin = New System.Windows.Forms.Padding(0)
        Me.btnAttach.Name = "btnAttach"
        Me.btnAttach.Size = New System.Drawing.Size(95, 32)
        Me.btnAttach.TabIndex = 5
        Me.btnAttach.Text = "&Attach..."
        Me.btnAttach.ToolTipText = "Browse and attach a file from File Manager"
        '
        'lblAttachment
        '
        Me.lblAttachment.AutoSize = True
        Me.lblAttachment.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAttachment.Location = New System.Drawing.Point(-1, 8)
        Me.lblAttachment.Margin = New System.Windows.Forms.Padding(0)
        Me.lblAttachment.Name = "lblAttachment"
        Me.lblAttachment.Size = New System.Drawing.Size(55, 13)
        Me.lblAttachment.TabIndex = 3
        Me.lblAttachment.Text = "Attached:"
        '
        'pnlAttachment
        '
        Me.pnlAttachment.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlAttachment.AutoScroll = True
        Me.pnlAttachment.BackColor = System.Drawing.SystemColors.Window
        Me.pnlAttachment.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlAttachment.Location = New System.Drawing.Point(81, 3)
        Me.pnlAttachment.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlAttachment.Name = "pnlAttachment"
        Me.pnlAttachment.Size = New System.Drawing.Size(331, 23)
        Me.pnlAttachment.TabIndex = 4
        '
        'CCCReportMessageAttachmentPicker
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Transparent
        Me.ContextMenuStrip = Me.AttachmentContextMenu
        Me.Controls.Add(Me.btnAttach)
        Me.Controls.Add(Me.lblAttachment)
        Me.Controls.Add(Me.pnlAttachment)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Name = "CCCReportMessageAttachmentPicker"
        Me.Size = New System.Drawing.Size(511, 31)
        Me.AttachmentContextMenu.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents AttachmentContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ClearToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ClearAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnAttach As Janus.Windows.EditControls.UIButton
    Friend WithEvents lblAttachment As System.Windows.Forms.Label
    Friend WithEvents pnlAttachment As System.Windows.Forms.FlowLayoutPanel

End Class
