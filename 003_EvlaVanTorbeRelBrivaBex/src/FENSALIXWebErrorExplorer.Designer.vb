<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXWebErrorExplorer
    Inherits EvlaVan.TorbeRel.BrivaBex.CCCbaseForm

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

    'Required by the Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Form Designer
    'It can be modified using the Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grdWebError = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.SuspendLayout()
        '
        'grdWebError
        '
        Me.grdWebError.AllowEdit = False
        Me.grdWebError.AllowListDragDrop = False
        Me.grdWebError.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdWebError.BackColor = System.Drawing.Color.Transparent
        Me.grdWebError.BulkUpdatesCommand.IsEnabled = False
        Me.grdWebError.BulkUpdatesCommand.IsVisible = False
        Me.grdWebError.Location = New System.Drawing.Point(6, 6)
        Me.grdWebError.Name = "grdWebError"
        Me.grdWebError.NewRecordCommand.IsEnabled = False
        Me.grdWebError.NewRecordCommand.IsVisible = False
        Me.grdWebError.Size = New System.Drawing.Size(811, 446)
        Me.grdWebError.SizeColumnstoFitGrid = True
        Me.grdWebError.TabIndex = 0
        Me.grdWebError.ViewDetailsCommand.DataEntryFormName = "FENSALIXWebErrorDetailsForm"
        '
        'FENSALIXWebErrorExplorer
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(823, 458)
        Me.Controls.Add(Me.grdWebError)
        Me.Name = "FENSALIXWebErrorExplorer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Web Errors"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grdWebError As EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid

End Class
