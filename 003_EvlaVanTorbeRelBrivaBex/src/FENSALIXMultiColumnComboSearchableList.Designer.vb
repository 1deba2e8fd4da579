<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXMultiColumnComboSearchableList
    Inherits System.Windows.Forms.Form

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
        Me.grdSearch = New FENSALIXWinDataGrid()
        Me.SuspendLayout()
        '
        'grdSearch
        '
        Me.grdSearch.AllowDefaultViews = Global.EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions.True
        Me.grdSearch.AllowEdit = False
        Me.grdSearch.AllowFindPanel = False
        Me.grdSearch.AllowListDragDrop = False
        Me.grdSearch.AllowMultiSelect = False
        Me.grdSearch.AllowSelectAll = False
        Me.grdSearch.AllowUserToShowOrHideFindPanel = False
        Me.grdSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.grdSearch.BackColor = System.Drawing.Color.Transparent
        Me.grdSearch.BulkUpdatesCommand.IsEnabled = False
        Me.grdSearch.BulkUpdatesCommand.IsVisible = False
        Me.grdSearch.DeleteCommand.IsEnabled = False
        Me.grdSearch.DeleteCommand.IsVisible = False
        Me.grdSearch.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdSearch.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdSearch.ExportToExcelCommand.IsEnabled = False
        Me.grdSearch.ExportToExcelCommand.IsVisible = False
        Me.grdSearch.InitialRowLoadLimit = 100
        Me.grdSearch.Location = New System.Drawing.Point(0, 0)
        Me.grdSearch.Name = "grdSearch"
        Me.grdSearch.NewRecordCommand.IsEnabled = False
        Me.grdSearch.NewRecordCommand.IsVisible = False
        Me.grdSearch.ShowButtonsPanel = False
        Me.grdSearch.ShowRightClickMenu = False
        Me.grdSearch.Size = New System.Drawing.Size(208, 293)
        Me.grdSearch.TabIndex = 1
        Me.grdSearch.UseRecentItems = False
        Me.grdSearch.ViewDetailsCommand.IsEnabled = False
        Me.grdSearch.ViewDetailsCommand.IsVisible = False
        Me.grdSearch.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdSearch.ViewSettingsCommand.AllowConditionalFormatting = False
        Me.grdSearch.ViewSettingsCommand.AllowFiltering = False
        Me.grdSearch.ViewSettingsCommand.AllowLinkedDataSourceColumns = False
        Me.grdSearch.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdSearch.ViewSettingsCommand.AllowSettingsRestoreDefault = False
        Me.grdSearch.ViewSettingsCommand.IsEnabled = False
        Me.grdSearch.ViewSettingsCommand.IsVisible = False
        Me.grdSearch.ViewSettingsCommand.SelectingViewsIsEnabled = False
        '
        'FENSALIXMultiColumnComboSearchableList
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(208, 293)
        Me.ControlBox = False
        Me.Controls.Add(Me.grdSearch)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FENSALIXMultiColumnComboSearchableList"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "FENSALIXMultiSelectList"
        Me.ResumeLayout(False)

    End Sub

    Protected Friend WithEvents grdSearch As FENSALIXWinDataGrid
End Class
