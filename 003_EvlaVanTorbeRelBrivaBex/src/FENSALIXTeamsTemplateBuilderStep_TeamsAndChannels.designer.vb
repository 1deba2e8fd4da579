<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXTeamsTemplateBuilderStep_TeamsAndChannels
    Inherits FENSALIXBaseTeamsTemplateBuilderWizardStep

    'Control переопределяет метод Dispose, чтобы очистить список компонентов.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Является обязательной для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer

    'Примечание: следующая процедура является обязательной для конструктора форм Windows Forms
    'Для ее изменения используйте конструктор форм Windows Form.  
    'Не изменяйте ее в редакторе исходного кода.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tabTeams = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab()
        Me.pagTeam = New Janus.Windows.UI.Tab.UITabPage()
        Me.ucTeamObject = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTeamsTemplateBuilderStep_ObjectUserControl()
        Me.pagTeamOwner = New Janus.Windows.UI.Tab.UITabPage()
        Me.ucTeamOwnerObject = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTeamsTemplateBuilderStep_ObjectUserControl()
        Me.pagTeamChannel = New Janus.Windows.UI.Tab.UITabPage()
        Me.grdChannel = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        CType(Me.tabTeams, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabTeams.SuspendLayout()
        Me.pagTeam.SuspendLayout()
        Me.pagTeamOwner.SuspendLayout()
        Me.pagTeamChannel.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabTeams
        '
        Me.tabTeams.BackColor = System.Drawing.Color.Transparent
        Me.tabTeams.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabTeams.Location = New System.Drawing.Point(0, 0)
        Me.tabTeams.Name = "tabTeams"
        Me.tabTeams.Size = New System.Drawing.Size(715, 277)
        Me.tabTeams.TabIndex = 8
        Me.tabTeams.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pagTeam, Me.pagTeamOwner, Me.pagTeamChannel})
        Me.tabTeams.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'pagTeam
        '
        Me.pagTeam.Controls.Add(Me.ucTeamObject)
        Me.pagTeam.Location = New System.Drawing.Point(1, 21)
        Me.pagTeam.Name = "pagTeam"
        Me.pagTeam.Padding = New System.Windows.Forms.Padding(3)
        Me.pagTeam.Size = New System.Drawing.Size(713, 255)
        Me.pagTeam.TabStop = True
        Me.pagTeam.Text = "Team"
        '
        'ucTeamObject
        '
        Me.ucTeamObject.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ucTeamObject.Location = New System.Drawing.Point(3, 3)
        Me.ucTeamObject.Name = "ucTeamObject"
        Me.ucTeamObject.Size = New System.Drawing.Size(707, 249)
        Me.ucTeamObject.TabIndex = 1
        '
        'pagTeamOwner
        '
        Me.pagTeamOwner.Controls.Add(Me.ucTeamOwnerObject)
        Me.pagTeamOwner.Location = New System.Drawing.Point(1, 21)
        Me.pagTeamOwner.Name = "pagTeamOwner"
        Me.pagTeamOwner.Padding = New System.Windows.Forms.Padding(3)
        Me.pagTeamOwner.Size = New System.Drawing.Size(713, 255)
        Me.pagTeamOwner.TabStop = True
        Me.pagTeamOwner.Text = "Team Owner"
        '
        'ucTeamOwnerObject
        '
        Me.ucTeamOwnerObject.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ucTeamOwnerObject.Location = New System.Drawing.Point(3, 3)
        Me.ucTeamOwnerObject.Name = "ucTeamOwnerObject"
        Me.ucTeamOwnerObject.Size = New System.Drawing.Size(707, 249)
        Me.ucTeamOwnerObject.TabIndex = 2
        '
        'pagTeamChannel
        '
        Me.pagTeamChannel.Controls.Add(Me.grdChannel)
        Me.pagTeamChannel.Location = New System.Drawing.Point(1, 21)
        Me.pagTeamChannel.Name = "pagTeamChannel"
        Me.pagTeamChannel.Padding = New System.Windows.Forms.Padding(3)
        Me.pagTeamChannel.Size = New System.Drawing.Size(713, 255)
        Me.pagTeamChannel.TabStop = True
        Me.pagTeamChannel.Text = "Team Channel"
        '
        'grdChannel
        '
        Me.grdChannel.BackColor = System.Drawing.Color.Transparent
        Me.grdChannel.BulkUpdatesCommand.IsEnabled = False
        Me.grdChannel.BulkUpdatesCommand.IsVisible = False
        Me.grdChannel.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdChannel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdChannel.ExportToExcelCommand.IsVisible = False
        Me.grdChannel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdChannel.Location = New System.Drawing.Point(3, 3)
        Me.grdChannel.Name = "grdChannel"
        Me.grdChannel.Size = New System.Drawing.Size(707, 249)
        Me.grdChannel.SizeColumnstoFitGrid = True
        Me.grdChannel.TabIndex = 6
        Me.grdChannel.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdChannel.ViewSettingsCommand.AllowConditionalFormatting = False
        Me.grdChannel.ViewSettingsCommand.AllowFiltering = False
        Me.grdChannel.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdChannel.ViewSettingsCommand.AllowSettingsRestoreDefault = False
        Me.grdChannel.ViewSettingsCommand.AllowSorting = False
        '
        'FENSALIXTeamsTemplateBuilderStep_TeamsAndChannels
        '
        Me.Controls.Add(Me.tabTeams)
        Me.Name = "FENSALIXTeamsTemplateBuilderStep_TeamsAndChannels"
        Me.Size = New System.Drawing.Size(715, 277)
        Me.StepDescription = "Teams and Channels : List of Teams and Channels to form from the data source colum" &
    "ns."
        Me.StepName = "Teams and Channels"
        CType(Me.tabTeams, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabTeams.ResumeLayout(False)
        Me.pagTeam.ResumeLayout(False)
        Me.pagTeamOwner.ResumeLayout(False)
        Me.pagTeamChannel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabTeams As EvlaVan.TorbeRel.BrivaBex.FENSALIXTab
    Friend WithEvents pagTeam As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents ucTeamObject As EvlaVan.TorbeRel.BrivaBex.FENSALIXTeamsTemplateBuilderStep_ObjectUserControl
    Friend WithEvents pagTeamOwner As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents pagTeamChannel As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents ucTeamOwnerObject As EvlaVan.TorbeRel.BrivaBex.FENSALIXTeamsTemplateBuilderStep_ObjectUserControl
    Public WithEvents grdChannel As FENSALIXWinDataGrid
End Class
