<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCReportBuilderStep_PickCriteria
    Inherits CCCBaseReportBuilderWizardStep

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.chkCentralReports = New Janus.Windows.EditControls.UICheckBox()
        Me.grdCriteria = New CCCWinDataGrid()
        Me.CccMakeChartAvailableFromDashboardOptions1 = New CCCMakeChartAvailableFromDashboardOptions()
        Me.chkIsLinkedToDataSourceScreens = New Janus.Windows.EditControls.UICheckBox()
        Me.lblCriteria = New System.Windows.Forms.Label()
        Me.grdSelectedScreens = New CCCWinDataGrid()
        Me.lblOtherScreens = New System.Windows.Forms.Label()
        Me.grpScreenContext = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.CccContextStringPicker1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXContextStringPicker()
        CType(Me.grpScreenContext, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpScreenContext.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkCentralReports
        '
        Me.chkCentralReports.AutoSize = True
        Me.chkCentralReports.Location = New System.Drawing.Point(13, 10)
        Me.chkCentralReports.Name = "chkCentralReports"
        Me.chkCentralReports.Size = New System.Drawing.Size(227, 18)
        Me.chkCentralReports.TabIndex = 0
        Me.chkCentralReports.Text = "Available from the Central Selection screen"
        Me.chkCentralReports.ToolTipText = "Allows the report to be run from the main Central Report Selection screen"
        '
        'grdCriteria
        '
        Me.grdCriteria.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdCriteria.BackColor = System.Drawing.Color.Transparent
        Me.grdCriteria.BulkUpdatesCommand.IsEnabled = False
        Me.grdCriteria.BulkUpdatesCommand.IsVisible = False
        Me.grdCriteria.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdCriteria.ExportToExcelCommand.IsVisible = False
        Me.grdCriteria.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdCriteria.Location = New System.Drawing.Point(30, 75)
        Me.grdCriteria.Name = "grdCriteria"
        Me.grdCriteria.Size = New System.Drawing.Size(665, 129)
        Me.grdCriteria.SizeColumnstoFitGrid = True
        Me.grdCriteria.TabIndex = 4
        Me.grdCriteria.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdCriteria.ViewSettingsCommand.AllowConditionalFormatting = False
        Me.grdCriteria.ViewSettingsCommand.AllowFiltering = False
        Me.grdCriteria.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdCriteria.ViewSettingsCommand.AllowSettingsRestoreDefault = False
        Me.grdCriteria.ViewSettingsCommand.AllowSorting = False
        '
        'CccMakeChartAvailableFromDashboardOptions1
        '
        Me.CccMakeChartAvailableFromDashboardOptions1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CccMakeChartAvailableFromDashboardOptions1.Location = New System.Drawing.Point(13, 35)
        Me.CccMakeChartAvailableFromDashboardOptions1.Name = "CccMakeChartAvailableFromDashboardOptions1"
        Me.CccMakeChartAvailableFromDashboardOptions1.Size = New System.Drawing.Size(682, 23)
        Me.CccMakeChartAvailableFromDashboardOptions1.TabIndex = 5
        '
        'chkIsLinkedToDataSourceScreens
        '
        Me.chkIsLinkedToDataSourceScreens.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkIsLinkedToDataSourceScreens.AutoSize = True
        Me.chkIsLinkedToDataSourceScreens.Location = New System.Drawing.Point(13, 210)
        Me.chkIsLinkedToDataSourceScreens.Name = "chkIsLinkedToDataSourceScreens"
        Me.chkIsLinkedToDataSourceScreens.Size = New System.Drawing.Size(576, 18)
        Me.chkIsLinkedToDataSourceScreens.TabIndex = 42
        Me.chkIsLinkedToDataSourceScreens.Text = "Available from Application Screens where the data source of this report ('<dataso" & _
            "urce>') is used (Text set in code!)"
        Me.chkIsLinkedToDataSourceScreens.ToolTipText = "Display report on screens that are linked to the reports data source"
        '
        'lblCriteria
        '
        Me.lblCriteria.AutoSize = True
        Me.lblCriteria.Location = New System.Drawing.Point(27, 59)
        Me.lblCriteria.Name = "lblCriteria"
        Me.lblCriteria.Size = New System.Drawing.Size(46, 13)
        Me.lblCriteria.TabIndex = 47
        Me.lblCriteria.Text = "Criteria:"
        '
        'grdSelectedScreens
        '
        Me.grdSelectedScreens.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdSelectedScreens.BackColor = System.Drawing.Color.Transparent
        Me.grdSelectedScreens.BulkUpdatesCommand.IsEnabled = False
        Me.grdSelectedScreens.BulkUpdatesCommand.IsVisible = False
        Me.grdSelectedScreens.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdSelectedScreens.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdSelectedScreens.ExportToExcelCommand.IsEnabled = False
        Me.grdSelectedScreens.ExportToExcelCommand.IsVisible = False
        Me.grdSelectedScreens.Location = New System.Drawing.Point(30, 303)
        Me.grdSelectedScreens.Name = "grdSelectedScreens"
        Me.grdSelectedScreens.Size = New System.Drawing.Size(665, 119)
        Me.grdSelectedScreens.SizeColumnstoFitGrid = True
        Me.grdSelectedScreens.TabIndex = 48
        Me.grdSelectedScreens.ViewDetailsCommand.IsEnabled = False
        Me.grdSelectedScreens.ViewDetailsCommand.IsVisible = False
        Me.grdSelectedScreens.ViewSettingsCommand.IsEnabled = False
        Me.grdSelectedScreens.ViewSettingsCommand.IsVisible = False
        Me.grdSelectedScreens.ViewSettingsCommand.SelectingViewsIsEnabled = False
        '
        'lblOtherScreens
        '
        Me.lblOtherScreens.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblOtherScreens.AutoSize = True
        Me.lblOtherScreens.Location = New System.Drawing.Point(27, 287)
        Me.lblOtherScreens.Name = "lblOtherScreens"
        Me.lblOtherScreens.Size = New System.Drawing.Size(151, 13)
        Me.lblOtherScreens.TabIndex = 49
        Me.lblOtherScreens.Text = "Available from Other Screens:"
        '
        'grpScreenContext
        '
        Me.grpScreenContext.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpScreenContext.BackColor = System.Drawing.Color.Transparent
        Me.grpScreenContext.BindableValue = Nothing
        Me.grpScreenContext.Controls.Add(Me.CccContextStringPicker1)
        Me.grpScreenContext.Location = New System.Drawing.Point(30, 234)
        Me.grpScreenContext.Name = "grpScreenContext"
        Me.grpScreenContext.Size = New System.Drawing.Size(673, 50)
        Me.grpScreenContext.TabIndex = 50
        Me.grpScreenContext.Text = "Context the report applies to:"
        '
        'CccContextStringPicker1
        '
        Me.CccContextStringPicker1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CccContextStringPicker1.Location = New System.Drawing.Point(6, 16)
        Me.CccContextStringPicker1.m_strAvailableContexts = Nothing
        Me.CccContextStringPicker1.Name = "CccContextStringPicker1"
        Me.CccContextStringPicker1.Size = New System.Drawing.Size(661, 26)
        Me.CccContextStringPicker1.TabIndex = 0
        '
        'CCCReportBuilderStep_PickCriteria
        '
        Me.Controls.Add(Me.grpScreenContext)
        Me.Controls.Add(Me.grdCriteria)
        Me.Controls.Add(Me.lblOtherScreens)
        Me.Controls.Add(Me.grdSelectedScreens)
        Me.Controls.Add(Me.lblCriteria)
        Me.Controls.Add(Me.chkIsLinkedToDataSourceScreens)
        Me.Controls.Add(Me.CccMakeChartAvailableFromDashboardOptions1)
        Me.Controls.Add(Me.chkCentralReports)
        Me.Name = "CCCReportBuilderStep_PickCriteria"
        Me.Size = New System.Drawing.Size(706, 425)
        Me.StepDescription = "Choose parts of the application that the report can be accessed from. Optionally " & _
            "add criteria to prompt users of this report."
        Me.StepName = "Availability and Criteria"
        CType(Me.grpScreenContext, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpScreenContext.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Protected WithEvents chkCentralReports As Janus.Windows.EditControls.UICheckBox
    Public WithEvents grdCriteria As CCCWinDataGrid
    Protected WithEvents CccMakeChartAvailableFromDashboardOptions1 As CCCMakeChartAvailableFromDashboardOptions
    Protected WithEvents chkIsLinkedToDataSourceScreens As Janus.Windows.EditControls.UICheckBox
    Protected WithEvents lblCriteria As System.Windows.Forms.Label
    Protected WithEvents grdSelectedScreens As CCCWinDataGrid
    Protected WithEvents lblOtherScreens As System.Windows.Forms.Label
    Protected WithEvents CccContextStringPicker1 As EvlaVan.TorbeRel.BrivaBex.FENSALIXContextStringPicker
    Protected Friend WithEvents grpScreenContext As EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox
End Class
