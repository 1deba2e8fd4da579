<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCTeamsTemplateBuilderStep_ChannelDetails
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
        Me.tabChannel = New CCCTab()
        Me.pagChannel = New Janus.Windows.UI.Tab.UITabPage()
        Me.ucChannelObject = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTeamsTemplateBuilderStep_ObjectUserControl()
        Me.pagChannelOwner = New Janus.Windows.UI.Tab.UITabPage()
        Me.ucChannelOwnerObject = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTeamsTemplateBuilderStep_ObjectUserControl()
        Me.pagChannelMember = New Janus.Windows.UI.Tab.UITabPage()
        Me.ucChannelMemberObject = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTeamsTemplateBuilderStep_ObjectUserControl()
        Me.btnCancel = New Janus.Windows.EditControls.UIButton()
        Me.btnOK = New Janus.Windows.EditControls.UIButton()
        CType(Me.tabChannel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabChannel.SuspendLayout()
        Me.pagChannel.SuspendLayout()
        Me.pagChannelOwner.SuspendLayout()
        Me.pagChannelMember.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabChannel
        '
        Me.tabChannel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tabChannel.BackColor = System.Drawing.Color.Transparent
        Me.tabChannel.Location = New System.Drawing.Point(3, 3)
        Me.tabChannel.Name = "tabChannel"
        Me.tabChannel.Size = New System.Drawing.Size(700, 269)
        Me.tabChannel.TabIndex = 1001
        Me.tabChannel.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pagChannel, Me.pagChannelOwner, Me.pagChannelMember})
        Me.tabChannel.VisualStyle = CType(2, Janus.Windows.UI.Tab.TabVisualStyle)
        '
        'pagChannel
        '
        Me.pagChannel.Controls.Add(Me.ucChannelObject)
        Me.pagChannel.Location = New System.Drawing.Point(1, 21)
        Me.pagChannel.Name = "pagChannel"
        Me.pagChannel.Padding = New System.Windows.Forms.Padding(3)
        Me.pagChannel.Size = New System.Drawing.Size(698, 247)
        Me.pagChannel.TabStop = True
        Me.pagChannel.Text = "Channel"
        '
        'ucChannelObject
        '
        Me.ucChannelObject.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ucChannelObject.Location = New System.Drawing.Point(3, 3)
        Me.ucChannelObject.Name = "ucChannelObject"
        Me.ucChannelObject.Size = New System.Drawing.Size(692, 241)
        Me.ucChannelObject.TabIndex = 1
        '
        'pagChannelOwner
        '
        Me.pagChannelOwner.Controls.Add(Me.ucChannelOwnerObject)
        Me.pagChannelOwner.Location = New System.Drawing.Point(1, 21)
        Me.pagChannelOwner.Name = "pagChannelOwner"
        Me.pagChannelOwner.Padding = New System.Windows.Forms.Padding(3)
        Me.pagChannelOwner.Size = New System.Drawing.Size(698, 247)
        Me.pagChannelOwner.TabStop = True
        Me.pagChannelOwner.Text = "Channel Owner"
        '
        'ucChannelOwnerObject
        '
        Me.ucChannelOwnerObject.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ucChannelOwnerObject.Location = New System.Drawing.Point(3, 3)
        Me.ucChannelOwnerObject.Name = "ucChannelOwnerObject"
        Me.ucChannelOwnerObject.Size = New System.Drawing.Size(692, 241)
        Me.ucChannelOwnerObject.TabIndex = 2
        '
        'pagChannelMember
        '
        Me.pagChannelMember.Controls.Add(Me.ucChannelMemberObject)
        Me.pagChannelMember.Location = New System.Drawing.Point(1, 21)
        Me.pagChannelMember.Name = "pagChannelMember"
        Me.pagChannelMember.Padding = New System.Windows.Forms.Padding(3)
        Me.pagChannelMember.Size = New System.Drawing.Size(698, 247)
        Me.pagChannelMember.TabStop = True
        Me.pagChannelMember.Text = "Channel Member"
        '
        'ucChannelMemberObject
        '
        Me.ucChannelMemberObject.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ucChannelMemberObject.Location = New System.Drawing.Point(3, 3)
        Me.ucChannelMemberObject.Name = "ucChannelMemberObject"
        Me.ucChannelMemberObject.Size = New System.Drawing.Size(692, 241)
        Me.ucChannelMemberObject.TabIndex = 3
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(607, 278)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 32)
        Me.btnCancel.TabIndex = 1022
        Me.btnCancel.Text = "&Cancel"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(505, 278)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 32)
        Me.btnOK.TabIndex = 1021
        Me.btnOK.Text = "&OK"
        '
        'CCCTeamsTemplateBuilderStep_ChannelDetails
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(706, 313)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.tabChannel)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(722, 352)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(722, 352)
        Me.Name = "CCCTeamsTemplateBuilderStep_ChannelDetails"
        Me.ShowIcon = False
        Me.Text = "Channel Details"
        CType(Me.tabChannel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabChannel.ResumeLayout(False)
        Me.pagChannel.ResumeLayout(False)
        Me.pagChannelOwner.ResumeLayout(False)
        Me.pagChannelMember.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tabChannel As CCCTab
    Friend WithEvents pagChannel As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents ucChannelObject As CCCTeamsTemplateBuilderStep_ObjectUserControl
    Friend WithEvents pagChannelOwner As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents ucChannelOwnerObject As CCCTeamsTemplateBuilderStep_ObjectUserControl
    Friend WithEvents pagChannelMember As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents ucChannelMemberObject As CCCTeamsTemplateBuilderStep_ObjectUserControl
    Friend WithEvents btnCancel As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnOK As Janus.Windows.EditControls.UIButton
End Class
