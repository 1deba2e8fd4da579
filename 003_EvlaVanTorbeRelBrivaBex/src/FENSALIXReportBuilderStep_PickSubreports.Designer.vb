<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXReportBuilderStep_PickSubreports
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXReportBuilderStep_PickSubreports))
        Me.lblSelectedScreens = New System.Windows.Forms.Label()
        Me.grdAvailableReport = New FENSALIXWinDataGrid()
        Me.grdSelectedReport = New FENSALIXWinDataGrid()
        Me.pnlSubReport = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.OrderSubReport = New FENSALIXUpDown()
        Me.pnlReportCommands = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblAvailableReports = New System.Windows.Forms.Label()
        Me.pnlAllocateCommands = New System.Windows.Forms.FlowLayoutPanel()
        Me.AllocateUnallocateReport = New FENSALIXAllocateUnallocate()
        Me.pnlSubReport.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.pnlReportCommands.SuspendLayout()
        Me.pnlAllocateCommands.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblSelectedScreens
        '
        Me.lblSelectedScreens.AutoSize = True
        Me.lblSelectedScreens.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSelectedScreens.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelectedScreens.Location = New System.Drawing.Point(357, 0)
        Me.lblSelectedScreens.Margin = New System.Windows.Forms.Padding(0)
        Me.lblSelectedScreens.Name = "lblSelectedScreens"
        Me.lblSelectedScreens.Size = New System.Drawing.Size(331, 22)
        Me.lblSelectedScreens.TabIndex = 44
        Me.lblSelectedScreens.Text = "Allocated Subreports"
        Me.lblSelectedScreens.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grdAvailableReport
        '
        Me.grdAvailableReport.BackColor = System.Drawing.Color.Transparent
        Me.grdAvailableReport.BulkUpdatesCommand.IsEnabled = False
        Me.grdAvailableReport.BulkUpdatesCommand.IsVisible = False
        Me.grdAvailableReport.DeleteCommand.IsEnabled = False
        Me.grdAvailableReport.DeleteCommand.IsVisible = False
        Me.grdAvailableReport.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdAvailableReport.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdAvailableReport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdAvailableReport.ExportToExcelCommand.IsEnabled = False
        Me.grdAvailableReport.ExportToExcelCommand.IsVisible = False
        Me.grdAvailableReport.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdAvailableReport.Location = New System.Drawing.Point(3, 25)
        Me.grdAvailableReport.Name = "grdAvailableReport"
        Me.grdAvailableReport.NewRecordCommand.DataEntryFormName = ""
        Me.grdAvailableReport.NewRecordCommand.IsEnabled = False
        Me.grdAvailableReport.NewRecordCommand.IsVisible = False
        Me.grdAvailableReport.ShowButtonsPanel = False
        Me.grdAvailableReport.Size = New System.Drawing.Size(325, 369)
        Me.grdAvailableReport.SizeColumnstoFitGrid = True
        Me.grdAvailableReport.TabIndex = 52
        Me.grdAvailableReport.ViewDetailsCommand.DataEntryFormName = ""
        Me.grdAvailableReport.ViewDetailsCommand.IsEnabled = False
        Me.grdAvailableReport.ViewDetailsCommand.IsVisible = False
        Me.grdAvailableReport.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdAvailableReport.ViewSettingsCommand.AllowConditionalFormatting = False
        Me.grdAvailableReport.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdAvailableReport.ViewSettingsCommand.AllowSettingsRestoreDefault = False
        Me.grdAvailableReport.ViewSettingsCommand.AllowSorting = False
        Me.grdAvailableReport.ViewSettingsCommand.IsEnabled = False
        Me.grdAvailableReport.ViewSettingsCommand.IsVisible = False
        '
        'grdSelectedReport
        '
        Me.grdSelectedReport.BackColor = System.Drawing.Color.Transparent
        Me.grdSelectedReport.BulkUpdatesCommand.IsEnabled = False
        Me.grdSelectedReport.BulkUpdatesCommand.IsVisible = False
        Me.grdSelectedReport.DeleteCommand.IsEnabled = False
        Me.grdSelectedReport.DeleteCommand.IsVisible = False
        Me.grdSelectedReport.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdSelectedReport.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdSelectedReport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdSelectedReport.ExportToExcelCommand.IsEnabled = False
        Me.grdSelectedReport.ExportToExcelCommand.IsVisible = False
        Me.grdSelectedReport.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdSelectedReport.Location = New System.Drawing.Point(360, 25)
        Me.grdSelectedReport.Name = "grdSelectedReport"
        Me.grdSelectedReport.NewRecordCommand.DataEntryFormName = ""
        Me.grdSelectedReport.NewRecordCommand.IsEnabled = False
        Me.grdSelectedReport.NewRecordCommand.IsVisible = False
        Me.grdSelectedReport.ShowButtonsPanel = False
        Me.grdSelectedReport.Size = New System.Drawing.Size(325, 369)
        Me.grdSelectedReport.SizeColumnstoFitGrid = True
        Me.grdSelectedReport.TabIndex = 59
        Me.grdSelectedReport.ViewDetailsCommand.DataEntryFormName = "FENSALIXReportBuilder_SubReportDetails"
        Me.grdSelectedReport.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdSelectedReport.ViewSettingsCommand.AllowConditionalFormatting = False
        Me.grdSelectedReport.ViewSettingsCommand.AllowFiltering = False
        Me.grdSelectedReport.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdSelectedReport.ViewSettingsCommand.AllowSettingsRestoreDefault = False
        Me.grdSelectedReport.ViewSettingsCommand.AllowSorting = False
        Me.grdSelectedReport.ViewSettingsCommand.IsEnabled = False
        Me.grdSelectedReport.ViewSettingsCommand.IsVisible = False
        '
        'pnlSubReport
        '
        Me.pnlSubReport.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlSubReport.ColumnCount = 4
        Me.pnlSubReport.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.pnlSubReport.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.pnlSubReport.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.pnlSubReport.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.pnlSubReport.Controls.Add(Me.FlowLayoutPanel1, 3, 1)
        Me.pnlSubReport.Controls.Add(Me.grdAvailableReport, 0, 1)
        Me.pnlSubReport.Controls.Add(Me.grdSelectedReport, 2, 1)
        Me.pnlSubReport.Controls.Add(Me.lblSelectedScreens, 2, 0)
        Me.pnlSubReport.Controls.Add(Me.pnlReportCommands, 0, 0)
        Me.pnlSubReport.Controls.Add(Me.pnlAllocateCommands, 1, 1)
        Me.pnlSubReport.Location = New System.Drawing.Point(3, 3)
        Me.pnlSubReport.Name = "pnlSubReport"
        Me.pnlSubReport.RowCount = 2
        Me.pnlSubReport.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.pnlSubReport.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnlSubReport.Size = New System.Drawing.Size(715, 397)
        Me.pnlSubReport.TabIndex = 60
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.Controls.Add(Me.OrderSubReport)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(688, 42)
        Me.FlowLayoutPanel1.Margin = New System.Windows.Forms.Padding(0, 20, 0, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(27, 355)
        Me.FlowLayoutPanel1.TabIndex = 64
        '
        'OrderSubReport
        '
        Me.OrderSubReport.BackColor = System.Drawing.Color.Transparent
        Me.OrderSubReport.Location = New System.Drawing.Point(0, 3)
        Me.OrderSubReport.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.OrderSubReport.MaximumSize = New System.Drawing.Size(26, 52)
        Me.OrderSubReport.MinimumSize = New System.Drawing.Size(26, 52)
        Me.OrderSubReport.Name = "OrderSubReport"
        Me.OrderSubReport.Size = New System.Drawing.Size(26, 52)
        Me.OrderSubReport.TabIndex = 61
        '
        'pnlReportCommands
        '
        Me.pnlReportCommands.AutoSize = True
        Me.pnlReportCommands.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlReportCommands.Controls.Add(Me.lblAvailableReports)
        Me.pnlReportCommands.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlReportCommands.Location = New System.Drawing.Point(3, 3)
        Me.pnlReportCommands.Name = "pnlReportCommands"
        Me.pnlReportCommands.Size = New System.Drawing.Size(325, 16)
        Me.pnlReportCommands.TabIndex = 60
        '
        'lblAvailableReports
        '
        Me.lblAvailableReports.AutoSize = True
        Me.lblAvailableReports.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblAvailableReports.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAvailableReports.Location = New System.Drawing.Point(0, 0)
        Me.lblAvailableReports.Margin = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.lblAvailableReports.Name = "lblAvailableReports"
        Me.lblAvailableReports.Size = New System.Drawing.Size(190, 13)
        Me.lblAvailableReports.TabIndex = 57
        Me.lblAvailableReports.Text = "Available Paper/Chart Format Reports"
        Me.lblAvailableReports.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlAllocateCommands
        '
        Me.pnlAllocateCommands.AutoSize = True
        Me.pnlAllocateCommands.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlAllocateCommands.Controls.Add(Me.AllocateUnallocateReport)
        Me.pnlAllocateCommands.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlAllocateCommands.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.pnlAllocateCommands.Location = New System.Drawing.Point(331, 42)
        Me.pnlAllocateCommands.Margin = New System.Windows.Forms.Padding(0, 20, 0, 0)
        Me.pnlAllocateCommands.Name = "pnlAllocateCommands"
        Me.pnlAllocateCommands.Size = New System.Drawing.Size(26, 355)
        Me.pnlAllocateCommands.TabIndex = 61
        '
        'AllocateUnallocateReport
        '
        Me.AllocateUnallocateReport.BackColor = System.Drawing.Color.Transparent
        Me.AllocateUnallocateReport.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AllocateUnallocateReport.Location = New System.Drawing.Point(0, 3)
        Me.AllocateUnallocateReport.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.AllocateUnallocateReport.MaximumSize = New System.Drawing.Size(26, 52)
        Me.AllocateUnallocateReport.MinimumSize = New System.Drawing.Size(26, 52)
        Me.AllocateUnallocateReport.Name = "AllocateUnallocateReport"
        Me.AllocateUnallocateReport.Size = New System.Drawing.Size(26, 52)
        Me.AllocateUnallocateReport.TabIndex = 59
        '
        'FENSALIXReportBuilderStep_PickSubreports
        '
        Me.Controls.Add(Me.pnlSubReport)
        Me.Name = "FENSALIXReportBuilderStep_PickSubreports"
        Me.Size = New System.Drawing.Size(721, 403)
        Me.StepDescription = resources.GetString("$this.StepDescription")
        Me.StepName = "Subreports"
        Me.pnlSubReport.ResumeLayout(False)
        Me.pnlSubReport.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.pnlReportCommands.ResumeLayout(False)
        Me.pnlReportCommands.PerformLayout()
        Me.pnlAllocateCommands.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblSelectedScreens As Label
    Friend WithEvents grdAvailableReport As FENSALIXWinDataGrid
    Friend WithEvents grdSelectedReport As FENSALIXWinDataGrid
    Friend WithEvents pnlSubReport As TableLayoutPanel
    Friend WithEvents pnlReportCommands As FlowLayoutPanel
    Friend WithEvents pnlAllocateCommands As FlowLayoutPanel
    Friend WithEvents AllocateUnallocateReport As FENSALIXAllocateUnallocate
    Friend WithEvents lblAvailableReports As Label
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents OrderSubReport As FENSALIXUpDown
End Class
