Imports EvlaVan.TorbeRel.VallaDor

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXReportBuilder_EditMatrixReportColumns
    Inherits Global.EvlaVan.TorbeRel.BrivaBex.FENSALIXReportBuilder_EditMatrixReportColumnsInner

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
        Me.components = New System.ComponentModel.Container()
        Me.grdAvailableColumns = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.ColumnUpDown = New EvlaVan.TorbeRel.BrivaBex.FENSALIXUpDown()
        Me.FENSALIX_ReportBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        CType(Me.FENSALIX_ReportBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 366)
        Me.DetailsToolbar.Size = New System.Drawing.Size(682, 38)
        Me.DetailsToolbar.TabIndex = 3
        '
        'grdAvailableColumns
        '
        Me.grdAvailableColumns.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdAvailableColumns.BackColor = System.Drawing.Color.Transparent
        Me.grdAvailableColumns.BulkUpdatesCommand.IsEnabled = False
        Me.grdAvailableColumns.BulkUpdatesCommand.IsVisible = False
        Me.grdAvailableColumns.DeleteCommand.IsEnabled = False
        Me.grdAvailableColumns.DeleteCommand.IsVisible = False
        Me.grdAvailableColumns.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdAvailableColumns.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdAvailableColumns.ExportToExcelCommand.IsEnabled = False
        Me.grdAvailableColumns.ExportToExcelCommand.IsVisible = False
        Me.grdAvailableColumns.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdAvailableColumns.HeaderLines = 2
        Me.grdAvailableColumns.Location = New System.Drawing.Point(6, 6)
        Me.grdAvailableColumns.Name = "grdAvailableColumns"
        Me.grdAvailableColumns.NewRecordCommand.IsEnabled = False
        Me.grdAvailableColumns.NewRecordCommand.IsVisible = False
        Me.grdAvailableColumns.ShowButtonsPanel = False
        Me.grdAvailableColumns.Size = New System.Drawing.Size(644, 354)
        Me.grdAvailableColumns.SizeColumnstoFitGrid = True
        Me.grdAvailableColumns.TabIndex = 0
        Me.grdAvailableColumns.ViewDetailsCommand.DataEntryFormName = ""
        Me.grdAvailableColumns.ViewDetailsCommand.IsEnabled = False
        Me.grdAvailableColumns.ViewDetailsCommand.IsVisible = False
        Me.grdAvailableColumns.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdAvailableColumns.ViewSettingsCommand.AllowConditionalFormatting = False
        Me.grdAvailableColumns.ViewSettingsCommand.AllowFiltering = False
        Me.grdAvailableColumns.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdAvailableColumns.ViewSettingsCommand.AllowSettingsRestoreDefault = False
        Me.grdAvailableColumns.ViewSettingsCommand.AllowSorting = False
        Me.grdAvailableColumns.ViewSettingsCommand.IsEnabled = False
        Me.grdAvailableColumns.ViewSettingsCommand.IsVisible = False
        '
        'ColumnUpDown
        '
        Me.ColumnUpDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ColumnUpDown.BackColor = System.Drawing.Color.Transparent
        Me.ColumnUpDown.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ColumnUpDown.Location = New System.Drawing.Point(656, 42)
        Me.ColumnUpDown.MaximumSize = New System.Drawing.Size(26, 52)
        Me.ColumnUpDown.MinimumSize = New System.Drawing.Size(26, 52)
        Me.ColumnUpDown.Name = "ColumnUpDown"
        Me.ColumnUpDown.Size = New System.Drawing.Size(26, 52)
        Me.ColumnUpDown.TabIndex = 1
        '
        'FENSALIX_ReportBindingSource
        '
        Me.FENSALIX_ReportBindingSource.DataSource = GetType(FENSALIX_ReportDataTable)
        '
        'FENSALIXReportBuilder_EditMatrixReportColumns
        '
        Me.AddAnotherCommand.IsEnabled = False
        Me.AddAnotherCommand.IsVisible = False
        Me.AllowFeatureUsageLogging = False
        Me.ApplyCommand.IsEnabled = False
        Me.ApplyCommand.IsVisible = False
        Me.AuditDetailsCommand.IsEnabled = False
        Me.AuditDetailsCommand.IsVisible = False
        Me.ClientSize = New System.Drawing.Size(688, 407)
        Me.ContextType = BrivaBex.ContextType.NoContext
        Me.Controls.Add(Me.grdAvailableColumns)
        Me.Controls.Add(Me.ColumnUpDown)
        Me.DisplayFullAuditDetails = VallaDor.FullAuditDetails.No
        Me.MaximiseWhenOpening = False
        Me.Name = "FENSALIXReportBuilder_EditMatrixReportColumns"
        Me.NextRecordCommand.IsEnabled = False
        Me.NextRecordCommand.IsVisible = False
        Me.PreviousRecordCommand.IsEnabled = False
        Me.PreviousRecordCommand.IsVisible = False
        Me.ShowDataSourceOptionsCommand.IsEnabled = False
        Me.ShowDataSourceOptionsCommand.IsVisible = False
        Me.ShowDetailsToolbar = True
        Me.Text = "Pivot Columns Details Form"
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.ColumnUpDown, 0)
        Me.Controls.SetChildIndex(Me.grdAvailableColumns, 0)
        CType(Me.FENSALIX_ReportBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grdAvailableColumns As EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid
    Friend WithEvents ColumnUpDown As BrivaBex.FENSALIXUpDown
    Friend WithEvents FENSALIX_ReportBindingSource As System.Windows.Forms.BindingSource
End Class
