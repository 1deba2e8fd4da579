<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXRecipientDetail
    Inherits CCCbaseDetailsForm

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
        Me.components = New System.ComponentModel.Container()
        Dim ControlExtensionProperites8 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites1 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites2 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites3 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites4 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites5 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Me.FENSALIX_EnvelopeRecipientDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.cfcSubject = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.lblBody = New System.Windows.Forms.Label()
        Me.btnNameText = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.lblNameText = New System.Windows.Forms.Label()
        Me.txtNameText = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.btnEmailAddress = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.lblEmailAddress = New System.Windows.Forms.Label()
        Me.txtEmailAddress = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.FensalixRequiredFieldIcon1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRequiredFieldIcon()
        Me.FensalixRequiredFieldIcon2 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRequiredFieldIcon()
        Me.tblPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlBody = New System.Windows.Forms.Panel()
        Me.EditBox1 = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.cfcRole = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        CType(Me.FENSALIX_EnvelopeRecipientDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tblPanel.SuspendLayout()
        Me.pnlBody.SuspendLayout()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 434)
        Me.DetailsToolbar.Size = New System.Drawing.Size(764, 38)
        '
        'FENSALIX_EnvelopeRecipientDataTableBindingSource
        '
        Me.FENSALIX_EnvelopeRecipientDataTableBindingSource.DataSource = GetType(EvlaVan.TorbeRel.VallaDor.FENSALIX_EnvelopeRecipientDataTable)
        '
        'cfcSubject
        '
        Me.cfcSubject.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cfcSubject.AutoWidth = False
        Me.cfcSubject.CaptionOverride = Nothing
        Me.cfcSubject.ControlTypeOverride = EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType.SingleLineText
        Me.cfcSubject.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_EnvelopeRecipientDataTableBindingSource, "Subject", True))
        Me.cfcSubject.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cfcSubject.LabelWidth = 105
        Me.cfcSubject.Location = New System.Drawing.Point(7, 63)
        Me.cfcSubject.Name = "cfcSubject"
        Me.cfcSubject.Size = New System.Drawing.Size(754, 21)
        Me.cfcSubject.TabIndex = 1003
        Me.cfcSubject.Tag = ControlExtensionProperites8
        '
        'lblBody
        '
        Me.lblBody.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblBody.AutoSize = True
        Me.lblBody.Location = New System.Drawing.Point(3, 3)
        Me.lblBody.Margin = New System.Windows.Forms.Padding(3)
        Me.lblBody.Name = "lblBody"
        Me.lblBody.Size = New System.Drawing.Size(35, 13)
        Me.lblBody.TabIndex = 1002
        Me.lblBody.Text = "Body:"
        '
        'btnNameText
        '
        Me.btnNameText.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNameText.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnNameText.Location = New System.Drawing.Point(426, 31)
        Me.btnNameText.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnNameText.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnNameText.Name = "btnNameText"
        Me.btnNameText.Size = New System.Drawing.Size(26, 26)
        Me.btnNameText.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.DetailsButon
        Me.btnNameText.TabIndex = 1018
        Me.btnNameText.Tag = ControlExtensionProperites1
        Me.btnNameText.Text = "..."
        Me.btnNameText.ToolTipText = "Add data fields to the To Addess field"
        '
        'lblNameText
        '
        Me.lblNameText.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNameText.AutoSize = True
        Me.lblNameText.BackColor = System.Drawing.Color.Transparent
        Me.lblNameText.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNameText.Location = New System.Drawing.Point(7, 38)
        Me.lblNameText.Name = "lblNameText"
        Me.lblNameText.Size = New System.Drawing.Size(42, 13)
        Me.lblNameText.TabIndex = 1016
        Me.lblNameText.Text = "Name:"
        Me.lblNameText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtNameText
        '
        Me.txtNameText.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNameText.Location = New System.Drawing.Point(112, 34)
        Me.txtNameText.Name = "txtNameText"
        Me.txtNameText.Size = New System.Drawing.Size(340, 21)
        Me.txtNameText.TabIndex = 1017
        Me.txtNameText.Tag = ControlExtensionProperites2
        Me.txtNameText.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'btnEmailAddress
        '
        Me.btnEmailAddress.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEmailAddress.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnEmailAddress.Location = New System.Drawing.Point(735, 3)
        Me.btnEmailAddress.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnEmailAddress.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnEmailAddress.Name = "btnEmailAddress"
        Me.btnEmailAddress.Size = New System.Drawing.Size(26, 26)
        Me.btnEmailAddress.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.DetailsButon
        Me.btnEmailAddress.TabIndex = 1015
        Me.btnEmailAddress.Tag = ControlExtensionProperites3
        Me.btnEmailAddress.Text = "..."
        Me.btnEmailAddress.ToolTipText = "Add data fields to the To Addess field"
        '
        'lblEmailAddress
        '
        Me.lblEmailAddress.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblEmailAddress.AutoSize = True
        Me.lblEmailAddress.BackColor = System.Drawing.Color.Transparent
        Me.lblEmailAddress.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmailAddress.Location = New System.Drawing.Point(7, 10)
        Me.lblEmailAddress.Name = "lblEmailAddress"
        Me.lblEmailAddress.Size = New System.Drawing.Size(89, 13)
        Me.lblEmailAddress.TabIndex = 1013
        Me.lblEmailAddress.Text = "Email Address:"
        Me.lblEmailAddress.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtEmailAddress
        '
        Me.txtEmailAddress.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEmailAddress.Location = New System.Drawing.Point(112, 6)
        Me.txtEmailAddress.Name = "txtEmailAddress"
        Me.txtEmailAddress.Size = New System.Drawing.Size(649, 21)
        Me.txtEmailAddress.TabIndex = 1014
        Me.txtEmailAddress.Tag = ControlExtensionProperites4
        Me.txtEmailAddress.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'FensalixRequiredFieldIcon1
        '
        Me.FensalixRequiredFieldIcon1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FensalixRequiredFieldIcon1.Location = New System.Drawing.Point(97, 12)
        Me.FensalixRequiredFieldIcon1.MaximumSize = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon1.MinimumSize = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon1.Name = "FensalixRequiredFieldIcon1"
        Me.FensalixRequiredFieldIcon1.Size = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon1.TabIndex = 1019
        '
        'FensalixRequiredFieldIcon2
        '
        Me.FensalixRequiredFieldIcon2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FensalixRequiredFieldIcon2.Location = New System.Drawing.Point(96, 41)
        Me.FensalixRequiredFieldIcon2.MaximumSize = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon2.MinimumSize = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon2.Name = "FensalixRequiredFieldIcon2"
        Me.FensalixRequiredFieldIcon2.Size = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon2.TabIndex = 1020
        '
        'tblPanel
        '
        Me.tblPanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tblPanel.ColumnCount = 1
        Me.tblPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblPanel.Controls.Add(Me.lblBody, 0, 0)
        Me.tblPanel.Controls.Add(Me.pnlBody, 0, 1)
        Me.tblPanel.Location = New System.Drawing.Point(7, 90)
        Me.tblPanel.Name = "tblPanel"
        Me.tblPanel.RowCount = 2
        Me.tblPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tblPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tblPanel.Size = New System.Drawing.Size(760, 325)
        Me.tblPanel.TabIndex = 9
        '
        'pnlBody
        '
        Me.pnlBody.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlBody.Controls.Add(Me.EditBox1)
        Me.pnlBody.Location = New System.Drawing.Point(0, 19)
        Me.pnlBody.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlBody.Name = "pnlBody"
        Me.pnlBody.Size = New System.Drawing.Size(760, 306)
        Me.pnlBody.TabIndex = 2
        '
        'EditBox1
        '
        Me.EditBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EditBox1.Location = New System.Drawing.Point(0, 3)
        Me.EditBox1.Multiline = True
        Me.EditBox1.Name = "EditBox1"
        Me.EditBox1.Size = New System.Drawing.Size(754, 300)
        Me.EditBox1.TabIndex = 1023
        '
        'cfcRole
        '
        Me.cfcRole.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cfcRole.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_EnvelopeRecipientDataTableBindingSource, "Role", True))
        Me.cfcRole.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cfcRole.LabelWidth = 80
        Me.cfcRole.Location = New System.Drawing.Point(473, 35)
        Me.cfcRole.Name = "cfcRole"
        Me.cfcRole.Size = New System.Drawing.Size(288, 21)
        Me.cfcRole.TabIndex = 1022
        Me.cfcRole.Tag = ControlExtensionProperites5
        '
        'FENSALIXRecipientDetail
        '
        Me.AddAnotherCommand.IsVisible = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(770, 475)
        Me.Controls.Add(Me.tblPanel)
        Me.Controls.Add(Me.cfcRole)
        Me.Controls.Add(Me.FensalixRequiredFieldIcon2)
        Me.Controls.Add(Me.FensalixRequiredFieldIcon1)
        Me.Controls.Add(Me.btnNameText)
        Me.Controls.Add(Me.lblNameText)
        Me.Controls.Add(Me.txtNameText)
        Me.Controls.Add(Me.btnEmailAddress)
        Me.Controls.Add(Me.lblEmailAddress)
        Me.Controls.Add(Me.txtEmailAddress)
        Me.Controls.Add(Me.cfcSubject)
        Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.Yes
        Me.MinimumSize = New System.Drawing.Size(770, 475)
        Me.Name = "FENSALIXRecipientDetail"
        Me.ShowDetailsToolbar = True
        Me.Text = "Recipient Details Form"
        Me.Controls.SetChildIndex(Me.cfcSubject, 0)
        Me.Controls.SetChildIndex(Me.txtEmailAddress, 0)
        Me.Controls.SetChildIndex(Me.lblEmailAddress, 0)
        Me.Controls.SetChildIndex(Me.btnEmailAddress, 0)
        Me.Controls.SetChildIndex(Me.txtNameText, 0)
        Me.Controls.SetChildIndex(Me.lblNameText, 0)
        Me.Controls.SetChildIndex(Me.btnNameText, 0)
        Me.Controls.SetChildIndex(Me.FensalixRequiredFieldIcon1, 0)
        Me.Controls.SetChildIndex(Me.FensalixRequiredFieldIcon2, 0)
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.cfcRole, 0)
        Me.Controls.SetChildIndex(Me.tblPanel, 0)
        CType(Me.FENSALIX_EnvelopeRecipientDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tblPanel.ResumeLayout(False)
        Me.tblPanel.PerformLayout()
        Me.pnlBody.ResumeLayout(False)
        Me.pnlBody.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FENSALIX_EnvelopeRecipientDataTableBindingSource As System.Windows.Forms.BindingSource
    Public WithEvents tblPanel As System.Windows.Forms.TableLayoutPanel
    Public WithEvents cfcSubject As EvlaVan.TorbeRel.BrivaBex.CCCField
    Public WithEvents lblBody As System.Windows.Forms.Label
    Friend WithEvents btnNameText As EvlaVan.TorbeRel.BrivaBex.FENSALIXButton
    Friend WithEvents lblNameText As System.Windows.Forms.Label
    Friend WithEvents txtNameText As EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox
    Friend WithEvents btnEmailAddress As EvlaVan.TorbeRel.BrivaBex.FENSALIXButton
    Friend WithEvents lblEmailAddress As System.Windows.Forms.Label
    Friend WithEvents txtEmailAddress As EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox
    Friend WithEvents FensalixRequiredFieldIcon1 As EvlaVan.TorbeRel.BrivaBex.FENSALIXRequiredFieldIcon
    Friend WithEvents FensalixRequiredFieldIcon2 As EvlaVan.TorbeRel.BrivaBex.FENSALIXRequiredFieldIcon
    Friend WithEvents cfcRole As EvlaVan.TorbeRel.BrivaBex.CCCField
    Public WithEvents EditBox1 As Janus.Windows.GridEX.EditControls.EditBox
    Public WithEvents pnlBody As System.Windows.Forms.Panel
End Class
