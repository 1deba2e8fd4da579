<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXReportSelectionForm
    Inherits CCCbaseForm

    Private components As System.ComponentModel.IContainer

    Friend WithEvents grdReports As FENSALIXWinDataGrid
    Friend WithEvents cntReport As System.Windows.Forms.SplitContainer
    Friend WithEvents lblCriteriaPanel As System.Windows.Forms.Label
    Friend WithEvents FensalixCriteriaPanel1 As FENSALIXCriteriaPanel
    Friend WithEvents ToolbarPanel As System.Windows.Forms.Panel
    Friend WithEvents lblBlueLine As System.Windows.Forms.Label
    Friend WithEvents lblGreyMask As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grdReports = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.cntReport = New System.Windows.Forms.SplitContainer()
        Me.lblBlueLine = New System.Windows.Forms.Label()
        Me.lblCriteriaPanel = New System.Windows.Forms.Label()
        Me.FensalixCriteriaPanel1 = New EvlaVan.TorbeRel.BrivaBex.CCCCriteriaPanel()
        Me.lblGreyMask = New System.Windows.Forms.Label()
        Me.ToolbarPanel = New System.Windows.Forms.Panel()
        CType(Me.cntReport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cntReport.Panel1.SuspendLayout()
        Me.cntReport.Panel2.SuspendLayout()
        Me.cntReport.SuspendLayout()
        Me.SuspendLayout()
        '
        'grdReports
        '
        Me.grdReports.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdReports.BackColor = System.Drawing.Color.Transparent
        Me.grdReports.BulkUpdatesCommand.IsEnabled = False
        Me.grdReports.BulkUpdatesCommand.IsVisible = False
        Me.grdReports.DeleteCommand.IsVisible = False
        Me.grdReports.DisableSettingOfCategories = True
        Me.grdReports.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdReports.Location = New System.Drawing.Point(4, 4)
        Me.grdReports.Margin = New System.Windows.Forms.Padding(0)
        Me.grdReports.Name = "grdReports"
        Me.grdReports.NewRecordCommand.DataEntryFormName = "FENSALIXReportBuilder"
        Me.grdReports.NewRecordCommand.IsVisible = False
        Me.grdReports.Size = New System.Drawing.Size(459, 496)
        Me.grdReports.SizeColumnstoFitGrid = True
        Me.grdReports.TabIndex = 5
        Me.grdReports.ViewDetailsCommand.DataEntryFormName = ""
        Me.grdReports.ViewDetailsCommand.IsVisible = False
        '
        'cntReport
        '
        Me.cntReport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cntReport.BackColor = System.Drawing.Color.Transparent
        Me.cntReport.Location = New System.Drawing.Point(3, 3)
        Me.cntReport.Margin = New System.Windows.Forms.Padding(0)
        Me.cntReport.Name = "cntReport"
        '
        'cntReport.Panel1
        '
        Me.cntReport.Panel1.Controls.Add(Me.grdReports)
        '
        'cntReport.Panel2
        '
        Me.cntReport.Panel2.Controls.Add(Me.lblBlueLine)
        Me.cntReport.Panel2.Controls.Add(Me.lblCriteriaPanel)
        Me.cntReport.Panel2.Controls.Add(Me.FensalixCriteriaPanel1)
        Me.cntReport.Size = New System.Drawing.Size(727, 507)
        Me.cntReport.SplitterDistance = 468
        Me.cntReport.TabIndex = 6
        '
        'lblBlueLine
        '
        Me.lblBlueLine.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblBlueLine.BackColor = System.Drawing.Color.LightBlue
        Me.lblBlueLine.Location = New System.Drawing.Point(-1, 462)
        Me.lblBlueLine.Name = "lblBlueLine"
        Me.lblBlueLine.Size = New System.Drawing.Size(257, 1)
        Me.lblBlueLine.TabIndex = 8
        '
        'lblCriteriaPanel
        '
        Me.lblCriteriaPanel.BackColor = System.Drawing.Color.Transparent
        Me.lblCriteriaPanel.Location = New System.Drawing.Point(3, 3)
        Me.lblCriteriaPanel.Name = "lblCriteriaPanel"
        Me.lblCriteriaPanel.Size = New System.Drawing.Size(239, 15)
        Me.lblCriteriaPanel.TabIndex = 6
        Me.lblCriteriaPanel.Text = "Criteria for selected report:"
        '
        'FensalixCriteriaPanel1
        '
        Me.FensalixCriteriaPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.FensalixCriteriaPanel1.BackColor = System.Drawing.Color.Transparent
        Me.FensalixCriteriaPanel1.Location = New System.Drawing.Point(1, 21)
        Me.FensalixCriteriaPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.FensalixCriteriaPanel1.Name = "FensalixCriteriaPanel1"
        Me.FensalixCriteriaPanel1.ShowDataViewPicker = True
        Me.FensalixCriteriaPanel1.Size = New System.Drawing.Size(253, 440)
        Me.FensalixCriteriaPanel1.TabIndex = 5
        '
        'lblGreyMask
        '
        Me.lblGreyMask.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblGreyMask.Location = New System.Drawing.Point(223, 466)
        Me.lblGreyMask.Name = "lblGreyMask"
        Me.lblGreyMask.Size = New System.Drawing.Size(508, 44)
        Me.lblGreyMask.TabIndex = 9
        '
        'ToolbarPanel
        '
        Me.ToolbarPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ToolbarPanel.Location = New System.Drawing.Point(223, 469)
        Me.ToolbarPanel.Name = "ToolbarPanel"
        Me.ToolbarPanel.Size = New System.Drawing.Size(506, 41)
        Me.ToolbarPanel.TabIndex = 7
        '
        'FENSALIXReportSelectionForm
        '
        Me.ClientSize = New System.Drawing.Size(733, 510)
        Me.ContextType = EvlaVan.TorbeRel.BrivaBex.ContextType.NoContext
        Me.Controls.Add(Me.ToolbarPanel)
        Me.Controls.Add(Me.lblGreyMask)
        Me.Controls.Add(Me.cntReport)
        Me.Name = "FENSALIXReportSelectionForm"
        Me.Text = "Central Reports Selection"
        Me.cntReport.Panel1.ResumeLayout(False)
        Me.cntReport.Panel2.ResumeLayout(False)
        CType(Me.cntReport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cntReport.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
