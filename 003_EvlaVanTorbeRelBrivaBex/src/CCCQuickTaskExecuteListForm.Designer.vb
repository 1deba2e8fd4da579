<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCQuickTaskExecuteListForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CCCQuickTaskExecuteListForm))
        Me.grdTasks = New CCCWinDataGrid()
        Me.btnCmds = New CCCMultiCommandButton()
        Me.SuspendLayout()
        '
        'grdTasks
        '
        Me.grdTasks.AllowEdit = False
        Me.grdTasks.AllowListDragDrop = False
        Me.grdTasks.AllowMultiSelect = False
        Me.grdTasks.AllowSelectAll = False
        Me.grdTasks.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdTasks.BackColor = System.Drawing.Color.Transparent
        Me.grdTasks.BulkUpdatesCommand.IsEnabled = False
        Me.grdTasks.BulkUpdatesCommand.IsVisible = False
        Me.grdTasks.DefaultReportCommand.IsEnabled = False
        Me.grdTasks.DefaultReportCommand.IsVisible = False
        Me.grdTasks.DeleteCommand.IsEnabled = False
        Me.grdTasks.DeleteCommand.IsVisible = False
        Me.grdTasks.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdTasks.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdTasks.ExportToExcelCommand.IsEnabled = False
        Me.grdTasks.ExportToExcelCommand.IsVisible = False
        Me.grdTasks.Location = New System.Drawing.Point(6, 6)
        Me.grdTasks.Name = "grdTasks"
        Me.grdTasks.NewRecordCommand.IsEnabled = False
        Me.grdTasks.NewRecordCommand.IsVisible = False
        Me.grdTasks.Size = New System.Drawing.Size(679, 374)
        Me.grdTasks.SizeColumnstoFitGrid = True
        Me.grdTasks.TabIndex = 0
        Me.grdTasks.ViewDetailsCommand.IsEnabled = False
        Me.grdTasks.ViewDetailsCommand.IsVisible = False
        Me.grdTasks.ViewSettingsCommand.AllowConditionalFormatting = False
        Me.grdTasks.ViewSettingsCommand.AllowSavingLoadingViews = False
        '
        'btnCmds
        '
        Me.btnCmds.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCmds.ButtonStyle = CType(3, Janus.Windows.EditControls.ButtonStyle)
        Me.btnCmds.Image = CType(resources.GetObject("btnCmds.Image"), System.Drawing.Image)
        Me.btnCmds.Location = New System.Drawing.Point(213, 348)
        Me.btnCmds.MaximumSize = New System.Drawing.Size(40, 32)
        Me.btnCmds.MinimumSize = New System.Drawing.Size(40, 32)
        Me.btnCmds.Name = "btnCmds"
        Me.btnCmds.Size = New System.Drawing.Size(40, 32)
        Me.btnCmds.StandardButtonSize = StandardButtonSize.RegularNarrow
        Me.btnCmds.TabIndex = 6
        Me.btnCmds.ToolTipText = "Use Drop down command list to execute commands"
        '
        'CCCQuickTaskExecuteListForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(691, 386)
        Me.Controls.Add(Me.btnCmds)
        Me.Controls.Add(Me.grdTasks)
        Me.Name = "CCCQuickTaskExecuteListForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Quick Task Execute List Form"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grdTasks As CCCWinDataGrid
    Friend WithEvents btnCmds As CCCMultiCommandButton
End Class
