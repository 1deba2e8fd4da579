<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCActiveDirectoryImportConfigurationPanel_FilterForm
    Inherits EvlaVan.TorbeRel.BrivaBex.CCCbaseForm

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
        Me.tabUsersGroups = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab()
        Me.pgGroups = New Janus.Windows.UI.Tab.UITabPage()
        Me.grdGroups = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.pgUsers = New Janus.Windows.UI.Tab.UITabPage()
        Me.grdUsers = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.btnOK = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.btnCancel = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        CType(Me.tabUsersGroups, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabUsersGroups.SuspendLayout()
        Me.pgGroups.SuspendLayout()
        Me.pgUsers.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabUsersGroups
        '
        Me.tabUsersGroups.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tabUsersGroups.BackColor = System.Drawing.Color.Transparent
        Me.tabUsersGroups.Location = New System.Drawing.Point(6, 6)
        Me.tabUsersGroups.Name = "tabUsersGroups"
        Me.tabUsersGroups.Size = New System.Drawing.Size(438, 351)
        Me.tabUsersGroups.TabIndex = 2
        Me.tabUsersGroups.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pgGroups, Me.pgUsers})
        Me.tabUsersGroups.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.VS2005
        '
        'pgGroups
        '
        Me.pgGroups.Controls.Add(Me.grdGroups)
        Me.pgGroups.Location = New System.Drawing.Point(1, 21)
        Me.pgGroups.Name = "pgGroups"
        Me.pgGroups.Padding = New System.Windows.Forms.Padding(3)
        Me.pgGroups.Size = New System.Drawing.Size(436, 329)
        Me.pgGroups.TabStop = True
        Me.pgGroups.Text = "Groups"
        '
        'grdGroups
        '
        Me.grdGroups.BackColor = System.Drawing.Color.Transparent
        Me.grdGroups.BulkUpdatesCommand.IsEnabled = False
        Me.grdGroups.BulkUpdatesCommand.IsVisible = False
        Me.grdGroups.DeleteCommand.IsEnabled = False
        Me.grdGroups.DeleteCommand.IsVisible = False
        Me.grdGroups.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdGroups.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdGroups.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdGroups.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdGroups.Location = New System.Drawing.Point(3, 3)
        Me.grdGroups.Name = "grdGroups"
        Me.grdGroups.NewRecordCommand.IsEnabled = False
        Me.grdGroups.NewRecordCommand.IsVisible = False
        Me.grdGroups.ShowButtonsPanel = False
        Me.grdGroups.Size = New System.Drawing.Size(430, 323)
        Me.grdGroups.SizeColumnstoFitGrid = True
        Me.grdGroups.TabIndex = 0
        Me.grdGroups.ViewDetailsCommand.IsEnabled = False
        Me.grdGroups.ViewDetailsCommand.IsVisible = False
        Me.grdGroups.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdGroups.ViewSettingsCommand.AllowConditionalFormatting = False
        Me.grdGroups.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdGroups.ViewSettingsCommand.AllowSettingsRestoreDefault = False
        '
        'pgUsers
        '
        Me.pgUsers.Controls.Add(Me.grdUsers)
        Me.pgUsers.Location = New System.Drawing.Point(1, 21)
        Me.pgUsers.Name = "pgUsers"
        Me.pgUsers.Padding = New System.Windows.Forms.Padding(3)
        Me.pgUsers.Size = New System.Drawing.Size(436, 329)
        Me.pgUsers.TabStop = True
        Me.pgUsers.Text = "Users"
        '
        'grdUsers
        '
        Me.grdUsers.BackColor = System.Drawing.Color.Transparent
        Me.grdUsers.BulkUpdatesCommand.IsEnabled = False
        Me.grdUsers.BulkUpdatesCommand.IsVisible = False
        Me.grdUsers.DeleteCommand.IsEnabled = False
        Me.grdUsers.DeleteCommand.IsVisible = False
        Me.grdUsers.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdUsers.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdUsers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdUsers.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdUsers.Location = New System.Drawing.Point(3, 3)
        Me.grdUsers.Name = "grdUsers"
        Me.grdUsers.NewRecordCommand.IsEnabled = False
        Me.grdUsers.NewRecordCommand.IsVisible = False
        Me.grdUsers.ShowButtonsPanel = False
        Me.grdUsers.Size = New System.Drawing.Size(430, 323)
        Me.grdUsers.TabIndex = 1
        Me.grdUsers.ViewDetailsCommand.IsEnabled = False
        Me.grdUsers.ViewDetailsCommand.IsVisible = False
        Me.grdUsers.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdUsers.ViewSettingsCommand.AllowConditionalFormatting = False
        Me.grdUsers.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdUsers.ViewSettingsCommand.AllowSettingsRestoreDefault = False
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(246, 363)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 32)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "&OK"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(348, 363)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 32)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "&Cancel"
        '
        'CCCActiveDirectoryImportConfigurationPanel_FilterForm
        '
        Me.AllowFeatureUsageLogging = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(450, 401)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.tabUsersGroups)
        Me.Name = "CCCActiveDirectoryImportConfigurationPanel_FilterForm"
        Me.Text = "CCCActiveDirectoryConfigurationPanel_FilterForm"
        CType(Me.tabUsersGroups, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabUsersGroups.ResumeLayout(False)
        Me.pgGroups.ResumeLayout(False)
        Me.pgUsers.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabUsersGroups As CCCTab
    Friend WithEvents pgGroups As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents grdGroups As EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid
    Friend WithEvents pgUsers As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents grdUsers As EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid
    Friend WithEvents btnOK As CCCButton
    Friend WithEvents btnCancel As CCCButton
End Class
