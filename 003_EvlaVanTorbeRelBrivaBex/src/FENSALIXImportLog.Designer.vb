<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXImportLog
    Inherits CCCbaseForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grdImportLog = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.cboImportDefinition = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnComboSearchable()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.FensalixTooltip1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip()
        Me.SuspendLayout()
        '
        'grdImportLog
        '
        Me.grdImportLog.AllowEdit = False
        Me.grdImportLog.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdImportLog.BackColor = System.Drawing.Color.Transparent
        Me.grdImportLog.BulkUpdatesCommand.IsVisible = False
        Me.grdImportLog.DeleteCommand.IsVisible = False
        Me.grdImportLog.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdImportLog.Location = New System.Drawing.Point(6, 38)
        Me.grdImportLog.Name = "grdImportLog"
        Me.grdImportLog.NewRecordCommand.IsVisible = False
        Me.grdImportLog.ShowButtonsPanel = False
        Me.grdImportLog.Size = New System.Drawing.Size(768, 456)
        Me.grdImportLog.SizeColumnstoFitGrid = True
        Me.grdImportLog.TabIndex = 0
        Me.grdImportLog.ViewDetailsCommand.IsVisible = False
        Me.grdImportLog.ViewSettingsCommand.AllowSavingLoadingViews = False
        '
        'cboImportDefinition
        '
        Me.cboImportDefinition.AcceptsReturn = True
        Me.cboImportDefinition.AcceptsTab = True
        Me.cboImportDefinition.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.Ellipsis
        Me.cboImportDefinition.Location = New System.Drawing.Point(117, 10)
        Me.cboImportDefinition.Name = "cboImportDefinition"
        Me.cboImportDefinition.Size = New System.Drawing.Size(274, 21)
        Me.cboImportDefinition.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(91, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Import Definition:"
        '
        'FensalixTooltip1
        '
        Me.FensalixTooltip1.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTooltip1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FensalixTooltip1.Location = New System.Drawing.Point(395, 12)
        Me.FensalixTooltip1.MaximumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.MinimumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.Name = "FensalixTooltip1"
        Me.FensalixTooltip1.Size = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.TabIndex = 3
        Me.FensalixTooltip1.Tooltip = "NOTE: If you clear the Drop Down List it will show the history of all Imports."
        '
        'FENSALIXImportLog
        '
        Me.ClientSize = New System.Drawing.Size(779, 500)
        Me.ContextType = EvlaVan.TorbeRel.BrivaBex.ContextType.NoContext
        Me.Controls.Add(Me.FensalixTooltip1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboImportDefinition)
        Me.Controls.Add(Me.grdImportLog)
        Me.Name = "FENSALIXImportLog"
        Me.Text = "Import Log"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grdImportLog As EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid
    Friend WithEvents cboImportDefinition As EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnComboSearchable
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents FensalixTooltip1 As FENSALIXTooltip
End Class
