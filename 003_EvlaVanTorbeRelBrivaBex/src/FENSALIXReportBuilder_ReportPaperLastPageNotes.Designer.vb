Imports EvlaVan.TorbeRel.VallaDor

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXReportBuilder_ReportPaperLastPageNotes
    Inherits CCCbaseDetailsForm(Of FENSALIX_ReportRow, FENSALIXReportDataSet)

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
        Me.components = New System.ComponentModel.Container()
        Dim CboSystemValues_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim ComponentResourceManager As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXReportBuilder_ReportPaperLastPageNotes))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.txtLastPageNotes = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.lblLastPageNotes = New System.Windows.Forms.Label()
        Me.txtPreview = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.lblPreview = New System.Windows.Forms.Label()
        Me.cboSystemValues = New Janus.Windows.GridEX.EditControls.MultiColumnCombo()
        Me.btnAddData = New Janus.Windows.EditControls.UIButton()
        Me.lblSystemValue = New System.Windows.Forms.Label()
        Me.UiCommandManager1 = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.cmdAddWithFormat = New Janus.Windows.UI.CommandBars.UICommand("cmdAddWithFormat")
        Me.AddDataContextMenu = New Janus.Windows.UI.CommandBars.UIContextMenu()
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.cmdAddWithFormat1 = New Janus.Windows.UI.CommandBars.UICommand("cmdAddWithFormat")
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.cboSystemValues, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AddDataContextMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 386)
        Me.DetailsToolbar.Size = New System.Drawing.Size(680, 38)
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.SplitContainer1.Location = New System.Drawing.Point(6, 41)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtLastPageNotes)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblLastPageNotes)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtPreview)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblPreview)
        Me.SplitContainer1.Size = New System.Drawing.Size(674, 339)
        Me.SplitContainer1.SplitterDistance = 169
        Me.SplitContainer1.TabIndex = 1001
        '
        'txtLastPageNotes
        '
        Me.txtLastPageNotes.AcceptsReturn = True
        Me.txtLastPageNotes.AcceptsTab = True
        Me.txtLastPageNotes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtLastPageNotes.Location = New System.Drawing.Point(3, 23)
        Me.txtLastPageNotes.Multiline = True
        Me.txtLastPageNotes.Name = "txtLastPageNotes"
        Me.txtLastPageNotes.Size = New System.Drawing.Size(668, 143)
        Me.txtLastPageNotes.TabIndex = 0
        '
        'lblLastPageNotes
        '
        Me.lblLastPageNotes.Location = New System.Drawing.Point(2, 6)
        Me.lblLastPageNotes.Name = "lblLastPageNotes"
        Me.lblLastPageNotes.Size = New System.Drawing.Size(261, 14)
        Me.lblLastPageNotes.TabIndex = 19
        Me.lblLastPageNotes.Text = "Notes to appear on last page of paper report"
        '
        'txtPreview
        '
        Me.txtPreview.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtPreview.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txtPreview.Location = New System.Drawing.Point(3, 23)
        Me.txtPreview.Multiline = True
        Me.txtPreview.Name = "txtPreview"
        Me.txtPreview.ReadOnly = True
        Me.txtPreview.Size = New System.Drawing.Size(668, 140)
        Me.txtPreview.TabIndex = 0
        '
        'lblPreview
        '
        Me.lblPreview.Location = New System.Drawing.Point(2, 3)
        Me.lblPreview.Name = "lblPreview"
        Me.lblPreview.Size = New System.Drawing.Size(174, 13)
        Me.lblPreview.TabIndex = 22
        Me.lblPreview.Text = "Sample Preview"
        '
        'cboSystemValues
        '
        Me.cboSystemValues.ComboStyle = Janus.Windows.GridEX.ComboStyle.DropDownList
        CboSystemValues_DesignTimeLayout.LayoutString = ComponentResourceManager.GetString("cboSystemValues_DesignTimeLayout.LayoutString")
        Me.cboSystemValues.DesignTimeLayout = CboSystemValues_DesignTimeLayout
        Me.cboSystemValues.DisplayMember = "SystemValueName"
        Me.cboSystemValues.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboSystemValues.Location = New System.Drawing.Point(116, 13)
        Me.cboSystemValues.Name = "cboSystemValues"
        Me.cboSystemValues.SelectedIndex = -1
        Me.cboSystemValues.SelectedItem = Nothing
        Me.cboSystemValues.Size = New System.Drawing.Size(235, 21)
        Me.cboSystemValues.TabIndex = 1003
        Me.cboSystemValues.ValueMember = "SystemValueID"
        '
        'btnAddData
        '
        Me.btnAddData.ButtonStyle = Janus.Windows.EditControls.ButtonStyle.SplitButton
        Me.btnAddData.Location = New System.Drawing.Point(357, 7)
        Me.btnAddData.Name = "btnAddData"
        Me.btnAddData.Size = New System.Drawing.Size(54, 32)
        Me.btnAddData.TabIndex = 1004
        Me.btnAddData.Text = "Add"
        Me.btnAddData.ToolTipText = "Add selected system data value to footer notes"
        '
        'lblSystemValue
        '
        Me.lblSystemValue.AutoSize = True
        Me.lblSystemValue.Location = New System.Drawing.Point(8, 17)
        Me.lblSystemValue.Name = "lblSystemValue"
        Me.lblSystemValue.Size = New System.Drawing.Size(102, 13)
        Me.lblSystemValue.TabIndex = 1002
        Me.lblSystemValue.Text = "System Data Values"
        '
        'UiCommandManager1
        '
        Me.UiCommandManager1.BottomRebar = Me.BottomRebar1
        Me.UiCommandManager1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdAddWithFormat})
        Me.UiCommandManager1.ContainerControl = Me
        Me.UiCommandManager1.ContextMenus.AddRange(New Janus.Windows.UI.CommandBars.UIContextMenu() {Me.AddDataContextMenu})
        Me.UiCommandManager1.EditContextMenu.Key = ""
        Me.UiCommandManager1.Id = New System.Guid("013ef190-94ea-4719-b156-458b85c58da5")
        Me.UiCommandManager1.LeftRebar = Me.LeftRebar1
        Me.UiCommandManager1.RightRebar = Me.RightRebar1
        Me.UiCommandManager1.TopRebar = Me.TopRebar1
        '
        'BottomRebar1
        '
        Me.BottomRebar1.CommandManager = Me.UiCommandManager1
        Me.BottomRebar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomRebar1.Location = New System.Drawing.Point(0, 0)
        Me.BottomRebar1.Name = "BottomRebar1"
        Me.BottomRebar1.Size = New System.Drawing.Size(0, 0)
        '
        'cmdAddWithFormat
        '
        Me.cmdAddWithFormat.Key = "cmdAddWithFormat"
        Me.cmdAddWithFormat.Name = "cmdAddWithFormat"
        Me.cmdAddWithFormat.Text = "Add With Format"
        '
        'AddDataContextMenu
        '
        Me.AddDataContextMenu.CommandManager = Me.UiCommandManager1
        Me.AddDataContextMenu.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdAddWithFormat1})
        Me.AddDataContextMenu.Key = "ContextMenu1"
        '
        'LeftRebar1
        '
        Me.LeftRebar1.CommandManager = Me.UiCommandManager1
        Me.LeftRebar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftRebar1.Location = New System.Drawing.Point(0, 0)
        Me.LeftRebar1.Name = "LeftRebar1"
        Me.LeftRebar1.Size = New System.Drawing.Size(0, 0)
        '
        'RightRebar1
        '
        Me.RightRebar1.CommandManager = Me.UiCommandManager1
        Me.RightRebar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightRebar1.Location = New System.Drawing.Point(0, 0)
        Me.RightRebar1.Name = "RightRebar1"
        Me.RightRebar1.Size = New System.Drawing.Size(0, 0)
        '
        'TopRebar1
        '
        Me.TopRebar1.CommandManager = Me.UiCommandManager1
        Me.TopRebar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopRebar1.Location = New System.Drawing.Point(3, 3)
        Me.TopRebar1.Name = "TopRebar1"
        Me.TopRebar1.Size = New System.Drawing.Size(680, 0)
        '
        'cmdAddWithFormat1
        '
        Me.cmdAddWithFormat1.Key = "cmdAddWithFormat"
        Me.cmdAddWithFormat1.Name = "cmdAddWithFormat1"
        '
        'AddAnotherCommand
        '
        Me.AddAnotherCommand.IsEnabled = False
        Me.AddAnotherCommand.IsVisible = False
        '
        'AllowFeatureUsageLogging
        '
        Me.AllowFeatureUsageLogging = False
        '
        'AuditDetailsCommand
        '
        Me.AuditDetailsCommand.IsEnabled = False
        Me.AuditDetailsCommand.IsVisible = False
        '
        'FENSALIXReportBuilder_ReportPaperLastPageNotes
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(686, 427)
        Me.ContextType = EvlaVan.TorbeRel.BrivaBex.ContextType.IgnoreMeImNotHere
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.cboSystemValues)
        Me.Controls.Add(Me.btnAddData)
        Me.Controls.Add(Me.lblSystemValue)
        Me.Controls.Add(Me.TopRebar1)
        Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.No
        Me.Name = "FENSALIXReportBuilder_ReportPaperLastPageNotes"
        Me.NextRecordCommand.IsEnabled = False
        Me.NextRecordCommand.IsVisible = False
        Me.PreviousRecordCommand.IsEnabled = False
        Me.PreviousRecordCommand.IsVisible = False
        Me.ShowDataSourceOptionsCommand.IsEnabled = False
        Me.ShowDataSourceOptionsCommand.IsVisible = False
        Me.ShowDetailsToolbar = True
        Me.SupportsNavigation = False
        Me.Text = "Add Notes to Paper Report"
        Me.Controls.SetChildIndex(Me.TopRebar1, 0)
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.lblSystemValue, 0)
        Me.Controls.SetChildIndex(Me.btnAddData, 0)
        Me.Controls.SetChildIndex(Me.cboSystemValues, 0)
        Me.Controls.SetChildIndex(Me.SplitContainer1, 0)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.cboSystemValues, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AddDataContextMenu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents txtLastPageNotes As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents lblLastPageNotes As System.Windows.Forms.Label
    Friend WithEvents txtPreview As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents lblPreview As System.Windows.Forms.Label
    Friend WithEvents cboSystemValues As Janus.Windows.GridEX.EditControls.MultiColumnCombo
    Friend WithEvents btnAddData As Janus.Windows.EditControls.UIButton
    Friend WithEvents lblSystemValue As System.Windows.Forms.Label
    Friend WithEvents UiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Public WithEvents AddDataContextMenu As Janus.Windows.UI.CommandBars.UIContextMenu
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents cmdAddWithFormat As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdAddWithFormat1 As Janus.Windows.UI.CommandBars.UICommand
End Class
