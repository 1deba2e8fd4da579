<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXActionDataUpdatesHistoryForm
	Inherits CCCbaseForm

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
    Dim Grid_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXActionDataUpdatesHistoryForm))
    Me.btnClose = New Janus.Windows.EditControls.UIButton()
    Me.btnExpand = New Janus.Windows.EditControls.UIButton()
    Me.Grid = New Janus.Windows.GridEX.GridEX()
    Me.btnCollapseAll = New Janus.Windows.EditControls.UIButton()
    Me.grpComments = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
    Me.txtComments = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
    CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grpComments, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.grpComments.SuspendLayout()
    Me.SuspendLayout()
    '
    'btnClose
    '
    Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.btnClose.Location = New System.Drawing.Point(401, 472)
    Me.btnClose.Name = "btnClose"
    Me.btnClose.Size = New System.Drawing.Size(96, 32)
    Me.btnClose.TabIndex = 3
    Me.btnClose.Text = "&Close"
    '
    'btnExpand
    '
    Me.btnExpand.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.btnExpand.Location = New System.Drawing.Point(61, 472)
    Me.btnExpand.Name = "btnExpand"
    Me.btnExpand.Size = New System.Drawing.Size(96, 32)
    Me.btnExpand.TabIndex = 1
    Me.btnExpand.Text = "+ &Expand All"
    '
    'Grid
    '
    Me.Grid.AllowColumnDrag = False
    Me.Grid.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
    Me.Grid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Grid_DesignTimeLayout.LayoutString = resources.GetString("Grid_DesignTimeLayout.LayoutString")
    Me.Grid.DesignTimeLayout = Grid_DesignTimeLayout
    Me.Grid.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Grid.GroupByBoxVisible = False
    Me.Grid.Hierarchical = True
    Me.Grid.Location = New System.Drawing.Point(4, 98)
    Me.Grid.Name = "Grid"
    Me.Grid.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
    Me.Grid.Size = New System.Drawing.Size(493, 371)
    Me.Grid.TabIndex = 0
    '
    'btnCollapseAll
    '
    Me.btnCollapseAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.btnCollapseAll.Location = New System.Drawing.Point(163, 472)
    Me.btnCollapseAll.Name = "btnCollapseAll"
    Me.btnCollapseAll.Size = New System.Drawing.Size(96, 32)
    Me.btnCollapseAll.TabIndex = 2
    Me.btnCollapseAll.Text = "- &Collapse All"
    '
    'grpComments
    '
    Me.grpComments.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.grpComments.BackColor = System.Drawing.Color.Transparent
    Me.grpComments.BindableValue = Nothing
    Me.grpComments.Controls.Add(Me.txtComments)
    Me.grpComments.Location = New System.Drawing.Point(4, 6)
    Me.grpComments.Name = "grpComments"
    Me.grpComments.Size = New System.Drawing.Size(493, 86)
    Me.grpComments.TabIndex = 6
    Me.grpComments.Text = "Comments"
    '
    'txtComments
    '
    Me.txtComments.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.txtComments.Location = New System.Drawing.Point(6, 20)
    Me.txtComments.Multiline = True
    Me.txtComments.Name = "txtComments"
    Me.txtComments.ReadOnly = True
    Me.txtComments.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
    Me.txtComments.Size = New System.Drawing.Size(481, 60)
    Me.txtComments.TabIndex = 0
    '
    'FENSALIXActionDataUpdatesHistoryForm
    '
    Me.AllowFeatureUsageLogging = False
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
    Me.CancelButton = Me.btnClose
    Me.ClientSize = New System.Drawing.Size(503, 510)
    Me.ContextType = EvlaVan.TorbeRel.BrivaBex.ContextType.IgnoreMeImNotHere
    Me.Controls.Add(Me.grpComments)
    Me.Controls.Add(Me.btnCollapseAll)
    Me.Controls.Add(Me.Grid)
    Me.Controls.Add(Me.btnExpand)
    Me.Controls.Add(Me.btnClose)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "FENSALIXActionDataUpdatesHistoryForm"
    Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
    Me.Text = "View Bulk Update Records"
    CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.grpComments, System.ComponentModel.ISupportInitialize).EndInit()
    Me.grpComments.ResumeLayout(False)
    Me.grpComments.PerformLayout()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents btnClose As Janus.Windows.EditControls.UIButton
  Friend WithEvents btnExpand As Janus.Windows.EditControls.UIButton
  Friend WithEvents Grid As Janus.Windows.GridEX.GridEX
  Friend WithEvents btnCollapseAll As Janus.Windows.EditControls.UIButton
  Friend WithEvents grpComments As FENSALIXGroupBox
  Friend WithEvents txtComments As FENSALIXEditBox
End Class
