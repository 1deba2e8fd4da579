<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<Global.System.ComponentModel.ToolboxItem(False)> _
Partial Public Class CCCbaseContextGridPanel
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
        Me.grdContextItem = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.btnCategoryCmd = New EvlaVan.TorbeRel.BrivaBex.CCCCommandButton()
        Me.btnAZCmd = New EvlaVan.TorbeRel.BrivaBex.CCCCommandButton()
        Me.tblPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlSort = New System.Windows.Forms.Panel()
        Me.tblPanel.SuspendLayout()
        Me.pnlSort.SuspendLayout()
        Me.SuspendLayout()
        '
        'grdContextItem
        '
        Me.grdContextItem.AllowDefaultViews = EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions.True
        Me.grdContextItem.AllowFindPanel = False
        Me.grdContextItem.AllowMultiSelect = False
        Me.grdContextItem.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdContextItem.BackColor = System.Drawing.Color.Transparent
        Me.grdContextItem.BulkUpdatesCommand.IsEnabled = False
        Me.grdContextItem.BulkUpdatesCommand.IsVisible = False
        Me.grdContextItem.DeleteCommand.IsVisible = False
        Me.grdContextItem.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdContextItem.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdContextItem.ExportToExcelCommand.IsEnabled = False
        Me.grdContextItem.ExportToExcelCommand.IsVisible = False
        Me.grdContextItem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdContextItem.Location = New System.Drawing.Point(3, 35)
        Me.grdContextItem.Name = "grdContextItem"
        Me.grdContextItem.NewRecordCommand.IsEnabled = False
        Me.grdContextItem.NewRecordCommand.IsVisible = False
        Me.grdContextItem.Size = New System.Drawing.Size(214, 362)
        Me.grdContextItem.SizeColumnstoFitGrid = True
        Me.grdContextItem.TabIndex = 3
        Me.grdContextItem.ViewDetailsCommand.IsEnabled = False
        Me.grdContextItem.ViewDetailsCommand.IsVisible = False
        Me.grdContextItem.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdContextItem.ViewSettingsCommand.AllowFiltering = False
        Me.grdContextItem.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdContextItem.ViewSettingsCommand.AllowSettingsRestoreDefault = False
        Me.grdContextItem.ViewSettingsCommand.AllowSorting = False
        Me.grdContextItem.ViewSettingsCommand.IsEnabled = False
        Me.grdContextItem.ViewSettingsCommand.IsVisible = False
        '
        'btnCategoryCmd
        '
        Me.btnCategoryCmd.Location = New System.Drawing.Point(33, 3)
        Me.btnCategoryCmd.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnCategoryCmd.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnCategoryCmd.Name = "btnCategoryCmd"
        Me.btnCategoryCmd.Size = New System.Drawing.Size(26, 26)
        Me.btnCategoryCmd.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.SmallSquare
        Me.btnCategoryCmd.TabIndex = 5
        Me.btnCategoryCmd.TextIsHidden = True
        '
        'btnAZCmd
        '
        Me.btnAZCmd.Location = New System.Drawing.Point(3, 3)
        Me.btnAZCmd.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnAZCmd.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnAZCmd.Name = "btnAZCmd"
        Me.btnAZCmd.Size = New System.Drawing.Size(26, 26)
        Me.btnAZCmd.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.SmallSquare
        Me.btnAZCmd.TabIndex = 4
        Me.btnAZCmd.TextIsHidden = True
        '
        'tblPanel
        '
        Me.tblPanel.ColumnCount = 1
        Me.tblPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblPanel.Controls.Add(Me.pnlSort, 0, 0)
        Me.tblPanel.Controls.Add(Me.grdContextItem, 0, 1)
        Me.tblPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblPanel.Location = New System.Drawing.Point(0, 0)
        Me.tblPanel.Name = "tblPanel"
        Me.tblPanel.RowCount = 2
        Me.tblPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblPanel.Size = New System.Drawing.Size(220, 400)
        Me.tblPanel.TabIndex = 6
        '
        'pnlSort
        '
        Me.pnlSort.AutoSize = True
        Me.pnlSort.Controls.Add(Me.btnCategoryCmd)
        Me.pnlSort.Controls.Add(Me.btnAZCmd)
        Me.pnlSort.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSort.Location = New System.Drawing.Point(0, 0)
        Me.pnlSort.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlSort.Name = "pnlSort"
        Me.pnlSort.Size = New System.Drawing.Size(220, 32)
        Me.pnlSort.TabIndex = 0
        '
        'CCCbaseContextGridPanel
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.tblPanel)
        Me.Name = "CCCbaseContextGridPanel"
        Me.tblPanel.ResumeLayout(False)
        Me.tblPanel.PerformLayout()
        Me.pnlSort.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents tblPanel As System.Windows.Forms.TableLayoutPanel
    Public WithEvents pnlSort As System.Windows.Forms.Panel
    Public WithEvents grdContextItem As CCCWinDataGrid
    Public WithEvents btnCategoryCmd As CCCCommandButton
    Public WithEvents btnAZCmd As CCCCommandButton
End Class
