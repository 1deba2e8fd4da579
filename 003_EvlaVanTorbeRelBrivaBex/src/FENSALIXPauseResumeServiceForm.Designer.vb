<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXPauseResumeServiceForm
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
        Me.chkSMSPaused = New Janus.Windows.EditControls.UICheckBox()
        Me.chkEmailPaused = New Janus.Windows.EditControls.UICheckBox()
        Me.btnOK = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.btnCancel = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.chkTasksAndScriptsPaused = New Janus.Windows.EditControls.UICheckBox()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.picWarning = New System.Windows.Forms.PictureBox()
        Me.chkEnvelopePaused = New Janus.Windows.EditControls.UICheckBox()
        Me.chkTeamsMessagePaused = New Janus.Windows.EditControls.UICheckBox()
        CType(Me.picWarning, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkSMSPaused
        '
        Me.chkSMSPaused.BackColor = System.Drawing.SystemColors.Control
        Me.chkSMSPaused.Location = New System.Drawing.Point(15, 106)
        Me.chkSMSPaused.Name = "chkSMSPaused"
        Me.chkSMSPaused.Size = New System.Drawing.Size(76, 23)
        Me.chkSMSPaused.TabIndex = 9
        Me.chkSMSPaused.Text = "Pause SMS"
        '
        'chkEmailPaused
        '
        Me.chkEmailPaused.BackColor = System.Drawing.SystemColors.Control
        Me.chkEmailPaused.Location = New System.Drawing.Point(15, 77)
        Me.chkEmailPaused.Name = "chkEmailPaused"
        Me.chkEmailPaused.Size = New System.Drawing.Size(76, 23)
        Me.chkEmailPaused.TabIndex = 8
        Me.chkEmailPaused.Text = "Pause Email"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(109, 219)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 32)
        Me.btnOK.TabIndex = 10
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(211, 219)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 32)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = "Cancel"
        '
        'chkTasksAndScriptsPaused
        '
        Me.chkTasksAndScriptsPaused.BackColor = System.Drawing.SystemColors.Control
        Me.chkTasksAndScriptsPaused.Location = New System.Drawing.Point(15, 135)
        Me.chkTasksAndScriptsPaused.Name = "chkTasksAndScriptsPaused"
        Me.chkTasksAndScriptsPaused.Size = New System.Drawing.Size(116, 23)
        Me.chkTasksAndScriptsPaused.TabIndex = 12
        Me.chkTasksAndScriptsPaused.Text = "Pause Tasks/Scripts"
        '
        'lblInfo
        '
        Me.lblInfo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.Location = New System.Drawing.Point(52, 10)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(255, 61)
        Me.lblInfo.TabIndex = 13
        Me.lblInfo.Text = "This form is Used to set flags telling the Worker Service to Stop Sending All Mes" &
    "sages and Stop Running All Tasks/Scripts"
        '
        'picWarning
        '
        Me.picWarning.Location = New System.Drawing.Point(12, 17)
        Me.picWarning.Name = "picWarning"
        Me.picWarning.Size = New System.Drawing.Size(34, 34)
        Me.picWarning.TabIndex = 14
        Me.picWarning.TabStop = False
        '
        'chkEnvelopePaused
        '
        Me.chkEnvelopePaused.BackColor = System.Drawing.SystemColors.Control
        Me.chkEnvelopePaused.Location = New System.Drawing.Point(15, 164)
        Me.chkEnvelopePaused.Name = "chkEnvelopePaused"
        Me.chkEnvelopePaused.Size = New System.Drawing.Size(116, 23)
        Me.chkEnvelopePaused.TabIndex = 15
        Me.chkEnvelopePaused.Text = "Pause Envelope"
        '
        'chkTeamsMessagePaused
        '
        Me.chkTeamsMessagePaused.BackColor = System.Drawing.SystemColors.Control
        Me.chkTeamsMessagePaused.Location = New System.Drawing.Point(15, 193)
        Me.chkTeamsMessagePaused.Name = "chkTeamsMessagePaused"
        Me.chkTeamsMessagePaused.Size = New System.Drawing.Size(127, 23)
        Me.chkTeamsMessagePaused.TabIndex = 16
        Me.chkTeamsMessagePaused.Text = "Pause Teams Message"
        '
        'FENSALIXPauseResumeServiceForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(313, 257)
        Me.Controls.Add(Me.chkTeamsMessagePaused)
        Me.Controls.Add(Me.chkEnvelopePaused)
        Me.Controls.Add(Me.picWarning)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.chkTasksAndScriptsPaused)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.chkSMSPaused)
        Me.Controls.Add(Me.chkEmailPaused)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FENSALIXPauseResumeServiceForm"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Pause/Resume Sending All Messages"
        CType(Me.picWarning, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkSMSPaused As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents chkEmailPaused As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents btnOK As FENSALIXButton
    Friend WithEvents btnCancel As FENSALIXButton
    Friend WithEvents chkTasksAndScriptsPaused As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents lblInfo As Label
    Friend WithEvents picWarning As PictureBox
    Friend WithEvents chkEnvelopePaused As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents chkTeamsMessagePaused As Janus.Windows.EditControls.UICheckBox
End Class
