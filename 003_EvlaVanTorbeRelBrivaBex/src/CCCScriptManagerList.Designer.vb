Imports EvlaVan.TorbeRel.VallaDor
Imports Janus.Windows.UI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCScriptManagerList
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
        Me.CccTab1 = New CCCTab()
        Me.pagScripts = New Janus.Windows.UI.Tab.UITabPage()
        Me.grdScripts = New CCCWinDataGrid()
        Me.pagScriptQueue = New Janus.Windows.UI.Tab.UITabPage()
        Me.btnPauseResumeProcessingScripts = New CCCCommandButton()
        Me.btnRefreshCommand = New CCCCommandButton()
        Me.grdScriptQueue = New CCCWinDataGrid()
        Me.pagScriptHistory = New Janus.Windows.UI.Tab.UITabPage()
        Me.btnRefreshHistory = New CCCCommandButton()
        Me.grdScriptHistory = New CCCWinDataGrid()
        Me.lblProcessingPaused = New System.Windows.Forms.Label()
        CType(Me.CccTab1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CccTab1.SuspendLayout()
        Me.pagScripts.SuspendLayout()
        Me.pagScriptQueue.SuspendLayout()
        Me.pagScriptHistory.SuspendLayout()
        Me.SuspendLayout()
        '
        'CccTab1
        '
        Me.CccTab1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CccTab1.BackColor = System.Drawing.Color.Transparent
        Me.CccTab1.FirstTabOffset = 3
        Me.CccTab1.Location = New System.Drawing.Point(6, 6)
        Me.CccTab1.Name = "CccTab1"
        Me.CccTab1.Size = New System.Drawing.Size(674, 372)
        Me.CccTab1.TabIndex = 0
        Me.CccTab1.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pagScripts, Me.pagScriptQueue, Me.pagScriptHistory})
        Me.CccTab1.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'pagScripts
        '
        Me.pagScripts.Controls.Add(Me.grdScripts)
        Me.pagScripts.Location = New System.Drawing.Point(1, 21)
        Me.pagScripts.Name = "pagScripts"
        Me.pagScripts.Padding = New System.Windows.Forms.Padding(3)
        Me.pagScripts.Size = New System.Drawing.Size(672, 350)
        Me.pagScripts.TabStop = True
        Me.pagScripts.Text = "Configured Scripts"
        '
        'grdScripts
        '
        Me.grdScripts.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdScripts.BackColor = System.Drawing.Color.Transparent
        Me.grdScripts.BulkUpdatesCommand.IsEnabled = False
        Me.grdScripts.BulkUpdatesCommand.IsVisible = False
        Me.grdScripts.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdScripts.Location = New System.Drawing.Point(6, 6)
        Me.grdScripts.Name = "grdScripts"
        Me.grdScripts.NewRecordCommand.DataEntryFormName = "FENSALIXScriptManager_ScriptDetails"
        Me.grdScripts.Size = New System.Drawing.Size(660, 338)
        Me.grdScripts.SizeColumnstoFitGrid = True
        Me.grdScripts.TabIndex = 0
        Me.grdScripts.ViewDetailsCommand.DataEntryFormName = "FENSALIXScriptManager_ScriptDetails"
        '
        'pagScriptQueue
        '
        Me.pagScriptQueue.Controls.Add(Me.btnPauseResumeProcessingScripts)
        Me.pagScriptQueue.Controls.Add(Me.btnRefreshCommand)
        Me.pagScriptQueue.Controls.Add(Me.grdScriptQueue)
        Me.pagScriptQueue.Location = New System.Drawing.Point(1, 21)
        Me.pagScriptQueue.Name = "pagScriptQueue"
        Me.pagScriptQueue.Padding = New System.Windows.Forms.Padding(3)
        Me.pagScriptQueue.Size = New System.Drawing.Size(672, 350)
        Me.pagScriptQueue.TabStop = True
        Me.pagScriptQueue.Text = "Queued Scripts"
        '
        'btnPauseResumeProcessingScripts
        '
        Me.btnPauseResumeProcessingScripts.Location = New System.Drawing.Point(410, 309)
        Me.btnPauseResumeProcessingScripts.Name = "btnPauseResumeProcessingScripts"
        Me.btnPauseResumeProcessingScripts.Size = New System.Drawing.Size(96, 32)
        Me.btnPauseResumeProcessingScripts.TabIndex = 6
        Me.btnPauseResumeProcessingScripts.Text = ""
        '
        'btnRefreshCommand
        '
        Me.btnRefreshCommand.Location = New System.Drawing.Point(308, 309)
        Me.btnRefreshCommand.Name = "btnRefreshCommand"
        Me.btnRefreshCommand.Size = New System.Drawing.Size(96, 32)
        Me.btnRefreshCommand.TabIndex = 3
        Me.btnRefreshCommand.Text = "Refresh"
        '
        'grdScriptQueue
        '
        Me.grdScriptQueue.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdScriptQueue.BackColor = System.Drawing.Color.Transparent
        Me.grdScriptQueue.BulkUpdatesCommand.IsEnabled = False
        Me.grdScriptQueue.BulkUpdatesCommand.IsVisible = False
        Me.grdScriptQueue.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdScriptQueue.Location = New System.Drawing.Point(6, 6)
        Me.grdScriptQueue.Name = "grdScriptQueue"
        Me.grdScriptQueue.NewRecordCommand.IsEnabled = False
        Me.grdScriptQueue.NewRecordCommand.IsVisible = False
        Me.grdScriptQueue.Size = New System.Drawing.Size(660, 338)
        Me.grdScriptQueue.SizeColumnstoFitGrid = True
        Me.grdScriptQueue.TabIndex = 2
        Me.grdScriptQueue.ViewDetailsCommand.IsEnabled = False
        Me.grdScriptQueue.ViewDetailsCommand.IsVisible = False
        '
        'pagScriptHistory
        '
        Me.pagScriptHistory.Controls.Add(Me.btnRefreshHistory)
        Me.pagScriptHistory.Controls.Add(Me.grdScriptHistory)
        Me.pagScriptHistory.Location = New System.Drawing.Point(1, 21)
        Me.pagScriptHistory.Name = "pagScriptHistory"
        Me.pagScriptHistory.Padding = New System.Windows.Forms.Padding(3)
        Me.pagScriptHistory.Size = New System.Drawing.Size(672, 350)
        Me.pagScriptHistory.TabStop = True
        Me.pagScriptHistory.Text = "Script History"
        '
        'btnRefreshHistory
        '
        Me.btnRefreshHistory.Location = New System.Drawing.Point(296, 312)
        Me.btnRefreshHistory.Name = "btnRefreshHistory"
        Me.btnRefreshHistory.Size = New System.Drawing.Size(96, 32)
        Me.btnRefreshHistory.TabIndex = 3
        Me.btnRefreshHistory.Text = "Refresh"
        '
        'grdScriptHistory
        '
        Me.grdScriptHistory.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdScriptHistory.BackColor = System.Drawing.Color.Transparent
        Me.grdScriptHistory.BulkUpdatesCommand.IsEnabled = False
        Me.grdScriptHistory.BulkUpdatesCommand.IsVisible = False
        Me.grdScriptHistory.DeleteCommand.IsEnabled = False
        Me.grdScriptHistory.DeleteCommand.IsVisible = False
        Me.grdScriptHistory.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdScriptHistory.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdScriptHistory.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdScriptHistory.Location = New System.Drawing.Point(6, 6)
        Me.grdScriptHistory.Name = "grdScriptHistory"
        Me.grdScriptHistory.NewRecordCommand.IsEnabled = False
        Me.grdScriptHistory.NewRecordCommand.IsVisible = False
        Me.grdScriptHistory.Size = New System.Drawing.Size(660, 338)
        Me.grdScriptHistory.SizeColumnstoFitGrid = True
        Me.grdScriptHistory.TabIndex = 1
        Me.grdScriptHistory.ViewDetailsCommand.DataEntryFormName = "FENSALIXScriptManager_ScriptTaskHistoryDetails"
        '
        'lblProcessingPaused
        '
        Me.lblProcessingPaused.AutoSize = True
        Me.lblProcessingPaused.ForeColor = System.Drawing.Color.Red
        Me.lblProcessingPaused.Location = New System.Drawing.Point(312, 11)
        Me.lblProcessingPaused.Name = "lblProcessingPaused"
        Me.lblProcessingPaused.Size = New System.Drawing.Size(38, 13)
        Me.lblProcessingPaused.TabIndex = 12
        Me.lblProcessingPaused.Text = "Label1"
        '
        'CCCScriptManagerList
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(686, 384)
        Me.Controls.Add(Me.lblProcessingPaused)
        Me.Controls.Add(Me.CccTab1)
        Me.Name = "CCCScriptManagerList"
        Me.Text = "Script Builder"
        CType(Me.CccTab1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CccTab1.ResumeLayout(False)
        Me.pagScripts.ResumeLayout(False)
        Me.pagScriptQueue.ResumeLayout(False)
        Me.pagScriptHistory.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CccTab1 As CCCTab
    Friend WithEvents pagScripts As Tab.UITabPage
    Friend WithEvents pagScriptHistory As Tab.UITabPage
    Friend WithEvents pagScriptQueue As Tab.UITabPage
    Friend WithEvents grdScripts As CCCWinDataGrid
    Friend WithEvents grdScriptHistory As CCCWinDataGrid
    Friend WithEvents grdScriptQueue As CCCWinDataGrid
    Friend WithEvents btnRefreshCommand As CCCCommandButton
    Friend WithEvents btnRefreshHistory As CCCCommandButton
    Friend WithEvents btnPauseResumeProcessingScripts As CCCCommandButton
    Friend WithEvents lblProcessingPaused As System.Windows.Forms.Label

End Class
