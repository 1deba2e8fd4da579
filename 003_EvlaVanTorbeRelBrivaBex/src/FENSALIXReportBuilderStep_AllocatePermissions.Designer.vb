Imports System.ComponentModel


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXReportBuilderStep_AllocatePermissions
  Inherits FENSALIXBaseReportBuilderWizardStep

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
    Me.lblPermissionGroup = New System.Windows.Forms.Label()
    Me.lblReportPermissions = New System.Windows.Forms.Label()
    Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
    Me.Panel4 = New System.Windows.Forms.Panel()
    Me.grdPermissionsEdit = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
    Me.lblPermissionsEdit = New System.Windows.Forms.Label()
    Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
    Me.AllocateUnallocatePermissionsEdit = New EvlaVan.TorbeRel.BrivaBex.FENSALIXAllocateUnallocate()
    Me.Panel1 = New System.Windows.Forms.Panel()
    Me.grdPermissionsOpen = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
    Me.Panel3 = New System.Windows.Forms.Panel()
    Me.grdReportPermissionsOpen2 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
    Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
    Me.AllocateUnallocatePermissionsOpen = New EvlaVan.TorbeRel.BrivaBex.FENSALIXAllocateUnallocate()
    Me.Panel2 = New System.Windows.Forms.Panel()
    Me.grdReportPermissionsEdit2 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
    Me.lblReportPermissionsEdit = New System.Windows.Forms.Label()
    Me.fldCategories = New EvlaVan.TorbeRel.BrivaBex.CCCField()
    Me.fldReportName = New EvlaVan.TorbeRel.BrivaBex.CCCField()
    Me.fldReportTooltip = New EvlaVan.TorbeRel.BrivaBex.CCCField()
    Me.fldIsFixed = New EvlaVan.TorbeRel.BrivaBex.CCCField()
    Me.fldIsSample = New EvlaVan.TorbeRel.BrivaBex.CCCField()
    Me.TableLayoutPanel1.SuspendLayout()
    Me.Panel4.SuspendLayout()
    Me.FlowLayoutPanel2.SuspendLayout()
    Me.Panel1.SuspendLayout()
    Me.Panel3.SuspendLayout()
    Me.FlowLayoutPanel1.SuspendLayout()
    Me.Panel2.SuspendLayout()
    Me.SuspendLayout()
    '
    'lblPermissionGroup
    '
    Me.lblPermissionGroup.AutoSize = True
    Me.lblPermissionGroup.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblPermissionGroup.Location = New System.Drawing.Point(3, 0)
    Me.lblPermissionGroup.Name = "lblPermissionGroup"
    Me.lblPermissionGroup.Size = New System.Drawing.Size(138, 13)
    Me.lblPermissionGroup.TabIndex = 0
    Me.lblPermissionGroup.Text = "Available Permissions (Run)"
    '
    'lblReportPermissions
    '
    Me.lblReportPermissions.AutoSize = True
    Me.lblReportPermissions.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblReportPermissions.Location = New System.Drawing.Point(3, 0)
    Me.lblReportPermissions.Name = "lblReportPermissions"
    Me.lblReportPermissions.Size = New System.Drawing.Size(175, 13)
    Me.lblReportPermissions.TabIndex = 0
    Me.lblReportPermissions.Text = "Allocated Report Permissions (Run)"
    '
    'TableLayoutPanel1
    '
    Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.TableLayoutPanel1.ColumnCount = 3
    Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
    Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
    Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
    Me.TableLayoutPanel1.Controls.Add(Me.Panel4, 0, 1)
    Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel2, 1, 1)
    Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 0)
    Me.TableLayoutPanel1.Controls.Add(Me.Panel3, 2, 0)
    Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel1, 1, 0)
    Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 2, 1)
    Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 104)
    Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
    Me.TableLayoutPanel1.RowCount = 2
    Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
    Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
    Me.TableLayoutPanel1.Size = New System.Drawing.Size(693, 284)
    Me.TableLayoutPanel1.TabIndex = 7
    '
    'Panel4
    '
    Me.Panel4.Controls.Add(Me.grdPermissionsEdit)
    Me.Panel4.Controls.Add(Me.lblPermissionsEdit)
    Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
    Me.Panel4.Location = New System.Drawing.Point(3, 145)
    Me.Panel4.Name = "Panel4"
    Me.Panel4.Size = New System.Drawing.Size(324, 136)
    Me.Panel4.TabIndex = 12
    '
    'grdPermissionsEdit
    '
    Me.grdPermissionsEdit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.grdPermissionsEdit.BackColor = System.Drawing.Color.Transparent
    Me.grdPermissionsEdit.Location = New System.Drawing.Point(6, 16)
    Me.grdPermissionsEdit.Name = "grdPermissionsEdit"
    Me.grdPermissionsEdit.ShowButtonsPanel = False
    Me.grdPermissionsEdit.Size = New System.Drawing.Size(314, 118)
    Me.grdPermissionsEdit.SizeColumnstoFitGrid = True
    Me.grdPermissionsEdit.TabIndex = 2
    Me.grdPermissionsEdit.ViewDetailsCommand.IsVisible = False
    Me.grdPermissionsEdit.SearchPanelType = EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid.SearchPanelMode.ModeSearch
    '
    'lblPermissionsEdit
    '
    Me.lblPermissionsEdit.AutoSize = True
    Me.lblPermissionsEdit.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblPermissionsEdit.Location = New System.Drawing.Point(3, 0)
    Me.lblPermissionsEdit.Name = "lblPermissionsEdit"
    Me.lblPermissionsEdit.Size = New System.Drawing.Size(137, 13)
    Me.lblPermissionsEdit.TabIndex = 0
    Me.lblPermissionsEdit.Text = "Available Permissions (Edit)"
    '
    'FlowLayoutPanel2
    '
    Me.FlowLayoutPanel2.AutoSize = True
    Me.FlowLayoutPanel2.Controls.Add(Me.AllocateUnallocatePermissionsEdit)
    Me.FlowLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
    Me.FlowLayoutPanel2.Location = New System.Drawing.Point(330, 180)
    Me.FlowLayoutPanel2.Margin = New System.Windows.Forms.Padding(0, 38, 0, 0)
    Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
    Me.FlowLayoutPanel2.Size = New System.Drawing.Size(32, 104)
    Me.FlowLayoutPanel2.TabIndex = 13
    '
    'AllocateUnallocatePermissionsEdit
    '
    Me.AllocateUnallocatePermissionsEdit.Anchor = System.Windows.Forms.AnchorStyles.None
    Me.AllocateUnallocatePermissionsEdit.BackColor = System.Drawing.Color.Transparent
    Me.AllocateUnallocatePermissionsEdit.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.AllocateUnallocatePermissionsEdit.Location = New System.Drawing.Point(3, 3)
    Me.AllocateUnallocatePermissionsEdit.MaximumSize = New System.Drawing.Size(26, 52)
    Me.AllocateUnallocatePermissionsEdit.MinimumSize = New System.Drawing.Size(26, 52)
    Me.AllocateUnallocatePermissionsEdit.Name = "AllocateUnallocatePermissionsEdit"
    Me.AllocateUnallocatePermissionsEdit.Size = New System.Drawing.Size(26, 52)
    Me.AllocateUnallocatePermissionsEdit.TabIndex = 0
    '
    'Panel1
    '
    Me.Panel1.Controls.Add(Me.grdPermissionsOpen)
    Me.Panel1.Controls.Add(Me.lblPermissionGroup)
    Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.Panel1.Location = New System.Drawing.Point(3, 3)
    Me.Panel1.Name = "Panel1"
    Me.Panel1.Size = New System.Drawing.Size(324, 136)
    Me.Panel1.TabIndex = 0
    '
    'grdPermissionsOpen
    '
    Me.grdPermissionsOpen.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.grdPermissionsOpen.BackColor = System.Drawing.Color.Transparent
    Me.grdPermissionsOpen.Location = New System.Drawing.Point(4, 16)
    Me.grdPermissionsOpen.Name = "grdPermissionsOpen"
    Me.grdPermissionsOpen.ShowButtonsPanel = False
    Me.grdPermissionsOpen.Size = New System.Drawing.Size(316, 117)
    Me.grdPermissionsOpen.SizeColumnstoFitGrid = True
    Me.grdPermissionsOpen.TabIndex = 2
    Me.grdPermissionsOpen.ViewDetailsCommand.IsVisible = False
    Me.grdPermissionsOpen.SearchPanelType = EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid.SearchPanelMode.ModeSearch
    '
    'Panel3
    '
    Me.Panel3.Controls.Add(Me.grdReportPermissionsOpen2)
    Me.Panel3.Controls.Add(Me.lblReportPermissions)
    Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
    Me.Panel3.Location = New System.Drawing.Point(365, 3)
    Me.Panel3.Name = "Panel3"
    Me.Panel3.Size = New System.Drawing.Size(325, 136)
    Me.Panel3.TabIndex = 2
    '
    'grdReportPermissionsOpen2
    '
    Me.grdReportPermissionsOpen2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.grdReportPermissionsOpen2.BackColor = System.Drawing.Color.Transparent
    Me.grdReportPermissionsOpen2.BulkUpdatesCommand.IsEnabled = False
    Me.grdReportPermissionsOpen2.BulkUpdatesCommand.IsVisible = False
    Me.grdReportPermissionsOpen2.DeleteCommand.IsEnabled = False
    Me.grdReportPermissionsOpen2.DeleteCommand.IsVisible = False
    Me.grdReportPermissionsOpen2.DisplayDataSourceOptionsCommand.IsEnabled = False
    Me.grdReportPermissionsOpen2.DisplayDataSourceOptionsCommand.IsVisible = False
    Me.grdReportPermissionsOpen2.ExportToExcelCommand.IsEnabled = False
    Me.grdReportPermissionsOpen2.ExportToExcelCommand.IsVisible = False
    Me.grdReportPermissionsOpen2.Location = New System.Drawing.Point(0, 16)
    Me.grdReportPermissionsOpen2.Name = "grdReportPermissionsOpen2"
    Me.grdReportPermissionsOpen2.NewRecordCommand.IsEnabled = False
    Me.grdReportPermissionsOpen2.NewRecordCommand.IsVisible = False
    Me.grdReportPermissionsOpen2.ShowButtonsPanel = False
    Me.grdReportPermissionsOpen2.Size = New System.Drawing.Size(322, 119)
    Me.grdReportPermissionsOpen2.SizeColumnstoFitGrid = True
    Me.grdReportPermissionsOpen2.TabIndex = 2
    Me.grdReportPermissionsOpen2.ViewSettingsCommand.AllowChangeColumns = False
    Me.grdReportPermissionsOpen2.ViewSettingsCommand.AllowConditionalFormatting = False
    Me.grdReportPermissionsOpen2.ViewSettingsCommand.AllowFiltering = False
    Me.grdReportPermissionsOpen2.ViewSettingsCommand.AllowLinkedDataSourceColumns = False
    Me.grdReportPermissionsOpen2.ViewSettingsCommand.AllowSavingLoadingViews = False
    Me.grdReportPermissionsOpen2.ViewSettingsCommand.AllowSettingsRestoreDefault = False
    Me.grdReportPermissionsOpen2.ViewSettingsCommand.AllowSorting = False
    Me.grdReportPermissionsOpen2.ViewSettingsCommand.IsEnabled = False
    Me.grdReportPermissionsOpen2.ViewSettingsCommand.IsVisible = False
    Me.grdReportPermissionsOpen2.ViewSettingsCommand.SelectingViewsIsEnabled = False
    '
    'FlowLayoutPanel1
    '
    Me.FlowLayoutPanel1.AutoSize = True
    Me.FlowLayoutPanel1.Controls.Add(Me.AllocateUnallocatePermissionsOpen)
    Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.FlowLayoutPanel1.Location = New System.Drawing.Point(330, 38)
    Me.FlowLayoutPanel1.Margin = New System.Windows.Forms.Padding(0, 38, 0, 0)
    Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
    Me.FlowLayoutPanel1.Size = New System.Drawing.Size(32, 104)
    Me.FlowLayoutPanel1.TabIndex = 10
    '
    'AllocateUnallocatePermissionsOpen
    '
    Me.AllocateUnallocatePermissionsOpen.Anchor = System.Windows.Forms.AnchorStyles.None
    Me.AllocateUnallocatePermissionsOpen.BackColor = System.Drawing.Color.Transparent
    Me.AllocateUnallocatePermissionsOpen.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.AllocateUnallocatePermissionsOpen.Location = New System.Drawing.Point(3, 3)
    Me.AllocateUnallocatePermissionsOpen.MaximumSize = New System.Drawing.Size(26, 52)
    Me.AllocateUnallocatePermissionsOpen.MinimumSize = New System.Drawing.Size(26, 52)
    Me.AllocateUnallocatePermissionsOpen.Name = "AllocateUnallocatePermissionsOpen"
    Me.AllocateUnallocatePermissionsOpen.Size = New System.Drawing.Size(26, 52)
    Me.AllocateUnallocatePermissionsOpen.TabIndex = 0
    '
    'Panel2
    '
    Me.Panel2.Controls.Add(Me.grdReportPermissionsEdit2)
    Me.Panel2.Controls.Add(Me.lblReportPermissionsEdit)
    Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
    Me.Panel2.Location = New System.Drawing.Point(365, 145)
    Me.Panel2.Name = "Panel2"
    Me.Panel2.Size = New System.Drawing.Size(325, 136)
    Me.Panel2.TabIndex = 11
    '
    'grdReportPermissionsEdit2
    '
    Me.grdReportPermissionsEdit2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.grdReportPermissionsEdit2.BackColor = System.Drawing.Color.Transparent
    Me.grdReportPermissionsEdit2.BulkUpdatesCommand.IsEnabled = False
    Me.grdReportPermissionsEdit2.BulkUpdatesCommand.IsVisible = False
    Me.grdReportPermissionsEdit2.DeleteCommand.IsEnabled = False
    Me.grdReportPermissionsEdit2.DeleteCommand.IsVisible = False
    Me.grdReportPermissionsEdit2.DisplayDataSourceOptionsCommand.IsEnabled = False
    Me.grdReportPermissionsEdit2.DisplayDataSourceOptionsCommand.IsVisible = False
    Me.grdReportPermissionsEdit2.ExportToExcelCommand.IsEnabled = False
    Me.grdReportPermissionsEdit2.ExportToExcelCommand.IsVisible = False
    Me.grdReportPermissionsEdit2.Location = New System.Drawing.Point(0, 16)
    Me.grdReportPermissionsEdit2.Name = "grdReportPermissionsEdit2"
    Me.grdReportPermissionsEdit2.NewRecordCommand.IsEnabled = False
    Me.grdReportPermissionsEdit2.NewRecordCommand.IsVisible = False
    Me.grdReportPermissionsEdit2.ShowButtonsPanel = False
    Me.grdReportPermissionsEdit2.Size = New System.Drawing.Size(322, 120)
    Me.grdReportPermissionsEdit2.SizeColumnstoFitGrid = True
    Me.grdReportPermissionsEdit2.TabIndex = 3
    Me.grdReportPermissionsEdit2.ViewSettingsCommand.AllowChangeColumns = False
    Me.grdReportPermissionsEdit2.ViewSettingsCommand.AllowConditionalFormatting = False
    Me.grdReportPermissionsEdit2.ViewSettingsCommand.AllowFiltering = False
    Me.grdReportPermissionsEdit2.ViewSettingsCommand.AllowLinkedDataSourceColumns = False
    Me.grdReportPermissionsEdit2.ViewSettingsCommand.AllowSavingLoadingViews = False
    Me.grdReportPermissionsEdit2.ViewSettingsCommand.AllowSettingsRestoreDefault = False
    Me.grdReportPermissionsEdit2.ViewSettingsCommand.AllowSorting = False
    Me.grdReportPermissionsEdit2.ViewSettingsCommand.IsEnabled = False
    Me.grdReportPermissionsEdit2.ViewSettingsCommand.IsVisible = False
    Me.grdReportPermissionsEdit2.ViewSettingsCommand.SelectingViewsIsEnabled = False
    '
    'lblReportPermissionsEdit
    '
    Me.lblReportPermissionsEdit.AutoSize = True
    Me.lblReportPermissionsEdit.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblReportPermissionsEdit.Location = New System.Drawing.Point(3, 0)
    Me.lblReportPermissionsEdit.Name = "lblReportPermissionsEdit"
    Me.lblReportPermissionsEdit.Size = New System.Drawing.Size(174, 13)
    Me.lblReportPermissionsEdit.TabIndex = 0
    Me.lblReportPermissionsEdit.Text = "Allocated Report Permissions (Edit)"
    '
    'fldCategories
    '
    Me.fldCategories.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.fldCategories.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.fldCategories.LabelWidth = 104
    Me.fldCategories.Location = New System.Drawing.Point(11, 77)
    Me.fldCategories.Name = "fldCategories"
    Me.fldCategories.Size = New System.Drawing.Size(493, 21)
    Me.fldCategories.TabIndex = 6
    '
    'fldReportName
    '
    Me.fldReportName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.fldReportName.AutoWidth = False
    Me.fldReportName.CustomDataControlTooltipTextShowIcon = True
    Me.fldReportName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.fldReportName.IsRequiredFieldOverride = True
    Me.fldReportName.LabelWidth = 104
    Me.fldReportName.Location = New System.Drawing.Point(11, 8)
    Me.fldReportName.Name = "fldReportName"
    Me.fldReportName.Size = New System.Drawing.Size(677, 21)
    Me.fldReportName.TabIndex = 11
    '
    'fldReportTooltip
    '
    Me.fldReportTooltip.AllowMultiLine = True
    Me.fldReportTooltip.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.fldReportTooltip.AutoHeight = False
    Me.fldReportTooltip.AutoWidth = False
    Me.fldReportTooltip.CustomDataControlTooltipTextShowIcon = True
    Me.fldReportTooltip.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.fldReportTooltip.LabelWidth = 104
    Me.fldReportTooltip.Location = New System.Drawing.Point(11, 33)
    Me.fldReportTooltip.Name = "fldReportTooltip"
    Me.fldReportTooltip.Size = New System.Drawing.Size(677, 40)
    Me.fldReportTooltip.TabIndex = 12
    '
    'fldIsFixed
    '
    Me.fldIsFixed.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.fldIsFixed.CustomDataControlTooltipTextShowIcon = True
    Me.fldIsFixed.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.fldIsFixed.LabelWidth = 80
    Me.fldIsFixed.Location = New System.Drawing.Point(3, 398)
    Me.fldIsFixed.Name = "fldIsFixed"
    Me.fldIsFixed.Size = New System.Drawing.Size(115, 21)
    Me.fldIsFixed.TabIndex = 13
    '
    'fldIsSample
    '
    Me.fldIsSample.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.fldIsSample.CustomDataControlTooltipTextShowIcon = True
    Me.fldIsSample.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.fldIsSample.LabelWidth = 80
    Me.fldIsSample.Location = New System.Drawing.Point(124, 398)
    Me.fldIsSample.Name = "fldIsSample"
    Me.fldIsSample.Size = New System.Drawing.Size(116, 21)
    Me.fldIsSample.TabIndex = 14
    '
    'FENSALIXReportBuilderStep_AllocatePermissions
    '
    Me.Controls.Add(Me.fldIsSample)
    Me.Controls.Add(Me.fldIsFixed)
    Me.Controls.Add(Me.fldReportTooltip)
    Me.Controls.Add(Me.fldReportName)
    Me.Controls.Add(Me.fldCategories)
    Me.Controls.Add(Me.TableLayoutPanel1)
    Me.Name = "FENSALIXReportBuilderStep_AllocatePermissions"
    Me.Padding = New System.Windows.Forms.Padding(5)
    Me.Size = New System.Drawing.Size(699, 427)
    Me.StepDescription = "Give the Report a name and optionally add a descriptive tooltip. Also assign per" &
    "missions and categories"
    Me.StepName = "Report Name and Permissions"
    Me.TableLayoutPanel1.ResumeLayout(False)
    Me.TableLayoutPanel1.PerformLayout()
    Me.Panel4.ResumeLayout(False)
    Me.Panel4.PerformLayout()
    Me.FlowLayoutPanel2.ResumeLayout(False)
    Me.Panel1.ResumeLayout(False)
    Me.Panel1.PerformLayout()
    Me.Panel3.ResumeLayout(False)
    Me.Panel3.PerformLayout()
    Me.FlowLayoutPanel1.ResumeLayout(False)
    Me.Panel2.ResumeLayout(False)
    Me.Panel2.PerformLayout()
    Me.ResumeLayout(False)

  End Sub
  Protected WithEvents lblPermissionGroup As System.Windows.Forms.Label
  Protected WithEvents lblReportPermissions As System.Windows.Forms.Label
  Protected WithEvents TableLayoutPanel1 As TableLayoutPanel
  Protected WithEvents Panel1 As Panel
  Protected WithEvents Panel3 As Panel
  Protected WithEvents fldCategories As FENSALIXField
  Protected WithEvents Panel4 As Panel
  Protected WithEvents lblPermissionsEdit As Label
  Protected WithEvents Panel2 As Panel
  Protected WithEvents lblReportPermissionsEdit As Label
  Protected WithEvents FlowLayoutPanel2 As FlowLayoutPanel
  Protected WithEvents FlowLayoutPanel1 As FlowLayoutPanel
  Protected WithEvents fldReportName As FENSALIXField
  Protected WithEvents fldReportTooltip As FENSALIXField
  Protected WithEvents fldIsFixed As FENSALIXField
  Protected WithEvents fldIsSample As FENSALIXField
  Public WithEvents grdReportPermissionsOpen2 As FENSALIXWinDataGrid
  Public WithEvents grdReportPermissionsEdit2 As FENSALIXWinDataGrid
  Public WithEvents AllocateUnallocatePermissionsEdit As FENSALIXAllocateUnallocate
  Public WithEvents AllocateUnallocatePermissionsOpen As FENSALIXAllocateUnallocate
  Public WithEvents grdPermissionsOpen As FENSALIXWinDataGrid
  Public WithEvents grdPermissionsEdit As FENSALIXWinDataGrid
End Class
