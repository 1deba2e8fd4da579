<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCPermissionsList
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CCCPermissionsList))
        Me.grdUsers = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.tabPermissions = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab()
        Me.pgUsers = New Janus.Windows.UI.Tab.UITabPage()
        Me.pgGroups = New Janus.Windows.UI.Tab.UITabPage()
        Me.btnGroupsOtherCmds = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiCommandButton()
        Me.grdGroups = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.pgActions = New Janus.Windows.UI.Tab.UITabPage()
        Me.CccPermissionObjectTypePicker1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXPermissionObjectTypePicker()
        Me.grdActions = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.pgObjectsDesign = New Janus.Windows.UI.Tab.UITabPage()
        Me.grdObjectsDesign = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.lblType = New System.Windows.Forms.Label()
        CType(Me.tabPermissions, System.ComponentModel.ISupportInitialize).BeginInit
        Me.tabPermissions.SuspendLayout
        Me.pgUsers.SuspendLayout
        Me.pgGroups.SuspendLayout
        Me.pgActions.SuspendLayout
        Me.pgObjectsDesign.SuspendLayout
        Me.SuspendLayout
        '
        'grdUsers
        '
        Me.grdUsers.AllowDefaultViews = EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions.True
        Me.grdUsers.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdUsers.BackColor = System.Drawing.Color.Transparent
        Me.grdUsers.BulkUpdatesCommand.IsVisible = false
        Me.grdUsers.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdUsers.ForceSaveDirectlyToDatabase = true
        Me.grdUsers.Location = New System.Drawing.Point(6, 6)
        Me.grdUsers.Name = "grdUsers"
        Me.grdUsers.NewRecordCommand.DataEntryFormName = "FENSALIXPermissionUserDetails"
        Me.grdUsers.Size = New System.Drawing.Size(823, 514)
        Me.grdUsers.SizeColumnstoFitGrid = true
        Me.grdUsers.TabIndex = 0
        Me.grdUsers.UseRecentItems = false
        Me.grdUsers.ViewDetailsCommand.DataEntryFormName = "FENSALIXPermissionUserDetails"
        '
        'tabPermissions
        '
        Me.tabPermissions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tabPermissions.BackColor = System.Drawing.Color.Transparent
        Me.tabPermissions.FirstTabOffset = 3
        Me.tabPermissions.Location = New System.Drawing.Point(6, 6)
        Me.tabPermissions.Name = "tabPermissions"
        Me.tabPermissions.Size = New System.Drawing.Size(837, 548)
        Me.tabPermissions.TabIndex = 1
        Me.tabPermissions.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pgUsers, Me.pgGroups, Me.pgActions, Me.pgObjectsDesign})
        Me.tabPermissions.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.VS2005
        '
        'pgUsers
        '
        Me.pgUsers.Controls.Add(Me.grdUsers)
        Me.pgUsers.Location = New System.Drawing.Point(1, 21)
        Me.pgUsers.Name = "pgUsers"
        Me.pgUsers.Padding = New System.Windows.Forms.Padding(3)
        Me.pgUsers.Size = New System.Drawing.Size(835, 526)
        Me.pgUsers.TabStop = true
        Me.pgUsers.Text = "System Users"
        '
        'pgGroups
        '
        Me.pgGroups.Controls.Add(Me.btnGroupsOtherCmds)
        Me.pgGroups.Controls.Add(Me.grdGroups)
        Me.pgGroups.Location = New System.Drawing.Point(1, 21)
        Me.pgGroups.Name = "pgGroups"
        Me.pgGroups.Padding = New System.Windows.Forms.Padding(3)
        Me.pgGroups.Size = New System.Drawing.Size(835, 526)
        Me.pgGroups.TabStop = true
        Me.pgGroups.Text = "Permission Groups"
        '
        'btnGroupsOtherCmds
        '
        Me.btnGroupsOtherCmds.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.btnGroupsOtherCmds.ButtonStyle = Janus.Windows.EditControls.ButtonStyle.DropDown
        Me.btnGroupsOtherCmds.Image = CType(resources.GetObject("btnGroupsOtherCmds.Image"),System.Drawing.Image)
        Me.btnGroupsOtherCmds.Location = New System.Drawing.Point(409, 485)
        Me.btnGroupsOtherCmds.MaximumSize = New System.Drawing.Size(40, 32)
        Me.btnGroupsOtherCmds.MinimumSize = New System.Drawing.Size(40, 32)
        Me.btnGroupsOtherCmds.Name = "btnGroupsOtherCmds"
        Me.btnGroupsOtherCmds.Size = New System.Drawing.Size(40, 32)
        Me.btnGroupsOtherCmds.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.RegularNarrow
        Me.btnGroupsOtherCmds.TabIndex = 6
        Me.btnGroupsOtherCmds.ToolTipText = "Use Drop down command list to execute commands"
        '
        'grdGroups
        '
        Me.grdGroups.AllowDefaultViews = EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions.True
        Me.grdGroups.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdGroups.BackColor = System.Drawing.Color.Transparent
        Me.grdGroups.BulkUpdatesCommand.IsVisible = false
        Me.grdGroups.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdGroups.ForceSaveDirectlyToDatabase = true
        Me.grdGroups.Location = New System.Drawing.Point(6, 6)
        Me.grdGroups.Name = "grdGroups"
        Me.grdGroups.NewRecordCommand.DataEntryFormName = "FENSALIXPermissionGroupDetails"
        Me.grdGroups.Size = New System.Drawing.Size(823, 514)
        Me.grdGroups.SizeColumnstoFitGrid = true
        Me.grdGroups.TabIndex = 1
        Me.grdGroups.UseRecentItems = false
        Me.grdGroups.ViewDetailsCommand.DataEntryFormName = "FENSALIXPermissionGroupDetails"
        '
        'pgActions
        '
        Me.pgActions.Controls.Add(Me.lblType)
        Me.pgActions.Controls.Add(Me.CccPermissionObjectTypePicker1)
        Me.pgActions.Controls.Add(Me.grdActions)
        Me.pgActions.Location = New System.Drawing.Point(1, 21)
        Me.pgActions.Name = "pgActions"
        Me.pgActions.Padding = New System.Windows.Forms.Padding(3)
        Me.pgActions.Size = New System.Drawing.Size(835, 526)
        Me.pgActions.TabStop = true
        Me.pgActions.Text = "Permission Actions"
        '
        'CccPermissionObjectTypePicker1
        '
        Me.CccPermissionObjectTypePicker1.Location = New System.Drawing.Point(47, 5)
        Me.CccPermissionObjectTypePicker1.Name = "CccPermissionObjectTypePicker1"
        Me.CccPermissionObjectTypePicker1.Size = New System.Drawing.Size(211, 21)
        Me.CccPermissionObjectTypePicker1.TabIndex = 2
        '
        'grdActions
        '
        Me.grdActions.AllowDefaultViews = EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions.True
        Me.grdActions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdActions.BackColor = System.Drawing.Color.Transparent
        Me.grdActions.BulkUpdatesCommand.IsVisible = false
        Me.grdActions.DeleteCommand.IsVisible = false
        Me.grdActions.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdActions.Location = New System.Drawing.Point(6, 31)
        Me.grdActions.Name = "grdActions"
        Me.grdActions.NewRecordCommand.DataEntryFormName = "CCCPermissionActionDetails"
        Me.grdActions.NewRecordCommand.IsVisible = false
        Me.grdActions.Size = New System.Drawing.Size(823, 489)
        Me.grdActions.SizeColumnstoFitGrid = true
        Me.grdActions.TabIndex = 1
        Me.grdActions.UseRecentItems = false
        Me.grdActions.ViewDetailsCommand.DataEntryFormName = "CCCPermissionActionDetails"
        '
        'pgObjectsDesign
        '
        Me.pgObjectsDesign.Controls.Add(Me.grdObjectsDesign)
        Me.pgObjectsDesign.Location = New System.Drawing.Point(1, 21)
        Me.pgObjectsDesign.Name = "pgObjectsDesign"
        Me.pgObjectsDesign.Padding = New System.Windows.Forms.Padding(3)
        Me.pgObjectsDesign.Size = New System.Drawing.Size(835, 526)
        Me.pgObjectsDesign.TabStop = true
        Me.pgObjectsDesign.Text = "Objects (Design Time Only)"
        '
        'grdObjectsDesign
        '
        Me.grdObjectsDesign.AllowDefaultViews = EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions.True
        Me.grdObjectsDesign.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdObjectsDesign.BackColor = System.Drawing.Color.Transparent
        Me.grdObjectsDesign.BulkUpdatesCommand.IsVisible = false
        Me.grdObjectsDesign.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdObjectsDesign.Location = New System.Drawing.Point(6, 6)
        Me.grdObjectsDesign.Name = "grdObjectsDesign"
        Me.grdObjectsDesign.Size = New System.Drawing.Size(823, 514)
        Me.grdObjectsDesign.SizeColumnstoFitGrid = true
        Me.grdObjectsDesign.TabIndex = 1
        Me.grdObjectsDesign.UseRecentItems = false
        Me.grdObjectsDesign.ViewSettingsCommand.AllowChangeColumns = false
        Me.grdObjectsDesign.ViewSettingsCommand.AllowSavingLoadingViews = false
        '
        'lblType
        '
        Me.lblType.AutoSize = true
        Me.lblType.BackColor = System.Drawing.Color.Transparent
        Me.lblType.Location = New System.Drawing.Point(6, 9)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(35, 13)
        Me.lblType.TabIndex = 3
        Me.lblType.Text = "Type:"
        '
        'CCCPermissionsList
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(849, 560)
        Me.Controls.Add(Me.tabPermissions)
        Me.Name = "CCCPermissionsList"
        Me.Text = "Permission Maintenance"
        CType(Me.tabPermissions, System.ComponentModel.ISupportInitialize).EndInit
        Me.tabPermissions.ResumeLayout(false)
        Me.pgUsers.ResumeLayout(false)
        Me.pgGroups.ResumeLayout(false)
        Me.pgActions.ResumeLayout(false)
        Me.pgActions.PerformLayout
        Me.pgObjectsDesign.ResumeLayout(false)
        Me.ResumeLayout(false)

End Sub
    Public WithEvents grdUsers As CCCWinDataGrid
    Public WithEvents tabPermissions As CCCTab
    Public WithEvents pgUsers As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents pgGroups As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents pgActions As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents grdGroups As CCCWinDataGrid
    Public WithEvents grdActions As CCCWinDataGrid
    Public WithEvents pgObjectsDesign As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents grdObjectsDesign As CCCWinDataGrid
    Friend WithEvents btnGroupsOtherCmds As CCCMultiCommandButton
    Friend WithEvents CccPermissionObjectTypePicker1 As CCCPermissionObjectTypePicker
    Friend WithEvents lblType As Label
End Class
