<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCHelpContextPanel
    Inherits CCCbaseContextPanel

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
        Dim ControlExtensionProperites2 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites1 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Me.grdHelp = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.txtHelpHtml = New System.Windows.Forms.WebBrowser()
        Me.txtHelpContext = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.btnOpenHelp = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grdHelp
        '
        Me.grdHelp.AllowEdit = False
        Me.grdHelp.AllowFindPanel = False
        Me.grdHelp.AllowListDragDrop = False
        Me.grdHelp.AllowMultiSelect = False
        Me.grdHelp.AllowSelectAll = False
        Me.grdHelp.AllowUserToShowOrHideFindPanel = False
        Me.grdHelp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdHelp.BackColor = System.Drawing.Color.Transparent
        Me.grdHelp.BulkUpdatesCommand.IsEnabled = False
        Me.grdHelp.BulkUpdatesCommand.IsVisible = False
        Me.grdHelp.DeleteCommand.IsEnabled = False
        Me.grdHelp.DeleteCommand.IsVisible = False
        Me.grdHelp.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdHelp.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdHelp.ExportToExcelCommand.IsEnabled = False
        Me.grdHelp.ExportToExcelCommand.IsVisible = False
        Me.grdHelp.Location = New System.Drawing.Point(0, 0)
        Me.grdHelp.Name = "grdHelp"
        Me.grdHelp.NewRecordCommand.IsEnabled = False
        Me.grdHelp.NewRecordCommand.IsVisible = False
        Me.grdHelp.ShowButtonsPanel = False
        Me.grdHelp.Size = New System.Drawing.Size(220, 200)
        Me.grdHelp.SizeColumnstoFitGrid = True
        Me.grdHelp.TabIndex = 0
        Me.grdHelp.ViewDetailsCommand.IsEnabled = False
        Me.grdHelp.ViewDetailsCommand.IsVisible = False
        Me.grdHelp.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdHelp.ViewSettingsCommand.AllowConditionalFormatting = False
        Me.grdHelp.ViewSettingsCommand.AllowFiltering = False
        Me.grdHelp.ViewSettingsCommand.AllowLinkedDataSourceColumns = False
        Me.grdHelp.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdHelp.ViewSettingsCommand.AllowSettingsRestoreDefault = False
        Me.grdHelp.ViewSettingsCommand.AllowSorting = False
        Me.grdHelp.ViewSettingsCommand.DataViewSaveOptions = EvlaVan.TorbeRel.VallaDor.DataViewSaveOptions.SaveForCurrentScreen
        Me.grdHelp.ViewSettingsCommand.IsEnabled = False
        Me.grdHelp.ViewSettingsCommand.IsVisible = False
        Me.grdHelp.ViewSettingsCommand.SelectingViewsIsEnabled = False
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.grdHelp)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtHelpHtml)
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtHelpContext)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnOpenHelp)
        Me.SplitContainer1.Size = New System.Drawing.Size(220, 400)
        Me.SplitContainer1.SplitterDistance = 200
        Me.SplitContainer1.TabIndex = 1
        '
        'txtHelpHtml
        '
        Me.txtHelpHtml.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtHelpHtml.IsWebBrowserContextMenuEnabled = False
        Me.txtHelpHtml.Location = New System.Drawing.Point(0, 1)
        Me.txtHelpHtml.MinimumSize = New System.Drawing.Size(20, 20)
        Me.txtHelpHtml.Name = "txtHelpHtml"
        Me.txtHelpHtml.Size = New System.Drawing.Size(220, 157)
        Me.txtHelpHtml.TabIndex = 4
        '
        'txtHelpContext
        '
        Me.txtHelpContext.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtHelpContext.Location = New System.Drawing.Point(99, 167)
        Me.txtHelpContext.Name = "txtHelpContext"
        Me.txtHelpContext.ReadOnly = True
        Me.txtHelpContext.Size = New System.Drawing.Size(119, 21)
        Me.txtHelpContext.TabIndex = 3
        Me.txtHelpContext.Tag = ControlExtensionProperites2
        Me.txtHelpContext.Visible = False
        '
        'btnOpenHelp
        '
        Me.btnOpenHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOpenHelp.Location = New System.Drawing.Point(1, 161)
        Me.btnOpenHelp.Name = "btnOpenHelp"
        Me.btnOpenHelp.Size = New System.Drawing.Size(96, 32)
        Me.btnOpenHelp.TabIndex = 1
        Me.btnOpenHelp.Tag = ControlExtensionProperites1
        Me.btnOpenHelp.Text = "Open Help..."
        Me.btnOpenHelp.ToolTipText = "Open detailed view of selected help topic. (Or press F1)"
        '
        'CCCHelpContextPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "CCCHelpContextPanel"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grdHelp As CCCWinDataGrid
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents btnOpenHelp As CCCButton
    Friend WithEvents txtHelpContext As CCCEditBox
    Public WithEvents txtHelpHtml As System.Windows.Forms.WebBrowser
End Class
