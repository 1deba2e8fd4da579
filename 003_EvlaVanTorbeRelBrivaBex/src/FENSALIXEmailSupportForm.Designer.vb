<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Public Class FENSALIXEmailSupportForm
    Inherits CCCbaseForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso Not (components Is Nothing) Then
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
        Me.txtCAFGeneratedMessage = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.btnSend = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.btnCancel = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.lblWarningIcon = New System.Windows.Forms.Label()
        Me.lblWarningText = New System.Windows.Forms.Label()
        Me.tabMain = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab()
        Me.pagMessage = New Janus.Windows.UI.Tab.UITabPage()
        Me.FensalixRequiredFieldIcon3 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRequiredFieldIcon()
        Me.FensalixRequiredFieldIcon2 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRequiredFieldIcon()
        Me.FensalixRequiredFieldIcon1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRequiredFieldIcon()
        Me.lblTo = New System.Windows.Forms.Label()
        Me.txtTo = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblSubject = New System.Windows.Forms.Label()
        Me.txtSubject = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.FensalixFilePreview1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXFilePreview()
        Me.btnOpenAttachment = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.txtFromAddress = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.lblFromAddress = New System.Windows.Forms.Label()
        Me.btnClearFile = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.btnSelectFile = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.txtFilename = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.lblAttachmentInfo = New System.Windows.Forms.Label()
        Me.txtMessage = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.lblUserDetails = New System.Windows.Forms.Label()
        Me.pagOriginalErrorMessage = New Janus.Windows.UI.Tab.UITabPage()
        CType(Me.tabMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabMain.SuspendLayout()
        Me.pagMessage.SuspendLayout()
        Me.pagOriginalErrorMessage.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtCAFGeneratedMessage
        '
        Me.txtCAFGeneratedMessage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCAFGeneratedMessage.Location = New System.Drawing.Point(6, 6)
        Me.txtCAFGeneratedMessage.Multiline = True
        Me.txtCAFGeneratedMessage.Name = "txtCAFGeneratedMessage"
        Me.txtCAFGeneratedMessage.ReadOnly = True
        Me.txtCAFGeneratedMessage.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtCAFGeneratedMessage.Size = New System.Drawing.Size(824, 509)
        Me.txtCAFGeneratedMessage.TabIndex = 2
        '
        'btnSend
        '
        Me.btnSend.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSend.Enabled = False
        Me.btnSend.Location = New System.Drawing.Point(650, 555)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(96, 32)
        Me.btnSend.TabIndex = 4
        Me.btnSend.Text = "Send"
        Me.btnSend.ToolTipText = "Send Email (It's sent using the Email Messaging feature in the system)"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(752, 555)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 32)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        '
        'lblWarningIcon
        '
        Me.lblWarningIcon.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblWarningIcon.Location = New System.Drawing.Point(8, 553)
        Me.lblWarningIcon.Name = "lblWarningIcon"
        Me.lblWarningIcon.Size = New System.Drawing.Size(32, 33)
        Me.lblWarningIcon.TabIndex = 2
        Me.lblWarningIcon.Visible = False
        '
        'lblWarningText
        '
        Me.lblWarningText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblWarningText.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWarningText.Location = New System.Drawing.Point(41, 552)
        Me.lblWarningText.Name = "lblWarningText"
        Me.lblWarningText.Size = New System.Drawing.Size(603, 34)
        Me.lblWarningText.TabIndex = 3
        Me.lblWarningText.Text = "Any warning text goes here"
        Me.lblWarningText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblWarningText.Visible = False
        '
        'tabMain
        '
        Me.tabMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabMain.BackColor = System.Drawing.Color.Transparent
        Me.tabMain.FirstTabOffset = 3
        Me.tabMain.Location = New System.Drawing.Point(10, 6)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.Size = New System.Drawing.Size(838, 543)
        Me.tabMain.TabIndex = 10
        Me.tabMain.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pagMessage, Me.pagOriginalErrorMessage})
        Me.tabMain.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.VS2005
        '
        'pagMessage
        '
        Me.pagMessage.Controls.Add(Me.FensalixRequiredFieldIcon3)
        Me.pagMessage.Controls.Add(Me.FensalixRequiredFieldIcon2)
        Me.pagMessage.Controls.Add(Me.FensalixRequiredFieldIcon1)
        Me.pagMessage.Controls.Add(Me.lblTo)
        Me.pagMessage.Controls.Add(Me.txtTo)
        Me.pagMessage.Controls.Add(Me.Label1)
        Me.pagMessage.Controls.Add(Me.lblSubject)
        Me.pagMessage.Controls.Add(Me.txtSubject)
        Me.pagMessage.Controls.Add(Me.FensalixFilePreview1)
        Me.pagMessage.Controls.Add(Me.btnOpenAttachment)
        Me.pagMessage.Controls.Add(Me.txtFromAddress)
        Me.pagMessage.Controls.Add(Me.lblFromAddress)
        Me.pagMessage.Controls.Add(Me.btnClearFile)
        Me.pagMessage.Controls.Add(Me.btnSelectFile)
        Me.pagMessage.Controls.Add(Me.txtFilename)
        Me.pagMessage.Controls.Add(Me.lblAttachmentInfo)
        Me.pagMessage.Controls.Add(Me.txtMessage)
        Me.pagMessage.Controls.Add(Me.lblUserDetails)
        Me.pagMessage.Location = New System.Drawing.Point(1, 21)
        Me.pagMessage.Name = "pagMessage"
        Me.pagMessage.Padding = New System.Windows.Forms.Padding(3)
        Me.pagMessage.Size = New System.Drawing.Size(836, 521)
        Me.pagMessage.TabStop = True
        Me.pagMessage.Text = "Message"
        '
        'FensalixRequiredFieldIcon3
        '
        Me.FensalixRequiredFieldIcon3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FensalixRequiredFieldIcon3.Location = New System.Drawing.Point(98, 68)
        Me.FensalixRequiredFieldIcon3.MaximumSize = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon3.MinimumSize = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon3.Name = "FensalixRequiredFieldIcon3"
        Me.FensalixRequiredFieldIcon3.Size = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon3.TabIndex = 17
        '
        'FensalixRequiredFieldIcon2
        '
        Me.FensalixRequiredFieldIcon2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FensalixRequiredFieldIcon2.Location = New System.Drawing.Point(98, 41)
        Me.FensalixRequiredFieldIcon2.MaximumSize = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon2.MinimumSize = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon2.Name = "FensalixRequiredFieldIcon2"
        Me.FensalixRequiredFieldIcon2.Size = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon2.TabIndex = 16
        '
        'FensalixRequiredFieldIcon1
        '
        Me.FensalixRequiredFieldIcon1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FensalixRequiredFieldIcon1.Location = New System.Drawing.Point(98, 419)
        Me.FensalixRequiredFieldIcon1.MaximumSize = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon1.MinimumSize = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon1.Name = "FensalixRequiredFieldIcon1"
        Me.FensalixRequiredFieldIcon1.Size = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon1.TabIndex = 15
        '
        'lblTo
        '
        Me.lblTo.AutoSize = True
        Me.lblTo.BackColor = System.Drawing.Color.Transparent
        Me.lblTo.Location = New System.Drawing.Point(6, 11)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(23, 13)
        Me.lblTo.TabIndex = 14
        Me.lblTo.Text = "To:"
        '
        'txtTo
        '
        Me.txtTo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTo.Location = New System.Drawing.Point(110, 8)
        Me.txtTo.MaxLength = 255
        Me.txtTo.Name = "txtTo"
        Me.txtTo.ReadOnly = True
        Me.txtTo.Size = New System.Drawing.Size(720, 21)
        Me.txtTo.TabIndex = 13
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 65)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Message:"
        '
        'lblSubject
        '
        Me.lblSubject.AutoSize = True
        Me.lblSubject.BackColor = System.Drawing.Color.Transparent
        Me.lblSubject.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSubject.Location = New System.Drawing.Point(6, 38)
        Me.lblSubject.Name = "lblSubject"
        Me.lblSubject.Size = New System.Drawing.Size(53, 13)
        Me.lblSubject.TabIndex = 11
        Me.lblSubject.Text = "Subject:"
        '
        'txtSubject
        '
        Me.txtSubject.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSubject.Location = New System.Drawing.Point(110, 35)
        Me.txtSubject.MaxLength = 255
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.Size = New System.Drawing.Size(720, 21)
        Me.txtSubject.TabIndex = 10
        '
        'FensalixFilePreview1
        '
        Me.FensalixFilePreview1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FensalixFilePreview1.BackColor = System.Drawing.Color.Transparent
        Me.FensalixFilePreview1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FensalixFilePreview1.Location = New System.Drawing.Point(6, 440)
        Me.FensalixFilePreview1.Name = "FensalixFilePreview1"
        Me.FensalixFilePreview1.Size = New System.Drawing.Size(100, 75)
        Me.FensalixFilePreview1.TabIndex = 9
        '
        'btnOpenAttachment
        '
        Me.btnOpenAttachment.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOpenAttachment.Location = New System.Drawing.Point(792, 465)
        Me.btnOpenAttachment.Name = "btnOpenAttachment"
        Me.btnOpenAttachment.Size = New System.Drawing.Size(35, 26)
        Me.btnOpenAttachment.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.Custom
        Me.btnOpenAttachment.TabIndex = 8
        Me.btnOpenAttachment.Text = "Open"
        Me.btnOpenAttachment.ToolTipText = "Open Attachment"
        '
        'txtFromAddress
        '
        Me.txtFromAddress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFromAddress.Location = New System.Drawing.Point(110, 414)
        Me.txtFromAddress.MaxLength = 255
        Me.txtFromAddress.Name = "txtFromAddress"
        Me.txtFromAddress.Size = New System.Drawing.Size(720, 21)
        Me.txtFromAddress.TabIndex = 3
        '
        'lblFromAddress
        '
        Me.lblFromAddress.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblFromAddress.AutoSize = True
        Me.lblFromAddress.BackColor = System.Drawing.Color.Transparent
        Me.lblFromAddress.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFromAddress.Location = New System.Drawing.Point(3, 417)
        Me.lblFromAddress.Name = "lblFromAddress"
        Me.lblFromAddress.Size = New System.Drawing.Size(88, 13)
        Me.lblFromAddress.TabIndex = 2
        Me.lblFromAddress.Text = "From Address:"
        '
        'btnClearFile
        '
        Me.btnClearFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClearFile.Location = New System.Drawing.Point(753, 465)
        Me.btnClearFile.Name = "btnClearFile"
        Me.btnClearFile.Size = New System.Drawing.Size(35, 26)
        Me.btnClearFile.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.Custom
        Me.btnClearFile.TabIndex = 7
        Me.btnClearFile.Text = "Clear"
        Me.btnClearFile.ToolTipText = "Clear Attachment"
        '
        'btnSelectFile
        '
        Me.btnSelectFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSelectFile.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnSelectFile.Location = New System.Drawing.Point(723, 465)
        Me.btnSelectFile.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnSelectFile.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnSelectFile.Name = "btnSelectFile"
        Me.btnSelectFile.Size = New System.Drawing.Size(26, 26)
        Me.btnSelectFile.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.DetailsButon
        Me.btnSelectFile.TabIndex = 6
        Me.btnSelectFile.Text = "..."
        Me.btnSelectFile.ToolTipText = "Browse For File"
        '
        'txtFilename
        '
        Me.txtFilename.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFilename.Location = New System.Drawing.Point(110, 468)
        Me.txtFilename.MaxLength = 255
        Me.txtFilename.Name = "txtFilename"
        Me.txtFilename.ReadOnly = True
        Me.txtFilename.Size = New System.Drawing.Size(610, 21)
        Me.txtFilename.TabIndex = 5
        '
        'lblAttachmentInfo
        '
        Me.lblAttachmentInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAttachmentInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblAttachmentInfo.Location = New System.Drawing.Point(110, 451)
        Me.lblAttachmentInfo.Name = "lblAttachmentInfo"
        Me.lblAttachmentInfo.Size = New System.Drawing.Size(717, 14)
        Me.lblAttachmentInfo.TabIndex = 4
        Me.lblAttachmentInfo.Text = "You can add a single attachment to this email below."
        '
        'txtMessage
        '
        Me.txtMessage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMessage.Location = New System.Drawing.Point(110, 62)
        Me.txtMessage.Multiline = True
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMessage.Size = New System.Drawing.Size(720, 329)
        Me.txtMessage.TabIndex = 1
        '
        'lblUserDetails
        '
        Me.lblUserDetails.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblUserDetails.BackColor = System.Drawing.Color.Transparent
        Me.lblUserDetails.Location = New System.Drawing.Point(110, 392)
        Me.lblUserDetails.Name = "lblUserDetails"
        Me.lblUserDetails.Size = New System.Drawing.Size(721, 15)
        Me.lblUserDetails.TabIndex = 0
        Me.lblUserDetails.Text = "NOTE: The text from the Technical Details tab will also be included in the email " & _
            "sent."
        '
        'pagOriginalErrorMessage
        '
        Me.pagOriginalErrorMessage.Controls.Add(Me.txtCAFGeneratedMessage)
        Me.pagOriginalErrorMessage.Location = New System.Drawing.Point(1, 21)
        Me.pagOriginalErrorMessage.Name = "pagOriginalErrorMessage"
        Me.pagOriginalErrorMessage.Padding = New System.Windows.Forms.Padding(3)
        Me.pagOriginalErrorMessage.Size = New System.Drawing.Size(836, 521)
        Me.pagOriginalErrorMessage.TabStop = True
        Me.pagOriginalErrorMessage.Text = "Technical Details"
        '
        'FENSALIXEmailSupportForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(854, 593)
        Me.Controls.Add(Me.tabMain)
        Me.Controls.Add(Me.lblWarningText)
        Me.Controls.Add(Me.lblWarningIcon)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSend)
        Me.MaximiseWhenOpening = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(500, 300)
        Me.Name = "FENSALIXEmailSupportForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Email Support"
        CType(Me.tabMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabMain.ResumeLayout(False)
        Me.pagMessage.ResumeLayout(False)
        Me.pagMessage.PerformLayout()
        Me.pagOriginalErrorMessage.ResumeLayout(False)
        Me.pagOriginalErrorMessage.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtCAFGeneratedMessage As FENSALIXEditBox
    Friend WithEvents btnSend As FENSALIXButton
    Friend WithEvents btnCancel As FENSALIXButton
    Friend WithEvents lblWarningIcon As System.Windows.Forms.Label
    Friend WithEvents lblWarningText As System.Windows.Forms.Label
    Friend WithEvents tabMain As FENSALIXTab
    Friend WithEvents pagMessage As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents txtMessage As FENSALIXEditBox
    Friend WithEvents lblUserDetails As System.Windows.Forms.Label
    Friend WithEvents pagOriginalErrorMessage As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents lblAttachmentInfo As System.Windows.Forms.Label
    Friend WithEvents btnSelectFile As FENSALIXButton
    Friend WithEvents txtFilename As FENSALIXEditBox
    Friend WithEvents btnClearFile As FENSALIXButton
    Friend WithEvents txtFromAddress As FENSALIXEditBox
    Friend WithEvents lblFromAddress As System.Windows.Forms.Label
    Friend WithEvents btnOpenAttachment As FENSALIXButton
    Friend WithEvents FensalixFilePreview1 As FENSALIXFilePreview
    Friend WithEvents lblSubject As System.Windows.Forms.Label
    Friend WithEvents txtSubject As FENSALIXEditBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblTo As System.Windows.Forms.Label
    Friend WithEvents txtTo As FENSALIXEditBox
    Friend WithEvents FensalixRequiredFieldIcon1 As FENSALIXRequiredFieldIcon
    Friend WithEvents FensalixRequiredFieldIcon3 As FENSALIXRequiredFieldIcon
    Friend WithEvents FensalixRequiredFieldIcon2 As FENSALIXRequiredFieldIcon
End Class
