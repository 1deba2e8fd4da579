<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TorbeRelSettingsListForm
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
        Dim cmbSystemArea_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TorbeRelSettingsListForm))
        Me.grdSystemSettings = New FENSALIXWinDataGrid()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbSystemArea = New FENSALIXMultiColumnCombo()
        CType(Me.cmbSystemArea, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grdSystemSettings
        '
        Me.grdSystemSettings.AllowDefaultViews = EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions.[True]
        Me.grdSystemSettings.AllowEdit = False
        Me.grdSystemSettings.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdSystemSettings.BackColor = System.Drawing.Color.Transparent
        Me.grdSystemSettings.BulkUpdatesCommand.IsEnabled = False
        Me.grdSystemSettings.BulkUpdatesCommand.IsVisible = False
        Me.grdSystemSettings.CausesValidation = False
        Me.grdSystemSettings.DeleteCommand.IsEnabled = False
        Me.grdSystemSettings.DeleteCommand.IsVisible = False
        Me.grdSystemSettings.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdSystemSettings.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdSystemSettings.Location = New System.Drawing.Point(3, 33)
        Me.grdSystemSettings.Name = "grdSystemSettings"
        Me.grdSystemSettings.NewRecordCommand.IsEnabled = False
        Me.grdSystemSettings.NewRecordCommand.IsVisible = False
        Me.grdSystemSettings.Size = New System.Drawing.Size(724, 414)
        Me.grdSystemSettings.SizeColumnstoFitGrid = True
        Me.grdSystemSettings.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(112, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "System Setting Area :"
        '
        'cmbSystemArea
        '
        cmbSystemArea_DesignTimeLayout.LayoutString = resources.GetString("cmbSystemArea_DesignTimeLayout.LayoutString")
        Me.cmbSystemArea.DesignTimeLayout = cmbSystemArea_DesignTimeLayout
        Me.cmbSystemArea.Location = New System.Drawing.Point(121, 6)
        Me.cmbSystemArea.Name = "cmbSystemArea"
        Me.cmbSystemArea.SelectedIndex = -1
        Me.cmbSystemArea.SelectedItem = Nothing
        Me.cmbSystemArea.Size = New System.Drawing.Size(116, 21)
        Me.cmbSystemArea.TabIndex = 0
        '
        'TorbeRelSettingsListForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(730, 450)
        Me.Controls.Add(Me.grdSystemSettings)
        Me.Controls.Add(Me.cmbSystemArea)
        Me.Controls.Add(Me.Label1)
        Me.Name = "TorbeRelSettingsListForm"
        Me.Text = "System Settings"
        CType(Me.cmbSystemArea, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents grdSystemSettings As FENSALIXWinDataGrid
    Friend WithEvents cmbSystemArea As FENSALIXMultiColumnCombo
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
