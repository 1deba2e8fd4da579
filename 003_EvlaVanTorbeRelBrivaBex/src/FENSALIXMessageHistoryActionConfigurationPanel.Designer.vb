<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXMessageHistoryActionConfigurationPanel
    Inherits CCCbaseActionConfigurationPanel(Of VallaDor.FENSALIXMessageHistoryActionData)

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
        Me.grpDeleteOptions = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.FensalixTooltip1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip()
        Me.chkUnReferencedFiles = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.chkDocument = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.chkNotifications = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.grpDocumentOptions = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.optBodyOnly = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optAll = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.chkEmail = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.chkSMSReceived = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.chkSMS = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.grpLengthOfTime = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtLength = New EvlaVan.TorbeRel.BrivaBex.FENSALIXIntegerUpDown()
        CType(Me.grpDeleteOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDeleteOptions.SuspendLayout()
        CType(Me.grpDocumentOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDocumentOptions.SuspendLayout()
        CType(Me.grpLengthOfTime, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLengthOfTime.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpDeleteOptions
        '
        Me.grpDeleteOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpDeleteOptions.BindableValue = Nothing
        Me.grpDeleteOptions.Controls.Add(Me.FensalixTooltip1)
        Me.grpDeleteOptions.Controls.Add(Me.chkUnReferencedFiles)
        Me.grpDeleteOptions.Controls.Add(Me.chkDocument)
        Me.grpDeleteOptions.Controls.Add(Me.chkNotifications)
        Me.grpDeleteOptions.Controls.Add(Me.grpDocumentOptions)
        Me.grpDeleteOptions.Controls.Add(Me.chkEmail)
        Me.grpDeleteOptions.Controls.Add(Me.chkSMSReceived)
        Me.grpDeleteOptions.Controls.Add(Me.chkSMS)
        Me.grpDeleteOptions.Location = New System.Drawing.Point(3, 3)
        Me.grpDeleteOptions.Name = "grpDeleteOptions"
        Me.grpDeleteOptions.Size = New System.Drawing.Size(556, 210)
        Me.grpDeleteOptions.TabIndex = 0
        Me.grpDeleteOptions.Text = "Delete ..."
        '
        'FensalixTooltip1
        '
        Me.FensalixTooltip1.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTooltip1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FensalixTooltip1.Location = New System.Drawing.Point(131, 185)
        Me.FensalixTooltip1.MaximumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.MinimumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.Name = "FensalixTooltip1"
        Me.FensalixTooltip1.Size = New System.Drawing.Size(18, 18)
        Me.FensalixTooltip1.TabIndex = 6
        Me.FensalixTooltip1.Tooltip = "Deletes all files that were created before the time specified and also are not li" & _
    "brary files and are not referenced as an email or record attachment"
        '
        'chkUnReferencedFiles
        '
        Me.chkUnReferencedFiles.Location = New System.Drawing.Point(9, 180)
        Me.chkUnReferencedFiles.Name = "chkUnReferencedFiles"
        Me.chkUnReferencedFiles.Size = New System.Drawing.Size(116, 23)
        Me.chkUnReferencedFiles.TabIndex = 5
        Me.chkUnReferencedFiles.Text = "Unreferenced Files"
        '
        'chkDocument
        '
        Me.chkDocument.Location = New System.Drawing.Point(9, 84)
        Me.chkDocument.Name = "chkDocument"
        Me.chkDocument.Size = New System.Drawing.Size(116, 23)
        Me.chkDocument.TabIndex = 4
        Me.chkDocument.Text = "Document History"
        '
        'chkNotifications
        '
        Me.chkNotifications.Location = New System.Drawing.Point(9, 158)
        Me.chkNotifications.Name = "chkNotifications"
        Me.chkNotifications.Size = New System.Drawing.Size(116, 23)
        Me.chkNotifications.TabIndex = 4
        Me.chkNotifications.Text = "Notifications History"
        '
        'grpDocumentOptions
        '
        Me.grpDocumentOptions.BindableValue = Nothing
        Me.grpDocumentOptions.Controls.Add(Me.optBodyOnly)
        Me.grpDocumentOptions.Controls.Add(Me.optAll)
        Me.grpDocumentOptions.Enabled = False
        Me.grpDocumentOptions.Location = New System.Drawing.Point(26, 109)
        Me.grpDocumentOptions.Name = "grpDocumentOptions"
        Me.grpDocumentOptions.Size = New System.Drawing.Size(218, 48)
        Me.grpDocumentOptions.TabIndex = 3
        Me.grpDocumentOptions.Text = "Document Delete Options"
        '
        'optBodyOnly
        '
        Me.optBodyOnly.Location = New System.Drawing.Point(95, 19)
        Me.optBodyOnly.Name = "optBodyOnly"
        Me.optBodyOnly.Size = New System.Drawing.Size(104, 23)
        Me.optBodyOnly.TabIndex = 1
        Me.optBodyOnly.Text = "Body Only"
        '
        'optAll
        '
        Me.optAll.Checked = True
        Me.optAll.Location = New System.Drawing.Point(6, 19)
        Me.optAll.Name = "optAll"
        Me.optAll.Size = New System.Drawing.Size(83, 23)
        Me.optAll.TabIndex = 0
        Me.optAll.TabStop = True
        Me.optAll.Text = "Document"
        '
        'chkEmail
        '
        Me.chkEmail.Location = New System.Drawing.Point(9, 41)
        Me.chkEmail.Name = "chkEmail"
        Me.chkEmail.Size = New System.Drawing.Size(101, 23)
        Me.chkEmail.TabIndex = 2
        Me.chkEmail.Text = "Email History"
        '
        'chkSMSReceived
        '
        Me.chkSMSReceived.Location = New System.Drawing.Point(9, 63)
        Me.chkSMSReceived.Name = "chkSMSReceived"
        Me.chkSMSReceived.Size = New System.Drawing.Size(130, 23)
        Me.chkSMSReceived.TabIndex = 1
        Me.chkSMSReceived.Text = "Received SMS History"
        '
        'chkSMS
        '
        Me.chkSMS.Location = New System.Drawing.Point(9, 19)
        Me.chkSMS.Name = "chkSMS"
        Me.chkSMS.Size = New System.Drawing.Size(101, 23)
        Me.chkSMS.TabIndex = 0
        Me.chkSMS.Text = "SMS History"
        '
        'grpLengthOfTime
        '
        Me.grpLengthOfTime.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpLengthOfTime.BindableValue = Nothing
        Me.grpLengthOfTime.Controls.Add(Me.Label3)
        Me.grpLengthOfTime.Controls.Add(Me.Label2)
        Me.grpLengthOfTime.Controls.Add(Me.Label1)
        Me.grpLengthOfTime.Controls.Add(Me.txtLength)
        Me.grpLengthOfTime.Location = New System.Drawing.Point(3, 215)
        Me.grpLengthOfTime.Name = "grpLengthOfTime"
        Me.grpLengthOfTime.Size = New System.Drawing.Size(556, 54)
        Me.grpLengthOfTime.TabIndex = 1
        Me.grpLengthOfTime.Text = "Length of Time"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.Label3.Location = New System.Drawing.Point(334, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(216, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "NOTE:  Set value to be 0 will delete all data."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(128, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "month(s)"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "older than:"
        '
        'txtLength
        '
        Me.txtLength.Location = New System.Drawing.Point(69, 19)
        Me.txtLength.Maximum = 2147483647
        Me.txtLength.Minimum = -2147483648
        Me.txtLength.Name = "txtLength"
        Me.txtLength.Size = New System.Drawing.Size(53, 20)
        Me.txtLength.TabIndex = 5
        Me.txtLength.Value = 1
        '
        'FENSALIXMessageHistoryActionConfigurationPanel
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.grpLengthOfTime)
        Me.Controls.Add(Me.grpDeleteOptions)
        Me.Name = "FENSALIXMessageHistoryActionConfigurationPanel"
        Me.Size = New System.Drawing.Size(565, 312)
        CType(Me.grpDeleteOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDeleteOptions.ResumeLayout(False)
        CType(Me.grpDocumentOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDocumentOptions.ResumeLayout(False)
        CType(Me.grpLengthOfTime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLengthOfTime.ResumeLayout(False)
        Me.grpLengthOfTime.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpDeleteOptions As FENSALIXGroupBox
    Friend WithEvents grpLengthOfTime As FENSALIXGroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtLength As FENSALIXIntegerUpDown
    Friend WithEvents chkEmail As FENSALIXCheckBox
    Friend WithEvents chkSMSReceived As FENSALIXCheckBox
    Friend WithEvents chkSMS As FENSALIXCheckBox
    Friend WithEvents grpDocumentOptions As FENSALIXGroupBox
    Friend WithEvents chkDocument As FENSALIXCheckBox
    Friend WithEvents chkNotifications As FENSALIXCheckBox
    Friend WithEvents optAll As FENSALIXRadioButton
    Friend WithEvents optBodyOnly As FENSALIXRadioButton
    Friend WithEvents FensalixTooltip1 As FENSALIXTooltip
    Friend WithEvents chkUnReferencedFiles As FENSALIXCheckBox

End Class
