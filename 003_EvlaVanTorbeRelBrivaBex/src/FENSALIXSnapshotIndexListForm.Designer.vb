<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXSnapshotIndexListForm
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
    Me.Label3 = New System.Windows.Forms.Label()
    Me.grdSnapshotIndexes = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
    Me.btnAddDefaults = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
    Me.SuspendLayout()
    '
    'Label3
    '
    Me.Label3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Label3.BackColor = System.Drawing.Color.Transparent
    Me.Label3.Location = New System.Drawing.Point(6, 5)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(718, 16)
    Me.Label3.TabIndex = 6
    Me.Label3.Text = "This list shows indexes that are created on the snapshot table when this data sour" & _
        "ce is snapshotted"
    '
    'grdSnapshotIndexes
    '
    Me.grdSnapshotIndexes.AllowDefaultViews = EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions.False
    Me.grdSnapshotIndexes.AllowEdit = False
    Me.grdSnapshotIndexes.AllowListDragDrop = False
    Me.grdSnapshotIndexes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.grdSnapshotIndexes.BackColor = System.Drawing.Color.Transparent
    Me.grdSnapshotIndexes.BulkUpdatesCommand.IsEnabled = False
    Me.grdSnapshotIndexes.BulkUpdatesCommand.IsVisible = False
    Me.grdSnapshotIndexes.ChildLinkBoundColumnName = ""
    Me.grdSnapshotIndexes.DisplayDataSourceOptionsCommand.IsEnabled = False
    Me.grdSnapshotIndexes.DisplayDataSourceOptionsCommand.IsVisible = False
    Me.grdSnapshotIndexes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.grdSnapshotIndexes.Location = New System.Drawing.Point(6, 24)
    Me.grdSnapshotIndexes.Name = "grdSnapshotIndexes"
    Me.grdSnapshotIndexes.NewRecordCommand.DataEntryFormName = "FENSALIXSnapshotIndexDetailsForm"
    Me.grdSnapshotIndexes.Size = New System.Drawing.Size(810, 502)
    Me.grdSnapshotIndexes.SizeColumnstoFitGrid = True
    Me.grdSnapshotIndexes.TabIndex = 5
    Me.grdSnapshotIndexes.ViewDetailsCommand.DataEntryFormName = "FENSALIXSnapshotIndexDetailsForm"
    Me.grdSnapshotIndexes.ViewSettingsCommand.AllowLinkedDataSourceColumns = False
    Me.grdSnapshotIndexes.ViewSettingsCommand.AllowSavingLoadingViews = False
    '
    'btnAddDefaults
    '
    Me.btnAddDefaults.Location = New System.Drawing.Point(207, 494)
    Me.btnAddDefaults.Name = "btnAddDefaults"
    Me.btnAddDefaults.Size = New System.Drawing.Size(96, 32)
    Me.btnAddDefaults.TabIndex = 7
    Me.btnAddDefaults.Text = "Add Defaults..."
    '
    'FENSALIXSnapshotIndexListForm
    '
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
    Me.ClientSize = New System.Drawing.Size(822, 532)
    Me.Controls.Add(Me.btnAddDefaults)
    Me.Controls.Add(Me.Label3)
    Me.Controls.Add(Me.grdSnapshotIndexes)
    Me.Name = "FENSALIXSnapshotIndexListForm"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Snapshot Indexes"
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Public WithEvents grdSnapshotIndexes As EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid
  Friend WithEvents btnAddDefaults As EvlaVan.TorbeRel.BrivaBex.FENSALIXButton
End Class
