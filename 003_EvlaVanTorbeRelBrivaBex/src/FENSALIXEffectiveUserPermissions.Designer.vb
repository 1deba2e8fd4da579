<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXEffectiveUserPermissions
    Inherits BrivaBex.CCCbaseForm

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
        Dim grdScreens_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXEffectiveUserPermissions))
        Dim grdReports_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim grdDataSources_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim grdFieldPermissions_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim grdOther_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Me.btnClose = New Janus.Windows.EditControls.UIButton
        Me.UiTab1 = New BrivaBex.FENSALIXTab()
        Me.pagScreens = New Janus.Windows.UI.Tab.UITabPage
        Me.grdScreens = New Janus.Windows.GridEX.GridEX
        Me.pagReports = New Janus.Windows.UI.Tab.UITabPage
        Me.grdReports = New Janus.Windows.GridEX.GridEX
        Me.pagDataSources = New Janus.Windows.UI.Tab.UITabPage
        Me.grdDataSources = New Janus.Windows.GridEX.GridEX
        Me.pagFieldPermissions = New Janus.Windows.UI.Tab.UITabPage
        Me.grdFieldPermissions = New Janus.Windows.GridEX.GridEX
        Me.pagOtherPermissions = New Janus.Windows.UI.Tab.UITabPage
        Me.grdOther = New Janus.Windows.GridEX.GridEX
        CType(Me.UiTab1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTab1.SuspendLayout()
        Me.pagScreens.SuspendLayout()
        CType(Me.grdScreens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pagReports.SuspendLayout()
        CType(Me.grdReports, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pagDataSources.SuspendLayout()
        CType(Me.grdDataSources, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pagFieldPermissions.SuspendLayout()
        CType(Me.grdFieldPermissions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pagOtherPermissions.SuspendLayout()
        CType(Me.grdOther, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(615, 459)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(96, 32)
        Me.btnClose.TabIndex = 1
        Me.btnClose.Text = "&Close"
        '
        'UiTab1
        '
        Me.UiTab1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiTab1.BackColor = System.Drawing.Color.Transparent
        Me.UiTab1.FirstTabOffset = 3
        Me.UiTab1.Location = New System.Drawing.Point(6, 6)
        Me.UiTab1.Name = "UiTab1"
        Me.UiTab1.Size = New System.Drawing.Size(705, 447)
        Me.UiTab1.TabIndex = 2
        Me.UiTab1.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pagScreens, Me.pagReports, Me.pagDataSources, Me.pagFieldPermissions, Me.pagOtherPermissions})
        Me.UiTab1.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'pagScreens
        '
        Me.pagScreens.Controls.Add(Me.grdScreens)
        Me.pagScreens.Location = New System.Drawing.Point(1, 21)
        Me.pagScreens.Name = "pagScreens"
        Me.pagScreens.Padding = New System.Windows.Forms.Padding(3)
        Me.pagScreens.Size = New System.Drawing.Size(703, 425)
        Me.pagScreens.TabStop = True
        Me.pagScreens.Text = "Permissions for Screens"
        '
        'grdScreens
        '
        Me.grdScreens.AcceptsEscape = False
        Me.grdScreens.AllowColumnDrag = False
        Me.grdScreens.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdScreens.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdScreens.ColumnAutoResize = True
        grdScreens_DesignTimeLayout.LayoutString = resources.GetString("grdScreens_DesignTimeLayout.LayoutString")
        Me.grdScreens.DesignTimeLayout = grdScreens_DesignTimeLayout
        Me.grdScreens.ExpandableGroups = Janus.Windows.GridEX.InheritableBoolean.[Default]
        Me.grdScreens.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.grdScreens.GroupByBoxVisible = False
        Me.grdScreens.Location = New System.Drawing.Point(6, 6)
        Me.grdScreens.Name = "grdScreens"
        Me.grdScreens.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdScreens.Size = New System.Drawing.Size(691, 413)
        Me.grdScreens.TabIndex = 0
        '
        'pagReports
        '
        Me.pagReports.Controls.Add(Me.grdReports)
        Me.pagReports.Location = New System.Drawing.Point(1, 21)
        Me.pagReports.Name = "pagReports"
        Me.pagReports.Padding = New System.Windows.Forms.Padding(3)
        Me.pagReports.Size = New System.Drawing.Size(703, 425)
        Me.pagReports.TabStop = True
        Me.pagReports.Text = "Permissions for Reports/Messages"
        '
        'grdReports
        '
        Me.grdReports.AcceptsEscape = False
        Me.grdReports.AllowColumnDrag = False
        Me.grdReports.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdReports.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdReports.ColumnAutoResize = True
        grdReports_DesignTimeLayout.LayoutString = resources.GetString("grdReports_DesignTimeLayout.LayoutString")
        Me.grdReports.DesignTimeLayout = grdReports_DesignTimeLayout
        Me.grdReports.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdReports.GroupByBoxVisible = False
        Me.grdReports.Location = New System.Drawing.Point(6, 6)
        Me.grdReports.Name = "grdReports"
        Me.grdReports.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdReports.Size = New System.Drawing.Size(691, 413)
        Me.grdReports.TabIndex = 1
        '
        'pagDataSources
        '
        Me.pagDataSources.Controls.Add(Me.grdDataSources)
        Me.pagDataSources.Location = New System.Drawing.Point(1, 21)
        Me.pagDataSources.Name = "pagDataSources"
        Me.pagDataSources.Padding = New System.Windows.Forms.Padding(3)
        Me.pagDataSources.Size = New System.Drawing.Size(703, 425)
        Me.pagDataSources.TabStop = True
        Me.pagDataSources.Text = "Permissions for Data Sources"
        '
        'grdDataSources
        '
        Me.grdDataSources.AcceptsEscape = False
        Me.grdDataSources.AllowColumnDrag = False
        Me.grdDataSources.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdDataSources.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdDataSources.ColumnAutoResize = True
        grdDataSources_DesignTimeLayout.LayoutString = resources.GetString("grdDataSources_DesignTimeLayout.LayoutString")
        Me.grdDataSources.DesignTimeLayout = grdDataSources_DesignTimeLayout
        Me.grdDataSources.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.grdDataSources.GroupByBoxVisible = False
        Me.grdDataSources.Location = New System.Drawing.Point(6, 6)
        Me.grdDataSources.Name = "grdDataSources"
        Me.grdDataSources.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdDataSources.Size = New System.Drawing.Size(691, 413)
        Me.grdDataSources.TabIndex = 1
        '
        'pagFieldPermissions
        '
        Me.pagFieldPermissions.Controls.Add(Me.grdFieldPermissions)
        Me.pagFieldPermissions.Location = New System.Drawing.Point(1, 21)
        Me.pagFieldPermissions.Name = "pagFieldPermissions"
        Me.pagFieldPermissions.Padding = New System.Windows.Forms.Padding(3)
        Me.pagFieldPermissions.Size = New System.Drawing.Size(703, 425)
        Me.pagFieldPermissions.TabStop = True
        Me.pagFieldPermissions.Text = "Field Permissions"
        '
        'grdFieldPermissions
        '
        Me.grdFieldPermissions.AcceptsEscape = False
        Me.grdFieldPermissions.AllowColumnDrag = False
        Me.grdFieldPermissions.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdFieldPermissions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdFieldPermissions.ColumnAutoResize = True
        grdFieldPermissions_DesignTimeLayout.LayoutString = resources.GetString("grdFieldPermissions_DesignTimeLayout.LayoutString")
        Me.grdFieldPermissions.DesignTimeLayout = grdFieldPermissions_DesignTimeLayout
        Me.grdFieldPermissions.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdFieldPermissions.GroupByBoxVisible = False
        Me.grdFieldPermissions.Location = New System.Drawing.Point(6, 6)
        Me.grdFieldPermissions.Name = "grdFieldPermissions"
        Me.grdFieldPermissions.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdFieldPermissions.Size = New System.Drawing.Size(691, 413)
        Me.grdFieldPermissions.TabIndex = 2
        '
        'pagOtherPermissions
        '
        Me.pagOtherPermissions.Controls.Add(Me.grdOther)
        Me.pagOtherPermissions.Location = New System.Drawing.Point(1, 21)
        Me.pagOtherPermissions.Name = "pagOtherPermissions"
        Me.pagOtherPermissions.Padding = New System.Windows.Forms.Padding(3)
        Me.pagOtherPermissions.Size = New System.Drawing.Size(703, 425)
        Me.pagOtherPermissions.TabStop = True
        Me.pagOtherPermissions.Text = "Other"
        '
        'grdOther
        '
        Me.grdOther.AcceptsEscape = False
        Me.grdOther.AllowColumnDrag = False
        Me.grdOther.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdOther.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdOther.ColumnAutoResize = True
        grdOther_DesignTimeLayout.LayoutString = resources.GetString("grdOther_DesignTimeLayout.LayoutString")
        Me.grdOther.DesignTimeLayout = grdOther_DesignTimeLayout
        Me.grdOther.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.grdOther.GroupByBoxVisible = False
        Me.grdOther.Location = New System.Drawing.Point(6, 6)
        Me.grdOther.Name = "grdOther"
        Me.grdOther.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdOther.Size = New System.Drawing.Size(691, 413)
        Me.grdOther.TabIndex = 2
        '
        'FENSALIXEffectiveUserPermissions
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(717, 497)
        Me.ContextType = EvlaVan.TorbeRel.BrivaBex.ContextType.IgnoreMeImNotHere
        Me.ControlBox = False
        Me.Controls.Add(Me.UiTab1)
        Me.Controls.Add(Me.btnClose)
        Me.MaximiseWhenOpening = False
        Me.Name = "FENSALIXEffectiveUserPermissions"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.Text = "Effective Permissions for User"
        CType(Me.UiTab1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTab1.ResumeLayout(False)
        Me.pagScreens.ResumeLayout(False)
        CType(Me.grdScreens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pagReports.ResumeLayout(False)
        CType(Me.grdReports, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pagDataSources.ResumeLayout(False)
        CType(Me.grdDataSources, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pagFieldPermissions.ResumeLayout(False)
        CType(Me.grdFieldPermissions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pagOtherPermissions.ResumeLayout(False)
        CType(Me.grdOther, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents btnClose As Janus.Windows.EditControls.UIButton
    Public WithEvents UiTab1 As FENSALIXTab
    Public WithEvents pagScreens As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents pagReports As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents pagDataSources As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents grdReports As Janus.Windows.GridEX.GridEX
    Public WithEvents grdDataSources As Janus.Windows.GridEX.GridEX
    Public WithEvents grdScreens As Janus.Windows.GridEX.GridEX
    Friend WithEvents pagFieldPermissions As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents grdFieldPermissions As Janus.Windows.GridEX.GridEX
    Friend WithEvents pagOtherPermissions As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents grdOther As Janus.Windows.GridEX.GridEX
End Class
