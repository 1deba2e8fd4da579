<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXFileAttachmentPicker
    Inherits CCCbaseSystemUserControl
    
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXFileAttachmentPicker))
        Me.AttachmentContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveAsStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ClearToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ClearAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.lblAttachment = New System.Windows.Forms.Label
        Me.btnAttachFile = New Janus.Windows.EditControls.UIButton
        Me.pnlAttachment = New System.Windows.Forms.FlowLayoutPanel
        Me.AttachmentContextMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'AttachmentContextMenu
        '
        Me.AttachmentContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenToolStripMenuItem, Me.SaveAsStripMenuItem, Me.ToolStripSeparator1, Me.ClearToolStripMenuItem, Me.ToolStripSeparator2, Me.ClearAllToolStripMenuItem})
        Me.AttachmentContextMenu.Name = "ContextMenuStrip1"
        Me.AttachmentContextMenu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.AttachmentContextMenu.ShowImageMargin = False
        Me.AttachmentContextMenu.Size = New System.Drawing.Size(99, 104)
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Enabled = False
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(98, 22)
        Me.OpenToolStripMenuItem.Text = "Open"
        '
        'SaveAsStripMenuItem
        '
        Me.SaveAsStripMenuItem.Enabled = False
        Me.SaveAsStripMenuItem.Name = "SaveAsStripMenuItem"
        Me.SaveAsStripMenuItem.Size = New System.Drawing.Size(98, 22)
        Me.SaveAsStripMenuItem.Text = "Save &As..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(95, 6)
        '
        'ClearToolStripMenuItem
        '
        Me.ClearToolStripMenuItem.Enabled = False
        Me.ClearToolStripMenuItem.Name = "ClearToolStripMenuItem"
        Me.ClearToolStripMenuItem.Size = New System.Drawing.Size(98, 22)
        Me.ClearToolStripMenuItem.Text = "Clear"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(95, 6)
        '
        'ClearAllToolStripMenuItem
        '
        Me.ClearAllToolStripMenuItem.Enabled = False
        Me.ClearAllToolStripMenuItem.Name = "ClearAllToolStripMenuItem"
        Me.ClearAllToolStripMenuItem.Size = New System.Drawing.Size(98, 22)
        Me.ClearAllToolStripMenuItem.Text = "Clear All"
        '
        'lblAttachment
        '
        Me.lblAttachment.AutoSize = True
        Me.lblAttachment.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAttachment.Location = New System.Drawing.Point(-2, 8)
        Me.lblAttachment.Margin = New System.Windows.Forms.Padding(0)
        Me.lblAttachment.Name = "lblAttachment"
        Me.lblAttachment.Size = New System.Drawing.Size(55, 13)
        Me.lblAttachment.TabIndex = 0
        Me.lblAttachment.Text = "Attached:"
        '
        'btnAttachFile
        '
        Me.btnAttachFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAttachFile.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAttachFile.Image = CType(resources.GetObject("btnAttachFile.Image"), System.Drawing.Image)
        Me.btnAttachFile.Location = New System.Drawing.Point(416, 0)
        Me.btnAttachFile.Margin = New System.Windows.Forms.Padding(0)
        Me.btnAttachFile.Name = "btnAttachFile"
        Me.btnAttachFile.Size = New System.Drawing.Size(95, 32)
        Me.btnAttachFile.TabIndex = 2
        Me.btnAttachFile.Text = "&Attach File..."
        Me.btnAttachFile.ToolTipText = "Browse and attach a file from File Manager"
        '
        'pnlAttachment
        '
        Me.pnlAttachment.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlAttachment.AutoScroll = True
        Me.pnlAttachment.BackColor = System.Drawing.SystemColors.Window
        Me.pnlAttachment.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlAttachment.Location = New System.Drawing.Point(80, 4)
        Me.pnlAttachment.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlAttachment.Name = "pnlAttachment"
        Me.pnlAttachment.Size = New System.Drawing.Size(331, 23)
        Me.pnlAttachment.TabIndex = 1
        '
        'FENSALIXFileAttachmentPicker
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Transparent
        Me.ContextMenuStrip = Me.AttachmentContextMenu
        Me.Controls.Add(Me.btnAttachFile)
        Me.Controls.Add(Me.lblAttachment)
        Me.Controls.Add(Me.pnlAttachment)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "FENSALIXFileAttachmentPicker"
        Me.Size = New System.Drawing.Size(511, 32)
        Me.AttachmentContextMenu.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents AttachmentContextMenu As ContextMenuStrip
    Friend WithEvents OpenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ClearToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ClearAllToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents lblAttachment As Label
    Friend WithEvents btnAttachFile As Janus.Windows.EditControls.UIButton
    Friend WithEvents pnlAttachment As FlowLayoutPanel
    Friend WithEvents SaveAsStripMenuItem As ToolStripMenuItem
End Class
