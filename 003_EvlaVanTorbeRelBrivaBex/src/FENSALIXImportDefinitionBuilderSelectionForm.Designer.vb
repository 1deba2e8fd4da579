<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXImportDefinitionBuilderSelectionForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXImportDefinitionBuilderSelectionForm))
        Me.grdImportDefinition = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.btnOtherImportCmds = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiCommandButton()
        Me.SuspendLayout()
        '
        'grdImportDefinition
        '
        Me.grdImportDefinition.AllowDefaultViews = EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions.True
        Me.grdImportDefinition.AllowEdit = False
        Me.grdImportDefinition.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdImportDefinition.BackColor = System.Drawing.Color.Transparent
        Me.grdImportDefinition.BulkUpdatesCommand.IsVisible = False
        Me.grdImportDefinition.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdImportDefinition.Location = New System.Drawing.Point(6, 6)
        Me.grdImportDefinition.Name = "grdImportDefinition"
        Me.grdImportDefinition.Size = New System.Drawing.Size(835, 615)
        Me.grdImportDefinition.SizeColumnstoFitGrid = True
        Me.grdImportDefinition.TabIndex = 0
        '
        'btnOtherImportCmds
        '
        Me.btnOtherImportCmds.ButtonStyle = Janus.Windows.EditControls.ButtonStyle.ToolbarButton
        Me.btnOtherImportCmds.Image = CType(resources.GetObject("btnOtherImportCmds.Image"), System.Drawing.Image)
        Me.btnOtherImportCmds.Location = New System.Drawing.Point(409, 586)
        Me.btnOtherImportCmds.Name = "btnOtherImportCmds"
        Me.btnOtherImportCmds.Size = New System.Drawing.Size(40, 32)
        Me.btnOtherImportCmds.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.RegularNarrow
        Me.btnOtherImportCmds.TabIndex = 7
        Me.btnOtherImportCmds.ToolTipText = "Use Drop down command list to execute commands"
        '
        'FENSALIXImportDefinitionBuilderSelectionForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(847, 627)
        Me.Controls.Add(Me.btnOtherImportCmds)
        Me.Controls.Add(Me.grdImportDefinition)
        Me.Name = "FENSALIXImportDefinitionBuilderSelectionForm"
        Me.Text = "Import Builder"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grdImportDefinition As EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid
    Friend WithEvents btnOtherImportCmds As EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiCommandButton
End Class
