<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCNotificationDetails
    Inherits CCCbaseDetailsForm(Of CCC_NotificationRow, CCCDataSet)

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
        Dim ControlExtensionProperites1 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites2 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites3 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Me.grpNotificationFor = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.rdbUser = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.rdbEveryone = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.cboUsers = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnComboSearchable()
        Me.btnDisplayMessage = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.txtMessageToSend = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.TitleCccField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.IsPrivateCccField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.LinkCccField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.btnShow = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        CType(Me.grpNotificationFor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpNotificationFor.SuspendLayout()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 315)
        Me.DetailsToolbar.Size = New System.Drawing.Size(515, 38)
        Me.DetailsToolbar.Visible = False
        '
        'grpNotificationFor
        '
        Me.grpNotificationFor.BindableValue = Nothing
        Me.grpNotificationFor.Controls.Add(Me.rdbUser)
        Me.grpNotificationFor.Controls.Add(Me.rdbEveryone)
        Me.grpNotificationFor.Controls.Add(Me.cboUsers)
        Me.grpNotificationFor.Location = New System.Drawing.Point(8, 5)
        Me.grpNotificationFor.Name = "grpNotificationFor"
        Me.grpNotificationFor.Size = New System.Drawing.Size(409, 47)
        Me.grpNotificationFor.TabIndex = 6
        Me.grpNotificationFor.Text = "Notification For"
        '
        'rdbUser
        '
        Me.rdbUser.Location = New System.Drawing.Point(78, 16)
        Me.rdbUser.Name = "rdbUser"
        Me.rdbUser.Size = New System.Drawing.Size(88, 23)
        Me.rdbUser.TabIndex = 1
        Me.rdbUser.Text = "System User:"
        '
        'rdbEveryone
        '
        Me.rdbEveryone.Checked = True
        Me.rdbEveryone.Location = New System.Drawing.Point(7, 16)
        Me.rdbEveryone.Name = "rdbEveryone"
        Me.rdbEveryone.Size = New System.Drawing.Size(66, 23)
        Me.rdbEveryone.TabIndex = 0
        Me.rdbEveryone.TabStop = True
        Me.rdbEveryone.Text = "Everyone"
        '
        'cboUsers
        '
        Me.cboUsers.AcceptsReturn = True
        Me.cboUsers.AcceptsTab = True
        Me.cboUsers.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.Ellipsis
        Me.cboUsers.Enabled = False
        Me.cboUsers.Location = New System.Drawing.Point(171, 17)
        Me.cboUsers.Name = "cboUsers"
        Me.cboUsers.Size = New System.Drawing.Size(229, 21)
        Me.cboUsers.TabIndex = 4
        Me.cboUsers.Tag = ControlExtensionProperites1
        '
        'btnDisplayMessage
        '
        Me.btnDisplayMessage.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDisplayMessage.Location = New System.Drawing.Point(89, 281)
        Me.btnDisplayMessage.MaximumSize = New System.Drawing.Size(9999, 32)
        Me.btnDisplayMessage.MinimumSize = New System.Drawing.Size(0, 32)
        Me.btnDisplayMessage.Name = "btnDisplayMessage"
        Me.btnDisplayMessage.Size = New System.Drawing.Size(110, 32)
        Me.btnDisplayMessage.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.RegularCustomWidth
        Me.btnDisplayMessage.TabIndex = 5
        Me.btnDisplayMessage.Tag = ControlExtensionProperites2
        Me.btnDisplayMessage.Text = "Preview Message"
        Me.btnDisplayMessage.Visible = False
        '
        'txtMessageToSend
        '
        Me.txtMessageToSend.AllowMultiLine = True
        Me.txtMessageToSend.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMessageToSend.AutoHeight = False
        Me.txtMessageToSend.AutoWidth = False
        Me.txtMessageToSend.ColumnNameForBinding = "Message"
        Me.txtMessageToSend.LabelWidth = 80
        Me.txtMessageToSend.Location = New System.Drawing.Point(9, 86)
        Me.txtMessageToSend.Name = "txtMessageToSend"
        Me.txtMessageToSend.Size = New System.Drawing.Size(506, 127)
        Me.txtMessageToSend.SpellCheckingOverride = True
        Me.txtMessageToSend.TabIndex = 1001
        '
        'TitleCccField
        '
        Me.TitleCccField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TitleCccField.AutoWidth = False
        Me.TitleCccField.ColumnNameForBinding = "Title"
        Me.TitleCccField.LabelWidth = 80
        Me.TitleCccField.Location = New System.Drawing.Point(9, 57)
        Me.TitleCccField.Name = "TitleCccField"
        Me.TitleCccField.Size = New System.Drawing.Size(506, 23)
        Me.TitleCccField.SpellCheckingOverride = True
        Me.TitleCccField.TabIndex = 1002
        '
        'IsPrivateCccField
        '
        Me.IsPrivateCccField.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.IsPrivateCccField.ColumnNameForBinding = "IsPrivate"
        Me.IsPrivateCccField.LabelWidth = 80
        Me.IsPrivateCccField.Location = New System.Drawing.Point(9, 222)
        Me.IsPrivateCccField.Name = "IsPrivateCccField"
        Me.IsPrivateCccField.Size = New System.Drawing.Size(107, 22)
        Me.IsPrivateCccField.TabIndex = 1003
        '
        'LinkCccField
        '
        Me.LinkCccField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LinkCccField.AutoWidth = False
        Me.LinkCccField.ColumnNameForBinding = "Link"
        Me.LinkCccField.CustomFindButtonToolTipText = "Click to open link"
        Me.LinkCccField.FindButtonIsEnabledOverride = True
        Me.LinkCccField.FindButtonType = BrivaBex.CCCField.CCCFindButtonType.Custom
        Me.LinkCccField.LabelWidth = 80
        Me.LinkCccField.Location = New System.Drawing.Point(9, 254)
        Me.LinkCccField.Name = "LinkCccField"
        Me.LinkCccField.ShowFindButtonOverride = True
        Me.LinkCccField.Size = New System.Drawing.Size(506, 24)
        Me.LinkCccField.TabIndex = 1004
        '
        'btnShow
        '
        Me.btnShow.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnShow.Location = New System.Drawing.Point(122, 217)
        Me.btnShow.MaximumSize = New System.Drawing.Size(9999, 32)
        Me.btnShow.MinimumSize = New System.Drawing.Size(0, 32)
        Me.btnShow.Name = "btnShow"
        Me.btnShow.Size = New System.Drawing.Size(212, 32)
        Me.btnShow.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.RegularCustomWidth
        Me.btnShow.TabIndex = 1005
        Me.btnShow.Tag = ControlExtensionProperites3
        Me.btnShow.Text = "Show Me Hidden Private Message"
        Me.btnShow.ToolTipText = "Show Private Message Text"
        '
        'CCCNotificationDetails
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(521, 356)
        Me.Controls.Add(Me.btnShow)
        Me.Controls.Add(Me.LinkCccField)
        Me.Controls.Add(Me.IsPrivateCccField)
        Me.Controls.Add(Me.TitleCccField)
        Me.Controls.Add(Me.txtMessageToSend)
        Me.Controls.Add(Me.btnDisplayMessage)
        Me.Controls.Add(Me.grpNotificationFor)
        Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.Yes
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.MaximiseWhenOpening = False
        Me.MinimumSize = New System.Drawing.Size(537, 285)
        Me.Name = "CCCNotificationDetails"
        Me.ShowDetailsToolbar = True
        Me.Text = "Notification Details"
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.grpNotificationFor, 0)
        Me.Controls.SetChildIndex(Me.btnDisplayMessage, 0)
        Me.Controls.SetChildIndex(Me.txtMessageToSend, 0)
        Me.Controls.SetChildIndex(Me.TitleCccField, 0)
        Me.Controls.SetChildIndex(Me.IsPrivateCccField, 0)
        Me.Controls.SetChildIndex(Me.LinkCccField, 0)
        Me.Controls.SetChildIndex(Me.btnShow, 0)
        CType(Me.grpNotificationFor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpNotificationFor.ResumeLayout(False)
        Me.grpNotificationFor.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cboUsers As CCCMultiColumnComboSearchable
    Friend WithEvents btnDisplayMessage As CCCButton
    Friend WithEvents grpNotificationFor As CCCGroupBox
    Friend WithEvents rdbUser As CCCRadioButton
    Friend WithEvents rdbEveryone As CCCRadioButton
    Friend WithEvents txtMessageToSend As CCCField
    Friend WithEvents TitleCccField As CCCField
    Friend WithEvents IsPrivateCccField As CCCField
    Friend WithEvents LinkCccField As CCCField
    Friend WithEvents btnShow As CCCButton
End Class
