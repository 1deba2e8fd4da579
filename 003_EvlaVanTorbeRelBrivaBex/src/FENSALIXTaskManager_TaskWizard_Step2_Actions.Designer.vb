<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXTaskManager_TaskWizard_Step2_Actions
    Inherits FENSALIXBaseWizardStep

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
        Me.grdActions = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.ExecutionOrderUpDown = New EvlaVan.TorbeRel.BrivaBex.FENSALIXUpDown()
        Me.SuspendLayout()
        '
        'grdActions
        '
        Me.grdActions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdActions.BackColor = System.Drawing.Color.Transparent
        Me.grdActions.BulkUpdatesCommand.IsEnabled = False
        Me.grdActions.BulkUpdatesCommand.IsVisible = False
        Me.grdActions.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdActions.HeaderLines = 2
        Me.grdActions.Location = New System.Drawing.Point(3, 3)
        Me.grdActions.Name = "grdActions"
        Me.grdActions.Size = New System.Drawing.Size(669, 422)
        Me.grdActions.SizeColumnstoFitGrid = True
        Me.grdActions.TabIndex = 5
        '
        'ExecutionOrderUpDown
        '
        Me.ExecutionOrderUpDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ExecutionOrderUpDown.BackColor = System.Drawing.Color.Transparent
        Me.ExecutionOrderUpDown.Location = New System.Drawing.Point(675, 43)
        Me.ExecutionOrderUpDown.MaximumSize = New System.Drawing.Size(26, 52)
        Me.ExecutionOrderUpDown.MinimumSize = New System.Drawing.Size(26, 52)
        Me.ExecutionOrderUpDown.Name = "ExecutionOrderUpDown"
        Me.ExecutionOrderUpDown.Size = New System.Drawing.Size(26, 52)
        Me.ExecutionOrderUpDown.TabIndex = 6
        '
        'FENSALIXTaskManager_TaskWizard_Step2_Actions
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.ExecutionOrderUpDown)
        Me.Controls.Add(Me.grdActions)
        Me.Name = "FENSALIXTaskManager_TaskWizard_Step2_Actions"
        Me.StepDescription = "Specify the action(s) that will be performed as part of the task"
        Me.StepName = "Task Step(s)"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grdActions As FENSALIXWinDataGrid
    Friend WithEvents ExecutionOrderUpDown As FENSALIXUpDown

End Class
