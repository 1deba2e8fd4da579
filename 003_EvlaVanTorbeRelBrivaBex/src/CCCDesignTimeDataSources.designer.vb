<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCDesignTimeDataSources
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
        Me.grdDataSources = New CCCWinDataGrid()
        Me.btnSyncWithDB = New Janus.Windows.EditControls.UIButton()
        Me.btnSetChanged = New Janus.Windows.EditControls.UIButton()
        Me.btnValidate = New Janus.Windows.EditControls.UIButton()
        Me.btnOK = New Janus.Windows.EditControls.UIButton()
        Me.btnCancel = New Janus.Windows.EditControls.UIButton()
        Me.btnDataUpdate = New Janus.Windows.EditControls.UIButton()
        Me.SuspendLayout()
        '
        'grdDataSources
        '
        Me.grdDataSources.AllowDefaultViews = EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions.True
        Me.grdDataSources.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdDataSources.BackColor = System.Drawing.Color.Transparent
        Me.grdDataSources.BulkUpdatesCommand.IsEnabled = False
        Me.grdDataSources.BulkUpdatesCommand.IsVisible = False
        Me.grdDataSources.DataViewPickerWidth = 100
        Me.grdDataSources.DeleteCommand.AutoDeleteChildData = True
        Me.grdDataSources.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdDataSources.Location = New System.Drawing.Point(3, 3)
        Me.grdDataSources.Name = "grdDataSources"
        Me.grdDataSources.NewRecordCommand.DataEntryFormName = "CCCDataSourceAdd"
        Me.grdDataSources.SearchPanelType = BrivaBex.FENSALIXWinDataGrid.SearchPanelMode.ModeSearch
        Me.grdDataSources.Size = New System.Drawing.Size(983, 727)
        Me.grdDataSources.TabIndex = 2
        Me.grdDataSources.ViewDetailsCommand.DataEntryFormName = "CCCDataSourceDetailsForm"
        Me.grdDataSources.ViewSettingsCommand.AllowLinkedDataSourceColumns = False
        Me.grdDataSources.ViewSettingsCommand.DataViewSaveOptions = EvlaVan.TorbeRel.VallaDor.DataViewSaveOptions.SaveForAllScreens
        '
        'btnSyncWithDB
        '
        Me.btnSyncWithDB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSyncWithDB.Location = New System.Drawing.Point(422, 695)
        Me.btnSyncWithDB.Name = "btnSyncWithDB"
        Me.btnSyncWithDB.Size = New System.Drawing.Size(145, 32)
        Me.btnSyncWithDB.TabIndex = 7
        Me.btnSyncWithDB.Text = "&Sync metadata with DB"
        Me.btnSyncWithDB.ToolTipText = "Synchronise the selected datasources with actual columns in Database (Add new col" & _
            "umns, change existing columns etc.)"
        '
        'btnSetChanged
        '
        Me.btnSetChanged.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSetChanged.Location = New System.Drawing.Point(573, 695)
        Me.btnSetChanged.Name = "btnSetChanged"
        Me.btnSetChanged.Size = New System.Drawing.Size(96, 32)
        Me.btnSetChanged.TabIndex = 6
        Me.btnSetChanged.Text = "Set &Changed"
        Me.btnSetChanged.ToolTipText = "Mark the selected data sources as being changed so they will be processed when c" & _
            "licking OK"
        '
        'btnValidate
        '
        Me.btnValidate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnValidate.Location = New System.Drawing.Point(675, 695)
        Me.btnValidate.Name = "btnValidate"
        Me.btnValidate.Size = New System.Drawing.Size(96, 32)
        Me.btnValidate.TabIndex = 8
        Me.btnValidate.Text = "Validate"
        Me.btnValidate.ToolTipText = "Validate Data Source columns are OK and that data source query can execute"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(788, 695)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 32)
        Me.btnOK.TabIndex = 9
        Me.btnOK.Text = "OK"
        Me.btnOK.ToolTipText = "Save all Edited Data Source Info to the Database and .cccdt.vb files"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(890, 695)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 32)
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.ToolTipText = "Cancel all changes made to the Data Sources"
        '
        'btnDataUpdate
        '
        Me.btnDataUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDataUpdate.Location = New System.Drawing.Point(332, 695)
        Me.btnDataUpdate.Name = "btnDataUpdate"
        Me.btnDataUpdate.Size = New System.Drawing.Size(84, 32)
        Me.btnDataUpdate.TabIndex = 11
        Me.btnDataUpdate.Text = "Data Scripts"
        Me.btnDataUpdate.ToolTipText = "Update the DataSource.data.sql Script for the data from the selected Data Source" & _
            "(s) (Hold Shift to enter a TenantID)"
        '
        'CCCDesignTimeDataSources
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(992, 736)
        Me.Controls.Add(Me.btnDataUpdate)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnValidate)
        Me.Controls.Add(Me.btnSetChanged)
        Me.Controls.Add(Me.btnSyncWithDB)
        Me.Controls.Add(Me.grdDataSources)
        Me.Name = "CCCDesignTimeDataSources"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Data Sources"
        Me.ResumeLayout(False)

    End Sub

    Protected Friend WithEvents grdDataSources As CCCWinDataGrid
    Friend WithEvents btnSyncWithDB As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnSetChanged As Janus.Windows.EditControls.UIButton
    Public WithEvents btnValidate As Janus.Windows.EditControls.UIButton
    Public WithEvents btnOK As Janus.Windows.EditControls.UIButton
    Public WithEvents btnCancel As Janus.Windows.EditControls.UIButton
    Public WithEvents btnDataUpdate As Janus.Windows.EditControls.UIButton
End Class
