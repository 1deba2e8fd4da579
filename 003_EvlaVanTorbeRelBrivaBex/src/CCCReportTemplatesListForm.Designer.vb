<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCReportTemplatesListForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CCCReportTemplatesListForm))
        Me.grdTemplates = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.btnOtherReportCmds = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiCommandButton()
        Me.SuspendLayout()
        '
        'grdTemplates
        '
        Me.grdTemplates.AllowEdit = False
        Me.grdTemplates.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdTemplates.BackColor = System.Drawing.Color.Transparent
        Me.grdTemplates.BulkUpdatesCommand.IsVisible = False
        Me.grdTemplates.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdTemplates.Location = New System.Drawing.Point(6, 6)
        Me.grdTemplates.Name = "grdTemplates"
        Me.grdTemplates.Size = New System.Drawing.Size(665, 418)
        Me.grdTemplates.SizeColumnstoFitGrid = True
        Me.grdTemplates.TabIndex = 0
        Me.grdTemplates.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdTemplates.ViewSettingsCommand.AllowFiltering = False
        Me.grdTemplates.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdTemplates.ViewSettingsCommand.AllowSorting = False
        '
        'btnOtherReportCmds
        '
        Me.btnOtherReportCmds.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOtherReportCmds.ButtonStyle = Janus.Windows.EditControls.ButtonStyle.ImageOnly
        Me.btnOtherReportCmds.Image = CType(resources.GetObject("btnOtherReportCmds.Image"), System.Drawing.Image)
        Me.btnOtherReportCmds.Location = New System.Drawing.Point(616, 389)
        Me.btnOtherReportCmds.Name = "btnOtherReportCmds"
        Me.btnOtherReportCmds.Size = New System.Drawing.Size(40, 32)
        Me.btnOtherReportCmds.TabIndex = 5
        Me.btnOtherReportCmds.ToolTipText = "Use Drop down command list to execute commands"
        '
        'CCCReportTemplatesListForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(677, 430)
        Me.ContextType = EvlaVan.TorbeRel.BrivaBex.ContextType.NoContext
        Me.Controls.Add(Me.btnOtherReportCmds)
        Me.Controls.Add(Me.grdTemplates)
        Me.MaximiseWhenOpening = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(518, 322)
        Me.Name = "CCCReportTemplatesListForm"
        Me.Text = "Manage Custom Paper Report Templates"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grdTemplates As CCCWinDataGrid
    Friend WithEvents btnOtherReportCmds As CCCMultiCommandButton
End Class
