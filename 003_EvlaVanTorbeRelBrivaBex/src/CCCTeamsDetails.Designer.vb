<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCTeamsDetails
    Inherits BrivaBex.CCCbaseDetailsForm(Of VallaDor.FENSALIX_AzureADTeamsRow, VallaDor.FENSALIXAzureADTeamsDataSet)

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
        Me.tabTeams = New BrivaBex.FENSALIXTab()
        Me.pagChannel = New Janus.Windows.UI.Tab.UITabPage()
        Me.btnResendChannelCmd = New BrivaBex.CCCCommandButton()
        Me.grdChannels = New BrivaBex.FENSALIXWinDataGrid()
        Me.pagOwner = New Janus.Windows.UI.Tab.UITabPage()
        Me.btnResendOwnerCmd = New BrivaBex.CCCCommandButton()
        Me.grdOwners = New BrivaBex.FENSALIXWinDataGrid()
        CType(Me.tabTeams, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabTeams.SuspendLayout()
        Me.pagChannel.SuspendLayout()
        Me.pagOwner.SuspendLayout()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 409)
        Me.DetailsToolbar.Size = New System.Drawing.Size(794, 38)
        '
        'tabTeams
        '
        Me.tabTeams.BackColor = System.Drawing.Color.Transparent
        Me.tabTeams.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabTeams.Location = New System.Drawing.Point(3, 3)
        Me.tabTeams.Name = "tabTeams"
        Me.tabTeams.Size = New System.Drawing.Size(794, 406)
        Me.tabTeams.TabIndex = 1001
        Me.tabTeams.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pagChannel, Me.pagOwner})
        Me.tabTeams.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'pagChannel
        '
        Me.pagChannel.Controls.Add(Me.btnResendChannelCmd)
        Me.pagChannel.Controls.Add(Me.grdChannels)
        Me.pagChannel.Location = New System.Drawing.Point(1, 21)
        Me.pagChannel.Name = "pagChannel"
        Me.pagChannel.Padding = New System.Windows.Forms.Padding(3)
        Me.pagChannel.Size = New System.Drawing.Size(792, 384)
        Me.pagChannel.TabStop = True
        Me.pagChannel.Text = "Channels"
        '
        'btnResendChannelCmd
        '
        Me.btnResendChannelCmd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnResendChannelCmd.Location = New System.Drawing.Point(205, 344)
        Me.btnResendChannelCmd.Name = "btnResendChannelCmd"
        Me.btnResendChannelCmd.Size = New System.Drawing.Size(96, 32)
        Me.btnResendChannelCmd.TabIndex = 3
        Me.btnResendChannelCmd.Text = ""
        '
        'grdChannels
        '
        Me.grdChannels.AllowDefaultViews = VallaDor.DefaultViewSettingsOptions.True
        Me.grdChannels.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdChannels.BackColor = System.Drawing.Color.Transparent
        Me.grdChannels.BulkUpdatesCommand.IsVisible = False
        Me.grdChannels.DataCaption = ""
        Me.grdChannels.DeleteCommand.IsEnabled = False
        Me.grdChannels.DeleteCommand.IsVisible = False
        Me.grdChannels.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdChannels.Location = New System.Drawing.Point(6, 6)
        Me.grdChannels.Name = "grdChannels"
        Me.grdChannels.NewRecordCommand.IsEnabled = False
        Me.grdChannels.NewRecordCommand.IsVisible = False
        Me.grdChannels.Size = New System.Drawing.Size(780, 372)
        Me.grdChannels.SizeColumnstoFitGrid = True
        Me.grdChannels.TabIndex = 0
        Me.grdChannels.UseRecentItems = False
        '
        'pagOwner
        '
        Me.pagOwner.Controls.Add(Me.btnResendOwnerCmd)
        Me.pagOwner.Controls.Add(Me.grdOwners)
        Me.pagOwner.Location = New System.Drawing.Point(1, 21)
        Me.pagOwner.Name = "pagOwner"
        Me.pagOwner.Padding = New System.Windows.Forms.Padding(3)
        Me.pagOwner.Size = New System.Drawing.Size(792, 384)
        Me.pagOwner.TabStop = True
        Me.pagOwner.Text = "Owners"
        '
        'btnResendOwnerCmd
        '
        Me.btnResendOwnerCmd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnResendOwnerCmd.Location = New System.Drawing.Point(205, 344)
        Me.btnResendOwnerCmd.Name = "btnResendOwnerCmd"
        Me.btnResendOwnerCmd.Size = New System.Drawing.Size(96, 32)
        Me.btnResendOwnerCmd.TabIndex = 4
        Me.btnResendOwnerCmd.Text = ""
        '
        'grdOwners
        '
        Me.grdOwners.AllowDefaultViews = VallaDor.DefaultViewSettingsOptions.True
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
        Me.grdOwners.TabIndex = 1
        Me.grdOwners.UseRecentItems = False
        Me.grdOwners.ViewDetailsCommand.IsVisible = False
        '
        'CCCTeamsDetails
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.tabTeams)
        Me.DisplayFullAuditDetails = VallaDor.FullAuditDetails.Yes
        Me.Name = "CCCTeamsDetails"
        Me.ShowDetailsToolbar = True
        Me.Text = "CCCTeamDetails"
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.tabTeams, 0)
        CType(Me.tabTeams, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabTeams.ResumeLayout(False)
        Me.pagChannel.ResumeLayout(False)
        Me.pagOwner.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tabTeams As CCCTab
    Friend WithEvents pagChannel As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents btnResendChannelCmd As CCCCommandButton
    Public WithEvents grdChannels As CCCWinDataGrid
    Friend WithEvents pagOwner As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents btnResendOwnerCmd As CCCCommandButton
    Public WithEvents grdOwners As CCCWinDataGrid
End Class
