<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXReportBuilderStep_PickApplicationScreens
    Inherits EvlaVan.TorbeRel.BrivaBex.FENSALIXBaseReportBuilderWizardStep

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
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
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim grdAvailableScreens_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXReportBuilderStep_PickApplicationScreens))
        Dim grdSelectedScreens_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.chkIsLinkedToDataSourceScreens = New Janus.Windows.EditControls.UICheckBox()
        Me.pnlApplicationScreens = New System.Windows.Forms.TableLayoutPanel()
        Me.lblAvailableScreens = New System.Windows.Forms.Label()
        Me.lblSelectedScreens = New System.Windows.Forms.Label()
        Me.grdAvailableScreens = New Janus.Windows.GridEX.GridEX()
        Me.grdSelectedScreens = New Janus.Windows.GridEX.GridEX()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ScreenAllocateUnallocate = New EvlaVan.TorbeRel.BrivaBex.FENSALIXAllocateUnallocate()
        Me.lblAppScreens = New System.Windows.Forms.Label()
        Me.lblOtherScreens = New System.Windows.Forms.Label()
        Me.pnlApplicationScreens.SuspendLayout()
        CType(Me.grdAvailableScreens, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdSelectedScreens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkIsLinkedToDataSourceScreens
        '
        Me.chkIsLinkedToDataSourceScreens.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkIsLinkedToDataSourceScreens.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIsLinkedToDataSourceScreens.Location = New System.Drawing.Point(7, 7)
        Me.chkIsLinkedToDataSourceScreens.Name = "chkIsLinkedToDataSourceScreens"
        Me.chkIsLinkedToDataSourceScreens.Size = New System.Drawing.Size(683, 18)
        Me.chkIsLinkedToDataSourceScreens.TabIndex = 2
        Me.chkIsLinkedToDataSourceScreens.Text = "Available from Application Screens where the data source of this report ('<datas" &
    "ource>') is used"
        Me.chkIsLinkedToDataSourceScreens.ToolTipText = "Display report on screens that are linked to the reports data source"
        '
        'pnlApplicationScreens
        '
        Me.pnlApplicationScreens.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlApplicationScreens.ColumnCount = 3
        Me.pnlApplicationScreens.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.pnlApplicationScreens.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.pnlApplicationScreens.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.pnlApplicationScreens.Controls.Add(Me.lblAvailableScreens, 0, 0)
        Me.pnlApplicationScreens.Controls.Add(Me.lblSelectedScreens, 2, 0)
        Me.pnlApplicationScreens.Controls.Add(Me.grdAvailableScreens, 0, 1)
        Me.pnlApplicationScreens.Controls.Add(Me.grdSelectedScreens, 2, 1)
        Me.pnlApplicationScreens.Controls.Add(Me.Panel1, 1, 0)
        Me.pnlApplicationScreens.Location = New System.Drawing.Point(4, 84)
        Me.pnlApplicationScreens.Margin = New System.Windows.Forms.Padding(10, 5, 10, 10)
        Me.pnlApplicationScreens.Name = "pnlApplicationScreens"
        Me.pnlApplicationScreens.RowCount = 2
        Me.pnlApplicationScreens.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.pnlApplicationScreens.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnlApplicationScreens.Size = New System.Drawing.Size(712, 309)
        Me.pnlApplicationScreens.TabIndex = 49
        '
        'lblAvailableScreens
        '
        Me.lblAvailableScreens.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblAvailableScreens.AutoSize = True
        Me.lblAvailableScreens.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAvailableScreens.Location = New System.Drawing.Point(3, 0)
        Me.lblAvailableScreens.Name = "lblAvailableScreens"
        Me.lblAvailableScreens.Size = New System.Drawing.Size(249, 13)
        Me.lblAvailableScreens.TabIndex = 40
        Me.lblAvailableScreens.Text = "Available Application screens based on data source"
        '
        'lblSelectedScreens
        '
        Me.lblSelectedScreens.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblSelectedScreens.AutoSize = True
        Me.lblSelectedScreens.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelectedScreens.Location = New System.Drawing.Point(375, 0)
        Me.lblSelectedScreens.Name = "lblSelectedScreens"
        Me.lblSelectedScreens.Size = New System.Drawing.Size(276, 13)
        Me.lblSelectedScreens.TabIndex = 44
        Me.lblSelectedScreens.Text = "Application screens that the report will be available from"
        '
        'grdAvailableScreens
        '
        Me.grdAvailableScreens.AllowColumnDrag = False
        Me.grdAvailableScreens.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False
        Me.grdAvailableScreens.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdAvailableScreens.AutomaticSort = False
        Me.grdAvailableScreens.ColumnAutoResize = True
        grdAvailableScreens_DesignTimeLayout.LayoutString = resources.GetString("grdAvailableScreens_DesignTimeLayout.LayoutString")
        Me.grdAvailableScreens.DesignTimeLayout = grdAvailableScreens_DesignTimeLayout
        Me.grdAvailableScreens.ExpandableGroups = Janus.Windows.GridEX.InheritableBoolean.False
        Me.grdAvailableScreens.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.grdAvailableScreens.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdAvailableScreens.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.grdAvailableScreens.GroupByBoxVisible = False
        Me.grdAvailableScreens.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.grdAvailableScreens.Location = New System.Drawing.Point(3, 16)
        Me.grdAvailableScreens.Name = "grdAvailableScreens"
        Me.grdAvailableScreens.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        Me.grdAvailableScreens.ScrollBars = Janus.Windows.GridEX.ScrollBars.Vertical
        Me.grdAvailableScreens.SelectionMode = Janus.Windows.GridEX.SelectionMode.SingleSelection
        Me.grdAvailableScreens.Size = New System.Drawing.Size(333, 290)
        Me.grdAvailableScreens.TabIndex = 45
        '
        'grdSelectedScreens
        '
        Me.grdSelectedScreens.AllowColumnDrag = False
        Me.grdSelectedScreens.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False
        Me.grdSelectedScreens.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdSelectedScreens.ColumnAutoResize = True
        grdSelectedScreens_DesignTimeLayout.LayoutString = resources.GetString("grdSelectedScreens_DesignTimeLayout.LayoutString")
        Me.grdSelectedScreens.DesignTimeLayout = grdSelectedScreens_DesignTimeLayout
        Me.grdSelectedScreens.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.grdSelectedScreens.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdSelectedScreens.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.grdSelectedScreens.GroupByBoxVisible = False
        Me.grdSelectedScreens.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.grdSelectedScreens.Location = New System.Drawing.Point(375, 16)
        Me.grdSelectedScreens.Name = "grdSelectedScreens"
        Me.grdSelectedScreens.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        Me.grdSelectedScreens.ScrollBars = Janus.Windows.GridEX.ScrollBars.Vertical
        Me.grdSelectedScreens.SelectionMode = Janus.Windows.GridEX.SelectionMode.SingleSelection
        Me.grdSelectedScreens.Size = New System.Drawing.Size(334, 290)
        Me.grdSelectedScreens.TabIndex = 42
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ScreenAllocateUnallocate)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(342, 3)
        Me.Panel1.Name = "Panel1"
        Me.pnlApplicationScreens.SetRowSpan(Me.Panel1, 2)
        Me.Panel1.Size = New System.Drawing.Size(27, 303)
        Me.Panel1.TabIndex = 48
        '
        'ScreenAllocateUnallocate
        '
        Me.ScreenAllocateUnallocate.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ScreenAllocateUnallocate.BackColor = System.Drawing.Color.Transparent
        Me.ScreenAllocateUnallocate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ScreenAllocateUnallocate.Location = New System.Drawing.Point(1, 35)
        Me.ScreenAllocateUnallocate.MaximumSize = New System.Drawing.Size(26, 52)
        Me.ScreenAllocateUnallocate.MinimumSize = New System.Drawing.Size(26, 52)
        Me.ScreenAllocateUnallocate.Name = "ScreenAllocateUnallocate"
        Me.ScreenAllocateUnallocate.Size = New System.Drawing.Size(26, 52)
        Me.ScreenAllocateUnallocate.TabIndex = 41
        '
        'lblAppScreens
        '
        Me.lblAppScreens.AutoSize = True
        Me.lblAppScreens.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAppScreens.Location = New System.Drawing.Point(28, 28)
        Me.lblAppScreens.Name = "lblAppScreens"
        Me.lblAppScreens.Size = New System.Drawing.Size(121, 13)
        Me.lblAppScreens.TabIndex = 41
        Me.lblAppScreens.Text = "- <application screens>"
        '
        'lblOtherScreens
        '
        Me.lblOtherScreens.AutoSize = True
        Me.lblOtherScreens.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOtherScreens.Location = New System.Drawing.Point(4, 58)
        Me.lblOtherScreens.Name = "lblOtherScreens"
        Me.lblOtherScreens.Size = New System.Drawing.Size(219, 13)
        Me.lblOtherScreens.TabIndex = 50
        Me.lblOtherScreens.Text = "Other screens the report is available from..."
        '
        'FENSALIXReportBuilderStep_PickApplicationScreens
        '
        Me.Controls.Add(Me.lblOtherScreens)
        Me.Controls.Add(Me.pnlApplicationScreens)
        Me.Controls.Add(Me.lblAppScreens)
        Me.Controls.Add(Me.chkIsLinkedToDataSourceScreens)
        Me.Name = "FENSALIXReportBuilderStep_PickApplicationScreens"
        Me.Size = New System.Drawing.Size(721, 403)
        Me.StepDescription = "Choose screens within the application that the report can be accessed from"
        Me.StepName = "Application screens to run report from"
        Me.pnlApplicationScreens.ResumeLayout(False)
        Me.pnlApplicationScreens.PerformLayout()
        CType(Me.grdAvailableScreens, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdSelectedScreens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkIsLinkedToDataSourceScreens As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents pnlApplicationScreens As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblAvailableScreens As System.Windows.Forms.Label
    Friend WithEvents lblSelectedScreens As System.Windows.Forms.Label
    Friend WithEvents grdAvailableScreens As Janus.Windows.GridEX.GridEX
    Friend WithEvents grdSelectedScreens As Janus.Windows.GridEX.GridEX
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ScreenAllocateUnallocate As FENSALIXAllocateUnallocate
    Friend WithEvents lblAppScreens As System.Windows.Forms.Label
    Friend WithEvents lblOtherScreens As System.Windows.Forms.Label

End Class
