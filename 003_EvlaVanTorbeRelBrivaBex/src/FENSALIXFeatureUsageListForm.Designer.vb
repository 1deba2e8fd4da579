<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXFeatureUsageListForm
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
        Me.grdFeatureUsage = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.datTo = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCalendarCombo()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.datFrom = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCalendarCombo()
        Me.cboUserName = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnComboSearchable()
        Me.lblUserName = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'grdFeatureUsage
        '
        Me.grdFeatureUsage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdFeatureUsage.BackColor = System.Drawing.Color.Transparent
        Me.grdFeatureUsage.BulkUpdatesCommand.IsEnabled = False
        Me.grdFeatureUsage.BulkUpdatesCommand.IsVisible = False
        Me.grdFeatureUsage.DeleteCommand.IsEnabled = False
        Me.grdFeatureUsage.DeleteCommand.IsVisible = False
        Me.grdFeatureUsage.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdFeatureUsage.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdFeatureUsage.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdFeatureUsage.Location = New System.Drawing.Point(6, 37)
        Me.grdFeatureUsage.Name = "grdFeatureUsage"
        Me.grdFeatureUsage.NewRecordCommand.IsEnabled = False
        Me.grdFeatureUsage.NewRecordCommand.IsVisible = False
        Me.grdFeatureUsage.Size = New System.Drawing.Size(664, 470)
        Me.grdFeatureUsage.SizeColumnstoFitGrid = True
        Me.grdFeatureUsage.TabIndex = 0
        Me.grdFeatureUsage.ViewDetailsCommand.IsEnabled = False
        Me.grdFeatureUsage.ViewDetailsCommand.IsVisible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(172, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(23, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "To:"
        '
        'datTo
        '
        Me.datTo.Location = New System.Drawing.Point(201, 6)
        Me.datTo.Name = "datTo"
        Me.datTo.Size = New System.Drawing.Size(95, 21)
        Me.datTo.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "From:"
        '
        'datFrom
        '
        Me.datFrom.Location = New System.Drawing.Point(50, 6)
        Me.datFrom.Name = "datFrom"
        Me.datFrom.Size = New System.Drawing.Size(95, 21)
        Me.datFrom.TabIndex = 5
        '
        'cboUserName
        '
        Me.cboUserName.AcceptsReturn = True
        Me.cboUserName.AcceptsTab = True
        Me.cboUserName.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.Ellipsis
        Me.cboUserName.Location = New System.Drawing.Point(400, 7)
        Me.cboUserName.Name = "cboUserName"
        Me.cboUserName.Size = New System.Drawing.Size(150, 21)
        Me.cboUserName.TabIndex = 9
        '
        'lblUserName
        '
        Me.lblUserName.AutoSize = True
        Me.lblUserName.Location = New System.Drawing.Point(323, 11)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(71, 13)
        Me.lblUserName.TabIndex = 10
        Me.lblUserName.Text = "System User:"
        '
        'FENSALIXFeatureUsageListForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(676, 513)
        Me.Controls.Add(Me.lblUserName)
        Me.Controls.Add(Me.cboUserName)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.datTo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.datFrom)
        Me.Controls.Add(Me.grdFeatureUsage)
        Me.Name = "FENSALIXFeatureUsageListForm"
        Me.Text = "Feature Usage Explorer"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grdFeatureUsage As FENSALIXWinDataGrid
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents datTo As FENSALIXCalendarCombo
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents datFrom As FENSALIXCalendarCombo
    Friend WithEvents cboUserName As FENSALIXMultiColumnComboSearchable
    Friend WithEvents lblUserName As Label
End Class
