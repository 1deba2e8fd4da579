<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXReportBuilderStep_SelectSQLReportURL
    Inherits EvlaVan.TorbeRel.BrivaBex.FENSALIXBaseReportBuilderWizardStep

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXReportBuilderStep_SelectSQLReportURL))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtPath = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.lblPath = New System.Windows.Forms.Label()
        Me.txtReportServer = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.lblReportServer = New System.Windows.Forms.Label()
        Me.FensalixMakeChartAvailableFromDashboardOptions1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMakeChartAvailableFromDashboardOptions()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.SystemColors.GrayText
        Me.Label1.Location = New System.Drawing.Point(85, 136)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(528, 275)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'txtPath
        '
        Me.txtPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPath.Location = New System.Drawing.Point(88, 34)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.Size = New System.Drawing.Size(597, 21)
        Me.txtPath.TabIndex = 3
        '
        'lblPath
        '
        Me.lblPath.AutoSize = True
        Me.lblPath.Location = New System.Drawing.Point(49, 37)
        Me.lblPath.Name = "lblPath"
        Me.lblPath.Size = New System.Drawing.Size(33, 13)
        Me.lblPath.TabIndex = 2
        Me.lblPath.Text = "Path:"
        '
        'txtReportServer
        '
        Me.txtReportServer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtReportServer.Location = New System.Drawing.Point(88, 7)
        Me.txtReportServer.Name = "txtReportServer"
        Me.txtReportServer.Size = New System.Drawing.Size(597, 21)
        Me.txtReportServer.TabIndex = 1
        '
        'lblReportServer
        '
        Me.lblReportServer.AutoSize = True
        Me.lblReportServer.Location = New System.Drawing.Point(3, 10)
        Me.lblReportServer.Name = "lblReportServer"
        Me.lblReportServer.Size = New System.Drawing.Size(79, 13)
        Me.lblReportServer.TabIndex = 0
        Me.lblReportServer.Text = "Report Server:"
        '
        'FensalixMakeChartAvailableFromDashboardOptions1
        '
        Me.FensalixMakeChartAvailableFromDashboardOptions1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FensalixMakeChartAvailableFromDashboardOptions1.Location = New System.Drawing.Point(86, 61)
        Me.FensalixMakeChartAvailableFromDashboardOptions1.Name = "FensalixMakeChartAvailableFromDashboardOptions1"
        Me.FensalixMakeChartAvailableFromDashboardOptions1.Size = New System.Drawing.Size(597, 58)
        Me.FensalixMakeChartAvailableFromDashboardOptions1.TabIndex = 8
        '
        'FENSALIXReportBuilderStep_SelectSQLReportURL
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.FensalixMakeChartAvailableFromDashboardOptions1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtPath)
        Me.Controls.Add(Me.lblPath)
        Me.Controls.Add(Me.txtReportServer)
        Me.Controls.Add(Me.lblReportServer)
        Me.Name = "FENSALIXReportBuilderStep_SelectSQLReportURL"
        Me.StepDescription = "Use this step to set the SQL Server Reporting Services Server for the report"
        Me.StepName = "External SQL Server Reporting Services Server"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtReportServer As FENSALIXEditBox
    Friend WithEvents lblReportServer As Label
    Friend WithEvents txtPath As FENSALIXEditBox
    Friend WithEvents lblPath As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents FensalixMakeChartAvailableFromDashboardOptions1 As FENSALIXMakeChartAvailableFromDashboardOptions
End Class
