Imports EvlaVan.TorbeRel.VallaDor

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXTeamsTemplateBuilderStep_PreviewTeam
    Inherits FENSALIXBaseTeamsTemplateBuilderWizardStep

    'UserControl overrides dispose to clean up the component list.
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
        Me.lblTotalteams = New System.Windows.Forms.Label()
        Me.pnlLoadingData = New System.Windows.Forms.Panel()
        Me.lblLoadingDataHeading = New System.Windows.Forms.Label()
        Me.ProgressBarLoadingData = New System.Windows.Forms.ProgressBar()
        Me.lblLoadingData = New System.Windows.Forms.Label()
        Me.grdTeams = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.pnlLoadingData.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTotalteams
        '
        Me.lblTotalteams.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTotalteams.AutoSize = True
        Me.lblTotalteams.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalteams.Location = New System.Drawing.Point(508, 401)
        Me.lblTotalteams.Name = "lblTotalteams"
        Me.lblTotalteams.Size = New System.Drawing.Size(0, 13)
        Me.lblTotalteams.TabIndex = 4
        '
        'pnlLoadingData
        '
        Me.pnlLoadingData.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlLoadingData.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlLoadingData.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlLoadingData.Controls.Add(Me.lblLoadingDataHeading)
        Me.pnlLoadingData.Controls.Add(Me.ProgressBarLoadingData)
        Me.pnlLoadingData.Controls.Add(Me.lblLoadingData)
        Me.pnlLoadingData.Location = New System.Drawing.Point(188, 136)
        Me.pnlLoadingData.Name = "pnlLoadingData"
        Me.pnlLoadingData.Size = New System.Drawing.Size(322, 155)
        Me.pnlLoadingData.TabIndex = 2
        Me.pnlLoadingData.Visible = False
        '
        'lblLoadingDataHeading
        '
        Me.lblLoadingDataHeading.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLoadingDataHeading.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.lblLoadingDataHeading.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoadingDataHeading.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lblLoadingDataHeading.Location = New System.Drawing.Point(20, 16)
        Me.lblLoadingDataHeading.Name = "lblLoadingDataHeading"
        Me.lblLoadingDataHeading.Size = New System.Drawing.Size(280, 28)
        Me.lblLoadingDataHeading.TabIndex = 0
        Me.lblLoadingDataHeading.Text = " Generating Teams  . . ."
        Me.lblLoadingDataHeading.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ProgressBarLoadingData
        '
        Me.ProgressBarLoadingData.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBarLoadingData.Location = New System.Drawing.Point(21, 118)
        Me.ProgressBarLoadingData.Name = "ProgressBarLoadingData"
        Me.ProgressBarLoadingData.Size = New System.Drawing.Size(279, 19)
        Me.ProgressBarLoadingData.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBarLoadingData.TabIndex = 2
        '
        'lblLoadingData
        '
        Me.lblLoadingData.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLoadingData.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lblLoadingData.Location = New System.Drawing.Point(35, 51)
        Me.lblLoadingData.Name = "lblLoadingData"
        Me.lblLoadingData.Size = New System.Drawing.Size(254, 58)
        Me.lblLoadingData.TabIndex = 1
        Me.lblLoadingData.Text = "Teams are now being generated"
        Me.lblLoadingData.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grdTeams
        '
        Me.grdTeams.AllowDefaultViews = EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions.False
        Me.grdTeams.AllowEdit = False
        Me.grdTeams.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdTeams.BackColor = System.Drawing.Color.Transparent
        Me.grdTeams.BulkUpdatesCommand.IsVisible = False
        Me.grdTeams.DataCaption = ""
        Me.grdTeams.DeleteCommand.IsEnabled = False
        Me.grdTeams.DeleteCommand.IsVisible = False
        Me.grdTeams.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdTeams.Location = New System.Drawing.Point(0, 0)
        Me.grdTeams.Name = "grdTeams"
        Me.grdTeams.NewRecordCommand.IsVisible = False
        Me.grdTeams.Size = New System.Drawing.Size(699, 427)
        Me.grdTeams.SizeColumnstoFitGrid = True
        Me.grdTeams.TabIndex = 1
        Me.grdTeams.UseRecentItems = False
        '
        'FENSALIXTeamsTemplateBuilderStep_PreviewTeam
        '
        Me.Controls.Add(Me.lblTotalteams)
        Me.Controls.Add(Me.pnlLoadingData)
        Me.Controls.Add(Me.grdTeams)
        Me.Name = "FENSALIXTeamsTemplateBuilderStep_PreviewTeam"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.Size = New System.Drawing.Size(699, 427)
        Me.StepDescription = "Preview Teams before completing the configuration. You can also preview team obje" &
    "cts."
        Me.StepName = "Preview Teams"
        Me.pnlLoadingData.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents grdTeams As EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid
    Friend WithEvents pnlLoadingData As Panel
    Friend WithEvents lblLoadingDataHeading As Label
    Friend WithEvents ProgressBarLoadingData As ProgressBar
    Friend WithEvents lblLoadingData As Label
    Friend WithEvents lblTotalteams As Label
End Class
