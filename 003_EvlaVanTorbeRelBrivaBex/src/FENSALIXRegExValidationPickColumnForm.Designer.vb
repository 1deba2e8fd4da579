<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXRegExValidationPickColumnForm
    Inherits CCCbaseForm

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
        Dim cboDataSourceID_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXRegExValidationPickColumnForm))
        Me.grdColumns = New FENSALIXWinDataGrid()
        Me.btnOK = New FENSALIXButton()
        Me.btnCancel = New FENSALIXButton()
        Me.cboDataSourceID = New FENSALIXMultiColumnCombo()
        Me.lblDataSource = New System.Windows.Forms.Label()
        CType(Me.cboDataSourceID, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grdColumns
        '
        Me.grdColumns.AllowEdit = False
        Me.grdColumns.AllowFindPanel = False
        Me.grdColumns.AllowListDragDrop = False
        Me.grdColumns.AllowMultiSelect = False
        Me.grdColumns.AllowSearchPanel = False
        Me.grdColumns.AllowSelectAll = False
        Me.grdColumns.AllowUserToShowOrHideFindPanel = False
        Me.grdColumns.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdColumns.BackColor = System.Drawing.Color.Transparent
        Me.grdColumns.BulkUpdatesCommand.IsEnabled = False
        Me.grdColumns.BulkUpdatesCommand.IsVisible = False
        Me.grdColumns.DeleteCommand.IsEnabled = False
        Me.grdColumns.DeleteCommand.IsVisible = False
        Me.grdColumns.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdColumns.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdColumns.ExportToExcelCommand.IsEnabled = False
        Me.grdColumns.ExportToExcelCommand.IsVisible = False
        Me.grdColumns.Location = New System.Drawing.Point(6, 36)
        Me.grdColumns.Name = "grdColumns"
        Me.grdColumns.NewRecordCommand.IsEnabled = False
        Me.grdColumns.NewRecordCommand.IsVisible = False
        Me.grdColumns.ShowButtonsPanel = False
        Me.grdColumns.ShowRightClickMenu = False
        Me.grdColumns.Size = New System.Drawing.Size(679, 242)
        Me.grdColumns.SizeColumnstoFitGrid = True
        Me.grdColumns.TabIndex = 0
        Me.grdColumns.ViewDetailsCommand.IsEnabled = False
        Me.grdColumns.ViewDetailsCommand.IsVisible = False
        Me.grdColumns.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdColumns.ViewSettingsCommand.AllowConditionalFormatting = False
        Me.grdColumns.ViewSettingsCommand.AllowFiltering = False
        Me.grdColumns.ViewSettingsCommand.AllowLinkedDataSourceColumns = False
        Me.grdColumns.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdColumns.ViewSettingsCommand.AllowSettingsRestoreDefault = False
        Me.grdColumns.ViewSettingsCommand.AllowSorting = False
        Me.grdColumns.ViewSettingsCommand.IsEnabled = False
        Me.grdColumns.ViewSettingsCommand.IsVisible = False
        Me.grdColumns.ViewSettingsCommand.SelectingViewsIsEnabled = False
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(487, 284)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 32)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(589, 284)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 32)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        '
        'cboDataSourceID
        '
        Me.cboDataSourceID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        cboDataSourceID_DesignTimeLayout.LayoutString = resources.GetString("cboDataSourceID_DesignTimeLayout.LayoutString")
        Me.cboDataSourceID.DesignTimeLayout = cboDataSourceID_DesignTimeLayout
        Me.cboDataSourceID.Location = New System.Drawing.Point(94, 9)
        Me.cboDataSourceID.Name = "cboDataSourceID"
        Me.cboDataSourceID.SelectedIndex = -1
        Me.cboDataSourceID.SelectedItem = Nothing
        Me.cboDataSourceID.Size = New System.Drawing.Size(591, 21)
        Me.cboDataSourceID.TabIndex = 8
        '
        'lblDataSource
        '
        Me.lblDataSource.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataSource.Location = New System.Drawing.Point(6, 9)
        Me.lblDataSource.Name = "lblDataSource"
        Me.lblDataSource.Size = New System.Drawing.Size(82, 20)
        Me.lblDataSource.TabIndex = 9
        Me.lblDataSource.Text = "Data Source:"
        Me.lblDataSource.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FENSALIXRegExValidationPickColumnForm
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(691, 322)
        Me.Controls.Add(Me.lblDataSource)
        Me.Controls.Add(Me.cboDataSourceID)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.grdColumns)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FENSALIXRegExValidationPickColumnForm"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Specify Regular Expression Validation - Pick Column"
        CType(Me.cboDataSourceID, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grdColumns As FENSALIXWinDataGrid
    Friend WithEvents btnOK As FENSALIXButton
    Friend WithEvents btnCancel As FENSALIXButton
    Friend WithEvents cboDataSourceID As FENSALIXMultiColumnCombo
    Friend WithEvents lblDataSource As System.Windows.Forms.Label
End Class
