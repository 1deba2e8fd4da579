<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FENSALIXHelpTopicAddLinkForm
    Inherits CCCbaseDialogFormWithButtons

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXHelpTopicAddLinkForm))
        Dim ControlExtensionProperites1 As ControlExtensionProperites = New ControlExtensionProperites()
        Dim ControlExtensionProperites2 As ControlExtensionProperites = New ControlExtensionProperites()
        Dim ControlExtensionProperites3 As ControlExtensionProperites = New ControlExtensionProperites()
        Dim ControlExtensionProperites4 As ControlExtensionProperites = New ControlExtensionProperites()
        Dim ControlExtensionProperites5 As ControlExtensionProperites = New ControlExtensionProperites()
        Dim ControlExtensionProperites6 As ControlExtensionProperites = New ControlExtensionProperites()
        Dim ControlExtensionProperites7 As ControlExtensionProperites = New ControlExtensionProperites()
        Me.cboHelpPage = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnComboSearchable()
        Me.txtURL = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.grpLinkOptions = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.cboHelpPageAnchors = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnComboSearchable()
        Me.btnFindPage = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.optHelpPage = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optWebSite = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.txtCaption = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.lblLinkCaption = New System.Windows.Forms.Label()
        Me.lblAnchors = New System.Windows.Forms.Label()
        CType(Me.grpLinkOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLinkOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'cboHelpPage
        '
        Me.cboHelpPage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboHelpPage.Location = New System.Drawing.Point(187, 21)
        Me.cboHelpPage.Name = "cboHelpPage"
        Me.cboHelpPage.Size = New System.Drawing.Size(328, 21)
        Me.cboHelpPage.TabIndex = 0
        Me.cboHelpPage.Tag = ControlExtensionProperites1
        '
        'txtURL
        '
        Me.txtURL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtURL.Location = New System.Drawing.Point(187, 86)
        Me.txtURL.Name = "txtURL"
        Me.txtURL.Size = New System.Drawing.Size(356, 21)
        Me.txtURL.TabIndex = 1
        Me.txtURL.Tag = ControlExtensionProperites2
        Me.txtURL.Text = "http://"
        '
        'grpLinkOptions
        '
        Me.grpLinkOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpLinkOptions.BindableValue = Nothing
        Me.grpLinkOptions.Controls.Add(Me.lblAnchors)
        Me.grpLinkOptions.Controls.Add(Me.cboHelpPageAnchors)
        Me.grpLinkOptions.Controls.Add(Me.btnFindPage)
        Me.grpLinkOptions.Controls.Add(Me.optHelpPage)
        Me.grpLinkOptions.Controls.Add(Me.optWebSite)
        Me.grpLinkOptions.Controls.Add(Me.txtURL)
        Me.grpLinkOptions.Controls.Add(Me.cboHelpPage)
        Me.grpLinkOptions.Location = New System.Drawing.Point(6, 6)
        Me.grpLinkOptions.Name = "grpLinkOptions"
        Me.grpLinkOptions.Size = New System.Drawing.Size(549, 123)
        Me.grpLinkOptions.TabIndex = 1001
        Me.grpLinkOptions.Tag = ControlExtensionProperites3
        Me.grpLinkOptions.Text = "Link Options"
        '
        'cboHelpPageAnchors
        '
        Me.cboHelpPageAnchors.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboHelpPageAnchors.Location = New System.Drawing.Point(187, 48)
        Me.cboHelpPageAnchors.Name = "cboHelpPageAnchors"
        Me.cboHelpPageAnchors.Size = New System.Drawing.Size(328, 21)
        Me.cboHelpPageAnchors.TabIndex = 6
        Me.cboHelpPageAnchors.Tag = ControlExtensionProperites4
        '
        'btnFindPage
        '
        Me.btnFindPage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFindPage.Location = New System.Drawing.Point(517, 19)
        Me.btnFindPage.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnFindPage.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnFindPage.Name = "btnFindPage"
        Me.btnFindPage.Size = New System.Drawing.Size(26, 26)
        Me.btnFindPage.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.SmallSquare
        Me.btnFindPage.TabIndex = 5
        Me.btnFindPage.Text = "..."
        '
        'optHelpPage
        '
        Me.optHelpPage.Checked = True
        Me.optHelpPage.Location = New System.Drawing.Point(12, 20)
        Me.optHelpPage.Name = "optHelpPage"
        Me.optHelpPage.Size = New System.Drawing.Size(169, 23)
        Me.optHelpPage.TabIndex = 4
        Me.optHelpPage.TabStop = True
        Me.optHelpPage.Tag = ControlExtensionProperites5
        Me.optHelpPage.Text = "Link to another Help Page"
        '
        'optWebSite
        '
        Me.optWebSite.Location = New System.Drawing.Point(12, 85)
        Me.optWebSite.Name = "optWebSite"
        Me.optWebSite.Size = New System.Drawing.Size(157, 23)
        Me.optWebSite.TabIndex = 3
        Me.optWebSite.Tag = ControlExtensionProperites6
        Me.optWebSite.Text = "Link to External Website"
        '
        'txtCaption
        '
        Me.txtCaption.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCaption.Location = New System.Drawing.Point(193, 141)
        Me.txtCaption.Name = "txtCaption"
        Me.txtCaption.Size = New System.Drawing.Size(356, 21)
        Me.txtCaption.TabIndex = 1002
        Me.txtCaption.Tag = ControlExtensionProperites7
        '
        'lblLinkCaption
        '
        Me.lblLinkCaption.AutoSize = True
        Me.lblLinkCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLinkCaption.Location = New System.Drawing.Point(15, 145)
        Me.lblLinkCaption.Name = "lblLinkCaption"
        Me.lblLinkCaption.Size = New System.Drawing.Size(79, 13)
        Me.lblLinkCaption.TabIndex = 1003
        Me.lblLinkCaption.Text = "Link Caption:"
        '
        'lblAnchors
        '
        Me.lblAnchors.AutoSize = True
        Me.lblAnchors.Location = New System.Drawing.Point(25, 53)
        Me.lblAnchors.Name = "lblAnchors"
        Me.lblAnchors.Size = New System.Drawing.Size(101, 13)
        Me.lblAnchors.TabIndex = 1004
        Me.lblAnchors.Text = "Anchors (Optional):"
        '
        'FENSALIXHelpTopicAddLinkForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(561, 241)
        Me.ContextType = EvlaVan.TorbeRel.BrivaBex.ContextType.IgnoreMeImNotHereEvenForHelp
        Me.Controls.Add(Me.lblLinkCaption)
        Me.Controls.Add(Me.txtCaption)
        Me.Controls.Add(Me.grpLinkOptions)
        Me.Name = "FENSALIXHelpTopicAddLinkForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Help Topic Add Link"
        Me.Controls.SetChildIndex(Me.grpLinkOptions, 0)
        Me.Controls.SetChildIndex(Me.txtCaption, 0)
        Me.Controls.SetChildIndex(Me.lblLinkCaption, 0)
        CType(Me.grpLinkOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLinkOptions.ResumeLayout(False)
        Me.grpLinkOptions.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboHelpPage As FENSALIXMultiColumnComboSearchable
    Friend WithEvents txtURL As FENSALIXEditBox
    Friend WithEvents grpLinkOptions As FENSALIXGroupBox
    Friend WithEvents optHelpPage As FENSALIXRadioButton
    Friend WithEvents optWebSite As FENSALIXRadioButton
    Friend WithEvents txtCaption As FENSALIXEditBox
    Friend WithEvents lblLinkCaption As System.Windows.Forms.Label
    Friend WithEvents btnFindPage As FENSALIXButton
    Friend WithEvents cboHelpPageAnchors As FENSALIXMultiColumnComboSearchable
    Friend WithEvents lblAnchors As System.Windows.Forms.Label

End Class
