<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXReportBuilder_SubReportDetailsSelectLink
    Inherits CCCbaseDialogFormWithButtons

    'Windows Form Designer requires the following declaration.
    Private components As System.ComponentModel.IContainer

    <DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(disposing As Boolean)
        Try
            If disposing AndAlso (components IsNot Nothing) Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grdLinks = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.SuspendLayout()
        '
        'grdLinks
        '
        Me.grdLinks.AllowMultiSelect = False
        Me.grdLinks.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdLinks.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        '
        '
        '
        Me.grdLinks.BulkUpdatesCommand.IsEnabled = False
        Me.grdLinks.BulkUpdatesCommand.IsVisible = False
        '
        '
        '
        '
        '
        '
        Me.grdLinks.DeleteCommand.IsEnabled = False
        Me.grdLinks.DeleteCommand.IsVisible = False
        '
        '
        '
        '
        '
        '
        Me.grdLinks.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdLinks.DisplayDataSourceOptionsCommand.IsVisible = False
        '
        '
        '
        '
        '
        '
        Me.grdLinks.ExportToExcelCommand.IsEnabled = False
        Me.grdLinks.ExportToExcelCommand.IsVisible = False
        Me.grdLinks.Location = New System.Drawing.Point(3, 6)
        Me.grdLinks.Name = "grdLinks"
        '
        '
        '
        '
        '
        '
        Me.grdLinks.NewRecordCommand.IsEnabled = False
        Me.grdLinks.NewRecordCommand.IsVisible = False
        Me.grdLinks.ShowButtonsPanel = False
        Me.grdLinks.Size = New System.Drawing.Size(367, 208)
        Me.grdLinks.SizeColumnstoFitGrid = True
        Me.grdLinks.TabIndex = 1001
        '
        '
        '
        '
        '
        '
        Me.grdLinks.ViewDetailsCommand.IsEnabled = False
        Me.grdLinks.ViewDetailsCommand.IsVisible = False
        '
        '
        '
        '
        '
        '
        Me.grdLinks.ViewSettingsCommand.IsEnabled = False
        Me.grdLinks.ViewSettingsCommand.IsVisible = False
        '
        'FENSALIXReportBuilder_SubReportDetailsSelectLink
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(376, 258)
        Me.Controls.Add(Me.grdLinks)
        Me.Name = "FENSALIXReportBuilder_SubReportDetailsSelectLink"
        Me.Text = "Select one of the possible Links for Selected Report..."
        Me.Controls.SetChildIndex(Me.grdLinks, 0)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grdLinks As FENSALIXWinDataGrid
End Class
