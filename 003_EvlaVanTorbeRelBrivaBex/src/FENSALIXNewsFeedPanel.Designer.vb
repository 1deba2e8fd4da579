<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXNewsFeedPanel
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
        Me.grdNewsFeed = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.lblDownloadUnavailable = New System.Windows.Forms.Label()
        Me.MyNewsFeedWorker = New System.ComponentModel.BackgroundWorker()
        Me.btnSubScribAll = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.ProgressIndicator = New EvlaVan.TorbeRel.BrivaBex.FENSALIXProgressIndicator()
        Me.SuspendLayout()
        '
        'grdNewsFeed
        '
        Me.grdNewsFeed.AllowEdit = False
        Me.grdNewsFeed.AllowFindPanel = False
        Me.grdNewsFeed.AllowListDragDrop = False
        Me.grdNewsFeed.AllowMultiSelect = False
        Me.grdNewsFeed.AllowSelectAll = False
        Me.grdNewsFeed.AllowUserToShowOrHideFindPanel = False
        Me.grdNewsFeed.BackColor = System.Drawing.Color.Transparent
        Me.grdNewsFeed.BulkUpdatesCommand.IsEnabled = False
        Me.grdNewsFeed.BulkUpdatesCommand.IsVisible = False
        Me.grdNewsFeed.DefaultReportCommand.IsEnabled = False
        Me.grdNewsFeed.DefaultReportCommand.IsVisible = False
        Me.grdNewsFeed.DeleteCommand.IsEnabled = False
        Me.grdNewsFeed.DeleteCommand.IsVisible = False
        Me.grdNewsFeed.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdNewsFeed.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdNewsFeed.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdNewsFeed.ExportToExcelCommand.IsEnabled = False
        Me.grdNewsFeed.ExportToExcelCommand.IsVisible = False
        Me.grdNewsFeed.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdNewsFeed.Location = New System.Drawing.Point(0, 0)
        Me.grdNewsFeed.Name = "grdNewsFeed"
        Me.grdNewsFeed.NewRecordCommand.IsEnabled = False
        Me.grdNewsFeed.NewRecordCommand.IsVisible = False
        Me.grdNewsFeed.Size = New System.Drawing.Size(437, 273)
        Me.grdNewsFeed.SizeColumnstoFitGrid = True
        Me.grdNewsFeed.TabIndex = 3
        Me.grdNewsFeed.UseRecentItems = False
        Me.grdNewsFeed.DataCaption = "News Feed"
        '
        'lblDownloadUnavailable
        '
        Me.lblDownloadUnavailable.AutoSize = True
        Me.lblDownloadUnavailable.BackColor = System.Drawing.Color.Transparent
        Me.lblDownloadUnavailable.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDownloadUnavailable.Location = New System.Drawing.Point(3, 0)
        Me.lblDownloadUnavailable.Name = "lblDownloadUnavailable"
        Me.lblDownloadUnavailable.Size = New System.Drawing.Size(229, 13)
        Me.lblDownloadUnavailable.TabIndex = 4
        Me.lblDownloadUnavailable.Text = "Download page is currently Unavailable"
        Me.lblDownloadUnavailable.Visible = False
        '
        'MyNewsFeedWorker
        '
        '
        'btnSubScribAll
        '
        Me.btnSubScribAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSubScribAll.Image = My.Resources.Resources.feed
        Me.btnSubScribAll.Location = New System.Drawing.Point(203, 238)
        Me.btnSubScribAll.MinimumSize = New System.Drawing.Size(20, 22)
        Me.btnSubScribAll.Name = "btnSubScribAll"
        Me.btnSubScribAll.Size = New System.Drawing.Size(32, 32)
        Me.btnSubScribAll.TabIndex = 7
        Me.btnSubScribAll.ToolTipText = "Click to Subscribe the News Feed"
        '
        'ProgressIndicator
        '
        Me.ProgressIndicator.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ProgressIndicator.Location = New System.Drawing.Point(58, 56)
        Me.ProgressIndicator.Name = "ProgressIndicator"
        Me.ProgressIndicator.Size = New System.Drawing.Size(320, 158)
        Me.ProgressIndicator.TabIndex = 5
        '
        'FENSALIXNewsFeedPanel
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.btnSubScribAll)
        Me.Controls.Add(Me.ProgressIndicator)
        Me.Controls.Add(Me.lblDownloadUnavailable)
        Me.Controls.Add(Me.grdNewsFeed)
        Me.Name = "FENSALIXNewsFeedPanel"
        Me.Size = New System.Drawing.Size(437, 273)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grdNewsFeed As FENSALIXWinDataGrid
    Friend WithEvents lblDownloadUnavailable As Label
    Friend WithEvents ProgressIndicator As FENSALIXProgressIndicator
    Friend WithEvents MyNewsFeedWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents btnSubScribAll As FENSALIXButton
End Class
