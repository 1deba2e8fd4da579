<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXReportLinkDetailsForm
    Inherits TorbeRel.BrivaBex.CCCbaseDialogFormWithButtons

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
        Me.grdAvailableLinks = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.SuspendLayout()
        '
        'grdAvailableLinks
        '
        Me.grdAvailableLinks.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdAvailableLinks.BackColor = System.Drawing.Color.Transparent
        Me.grdAvailableLinks.DeleteCommand.IsEnabled = False
        Me.grdAvailableLinks.DeleteCommand.IsVisible = False
        Me.grdAvailableLinks.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdAvailableLinks.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdAvailableLinks.ExportToExcelCommand.IsEnabled = False
        Me.grdAvailableLinks.ExportToExcelCommand.IsVisible = False
        Me.grdAvailableLinks.Location = New System.Drawing.Point(6, 6)
        Me.grdAvailableLinks.Name = "grdAvailableLinks"
        Me.grdAvailableLinks.NewRecordCommand.IsEnabled = False
        Me.grdAvailableLinks.NewRecordCommand.IsVisible = False
        Me.grdAvailableLinks.ShowButtonsPanel = False
        Me.grdAvailableLinks.Size = New System.Drawing.Size(580, 387)
        Me.grdAvailableLinks.SizeColumnstoFitGrid = True
        Me.grdAvailableLinks.TabIndex = 1003
        Me.grdAvailableLinks.ViewDetailsCommand.IsEnabled = False
        Me.grdAvailableLinks.ViewDetailsCommand.IsVisible = False
        Me.grdAvailableLinks.ViewSettingsCommand.IsEnabled = False
        Me.grdAvailableLinks.ViewSettingsCommand.IsVisible = False
        '
        'CCCvDataSourceLinkDetailsForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(592, 437)
        Me.Controls.Add(Me.grdAvailableLinks)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.MaximiseWhenOpening = False
        Me.Name = "CCCvDataSourceLinkDetailsForm"
        Me.Text = "Make Report Available from Screens/Data Sources..."
        Me.Controls.SetChildIndex(Me.grdAvailableLinks, 0)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grdAvailableLinks As EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid
End Class
