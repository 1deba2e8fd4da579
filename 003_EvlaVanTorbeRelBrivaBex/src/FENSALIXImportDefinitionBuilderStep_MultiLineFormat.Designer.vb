<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXImportDefinitionBuilderStep_MultiLineFormat
    Inherits EvlaVan.TorbeRel.BrivaBex.FENSALIXBaseWizardStep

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
        Me.lblLineFormatName = New System.Windows.Forms.Label()
        Me.grdLineFormats = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.ColumnUpDown = New EvlaVan.TorbeRel.BrivaBex.FENSALIXUpDown()
        Me.SuspendLayout()
        '
        'lblLineFormatName
        '
        Me.lblLineFormatName.AutoSize = True
        Me.lblLineFormatName.Location = New System.Drawing.Point(4, 8)
        Me.lblLineFormatName.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.lblLineFormatName.Name = "lblLineFormatName"
        Me.lblLineFormatName.Size = New System.Drawing.Size(105, 13)
        Me.lblLineFormatName.TabIndex = 0
        Me.lblLineFormatName.Text = "Import Destinations:"
        '
        'grdLineFormats
        '
        Me.grdLineFormats.AllowUserToShowOrHideFindPanel = False
        Me.grdLineFormats.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdLineFormats.BackColor = System.Drawing.Color.Transparent
        Me.grdLineFormats.BulkUpdatesCommand.IsVisible = False
        Me.grdLineFormats.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdLineFormats.Location = New System.Drawing.Point(6, 26)
        Me.grdLineFormats.Margin = New System.Windows.Forms.Padding(5)
        Me.grdLineFormats.Name = "grdLineFormats"
        Me.grdLineFormats.NewRecordCommand.DataEntryFormName = "FENSALIXImportDefinitionBuilder_LineFormatDetails"
        Me.grdLineFormats.Size = New System.Drawing.Size(661, 395)
        Me.grdLineFormats.SizeColumnstoFitGrid = True
        Me.grdLineFormats.TabIndex = 1
        Me.grdLineFormats.ViewDetailsCommand.DataEntryFormName = "FENSALIXImportDefinitionBuilder_LineFormatDetails"
        Me.grdLineFormats.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdLineFormats.ViewSettingsCommand.AllowFiltering = False
        Me.grdLineFormats.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdLineFormats.ViewSettingsCommand.AllowSorting = False
        '
        'ColumnUpDown
        '
        Me.ColumnUpDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ColumnUpDown.BackColor = System.Drawing.Color.Transparent
        Me.ColumnUpDown.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ColumnUpDown.Location = New System.Drawing.Point(675, 26)
        Me.ColumnUpDown.MaximumSize = New System.Drawing.Size(26, 52)
        Me.ColumnUpDown.MinimumSize = New System.Drawing.Size(26, 52)
        Me.ColumnUpDown.Name = "ColumnUpDown"
        Me.ColumnUpDown.Size = New System.Drawing.Size(26, 52)
        Me.ColumnUpDown.TabIndex = 39
        '
        'FENSALIXImportDefinitionBuilderStep_MultiLineFormat
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.ColumnUpDown)
        Me.Controls.Add(Me.lblLineFormatName)
        Me.Controls.Add(Me.grdLineFormats)
        Me.Name = "FENSALIXImportDefinitionBuilderStep_MultiLineFormat"
        Me.StepDescription = "Specify the Import Line/Database Format(s) for Import"
        Me.StepName = "Define Import Line/Database Format(s) "
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblLineFormatName As System.Windows.Forms.Label
    Friend WithEvents grdLineFormats As FENSALIXWinDataGrid
    Friend WithEvents ColumnUpDown As FENSALIXUpDown

End Class
