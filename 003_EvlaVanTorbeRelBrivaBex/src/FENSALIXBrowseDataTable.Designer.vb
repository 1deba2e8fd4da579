<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXBrowseDataTable
    Inherits EvlaVan.TorbeRel.BrivaBex.CCCbaseForm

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
        Dim FensalixWinDataGrid1_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXBrowseDataTable))
        Me.FensalixWinDataGrid1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblWarning = New System.Windows.Forms.Label
        Me.lblRowCount = New System.Windows.Forms.Label
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.btnClose = New Janus.Windows.EditControls.UIButton
        Me.OfflineToolTip = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip
        Me.cmbSnapshotList = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnCombo
        Me.optLiveData = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
        Me.optOfflineData = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
        Me.FensalixGroupBox1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox
        CType(Me.cmbSnapshotList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FensalixGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FensalixGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'FensalixWinDataGrid1
        '
        Me.FensalixWinDataGrid1.AllowDefaultViews = CType((EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions.True Or EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions.True), EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions)
        Me.FensalixWinDataGrid1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.FensalixWinDataGrid1.BackColor = System.Drawing.Color.Transparent
        Me.FensalixWinDataGrid1.BulkUpdatesCommand.IsEnabled = False
        Me.FensalixWinDataGrid1.BulkUpdatesCommand.IsVisible = False
        Me.FensalixWinDataGrid1.DeleteCommand.IsVisible = False
        Me.FensalixWinDataGrid1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FensalixWinDataGrid1.Location = New System.Drawing.Point(2, 34)
        Me.FensalixWinDataGrid1.Name = "FensalixWinDataGrid1"
        Me.FensalixWinDataGrid1.NewRecordCommand.IsVisible = False
        Me.FensalixWinDataGrid1.Size = New System.Drawing.Size(625, 417)
        Me.FensalixWinDataGrid1.TabIndex = 0
        Me.FensalixWinDataGrid1.UseRecentItems = False
        Me.FensalixWinDataGrid1.ViewDetailsCommand.IsVisible = False
        Me.FensalixWinDataGrid1.ViewSettingsCommand.AllowSavingLoadingViews = False
        '
        'lblWarning
        '
        Me.lblWarning.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblWarning.AutoEllipsis = True
        Me.lblWarning.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblWarning.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblWarning.Location = New System.Drawing.Point(367, 418)
        Me.lblWarning.Name = "lblWarning"
        Me.lblWarning.Size = New System.Drawing.Size(157, 31)
        Me.lblWarning.TabIndex = 10
        Me.lblWarning.Text = "Data may not be available or up to date (Click for details)"
        Me.lblWarning.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblWarning, "Data may not be available or up to date (Click for details)")
        '
        'lblRowCount
        '
        Me.lblRowCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblRowCount.AutoEllipsis = True
        Me.lblRowCount.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblRowCount.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRowCount.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblRowCount.Location = New System.Drawing.Point(56, 424)
        Me.lblRowCount.Name = "lblRowCount"
        Me.lblRowCount.Size = New System.Drawing.Size(79, 18)
        Me.lblRowCount.TabIndex = 11
        Me.lblRowCount.Text = "(row count)"
        Me.lblRowCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblRowCount.Visible = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnClose.Location = New System.Drawing.Point(530, 417)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(96, 32)
        Me.btnClose.TabIndex = 9
        Me.btnClose.Text = "&Close"
        '
        'OfflineToolTip
        '
        Me.OfflineToolTip.BackColor = System.Drawing.Color.Transparent
        Me.OfflineToolTip.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.OfflineToolTip.Location = New System.Drawing.Point(343, 8)
        Me.OfflineToolTip.MaximumSize = New System.Drawing.Size(18, 18)
        Me.OfflineToolTip.MinimumSize = New System.Drawing.Size(18, 18)
        Me.OfflineToolTip.Name = "OfflineToolTip"
        Me.OfflineToolTip.Size = New System.Drawing.Size(18, 18)
        Me.OfflineToolTip.TabIndex = 3
        Me.OfflineToolTip.Tooltip = Nothing
        '
        'cmbSnapshotList
        '
        Me.cmbSnapshotList.ComboStyle = Janus.Windows.GridEX.ComboStyle.DropDownList
        FensalixWinDataGrid1_DesignTimeLayout.LayoutString = resources.GetString("cmbSnapshotList_DesignTimeLayout.LayoutString")
        Me.cmbSnapshotList.DesignTimeLayout = FensalixWinDataGrid1_DesignTimeLayout
        Me.cmbSnapshotList.Location = New System.Drawing.Point(180, 6)
        Me.cmbSnapshotList.Name = "cmbSnapshotList"
        Me.cmbSnapshotList.SelectedIndex = -1
        Me.cmbSnapshotList.SelectedItem = Nothing
        Me.cmbSnapshotList.Size = New System.Drawing.Size(156, 21)
        Me.cmbSnapshotList.TabIndex = 2
        '
        'optLiveData
        '
        Me.optLiveData.Location = New System.Drawing.Point(7, 10)
        Me.optLiveData.Name = "optLiveData"
        Me.optLiveData.Size = New System.Drawing.Size(79, 18)
        Me.optLiveData.TabIndex = 4
        Me.optLiveData.Text = "Live Data"
        '
        'optOfflineData
        '
        Me.optOfflineData.Checked = True
        Me.optOfflineData.Location = New System.Drawing.Point(86, 10)
        Me.optOfflineData.Name = "optOfflineData"
        Me.optOfflineData.Size = New System.Drawing.Size(78, 18)
        Me.optOfflineData.TabIndex = 5
        Me.optOfflineData.TabStop = True
        Me.optOfflineData.Text = "Offline Data"
        '
        'FensalixGroupBox1
        '
        Me.FensalixGroupBox1.BindableValue = Nothing
        Me.FensalixGroupBox1.Controls.Add(Me.optLiveData)
        Me.FensalixGroupBox1.Controls.Add(Me.optOfflineData)
        Me.FensalixGroupBox1.Location = New System.Drawing.Point(2, -2)
        Me.FensalixGroupBox1.Name = "FensalixGroupBox1"
        Me.FensalixGroupBox1.Size = New System.Drawing.Size(170, 32)
        Me.FensalixGroupBox1.TabIndex = 6
        '
        'FENSALIXBrowseDataTable
        '
        Me.AllowFeatureUsageLogging = False
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(632, 453)
        Me.ContextType = EvlaVan.TorbeRel.BrivaBex.ContextType.IgnoreMeImNotHere
        Me.Controls.Add(Me.cmbSnapshotList)
        Me.Controls.Add(Me.OfflineToolTip)
        Me.Controls.Add(Me.FensalixGroupBox1)
        Me.Controls.Add(Me.lblWarning)
        Me.Controls.Add(Me.lblRowCount)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.FensalixWinDataGrid1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(640, 480)
        Me.Name = "FENSALIXBrowseDataTable"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.Text = "Browse Data"
        CType(Me.cmbSnapshotList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FensalixGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FensalixGroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Public WithEvents FensalixWinDataGrid1 As FENSALIXWinDataGrid
    Public WithEvents btnClose As Janus.Windows.EditControls.UIButton
    Friend WithEvents lblWarning As System.Windows.Forms.Label
    Friend WithEvents lblRowCount As System.Windows.Forms.Label
    Friend WithEvents cmbSnapshotList As FENSALIXMultiColumnCombo
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents OfflineToolTip As FENSALIXTooltip
    Friend WithEvents optOfflineData As FENSALIXRadioButton
    Friend WithEvents optLiveData As FENSALIXRadioButton
    Friend WithEvents FensalixGroupBox1 As FENSALIXGroupBox

End Class
