<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXFileManager
    Inherits CCCbaseForm

    'Form overrides dispose to clean up the component list.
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
        Me.grdFiles = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.btnCancel = New Janus.Windows.EditControls.UIButton()
        Me.btnOK = New Janus.Windows.EditControls.UIButton()
        Me.btnCmdOpen = New EvlaVan.TorbeRel.BrivaBex.CCCCommandButton()
        Me.chkMyAddedFiles = New Janus.Windows.EditControls.UICheckBox()
        Me.lblShow = New System.Windows.Forms.Label()
        Me.pnlFiles = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlFilterOptions = New System.Windows.Forms.Panel()
        Me.grpShow = New System.Windows.Forms.GroupBox()
        Me.optShowUserAddedFiles = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optShowSystemFiles = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optShowAllFiles = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optShowLibraryFiles = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.pnlGridFiles = New System.Windows.Forms.Panel()
        Me.btnAddCmd = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiCommandButtonWithDefault(Me.components)
        Me.pnlFiles.SuspendLayout()
        Me.pnlFilterOptions.SuspendLayout()
        Me.grpShow.SuspendLayout()
        Me.pnlGridFiles.SuspendLayout()
        Me.SuspendLayout()
        '
        'grdFiles
        '
        Me.grdFiles.AllowDefaultViews = EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions.True
        Me.grdFiles.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdFiles.BackColor = System.Drawing.Color.Transparent
        Me.grdFiles.BulkUpdatesCommand.IsEnabled = False
        Me.grdFiles.BulkUpdatesCommand.IsVisible = False
        Me.grdFiles.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdFiles.Location = New System.Drawing.Point(3, 3)
        Me.grdFiles.Name = "grdFiles"
        Me.grdFiles.NewRecordCommand.DataEntryFormName = ""
        Me.grdFiles.Size = New System.Drawing.Size(830, 457)
        Me.grdFiles.SizeColumnstoFitGrid = True
        Me.grdFiles.TabIndex = 1
        Me.grdFiles.ViewDetailsCommand.DataEntryFormName = ""
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(737, 425)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 32)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.ToolTipText = "Discard any selection made and close the form."
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(635, 425)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 32)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "&OK"
        Me.btnOK.ToolTipText = "Attach current selection to message and close the form."
        '
        'btnCmdOpen
        '
        Me.btnCmdOpen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCmdOpen.Location = New System.Drawing.Point(253, 425)
        Me.btnCmdOpen.Name = "btnCmdOpen"
        Me.btnCmdOpen.Size = New System.Drawing.Size(96, 32)
        Me.btnCmdOpen.TabIndex = 2
        Me.btnCmdOpen.Text = ""
        '
        'chkMyAddedFiles
        '
        Me.chkMyAddedFiles.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkMyAddedFiles.Location = New System.Drawing.Point(685, 15)
        Me.chkMyAddedFiles.Name = "chkMyAddedFiles"
        Me.chkMyAddedFiles.Size = New System.Drawing.Size(148, 23)
        Me.chkMyAddedFiles.TabIndex = 1
        Me.chkMyAddedFiles.Text = "Only Show My Added Files"
        '
        'lblShow
        '
        Me.lblShow.AutoSize = True
        Me.lblShow.Location = New System.Drawing.Point(6, 17)
        Me.lblShow.Name = "lblShow"
        Me.lblShow.Size = New System.Drawing.Size(37, 13)
        Me.lblShow.TabIndex = 0
        Me.lblShow.Text = "Show:"
        '
        'pnlFiles
        '
        Me.pnlFiles.ColumnCount = 1
        Me.pnlFiles.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnlFiles.Controls.Add(Me.pnlFilterOptions, 0, 0)
        Me.pnlFiles.Controls.Add(Me.pnlGridFiles, 0, 1)
        Me.pnlFiles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFiles.Location = New System.Drawing.Point(3, 3)
        Me.pnlFiles.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlFiles.Name = "pnlFiles"
        Me.pnlFiles.RowCount = 2
        Me.pnlFiles.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.pnlFiles.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnlFiles.Size = New System.Drawing.Size(836, 510)
        Me.pnlFiles.TabIndex = 0
        '
        'pnlFilterOptions
        '
        Me.pnlFilterOptions.AutoSize = True
        Me.pnlFilterOptions.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlFilterOptions.Controls.Add(Me.grpShow)
        Me.pnlFilterOptions.Controls.Add(Me.chkMyAddedFiles)
        Me.pnlFilterOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFilterOptions.Location = New System.Drawing.Point(0, 0)
        Me.pnlFilterOptions.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlFilterOptions.Name = "pnlFilterOptions"
        Me.pnlFilterOptions.Size = New System.Drawing.Size(836, 47)
        Me.pnlFilterOptions.TabIndex = 0
        '
        'grpShow
        '
        Me.grpShow.Controls.Add(Me.optShowUserAddedFiles)
        Me.grpShow.Controls.Add(Me.optShowSystemFiles)
        Me.grpShow.Controls.Add(Me.lblShow)
        Me.grpShow.Controls.Add(Me.optShowAllFiles)
        Me.grpShow.Controls.Add(Me.optShowLibraryFiles)
        Me.grpShow.Location = New System.Drawing.Point(3, 3)
        Me.grpShow.Name = "grpShow"
        Me.grpShow.Size = New System.Drawing.Size(417, 41)
        Me.grpShow.TabIndex = 0
        Me.grpShow.TabStop = False
        Me.grpShow.Text = "File Type"
        '
        'optShowUserAddedFiles
        '
        Me.optShowUserAddedFiles.Location = New System.Drawing.Point(138, 12)
        Me.optShowUserAddedFiles.Name = "optShowUserAddedFiles"
        Me.optShowUserAddedFiles.Size = New System.Drawing.Size(106, 23)
        Me.optShowUserAddedFiles.TabIndex = 9
        Me.optShowUserAddedFiles.Text = "User Added Files"
        '
        'optShowSystemFiles
        '
        Me.optShowSystemFiles.Location = New System.Drawing.Point(250, 12)
        Me.optShowSystemFiles.Name = "optShowSystemFiles"
        Me.optShowSystemFiles.Size = New System.Drawing.Size(82, 23)
        Me.optShowSystemFiles.TabIndex = 8
        Me.optShowSystemFiles.Text = "System Files"
        '
        'optShowAllFiles
        '
        Me.optShowAllFiles.Location = New System.Drawing.Point(338, 12)
        Me.optShowAllFiles.Name = "optShowAllFiles"
        Me.optShowAllFiles.Size = New System.Drawing.Size(66, 23)
        Me.optShowAllFiles.TabIndex = 7
        Me.optShowAllFiles.Text = "All Files"
        '
        'optShowLibraryFiles
        '
        Me.optShowLibraryFiles.Checked = True
        Me.optShowLibraryFiles.Location = New System.Drawing.Point(49, 12)
        Me.optShowLibraryFiles.Name = "optShowLibraryFiles"
        Me.optShowLibraryFiles.Size = New System.Drawing.Size(83, 23)
        Me.optShowLibraryFiles.TabIndex = 6
        Me.optShowLibraryFiles.TabStop = True
        Me.optShowLibraryFiles.Text = "Library Files"
        '
        'pnlGridFiles
        '
        Me.pnlGridFiles.Controls.Add(Me.btnAddCmd)
        Me.pnlGridFiles.Controls.Add(Me.btnCancel)
        Me.pnlGridFiles.Controls.Add(Me.btnOK)
        Me.pnlGridFiles.Controls.Add(Me.btnCmdOpen)
        Me.pnlGridFiles.Controls.Add(Me.grdFiles)
        Me.pnlGridFiles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlGridFiles.Location = New System.Drawing.Point(0, 47)
        Me.pnlGridFiles.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlGridFiles.Name = "pnlGridFiles"
        Me.pnlGridFiles.Size = New System.Drawing.Size(836, 463)
        Me.pnlGridFiles.TabIndex = 1
        '
        'btnAddCmd
        '
        Me.btnAddCmd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAddCmd.ButtonStyle = Janus.Windows.EditControls.ButtonStyle.SplitButton
        Me.btnAddCmd.Location = New System.Drawing.Point(4, 425)
        Me.btnAddCmd.Name = "btnAddCmd"
        Me.btnAddCmd.Size = New System.Drawing.Size(96, 32)
        Me.btnAddCmd.TabIndex = 0
        Me.btnAddCmd.Text = ""
        '
        'FENSALIXFileManager
        '
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(842, 516)
        Me.ContextType = EvlaVan.TorbeRel.BrivaBex.ContextType.NoContext
        Me.Controls.Add(Me.pnlFiles)
        Me.MinimumSize = New System.Drawing.Size(575, 380)
        Me.Name = "FENSALIXFileManager"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.Text = "File Manager"
        Me.pnlFiles.ResumeLayout(False)
        Me.pnlFiles.PerformLayout()
        Me.pnlFilterOptions.ResumeLayout(False)
        Me.grpShow.ResumeLayout(False)
        Me.grpShow.PerformLayout()
        Me.pnlGridFiles.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents btnCancel As Janus.Windows.EditControls.UIButton
    Public WithEvents btnOK As Janus.Windows.EditControls.UIButton
    Public WithEvents btnCmdOpen As FENSALIXCommandButton
    Public WithEvents chkMyAddedFiles As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents lblShow As Label
    Public WithEvents btnAddCmd As FENSALIXMultiCommandButtonWithDefault
    Public WithEvents grdFiles As FENSALIXWinDataGrid
    Public WithEvents pnlFiles As TableLayoutPanel
    Public WithEvents pnlFilterOptions As Panel
    Public WithEvents pnlGridFiles As Panel
    Public WithEvents grpShow As GroupBox
    Public WithEvents optShowLibraryFiles As FENSALIXRadioButton
    Public WithEvents optShowSystemFiles As FENSALIXRadioButton
    Public WithEvents optShowAllFiles As FENSALIXRadioButton
    Public WithEvents optShowUserAddedFiles As FENSALIXRadioButton
End Class
