<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCRSSSubscriptionForm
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
        Dim ControlExtensionProperites1 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Me.btnClose = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.lblThisOnly = New System.Windows.Forms.LinkLabel()
        Me.lblSubscribeAll = New System.Windows.Forms.LinkLabel()
        Me.grpInfo = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        CType(Me.grpInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(325, 110)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(96, 32)
        Me.btnClose.TabIndex = 0
        Me.btnClose.Tag = ControlExtensionProperites1
        Me.btnClose.Text = "&Close"
        '
        'lblThisOnly
        '
        Me.lblThisOnly.AutoSize = True
        Me.lblThisOnly.Location = New System.Drawing.Point(6, 29)
        Me.lblThisOnly.Name = "lblThisOnly"
        Me.lblThisOnly.Size = New System.Drawing.Size(133, 13)
        Me.lblThisOnly.TabIndex = 1
        Me.lblThisOnly.TabStop = True
        Me.lblThisOnly.Text = "Subscribe to this RSS feed"
        '
        'lblSubscribeAll
        '
        Me.lblSubscribeAll.AutoSize = True
        Me.lblSubscribeAll.Location = New System.Drawing.Point(6, 57)
        Me.lblSubscribeAll.Name = "lblSubscribeAll"
        Me.lblSubscribeAll.Size = New System.Drawing.Size(203, 13)
        Me.lblSubscribeAll.TabIndex = 2
        Me.lblSubscribeAll.TabStop = True
        Me.lblSubscribeAll.Text = "Subscribe to ProSuite all-in-one RSS feed"
        '
        'grpInfo
        '
        Me.grpInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpInfo.BindableValue = Nothing
        Me.grpInfo.Controls.Add(Me.lblThisOnly)
        Me.grpInfo.Controls.Add(Me.lblSubscribeAll)
        Me.grpInfo.Location = New System.Drawing.Point(6, 6)
        Me.grpInfo.Name = "grpInfo"
        Me.grpInfo.Size = New System.Drawing.Size(415, 98)
        Me.grpInfo.TabIndex = 3
        Me.grpInfo.Text = "Please click the links below that you can use to subscribe to the RSS Feed"
        '
        'CCCRSSSubscriptionForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(427, 148)
        Me.Controls.Add(Me.grpInfo)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CCCRSSSubscriptionForm"
        Me.Text = "Rss Subscription"
        CType(Me.grpInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpInfo.ResumeLayout(False)
        Me.grpInfo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnClose As BrivaBex.FENSALIXButton
    Friend WithEvents lblThisOnly As System.Windows.Forms.LinkLabel
    Friend WithEvents lblSubscribeAll As System.Windows.Forms.LinkLabel
    Friend WithEvents grpInfo As BrivaBex.FENSALIXGroupBox
End Class
