<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXHelpTopicDetailsForm
    Inherits FENSALIXHelpTopicDetailsFormInner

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXHelpTopicDetailsForm))
        Dim ControlExtensionProperites1 As ControlExtensionProperites = New ControlExtensionProperites()
        Dim ControlExtensionProperites2 As ControlExtensionProperites = New ControlExtensionProperites()
        Dim ControlExtensionProperites3 As ControlExtensionProperites = New ControlExtensionProperites()
        Dim ControlExtensionProperites4 As ControlExtensionProperites = New ControlExtensionProperites()
        Dim ControlExtensionProperites5 As ControlExtensionProperites = New ControlExtensionProperites()
        Dim ControlExtensionProperites6 As ControlExtensionProperites = New ControlExtensionProperites()
        Dim ControlExtensionProperites7 As ControlExtensionProperites = New ControlExtensionProperites()
        Dim ControlExtensionProperites8 As ControlExtensionProperites = New ControlExtensionProperites()
        Dim ControlExtensionProperites9 As ControlExtensionProperites = New ControlExtensionProperites()
        Me.htmlEditBox = New EvlaVan.TorbeRel.BrivaBex.HTMLEditBox()
        Me.TitleFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.IsFixedFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.IsCAFFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.ParentHelpTopicIDFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.tabHelp = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab()
        Me.pagHelpText = New Janus.Windows.UI.Tab.UITabPage()
        Me.pagHelpContext = New Janus.Windows.UI.Tab.UITabPage()
        Me.HelpContextLevelFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.grdHelpContext = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.grdHelpContextDataSource = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.pagLinks = New Janus.Windows.UI.Tab.UITabPage()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grdLinks = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.SortOrderFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.IsDevelOnlyFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.btnCheckCodeFilters = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.OriginalFileNameFensalixField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        CType(Me.tabHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabHelp.SuspendLayout()
        Me.pagHelpText.SuspendLayout()
        Me.pagHelpContext.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.pagLinks.SuspendLayout()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 487)
        Me.DetailsToolbar.Size = New System.Drawing.Size(977, 38)
        '
        'htmlEditBox
        '
        Me.htmlEditBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.htmlEditBox.BackColor = System.Drawing.Color.Transparent
        Me.htmlEditBox.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.htmlEditBox.HtmlText = resources.GetString("htmlEditBox.HtmlText")
        Me.htmlEditBox.Location = New System.Drawing.Point(6, 6)
        Me.htmlEditBox.Name = "htmlEditBox"
        Me.htmlEditBox.Size = New System.Drawing.Size(957, 363)
        Me.htmlEditBox.TabIndex = 0
        Me.htmlEditBox.Tag = ControlExtensionProperites1
        '
        'TitleFensalixField
        '
        Me.TitleFensalixField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TitleFensalixField.AutoWidth = False
        Me.TitleFensalixField.ColumnNameForBinding = "Title"
        Me.TitleFensalixField.LabelWidth = 100
        Me.TitleFensalixField.Location = New System.Drawing.Point(6, 6)
        Me.TitleFensalixField.Name = "TitleFensalixField"
        Me.TitleFensalixField.Size = New System.Drawing.Size(842, 21)
        Me.TitleFensalixField.TabIndex = 1001
        Me.TitleFensalixField.Tag = ControlExtensionProperites2
        '
        'IsFixedFensalixField
        '
        Me.IsFixedFensalixField.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.IsFixedFensalixField.ColumnNameForBinding = "IsFixed"
        Me.IsFixedFensalixField.LabelWidth = 50
        Me.IsFixedFensalixField.Location = New System.Drawing.Point(6, 460)
        Me.IsFixedFensalixField.Name = "IsFixedFensalixField"
        Me.IsFixedFensalixField.Size = New System.Drawing.Size(82, 21)
        Me.IsFixedFensalixField.TabIndex = 1002
        Me.IsFixedFensalixField.Tag = ControlExtensionProperites3
        '
        'IsCAFFensalixField
        '
        Me.IsCAFFensalixField.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.IsCAFFensalixField.ColumnNameForBinding = "IsCAF"
        Me.IsCAFFensalixField.LabelWidth = 50
        Me.IsCAFFensalixField.Location = New System.Drawing.Point(94, 460)
        Me.IsCAFFensalixField.Name = "IsCAFFensalixField"
        Me.IsCAFFensalixField.Size = New System.Drawing.Size(82, 21)
        Me.IsCAFFensalixField.TabIndex = 1003
        Me.IsCAFFensalixField.Tag = ControlExtensionProperites4
        '
        'ParentHelpTopicIDFensalixField
        '
        Me.ParentHelpTopicIDFensalixField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ParentHelpTopicIDFensalixField.AutoWidth = False
        Me.ParentHelpTopicIDFensalixField.ColumnNameForBinding = "ParentHelpTopicID"
        Me.ParentHelpTopicIDFensalixField.LabelWidth = 100
        Me.ParentHelpTopicIDFensalixField.Location = New System.Drawing.Point(6, 33)
        Me.ParentHelpTopicIDFensalixField.Name = "ParentHelpTopicIDFensalixField"
        Me.ParentHelpTopicIDFensalixField.ShowFindButtonOverride = True
        Me.ParentHelpTopicIDFensalixField.Size = New System.Drawing.Size(842, 21)
        Me.ParentHelpTopicIDFensalixField.TabIndex = 1004
        Me.ParentHelpTopicIDFensalixField.Tag = ControlExtensionProperites5
        '
        'tabHelp
        '
        Me.tabHelp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tabHelp.BackColor = System.Drawing.Color.Transparent
        Me.tabHelp.Location = New System.Drawing.Point(6, 57)
        Me.tabHelp.Name = "tabHelp"
        Me.tabHelp.Size = New System.Drawing.Size(971, 397)
        Me.tabHelp.TabIndex = 1005
        Me.tabHelp.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pagHelpText, Me.pagHelpContext, Me.pagLinks})
        Me.tabHelp.VisualStyle = CType(2, Janus.Windows.UI.Tab.TabVisualStyle)
        '
        'pagHelpText
        '
        Me.pagHelpText.Controls.Add(Me.htmlEditBox)
        Me.pagHelpText.Location = New System.Drawing.Point(1, 21)
        Me.pagHelpText.Name = "pagHelpText"
        Me.pagHelpText.Padding = New System.Windows.Forms.Padding(3)
        Me.pagHelpText.Size = New System.Drawing.Size(969, 375)
        Me.pagHelpText.TabStop = True
        Me.pagHelpText.Text = "Help Text"
        '
        'pagHelpContext
        '
        Me.pagHelpContext.Controls.Add(Me.HelpContextLevelFensalixField)
        Me.pagHelpContext.Controls.Add(Me.SplitContainer1)
        Me.pagHelpContext.Location = New System.Drawing.Point(1, 21)
        Me.pagHelpContext.Name = "pagHelpContext"
        Me.pagHelpContext.Padding = New System.Windows.Forms.Padding(3)
        Me.pagHelpContext.Size = New System.Drawing.Size(698, 375)
        Me.pagHelpContext.TabStop = True
        Me.pagHelpContext.Text = "Help Context"
        '
        'HelpContextLevelFensalixField
        '
        Me.HelpContextLevelFensalixField.ColumnNameForBinding = "HelpContextLevel"
        Me.HelpContextLevelFensalixField.ControlTypeOverride = EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType.ComboBox
        Me.HelpContextLevelFensalixField.LabelWidth = 120
        Me.HelpContextLevelFensalixField.Location = New System.Drawing.Point(6, 6)
        Me.HelpContextLevelFensalixField.Name = "HelpContextLevelFensalixField"
        Me.HelpContextLevelFensalixField.Size = New System.Drawing.Size(272, 21)
        Me.HelpContextLevelFensalixField.TabIndex = 1008
        Me.HelpContextLevelFensalixField.Tag = ControlExtensionProperites6
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.Location = New System.Drawing.Point(6, 32)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.grdHelpContext)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.grdHelpContextDataSource)
        Me.SplitContainer1.Size = New System.Drawing.Size(686, 337)
        Me.SplitContainer1.SplitterDistance = 174
        Me.SplitContainer1.TabIndex = 2
        '
        'grdHelpContext
        '
        Me.grdHelpContext.BackColor = System.Drawing.Color.Transparent
        Me.grdHelpContext.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdHelpContext.Location = New System.Drawing.Point(0, 0)
        Me.grdHelpContext.Name = "grdHelpContext"
        Me.grdHelpContext.Size = New System.Drawing.Size(686, 174)
        Me.grdHelpContext.SizeColumnstoFitGrid = True
        Me.grdHelpContext.TabIndex = 0
        '
        'grdHelpContextDataSource
        '
        Me.grdHelpContextDataSource.BackColor = System.Drawing.Color.Transparent
        Me.grdHelpContextDataSource.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdHelpContextDataSource.Location = New System.Drawing.Point(0, 0)
        Me.grdHelpContextDataSource.Name = "grdHelpContextDataSource"
        Me.grdHelpContextDataSource.Size = New System.Drawing.Size(686, 159)
        Me.grdHelpContextDataSource.SizeColumnstoFitGrid = True
        Me.grdHelpContextDataSource.TabIndex = 1
        '
        'pagLinks
        '
        Me.pagLinks.Controls.Add(Me.Label1)
        Me.pagLinks.Controls.Add(Me.grdLinks)
        Me.pagLinks.Location = New System.Drawing.Point(1, 21)
        Me.pagLinks.Name = "pagLinks"
        Me.pagLinks.Padding = New System.Windows.Forms.Padding(3)
        Me.pagLinks.Size = New System.Drawing.Size(698, 375)
        Me.pagLinks.TabStop = True
        Me.pagLinks.Text = "Usage"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(244, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Help Topics that Contain links to this Help Topic..."
        '
        'grdLinks
        '
        Me.grdLinks.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdLinks.BackColor = System.Drawing.Color.Transparent
        Me.grdLinks.BulkUpdatesCommand.IsEnabled = False
        Me.grdLinks.BulkUpdatesCommand.IsVisible = False
        Me.grdLinks.DeleteCommand.IsEnabled = False
        Me.grdLinks.DeleteCommand.IsVisible = False
        Me.grdLinks.Location = New System.Drawing.Point(6, 19)
        Me.grdLinks.Name = "grdLinks"
        Me.grdLinks.NewRecordCommand.IsEnabled = False
        Me.grdLinks.NewRecordCommand.IsVisible = False
        Me.grdLinks.Size = New System.Drawing.Size(686, 350)
        Me.grdLinks.SizeColumnstoFitGrid = True
        Me.grdLinks.TabIndex = 0
        '
        'SortOrderFensalixField
        '
        Me.SortOrderFensalixField.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SortOrderFensalixField.ColumnNameForBinding = "SortOrder"
        Me.SortOrderFensalixField.LabelWidth = 70
        Me.SortOrderFensalixField.Location = New System.Drawing.Point(860, 6)
        Me.SortOrderFensalixField.Name = "SortOrderFensalixField"
        Me.SortOrderFensalixField.Size = New System.Drawing.Size(116, 21)
        Me.SortOrderFensalixField.TabIndex = 1006
        Me.SortOrderFensalixField.Tag = ControlExtensionProperites7
        '
        'IsDevelOnlyFensalixField
        '
        Me.IsDevelOnlyFensalixField.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.IsDevelOnlyFensalixField.ColumnNameForBinding = "IsDevelOnly"
        Me.IsDevelOnlyFensalixField.LabelWidth = 80
        Me.IsDevelOnlyFensalixField.Location = New System.Drawing.Point(182, 460)
        Me.IsDevelOnlyFensalixField.Name = "IsDevelOnlyFensalixField"
        Me.IsDevelOnlyFensalixField.Size = New System.Drawing.Size(107, 21)
        Me.IsDevelOnlyFensalixField.TabIndex = 1007
        Me.IsDevelOnlyFensalixField.Tag = ControlExtensionProperites8
        '
        'btnCheckCodeFilters
        '
        Me.btnCheckCodeFilters.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCheckCodeFilters.Location = New System.Drawing.Point(848, 460)
        Me.btnCheckCodeFilters.Name = "btnCheckCodeFilters"
        Me.btnCheckCodeFilters.Size = New System.Drawing.Size(129, 21)
        Me.btnCheckCodeFilters.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.Custom
        Me.btnCheckCodeFilters.TabIndex = 1008
        Me.btnCheckCodeFilters.Text = "Check Code Filters..."
        Me.btnCheckCodeFilters.ToolTipText = "Modify filters that exclude certain words from code checking for certain help top" & _
    "ics"
        '
        'OriginalFileNameFensalixField
        '
        Me.OriginalFileNameFensalixField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OriginalFileNameFensalixField.AutoWidth = False
        Me.OriginalFileNameFensalixField.ColumnNameForBinding = "OriginalFileName"
        Me.OriginalFileNameFensalixField.LabelWidth = 110
        Me.OriginalFileNameFensalixField.Location = New System.Drawing.Point(295, 460)
        Me.OriginalFileNameFensalixField.Name = "OriginalFileNameFensalixField"
        Me.OriginalFileNameFensalixField.Size = New System.Drawing.Size(547, 21)
        Me.OriginalFileNameFensalixField.TabIndex = 1009
        Me.OriginalFileNameFensalixField.Tag = ControlExtensionProperites9
        '
        'FENSALIXHelpTopicDetailsForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(983, 528)
        Me.ContextType = EvlaVan.TorbeRel.BrivaBex.ContextType.IgnoreMeImNotHereEvenForHelp
        Me.Controls.Add(Me.OriginalFileNameFensalixField)
        Me.Controls.Add(Me.btnCheckCodeFilters)
        Me.Controls.Add(Me.IsDevelOnlyFensalixField)
        Me.Controls.Add(Me.SortOrderFensalixField)
        Me.Controls.Add(Me.tabHelp)
        Me.Controls.Add(Me.ParentHelpTopicIDFensalixField)
        Me.Controls.Add(Me.IsCAFFensalixField)
        Me.Controls.Add(Me.IsFixedFensalixField)
        Me.Controls.Add(Me.TitleFensalixField)
        Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.Yes
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.Name = "FENSALIXHelpTopicDetailsForm"
        Me.ShowDetailsToolbar = True
        Me.Text = "FENSALIXHelpTopicDetailsForm"
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.TitleFensalixField, 0)
        Me.Controls.SetChildIndex(Me.IsFixedFensalixField, 0)
        Me.Controls.SetChildIndex(Me.IsCAFFensalixField, 0)
        Me.Controls.SetChildIndex(Me.ParentHelpTopicIDFensalixField, 0)
        Me.Controls.SetChildIndex(Me.tabHelp, 0)
        Me.Controls.SetChildIndex(Me.SortOrderFensalixField, 0)
        Me.Controls.SetChildIndex(Me.IsDevelOnlyFensalixField, 0)
        Me.Controls.SetChildIndex(Me.btnCheckCodeFilters, 0)
        Me.Controls.SetChildIndex(Me.OriginalFileNameFensalixField, 0)
        CType(Me.tabHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabHelp.ResumeLayout(False)
        Me.pagHelpText.ResumeLayout(False)
        Me.pagHelpContext.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.pagLinks.ResumeLayout(False)
        Me.pagLinks.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents htmlEditBox As HTMLEditBox
    Friend WithEvents TitleFensalixField As FENSALIXField
    Friend WithEvents IsFixedFensalixField As FENSALIXField
    Friend WithEvents IsCAFFensalixField As FENSALIXField
    Friend WithEvents ParentHelpTopicIDFensalixField As FENSALIXField
    Friend WithEvents tabHelp As FENSALIXTab
    Friend WithEvents pagHelpText As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents pagHelpContext As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents grdHelpContext As FENSALIXWinDataGrid
    Friend WithEvents SortOrderFensalixField As FENSALIXField
    Friend WithEvents grdHelpContextDataSource As FENSALIXWinDataGrid
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents HelpContextLevelFensalixField As FENSALIXField
    Friend WithEvents IsDevelOnlyFensalixField As FENSALIXField
    Friend WithEvents pagLinks As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents grdLinks As FENSALIXWinDataGrid
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnCheckCodeFilters As FENSALIXButton
    Friend WithEvents OriginalFileNameFensalixField As FENSALIXField
End Class
