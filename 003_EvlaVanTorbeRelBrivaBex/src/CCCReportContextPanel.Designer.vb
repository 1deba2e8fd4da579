<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCReportContextPanel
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
        Me.grpRowsToUse = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.optSelectedRows = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optAllRows = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optSelectedRowsTooltip = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip()
        Me.btnCentral = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.grdContextItem = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        CType(Me.grpRowsToUse, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpRowsToUse.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpRowsToUse
        '
        Me.grpRowsToUse.BindableValue = Nothing
        Me.grpRowsToUse.Controls.Add(Me.optSelectedRows)
        Me.grpRowsToUse.Controls.Add(Me.optAllRows)
        Me.grpRowsToUse.Location = New System.Drawing.Point(0, 0)
        Me.grpRowsToUse.Name = "grpRowsToUse"
        Me.grpRowsToUse.Size = New System.Drawing.Size(137, 36)
        Me.grpRowsToUse.TabIndex = 5
        Me.grpRowsToUse.Text = "Rows to use in Report"
        '
        'optSelectedRows
        '
        Me.optSelectedRows.AutoSize = True
        Me.optSelectedRows.Location = New System.Drawing.Point(46, 14)
        Me.optSelectedRows.Name = "optSelectedRows"
        Me.optSelectedRows.Size = New System.Drawing.Size(62, 18)
        Me.optSelectedRows.TabIndex = 1
        Me.optSelectedRows.Text = "Selected"
        '
        'optAllRows
        '
        Me.optAllRows.AutoSize = True
        Me.optAllRows.Checked = True
        Me.optAllRows.Location = New System.Drawing.Point(7, 14)
        Me.optAllRows.Name = "optAllRows"
        Me.optAllRows.Size = New System.Drawing.Size(32, 18)
        Me.optAllRows.TabIndex = 0
        Me.optAllRows.TabStop = True
        Me.optAllRows.Text = "All"
        '
        'optSelectedRowsTooltip
        '
        Me.optSelectedRowsTooltip.BackColor = System.Drawing.Color.Transparent
        Me.optSelectedRowsTooltip.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.optSelectedRowsTooltip.HelpTopicURL = "91fb1962-8752-4340-82e6-8002478795e3.htm#RowsToUse"
        Me.optSelectedRowsTooltip.Location = New System.Drawing.Point(112, 15)
        Me.optSelectedRowsTooltip.MaximumSize = New System.Drawing.Size(18, 18)
        Me.optSelectedRowsTooltip.MinimumSize = New System.Drawing.Size(18, 18)
        Me.optSelectedRowsTooltip.Name = "optSelectedRowsTooltip"
        Me.optSelectedRowsTooltip.Size = New System.Drawing.Size(18, 18)
        Me.optSelectedRowsTooltip.TabIndex = 2
        Me.optSelectedRowsTooltip.Tooltip = "The ""Selected"" option uses just the selected (highlighted) rows in the Grid to ge" & _
    "nerate your Report/Message. The ""All"" option uses the filtering that is in the Gr" & _
    "id to load data."
        '
        'btnCentral
        '
        Me.btnCentral.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCentral.Location = New System.Drawing.Point(177, 5)
        Me.btnCentral.MaximumSize = New System.Drawing.Size(9999, 32)
        Me.btnCentral.MinimumSize = New System.Drawing.Size(0, 32)
        Me.btnCentral.Name = "btnCentral"
        Me.btnCentral.Size = New System.Drawing.Size(39, 32)
        Me.btnCentral.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.RegularCustomWidth
        Me.btnCentral.TabIndex = 4
        Me.btnCentral.ToolTipText = "Open Central Reports Selection Screen"
        '
        'grdContextItem
        '
        Me.grdContextItem.AllowMultiSelect = False
        Me.grdContextItem.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdContextItem.BackColor = System.Drawing.Color.Transparent
        Me.grdContextItem.BulkUpdatesCommand.IsEnabled = False
        Me.grdContextItem.BulkUpdatesCommand.IsVisible = False
        Me.grdContextItem.CustomContextName = "Reports Context Panel"
        Me.grdContextItem.DataViewPickerWidth = 135
        Me.grdContextItem.DeleteCommand.IsEnabled = False
        Me.grdContextItem.DeleteCommand.IsVisible = False
        Me.grdContextItem.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdContextItem.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdContextItem.ExportToExcelCommand.IsEnabled = False
        Me.grdContextItem.ExportToExcelCommand.IsVisible = False
        Me.grdContextItem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdContextItem.Location = New System.Drawing.Point(3, 42)
        Me.grdContextItem.Name = "grdContextItem"
        Me.grdContextItem.NewRecordCommand.IsEnabled = False
        Me.grdContextItem.NewRecordCommand.IsVisible = False
        Me.grdContextItem.Size = New System.Drawing.Size(214, 319)
        Me.grdContextItem.SizeColumnstoFitGrid = True
        Me.grdContextItem.TabIndex = 2
        Me.grdContextItem.ViewDetailsCommand.IsEnabled = False
        Me.grdContextItem.ViewDetailsCommand.IsVisible = False
        '
        'CCCReportContextPanel
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.optSelectedRowsTooltip)
        Me.Controls.Add(Me.grpRowsToUse)
        Me.Controls.Add(Me.btnCentral)
        Me.Controls.Add(Me.grdContextItem)
        Me.Name = "CCCReportContextPanel"
        CType(Me.grpRowsToUse, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpRowsToUse.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grdContextItem As CCCWinDataGrid
    Public WithEvents btnCentral As CCCButton
    Friend WithEvents grpRowsToUse As CCCGroupBox
    Friend WithEvents optSelectedRows As CCCRadioButton
    Friend WithEvents optAllRows As CCCRadioButton
    Friend WithEvents optSelectedRowsTooltip As CCCTooltip

End Class
