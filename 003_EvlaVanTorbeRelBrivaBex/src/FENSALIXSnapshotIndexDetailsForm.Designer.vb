<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXSnapshotIndexDetailsForm
  Inherits EvlaVan.TorbeRel.BrivaBex.CCCbaseDetailsForm(Of EvlaVan.TorbeRel.VallaDor.FENSALIX_DataSource_SnapshotIndexRow, EvlaVan.TorbeRel.VallaDor.FENSALIXDataSet)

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
    Dim ControlExtensionProperites1 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
    Dim ControlExtensionProperites2 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXSnapshotIndexDetailsForm))
    Me.IndexColumnNamesFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
    Me.FENSALIX_DataSource_SnapshotIndexDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
    Me.IndexNameFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
    Me.FensalixTooltip1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip()
    Me.lblInfo = New System.Windows.Forms.Label()
    CType(Me.FENSALIX_DataSource_SnapshotIndexDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'DetailsToolbar
    '
    Me.DetailsToolbar.Location = New System.Drawing.Point(3, 121)
    '
    'IndexColumnNamesFENSALIXField
    '
    Me.IndexColumnNamesFENSALIXField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.IndexColumnNamesFENSALIXField.ControlTypeOverride = EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType.ColumnList
    Me.IndexColumnNamesFENSALIXField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_DataSource_SnapshotIndexDataTableBindingSource, "IndexColumnNames", True))
    Me.IndexColumnNamesFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.IndexColumnNamesFENSALIXField.LabelWidth = 180
    Me.IndexColumnNamesFENSALIXField.Location = New System.Drawing.Point(6, 6)
    Me.IndexColumnNamesFENSALIXField.Name = "IndexColumnNamesFENSALIXField"
    Me.IndexColumnNamesFENSALIXField.Size = New System.Drawing.Size(639, 21)
    Me.IndexColumnNamesFENSALIXField.TabIndex = 0
    Me.IndexColumnNamesFENSALIXField.Tag = ControlExtensionProperites1
    '
    'FENSALIX_DataSource_SnapshotIndexDataTableBindingSource
    '
    Me.FENSALIX_DataSource_SnapshotIndexDataTableBindingSource.DataSource = GetType(EvlaVan.TorbeRel.VallaDor.FENSALIX_DataSource_SnapshotIndexDataTable)
    '
    'IndexNameFENSALIXField
    '
    Me.IndexNameFENSALIXField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.IndexNameFENSALIXField.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_DataSource_SnapshotIndexDataTableBindingSource, "IndexName", True))
    Me.IndexNameFENSALIXField.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.IndexNameFENSALIXField.LabelWidth = 180
    Me.IndexNameFENSALIXField.Location = New System.Drawing.Point(6, 33)
    Me.IndexNameFENSALIXField.Name = "IndexNameFENSALIXField"
    Me.IndexNameFENSALIXField.Size = New System.Drawing.Size(639, 21)
    Me.IndexNameFENSALIXField.TabIndex = 1
    Me.IndexNameFENSALIXField.Tag = ControlExtensionProperites2
    '
    'FensalixTooltip1
    '
    Me.FensalixTooltip1.BackColor = System.Drawing.Color.Transparent
    Me.FensalixTooltip1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
    Me.FensalixTooltip1.Location = New System.Drawing.Point(181, 60)
    Me.FensalixTooltip1.MaximumSize = New System.Drawing.Size(18, 18)
    Me.FensalixTooltip1.MinimumSize = New System.Drawing.Size(18, 18)
    Me.FensalixTooltip1.Name = "FensalixTooltip1"
    Me.FensalixTooltip1.Size = New System.Drawing.Size(18, 18)
    Me.FensalixTooltip1.TabIndex = 1001
    Me.FensalixTooltip1.Tooltip = resources.GetString("FensalixTooltip1.Tooltip")
    '
    'lblInfo
    '
    Me.lblInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.lblInfo.AutoEllipsis = True
    Me.lblInfo.Location = New System.Drawing.Point(206, 60)
    Me.lblInfo.Name = "lblInfo"
    Me.lblInfo.Size = New System.Drawing.Size(439, 58)
    Me.lblInfo.TabIndex = 1002
    Me.lblInfo.Text = "If any column in this index will not be snapshotted/indexed then the entire index" & _
        " will not be created. Please hover over the icon to the left for more details"
    '
    'FENSALIXSnapshotIndexDetailsForm
    '
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
    Me.ClientSize = New System.Drawing.Size(651, 162)
    Me.Controls.Add(Me.lblInfo)
    Me.Controls.Add(Me.FensalixTooltip1)
    Me.Controls.Add(Me.IndexNameFENSALIXField)
    Me.Controls.Add(Me.IndexColumnNamesFENSALIXField)
    Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.No
    Me.Name = "FENSALIXSnapshotIndexDetailsForm"
    Me.ShowDetailsToolbar = True
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "FENSALIXSnapshotIndexDetailsForm"
    Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
    Me.Controls.SetChildIndex(Me.IndexColumnNamesFENSALIXField, 0)
    Me.Controls.SetChildIndex(Me.IndexNameFENSALIXField, 0)
    Me.Controls.SetChildIndex(Me.FensalixTooltip1, 0)
    Me.Controls.SetChildIndex(Me.lblInfo, 0)
    CType(Me.FENSALIX_DataSource_SnapshotIndexDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents IndexColumnNamesFENSALIXField As EvlaVan.TorbeRel.BrivaBex.CCCField
  Friend WithEvents FENSALIX_DataSource_SnapshotIndexDataTableBindingSource As System.Windows.Forms.BindingSource
  Friend WithEvents IndexNameFENSALIXField As EvlaVan.TorbeRel.BrivaBex.CCCField
  Friend WithEvents FensalixTooltip1 As EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip
  Friend WithEvents lblInfo As System.Windows.Forms.Label
End Class
