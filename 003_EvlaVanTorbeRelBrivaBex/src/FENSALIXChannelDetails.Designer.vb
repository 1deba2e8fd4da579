<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXChannelDetails
    Inherits CCCbaseDetailsForm(Of Global.EvlaVan.TorbeRel.VallaDor.FENSALIX_AzureADTeams_ObjectRow, Global.EvlaVan.TorbeRel.VallaDor.FENSALIXAzureADTeamsDataSet)

    'Overrides dispose to clean up the component list.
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
        Me.tabChannel = New Global.EvlaVan.TorbeRel.BrivaBex.FENSALIXTab()
        Me.pagOwners = New Janus.Windows.UI.Tab.UITabPage()
        Me.btnResendOwnerCmd = New Global.EvlaVan.TorbeRel.BrivaBex.CCCCommandButton()
        Me.grdOwners = New Global.EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.pagMembers = New Janus.Windows.UI.Tab.UITabPage()
        Me.btnResendMemberCmd = New Global.EvlaVan.TorbeRel.BrivaBex.CCCCommandButton()
        Me.grdMembers = New Global.EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        CType(Me.tabChannel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabChannel.SuspendLayout()
        Me.pagOwners.SuspendLayout()
        Me.pagMembers.SuspendLayout()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 409)
        Me.DetailsToolbar.Size = New System.Drawing.Size(794, 38)
        '
        'tabChannel
        '
        Me.tabChannel.BackColor = System.Drawing.Color.Transparent
        Me.tabChannel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabChannel.Location = New System.Drawing.Point(3, 3)
        Me.tabChannel.Name = "tabChannel"
        Me.tabChannel.Size = New System.Drawing.Size(794, 406)
        Me.tabChannel.TabIndex = 1001
        Me.tabChannel.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pagOwners, Me.pagMembers})
        Me.tabChannel.VisualStyle = CType(2, Janus.Windows.UI.Tab.TabVisualStyle)
        '
        'pagOwners
        '
        Me.pagOwners.Controls.Add(Me.btnResendOwnerCmd)
        Me.pagOwners.Controls.Add(Me.grdOwners)
        Me.pagOwners.Location = New System.Drawing.Point(1, 21)
        Me.pagOwners.Name = "pagOwners"
        Me.pagOwners.Padding = New System.Windows.Forms.Padding(3)
        Me.pagOwners.Size = New System.Drawing.Size(792, 384)
        Me.pagOwners.TabStop = True
        Me.pagOwners.Text = "Owners"
        '
        'btnResendOwnerCmd
        '
        Me.btnResendOwnerCmd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnResendOwnerCmd.Location = New System.Drawing.Point(205, 344)
        Me.btnResendOwnerCmd.MaximumSize = New System.Drawing.Size(106, 32)
        Me.btnResendOwnerCmd.MinimumSize = New System.Drawing.Size(106, 32)
        Me.btnResendOwnerCmd.Name = "btnResendOwnerCmd"
        Me.btnResendOwnerCmd.Size = New System.Drawing.Size(106, 32)
        Me.btnResendOwnerCmd.TabIndex = 3
        Me.btnResendOwnerCmd.Text = ""
        '
        'grdOwners
        '
        Me.grdOwners.AllowDefaultViews = CType(2, Global.EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions)
        Me.grdOwners.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdOwners.BackColor = System.Drawing.Color.Transparent
        Me.grdOwners.BulkUpdatesCommand.IsVisible = False
        Me.grdOwners.DataCaption = ""
        Me.grdOwners.DeleteCommand.IsEnabled = False
        Me.grdOwners.DeleteCommand.IsVisible = False
        Me.grdOwners.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdOwners.Location = New System.Drawing.Point(6, 6)
        Me.grdOwners.Name = "grdOwners"
        Me.grdOwners.NewRecordCommand.IsEnabled = False
        Me.grdOwners.NewRecordCommand.IsVisible = False
        Me.grdOwners.Size = New System.Drawing.Size(780, 372)
        Me.grdOwners.SizeColumnstoFitGrid = True
        Me.grdOwners.TabIndex = 0
        Me.grdOwners.UseRecentItems = False
        Me.grdOwners.ViewDetailsCommand.IsVisible = False
        '
        'pagMembers
        '
        Me.pagMembers.Controls.Add(Me.btnResendMemberCmd)
        Me.pagMembers.Controls.Add(Me.grdMembers)
        Me.pagMembers.Location = New System.Drawing.Point(1, 21)
        Me.pagMembers.Name = "pagMembers"
        Me.pagMembers.Padding = New System.Windows.Forms.Padding(3)
        Me.pagMembers.Size = New System.Drawing.Size(792, 384)
        Me.pagMembers.TabStop = True
        Me.pagMembers.Text = "Members"
        '
        'btnResendMemberCmd
        '
        Me.btnResendMemberCmd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnResendMemberCmd.Location = New System.Drawing.Point(205, 344)
        Me.btnResendMemberCmd.MaximumSize = New System.Drawing.Size(106, 32)
        Me.btnResendMemberCmd.MinimumSize = New System.Drawing.Size(106, 32)
        Me.btnResendMemberCmd.Name = "btnResendMemberCmd"
        Me.btnResendMemberCmd.Size = New System.Drawing.Size(106, 32)
        Me.btnResendMemberCmd.TabIndex = 4
        Me.btnResendMemberCmd.Text = ""
        '
        'grdMembers
        '
        Me.grdMembers.AllowDefaultViews = CType(2, Global.EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions)
        Me.grdMembers.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdMembers.BackColor = System.Drawing.Color.Transparent
        Me.grdMembers.BulkUpdatesCommand.IsVisible = False
        Me.grdMembers.DataCaption = ""
        Me.grdMembers.DeleteCommand.IsEnabled = False
        Me.grdMembers.DeleteCommand.IsVisible = False
        Me.grdMembers.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdMembers.Location = New System.Drawing.Point(6, 6)
        Me.grdMembers.Name = "grdMembers"
        Me.grdMembers.NewRecordCommand.IsEnabled = False
        Me.grdMembers.NewRecordCommand.IsVisible = False
        Me.grdMembers.Size = New System.Drawing.Size(780, 372)
        Me.grdMembers.SizeColumnstoFitGrid = True
        Me.grdMembers.TabIndex = 1
        Me.grdMembers.UseRecentItems = False
        Me.grdMembers.ViewDetailsCommand.IsVisible = False
        '
        'FENSALIXChannelDetails
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.tabChannel)
        Me.DisplayFullAuditDetails = CType(2, Global.EvlaVan.TorbeRel.VallaDor.FullAuditDetails)
        Me.Name = "FENSALIXChannelDetails"
        Me.ShowDetailsToolbar = True
        Me.Text = "FENSALIXChannelDetails"
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.tabChannel, 0)
        CType(Me.tabChannel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabChannel.ResumeLayout(False)
        Me.pagOwners.ResumeLayout(False)
        Me.pagMembers.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabChannel As FENSALIXTab
    Friend WithEvents pagOwners As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents btnResendOwnerCmd As FENSALIXCommandButton
    Public WithEvents grdOwners As FENSALIXWinDataGrid
    Friend WithEvents pagMembers As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents btnResendMemberCmd As FENSALIXCommandButton
    Public WithEvents grdMembers As FENSALIXWinDataGrid
End Class
