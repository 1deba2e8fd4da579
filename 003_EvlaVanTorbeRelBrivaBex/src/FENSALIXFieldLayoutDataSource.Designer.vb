<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXFieldLayoutDataSource
    Inherits CCCbaseForm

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
        Me.grd = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.TooltipFieldLayoutArea = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip()
        Me.SuspendLayout()
        '
        'grd
        '
        Me.grd.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grd.BackColor = System.Drawing.Color.Transparent
        Me.grd.Location = New System.Drawing.Point(6, 6)
        Me.grd.Name = "grd"
        Me.grd.NewRecordCommand.DataEntryFormName = "FENSALIXFieldLayoutDataSourceDetails"
        Me.grd.Size = New System.Drawing.Size(788, 438)
        Me.grd.SizeColumnstoFitGrid = True
        Me.grd.TabIndex = 0
        Me.grd.ViewDetailsCommand.DataEntryFormName = "FENSALIXFieldLayoutDataSourceDetails"
        '
        'TooltipFieldLayoutArea
        '
        Me.TooltipFieldLayoutArea.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TooltipFieldLayoutArea.BackColor = System.Drawing.Color.Transparent
        Me.TooltipFieldLayoutArea.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.TooltipFieldLayoutArea.Location = New System.Drawing.Point(776, 426)
        Me.TooltipFieldLayoutArea.MaximumSize = New System.Drawing.Size(18, 18)
        Me.TooltipFieldLayoutArea.MinimumSize = New System.Drawing.Size(18, 18)
        Me.TooltipFieldLayoutArea.Name = "TooltipFieldLayoutArea"
        Me.TooltipFieldLayoutArea.Size = New System.Drawing.Size(18, 18)
        Me.TooltipFieldLayoutArea.TabIndex = 46
        Me.TooltipFieldLayoutArea.Tooltip = Nothing
        '
        'FENSALIXFieldLayoutDataSource
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.TooltipFieldLayoutArea)
        Me.Controls.Add(Me.grd)
        Me.Name = "FENSALIXFieldLayoutDataSource"
        Me.Text = "FENSALIXFieldLayoutDataSource"
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents grd As FENSALIXWinDataGrid
    Friend WithEvents TooltipFieldLayoutArea As FENSALIXTooltip
End Class
