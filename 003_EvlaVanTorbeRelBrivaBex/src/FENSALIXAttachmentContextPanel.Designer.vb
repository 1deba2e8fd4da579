<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<System.ComponentModel.ToolboxItem(True)> _
Partial Class FENSALIXAttachmentContextPanel
    Inherits EvlaVan.TorbeRel.BrivaBex.CCCbaseContextPanel

    'Control overrides dispose to clean up the component list.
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

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Control Designer
    'It can be modified using the Control Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ListViewAttachments = New System.Windows.Forms.ListView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.RenameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.CategoriseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ViewDetailsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnRemoveCmd = New EvlaVan.TorbeRel.BrivaBex.CCCCommandButton()
        Me.FensalixFileViewMode1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXFileViewMode()
        Me.btnAddCmd = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiCommandButtonWithDefault(Me.components)
        Me.lblCategory = New System.Windows.Forms.Label()
        Me.cboCategory = New EvlaVan.TorbeRel.BrivaBex.FENSALIXComboBox()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListViewAttachments
        '
        Me.ListViewAttachments.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListViewAttachments.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ListViewAttachments.ContextMenuStrip = Me.ContextMenuStrip1
        Me.ListViewAttachments.LabelEdit = True
        Me.ListViewAttachments.LargeImageList = Me.ImageList1
        Me.ListViewAttachments.Location = New System.Drawing.Point(3, 63)
        Me.ListViewAttachments.MultiSelect = False
        Me.ListViewAttachments.Name = "ListViewAttachments"
        Me.ListViewAttachments.ShowItemToolTips = True
        Me.ListViewAttachments.Size = New System.Drawing.Size(216, 293)
        Me.ListViewAttachments.TabIndex = 2
        Me.ListViewAttachments.TileSize = New System.Drawing.Size(200, 96)
        Me.ListViewAttachments.UseCompatibleStateImageBehavior = False
        Me.ListViewAttachments.View = System.Windows.Forms.View.Tile
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyToolStripMenuItem, Me.PasteToolStripMenuItem, Me.ToolStripMenuItem2, Me.OpenToolStripMenuItem, Me.SaveAsToolStripMenuItem, Me.ToolStripMenuItem1, Me.RenameToolStripMenuItem, Me.ToolStripMenuItem3, Me.CategoriseToolStripMenuItem, Me.ToolStripMenuItem4, Me.ViewDetailsToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(147, 182)
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.CopyToolStripMenuItem.Text = "Copy"
        '
        'PasteToolStripMenuItem
        '
        Me.PasteToolStripMenuItem.Name = "PasteToolStripMenuItem"
        Me.PasteToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.PasteToolStripMenuItem.Text = "&Paste"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(143, 6)
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.OpenToolStripMenuItem.Text = "&Open"
        '
        'SaveAsToolStripMenuItem
        '
        Me.SaveAsToolStripMenuItem.Name = "SaveAsToolStripMenuItem"
        Me.SaveAsToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.SaveAsToolStripMenuItem.Text = "Save &As..."
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(143, 6)
        '
        'RenameToolStripMenuItem
        '
        Me.RenameToolStripMenuItem.Name = "RenameToolStripMenuItem"
        Me.RenameToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.RenameToolStripMenuItem.Text = "&Rename"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(143, 6)
        '
        'CategoriseToolStripMenuItem
        '
        Me.CategoriseToolStripMenuItem.Image = My.Resources.Resources.CategoryIcon
        Me.CategoriseToolStripMenuItem.Name = "CategoriseToolStripMenuItem"
        Me.CategoriseToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.CategoriseToolStripMenuItem.Text = "&Categorise"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(143, 6)
        '
        'ViewDetailsToolStripMenuItem
        '
        Me.ViewDetailsToolStripMenuItem.Name = "ViewDetailsToolStripMenuItem"
        Me.ViewDetailsToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.ViewDetailsToolStripMenuItem.Text = "View Details..."
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(96, 96)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'btnRemoveCmd
        '
        Me.btnRemoveCmd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRemoveCmd.Location = New System.Drawing.Point(98, 359)
        Me.btnRemoveCmd.MaximumSize = New System.Drawing.Size(9999, 32)
        Me.btnRemoveCmd.MinimumSize = New System.Drawing.Size(0, 32)
        Me.btnRemoveCmd.Name = "btnRemoveCmd"
        Me.btnRemoveCmd.Size = New System.Drawing.Size(85, 32)
        Me.btnRemoveCmd.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.RegularCustomWidth
        Me.btnRemoveCmd.TabIndex = 6
        Me.btnRemoveCmd.Text = ""
        '
        'FensalixFileViewMode1
        '
        Me.FensalixFileViewMode1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FensalixFileViewMode1.Location = New System.Drawing.Point(3, 3)
        Me.FensalixFileViewMode1.Name = "FensalixFileViewMode1"
        Me.FensalixFileViewMode1.SelectedFileViewMode = EvlaVan.TorbeRel.VallaDor.FileViewMode.Thumbnail
        Me.FensalixFileViewMode1.Size = New System.Drawing.Size(216, 31)
        Me.FensalixFileViewMode1.TabIndex = 7
        '
        'btnAddCmd
        '
        Me.btnAddCmd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAddCmd.ButtonStyle = Janus.Windows.EditControls.ButtonStyle.ThinButtons
        Me.btnAddCmd.Location = New System.Drawing.Point(3, 359)
        Me.btnAddCmd.Name = "btnAddCmd"
        Me.btnAddCmd.Size = New System.Drawing.Size(91, 32)
        Me.btnAddCmd.TabIndex = 8
        Me.btnAddCmd.Text = ""
        '
        'lblCategory
        '
        Me.lblCategory.AutoSize = True
        Me.lblCategory.Location = New System.Drawing.Point(3, 37)
        Me.lblCategory.Name = "lblCategory"
        Me.lblCategory.Size = New System.Drawing.Size(56, 13)
        Me.lblCategory.TabIndex = 9
        Me.lblCategory.Text = "Category:"
        '
        'cboCategory
        '
        Me.cboCategory.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboCategory.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboCategory.Location = New System.Drawing.Point(66, 36)
        Me.cboCategory.Name = "cboCategory"
        Me.cboCategory.Size = New System.Drawing.Size(150, 21)
        Me.cboCategory.TabIndex = 10
        '
        'FENSALIXAttachmentContextPanel
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.cboCategory)
        Me.Controls.Add(Me.lblCategory)
        Me.Controls.Add(Me.btnAddCmd)
        Me.Controls.Add(Me.FensalixFileViewMode1)
        Me.Controls.Add(Me.btnRemoveCmd)
        Me.Controls.Add(Me.ListViewAttachments)
        Me.Name = "FENSALIXAttachmentContextPanel"
        Me.Size = New System.Drawing.Size(222, 397)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnRemoveCmd As EvlaVan.TorbeRel.BrivaBex.CCCCommandButton
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RenameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FensalixFileViewMode1 As EvlaVan.TorbeRel.BrivaBex.FENSALIXFileViewMode
    Public WithEvents btnAddCmd As EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiCommandButtonWithDefault
    Friend WithEvents PasteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents ListViewAttachments As System.Windows.Forms.ListView
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CategoriseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblCategory As System.Windows.Forms.Label
    Friend WithEvents cboCategory As EvlaVan.TorbeRel.BrivaBex.FENSALIXComboBox
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ViewDetailsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
