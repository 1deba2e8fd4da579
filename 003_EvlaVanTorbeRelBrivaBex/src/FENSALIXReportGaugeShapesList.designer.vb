<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXReportGaugeShapesList
    Inherits FENSALIXBaseSearchForm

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
        Dim ControlExtensionProperites1 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites2 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Me.grdGaugeShapes = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.pnlBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottom
        '
        Me.pnlBottom.Size = New System.Drawing.Size(468, 39)
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(267, 4)
        Me.btnOK.Tag = ControlExtensionProperites1
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(369, 4)
        Me.btnCancel.Tag = ControlExtensionProperites2
        '
        'grdGaugeShapes
        '
        Me.grdGaugeShapes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdGaugeShapes.BackColor = System.Drawing.Color.Transparent
        Me.grdGaugeShapes.BulkUpdatesCommand.IsVisible = False
        Me.grdGaugeShapes.Location = New System.Drawing.Point(6, 6)
        Me.grdGaugeShapes.Name = "grdGaugeShapes"
        Me.grdGaugeShapes.NewRecordCommand.DataEntryFormName = "FENSALIXReportGaugeShapesDetails"
        Me.grdGaugeShapes.Size = New System.Drawing.Size(462, 347)
        Me.grdGaugeShapes.TabIndex = 2
        Me.grdGaugeShapes.ViewDetailsCommand.DataEntryFormName = "FENSALIXReportGaugeShapesDetails"
        '
        'FENSALIXReportGaugeShapesList
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(474, 401)
        Me.Controls.Add(Me.grdGaugeShapes)
        Me.Name = "FENSALIXReportGaugeShapesList"
        Me.Text = "Gauge Shapes"
        Me.Controls.SetChildIndex(Me.grdGaugeShapes, 0)
        Me.Controls.SetChildIndex(Me.pnlBottom, 0)
        Me.pnlBottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grdGaugeShapes As FENSALIXWinDataGrid
End Class
