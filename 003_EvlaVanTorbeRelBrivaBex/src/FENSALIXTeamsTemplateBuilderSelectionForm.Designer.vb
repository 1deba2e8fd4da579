<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXTeamsTemplateBuilderSelectionForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXTeamsTemplateBuilderSelectionForm))
        Me.tabAzureAD = New FENSALIXTab()
        Me.grdTeamsTemplate = New FENSALIXWinDataGrid()
        Me.btnOtherTaskCmds = New FENSALIXMultiCommandButton()
        CType(Me.tabAzureAD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabAzureAD
        '
        Me.tabAzureAD.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabAzureAD.BackColor = System.Drawing.Color.Transparent
        Me.tabAzureAD.Location = New System.Drawing.Point(6, 6)
        Me.tabAzureAD.Name = "tabAzureAD"
        Me.tabAzureAD.Size = New System.Drawing.Size(773, 616)
        Me.tabAzureAD.TabIndex = 0
        Me.tabAzureAD.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'grdTeamsTemplate
        '
        Me.grdTeamsTemplate.BackColor = System.Drawing.Color.Transparent
        Me.grdTeamsTemplate.BulkUpdatesCommand.IsEnabled = False
        Me.grdTeamsTemplate.BulkUpdatesCommand.IsVisible = False
        Me.grdTeamsTemplate.DataCaption = ""
        Me.grdTeamsTemplate.DeleteCommand.AutoDeleteChildData = True
        Me.grdTeamsTemplate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdTeamsTemplate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdTeamsTemplate.Location = New System.Drawing.Point(3, 3)
        Me.grdTeamsTemplate.Name = "grdTeamsTemplate"
        Me.grdTeamsTemplate.NewRecordCommand.DataEntryFormName = "FENSALIXTeamsTemplateBuilder"
        Me.grdTeamsTemplate.Size = New System.Drawing.Size(779, 622)
        Me.grdTeamsTemplate.SizeColumnstoFitGrid = True
        Me.grdTeamsTemplate.TabIndex = 4
        Me.grdTeamsTemplate.ViewDetailsCommand.DataEntryFormName = "FENSALIXTeamsTemplateBuilder"
        '
        'btnOtherTaskCmds
        '
        Me.btnOtherTaskCmds.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOtherTaskCmds.ButtonStyle = Janus.Windows.EditControls.ButtonStyle.ComboBox
        Me.btnOtherTaskCmds.Image = CType(resources.GetObject("btnOtherTaskCmds.Image"), System.Drawing.Image)
        Me.btnOtherTaskCmds.Location = New System.Drawing.Point(429, 590)
        Me.btnOtherTaskCmds.MaximumSize = New System.Drawing.Size(40, 32)
        Me.btnOtherTaskCmds.MinimumSize = New System.Drawing.Size(40, 32)
        Me.btnOtherTaskCmds.Name = "btnOtherTaskCmds"
        Me.btnOtherTaskCmds.Size = New System.Drawing.Size(40, 32)
        Me.btnOtherTaskCmds.StandardButtonSize = Global.EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.RegularNarrow
        Me.btnOtherTaskCmds.TabIndex = 12
        Me.btnOtherTaskCmds.ToolTipText = "Use Drop down command list to execute commands"
        '
        'FENSALIXTeamsTemplateBuilderSelectionForm
        '
        Me.ClientSize = New System.Drawing.Size(785, 628)
        Me.Controls.Add(Me.btnOtherTaskCmds)
        Me.Controls.Add(Me.grdTeamsTemplate)
        Me.Controls.Add(Me.tabAzureAD)
        Me.Name = "FENSALIXTeamsTemplateBuilderSelectionForm"
        Me.Text = "Teams Template Builder"
        CType(Me.tabAzureAD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tabAzureAD As FENSALIXTab
    Public WithEvents grdTeamsTemplate As FENSALIXWinDataGrid
    Friend WithEvents btnOtherTaskCmds As FENSALIXMultiCommandButton
End Class
