<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXTaskManager_QueuedTaskHistoryList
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
        Me.grdQueuedTaskHistory = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.SuspendLayout()
        '
        'grdQueuedTaskHistory
        '
        Me.grdQueuedTaskHistory.BackColor = System.Drawing.Color.Transparent
        Me.grdQueuedTaskHistory.BulkUpdatesCommand.IsEnabled = False
        Me.grdQueuedTaskHistory.BulkUpdatesCommand.IsVisible = False
        Me.grdQueuedTaskHistory.DeleteCommand.IsEnabled = False
        Me.grdQueuedTaskHistory.DeleteCommand.IsVisible = False
        Me.grdQueuedTaskHistory.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdQueuedTaskHistory.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdQueuedTaskHistory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdQueuedTaskHistory.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdQueuedTaskHistory.Location = New System.Drawing.Point(3, 3)
        Me.grdQueuedTaskHistory.Name = "grdQueuedTaskHistory"
        Me.grdQueuedTaskHistory.NewRecordCommand.IsEnabled = False
        Me.grdQueuedTaskHistory.NewRecordCommand.IsVisible = False
        Me.grdQueuedTaskHistory.Size = New System.Drawing.Size(444, 395)
        Me.grdQueuedTaskHistory.TabIndex = 1
        Me.grdQueuedTaskHistory.ViewDetailsCommand.DataEntryFormName = "FENSALIXTaskManager_QueuedTaskHistoryDetails"
        '
        'FENSALIXTaskManager_QueuedTaskHistoryList
        '
        Me.AllowFeatureUsageLogging = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(450, 401)
        Me.Controls.Add(Me.grdQueuedTaskHistory)
        Me.Name = "FENSALIXTaskManager_QueuedTaskHistoryList"
        Me.Text = "Task History"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grdQueuedTaskHistory As FENSALIXWinDataGrid
End Class
