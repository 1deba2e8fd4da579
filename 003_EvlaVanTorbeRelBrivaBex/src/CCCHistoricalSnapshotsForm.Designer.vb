<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCHistoricalSnapshotsForm
    Inherits BrivaBex.CCCbaseForm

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
        Dim ControlExtensionProperites2 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites
        Me.Label4 = New System.Windows.Forms.Label
        Me.grdTimebasedSnapshot = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid
        Me.btnClose = New BrivaBex.FENSALIXButton
        Me.SuspendLayout()
        '
        'Label4
        '
        Me.Label4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(6, 3)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(950, 16)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "This list shows all the historical snapshots of this data source."
        '
        'grdTimebasedSnapshot
        '
        Me.grdTimebasedSnapshot.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdTimebasedSnapshot.BackColor = System.Drawing.Color.Transparent
        Me.grdTimebasedSnapshot.BulkUpdatesCommand.IsEnabled = False
        Me.grdTimebasedSnapshot.BulkUpdatesCommand.IsVisible = False
        Me.grdTimebasedSnapshot.ChildLinkBoundColumnName = ""
        Me.grdTimebasedSnapshot.DeleteCommand.IsEnabled = False
        Me.grdTimebasedSnapshot.DeleteCommand.IsVisible = False
        Me.grdTimebasedSnapshot.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdTimebasedSnapshot.Location = New System.Drawing.Point(9, 22)
        Me.grdTimebasedSnapshot.Name = "grdTimebasedSnapshot"
        Me.grdTimebasedSnapshot.NewRecordCommand.DataEntryFormName = ""
        Me.grdTimebasedSnapshot.NewRecordCommand.IsEnabled = False
        Me.grdTimebasedSnapshot.NewRecordCommand.IsVisible = False
        Me.grdTimebasedSnapshot.Size = New System.Drawing.Size(947, 569)
        Me.grdTimebasedSnapshot.SizeColumnstoFitGrid = True
        Me.grdTimebasedSnapshot.TabIndex = 5
        Me.grdTimebasedSnapshot.ViewDetailsCommand.DataEntryFormName = ""
        Me.grdTimebasedSnapshot.ViewDetailsCommand.IsEnabled = False
        Me.grdTimebasedSnapshot.ViewDetailsCommand.IsVisible = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(860, 597)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(96, 32)
        Me.btnClose.TabIndex = 7
        Me.btnClose.Tag = ControlExtensionProperites2
        Me.btnClose.Text = "Close"
        '
        'CCCHistoricalSnapshotsForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(962, 635)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.grdTimebasedSnapshot)
        Me.Name = "CCCHistoricalSnapshotsForm"
        Me.Text = "Historical Snapshots"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents grdTimebasedSnapshot As EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid
    Friend WithEvents btnClose As BrivaBex.FENSALIXButton
End Class
