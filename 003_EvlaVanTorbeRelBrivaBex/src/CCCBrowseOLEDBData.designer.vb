<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCBrowseOLEDBData
    Inherits BrivaBex.CCCbaseForm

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
        Dim GridEXLayoutData As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.grdData = New Janus.Windows.GridEX.GridEX()
        Me.btnClose = New Janus.Windows.EditControls.UIButton()
        Me.pnlLoadingData = New System.Windows.Forms.Panel()
        Me.lblLoadingDataHeading = New System.Windows.Forms.Label()
        Me.ProgressBarLoadingData = New System.Windows.Forms.ProgressBar()
        Me.lblLoadingData = New System.Windows.Forms.Label()
        Me.lblShow = New System.Windows.Forms.Label()
        Me.optShowTopRecords = New System.Windows.Forms.RadioButton()
        Me.optShowAllRecords = New System.Windows.Forms.RadioButton()
        Me.lblRecordCount = New System.Windows.Forms.Label()
        CType(Me.grdData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlLoadingData.SuspendLayout()
        Me.SuspendLayout()
        '
        'grdData
        '
        Me.grdData.AllowCardSizing = False
        Me.grdData.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdData.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdData.BoundMode = Janus.Windows.GridEX.BoundMode.Bound
        GridEXLayoutData.LayoutString = "<GridEXLayoutData><RootTable><GroupCondition /></RootTable></GridEXLayoutData>"
        Me.grdData.DesignTimeLayout = GridEXLayoutData
        Me.grdData.GroupByBoxVisible = False
        Me.grdData.Location = New System.Drawing.Point(6, 6)
        Me.grdData.Name = "grdData"
        Me.grdData.Size = New System.Drawing.Size(626, 309)
        Me.grdData.TabIndex = 0
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(536, 321)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(96, 32)
        Me.btnClose.TabIndex = 1
        Me.btnClose.Text = "&Close"
        '
        'pnlLoadingData
        '
        Me.pnlLoadingData.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlLoadingData.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlLoadingData.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlLoadingData.Controls.Add(Me.lblLoadingDataHeading)
        Me.pnlLoadingData.Controls.Add(Me.ProgressBarLoadingData)
        Me.pnlLoadingData.Controls.Add(Me.lblLoadingData)
        Me.pnlLoadingData.Location = New System.Drawing.Point(158, 102)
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
        Me.lblLoadingDataHeading.Text = " Loading  Data  . . ."
        Me.lblLoadingDataHeading.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ProgressBarLoadingData
        '
        Me.ProgressBarLoadingData.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBarLoadingData.Location = New System.Drawing.Point(21, 118)
        Me.ProgressBarLoadingData.Name = "ProgressBarLoadingData"
        Me.ProgressBarLoadingData.Size = New System.Drawing.Size(279, 19)
        Me.ProgressBarLoadingData.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBarLoadingData.TabIndex = 2
        Me.ProgressBarLoadingData.Visible = False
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
        Me.lblLoadingData.Text = "Data is now being loaded"
        Me.lblLoadingData.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblShow
        '
        Me.lblShow.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblShow.AutoSize = True
        Me.lblShow.Location = New System.Drawing.Point(6, 325)
        Me.lblShow.Name = "lblShow"
        Me.lblShow.Size = New System.Drawing.Size(37, 13)
        Me.lblShow.TabIndex = 3
        Me.lblShow.Text = "Show:"
        '
        'optShowTopRecords
        '
        Me.optShowTopRecords.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.optShowTopRecords.AutoSize = True
        Me.optShowTopRecords.Location = New System.Drawing.Point(50, 323)
        Me.optShowTopRecords.Name = "optShowTopRecords"
        Me.optShowTopRecords.Size = New System.Drawing.Size(106, 17)
        Me.optShowTopRecords.TabIndex = 4
        Me.optShowTopRecords.TabStop = True
        Me.optShowTopRecords.Text = "Top 100 Records"
        Me.optShowTopRecords.UseVisualStyleBackColor = True
        '
        'optShowAllRecords
        '
        Me.optShowAllRecords.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.optShowAllRecords.AutoSize = True
        Me.optShowAllRecords.Location = New System.Drawing.Point(168, 323)
        Me.optShowAllRecords.Name = "optShowAllRecords"
        Me.optShowAllRecords.Size = New System.Drawing.Size(78, 17)
        Me.optShowAllRecords.TabIndex = 5
        Me.optShowAllRecords.TabStop = True
        Me.optShowAllRecords.Text = "All Records"
        Me.optShowAllRecords.UseVisualStyleBackColor = True
        '
        'lblRecordCount
        '
        Me.lblRecordCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRecordCount.AutoSize = True
        Me.lblRecordCount.Location = New System.Drawing.Point(399, 325)
        Me.lblRecordCount.Name = "lblRecordCount"
        Me.lblRecordCount.Size = New System.Drawing.Size(93, 13)
        Me.lblRecordCount.TabIndex = 6
        Me.lblRecordCount.Text = "0 Records Loaded"
        '
        'CCCBrowseOLEDBData
        '
        Me.AllowFeatureUsageLogging = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(638, 359)
        Me.Controls.Add(Me.lblRecordCount)
        Me.Controls.Add(Me.optShowAllRecords)
        Me.Controls.Add(Me.optShowTopRecords)
        Me.Controls.Add(Me.lblShow)
        Me.Controls.Add(Me.pnlLoadingData)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.grdData)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CCCBrowseOLEDBData"
        Me.Text = "Browse Import Data Source"
        CType(Me.grdData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlLoadingData.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents grdData As Janus.Windows.GridEX.GridEX
    Friend WithEvents btnClose As Janus.Windows.EditControls.UIButton
    Friend WithEvents pnlLoadingData As System.Windows.Forms.Panel
    Friend WithEvents lblLoadingDataHeading As System.Windows.Forms.Label
    Friend WithEvents ProgressBarLoadingData As System.Windows.Forms.ProgressBar
    Friend WithEvents lblLoadingData As System.Windows.Forms.Label
    Friend WithEvents lblShow As System.Windows.Forms.Label
    Friend WithEvents optShowTopRecords As System.Windows.Forms.RadioButton
    Friend WithEvents optShowAllRecords As System.Windows.Forms.RadioButton
    Friend WithEvents lblRecordCount As System.Windows.Forms.Label

End Class
