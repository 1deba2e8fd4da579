Imports EvlaVan.TorbeRel.VallaDor

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXDataViewSettings_FiltersPanel
    Inherits CCCbaseDetailsFormUserControl(Of FENSALIX_DataViewRow, FENSALIXDataSet)

    'UserControl overrides dispose to clean up the component list.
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
        Dim GridFilter_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXDataViewSettings_FiltersPanel))
        Dim ControlExtensionProperites2 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Me.lblFilterInfo = New System.Windows.Forms.Label()
        Me.tipFilterInfo = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip()
        Me.FilterUpDown = New EvlaVan.TorbeRel.BrivaBex.FENSALIXUpDown()
        Me.btnAdvanced = New Janus.Windows.EditControls.UIButton()
        Me.btnRemoveFilter = New Janus.Windows.EditControls.UIButton()
        Me.btnRemoveAllFilter = New Janus.Windows.EditControls.UIButton()
        Me.GridFilter = New Janus.Windows.GridEX.GridEX()
        Me.btnBrowseData = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        CType(Me.GridFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblFilterInfo
        '
        Me.lblFilterInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFilterInfo.Location = New System.Drawing.Point(306, 476)
        Me.lblFilterInfo.Name = "lblFilterInfo"
        Me.lblFilterInfo.Size = New System.Drawing.Size(291, 18)
        Me.lblFilterInfo.TabIndex = 14
        Me.lblFilterInfo.Text = "<FilterTypeAvailable>"
        Me.lblFilterInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tipFilterInfo
        '
        Me.tipFilterInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tipFilterInfo.BackColor = System.Drawing.Color.Transparent
        Me.tipFilterInfo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.tipFilterInfo.HelpTopicURL = "f2a177ba-3358-45a7-8b75-6206c11413da.htm"
        Me.tipFilterInfo.Location = New System.Drawing.Point(609, 478)
        Me.tipFilterInfo.MaximumSize = New System.Drawing.Size(18, 18)
        Me.tipFilterInfo.MinimumSize = New System.Drawing.Size(18, 18)
        Me.tipFilterInfo.Name = "tipFilterInfo"
        Me.tipFilterInfo.Size = New System.Drawing.Size(18, 18)
        Me.tipFilterInfo.TabIndex = 13
        Me.tipFilterInfo.Tooltip = Nothing
        '
        'FilterUpDown
        '
        Me.FilterUpDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FilterUpDown.BackColor = System.Drawing.Color.Transparent
        Me.FilterUpDown.Location = New System.Drawing.Point(741, 39)
        Me.FilterUpDown.MaximumSize = New System.Drawing.Size(26, 52)
        Me.FilterUpDown.MinimumSize = New System.Drawing.Size(26, 52)
        Me.FilterUpDown.Name = "FilterUpDown"
        Me.FilterUpDown.Size = New System.Drawing.Size(26, 52)
        Me.FilterUpDown.TabIndex = 9
        '
        'btnAdvanced
        '
        Me.btnAdvanced.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAdvanced.ButtonStyle = Janus.Windows.EditControls.ButtonStyle.ToolBar
        Me.btnAdvanced.Location = New System.Drawing.Point(639, 469)
        Me.btnAdvanced.Name = "btnAdvanced"
        Me.btnAdvanced.Size = New System.Drawing.Size(96, 32)
        Me.btnAdvanced.TabIndex = 12
        Me.btnAdvanced.Text = "Ad&vanced >>"
        '
        'btnRemoveFilter
        '
        Me.btnRemoveFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRemoveFilter.Location = New System.Drawing.Point(0, 469)
        Me.btnRemoveFilter.Name = "btnRemoveFilter"
        Me.btnRemoveFilter.Size = New System.Drawing.Size(96, 32)
        Me.btnRemoveFilter.TabIndex = 10
        Me.btnRemoveFilter.Text = "&Remove"
        '
        'btnRemoveAllFilter
        '
        Me.btnRemoveAllFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRemoveAllFilter.Location = New System.Drawing.Point(102, 469)
        Me.btnRemoveAllFilter.Name = "btnRemoveAllFilter"
        Me.btnRemoveAllFilter.Size = New System.Drawing.Size(96, 32)
        Me.btnRemoveAllFilter.TabIndex = 11
        Me.btnRemoveAllFilter.Text = "Re&move All"
        '
        'GridFilter
        '
        Me.GridFilter.AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridFilter.AllowCardSizing = False
        Me.GridFilter.AllowColumnDrag = False
        Me.GridFilter.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridFilter.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridFilter.AutoEdit = True
        Me.GridFilter.AutomaticSort = False
        Me.GridFilter.ColumnAutoResize = True
        GridFilter_DesignTimeLayout.LayoutString = resources.GetString("GridFilter_DesignTimeLayout.LayoutString")
        Me.GridFilter.DesignTimeLayout = GridFilter_DesignTimeLayout
        Me.GridFilter.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.TabToNextCell
        Me.GridFilter.FocusCellFormatStyle.BackColor = System.Drawing.Color.White
        Me.GridFilter.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GridFilter.GroupByBoxVisible = False
        Me.GridFilter.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridFilter.Location = New System.Drawing.Point(0, 0)
        Me.GridFilter.Name = "GridFilter"
        Me.GridFilter.SelectedInactiveFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.GridFilter.SelectedInactiveFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.GridFilter.SelectionMode = Janus.Windows.GridEX.SelectionMode.SingleSelection
        Me.GridFilter.Size = New System.Drawing.Size(735, 463)
        Me.GridFilter.TabIndex = 8
        '
        'btnBrowseData
        '
        Me.btnBrowseData.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnBrowseData.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowseData.Location = New System.Drawing.Point(204, 469)
        Me.btnBrowseData.Name = "btnBrowseData"
        Me.btnBrowseData.Size = New System.Drawing.Size(96, 32)
        Me.btnBrowseData.TabIndex = 15
        Me.btnBrowseData.Tag = ControlExtensionProperites2
        Me.btnBrowseData.Text = "B&rowse..."
        Me.btnBrowseData.ToolTipText = "Browse Data (and apply a filter)"
        '
        'FENSALIXDataViewSettings_FiltersPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnBrowseData)
        Me.Controls.Add(Me.lblFilterInfo)
        Me.Controls.Add(Me.tipFilterInfo)
        Me.Controls.Add(Me.FilterUpDown)
        Me.Controls.Add(Me.btnAdvanced)
        Me.Controls.Add(Me.btnRemoveFilter)
        Me.Controls.Add(Me.btnRemoveAllFilter)
        Me.Controls.Add(Me.GridFilter)
        Me.Name = "FENSALIXDataViewSettings_FiltersPanel"
        Me.Size = New System.Drawing.Size(767, 501)
        CType(Me.GridFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblFilterInfo As System.Windows.Forms.Label
    Friend WithEvents tipFilterInfo As EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip
    Friend WithEvents FilterUpDown As EvlaVan.TorbeRel.BrivaBex.FENSALIXUpDown
    Protected Friend WithEvents btnAdvanced As Janus.Windows.EditControls.UIButton
    Protected Friend WithEvents btnRemoveFilter As Janus.Windows.EditControls.UIButton
    Protected Friend WithEvents btnRemoveAllFilter As Janus.Windows.EditControls.UIButton
    Protected Friend WithEvents GridFilter As Janus.Windows.GridEX.GridEX
    Protected WithEvents btnBrowseData As EvlaVan.TorbeRel.BrivaBex.FENSALIXButton

End Class
