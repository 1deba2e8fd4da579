<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class DeveloperSQLQueryLoginForm
    Inherits CCCbaseForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(disposing As Boolean)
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DeveloperSQLQueryLoginForm))
        Dim ControlExtensionProperites4 As ControlExtensionProperites = New ControlExtensionProperites()
        Dim ControlExtensionProperites5 As ControlExtensionProperites = New ControlExtensionProperites()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.lblChallenge = New System.Windows.Forms.Label()
        Me.lblEnterResponse = New System.Windows.Forms.Label()
        Me.txtResponse = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.txtChallenge = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.btnCopyChallenge = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.btnOK = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.btnCancel = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.chkAllowDeveloperSQLQueryFullAccess = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.SuspendLayout()
        '
        'lblInfo
        '
        Me.lblInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblInfo.AutoEllipsis = True
        Me.lblInfo.ForeColor = System.Drawing.Color.Red
        Me.lblInfo.Location = New System.Drawing.Point(6, 3)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(953, 32)
        Me.lblInfo.TabIndex = 0
        Me.lblInfo.Text = resources.GetString("lblInfo.Text")
        '
        'lblChallenge
        '
        Me.lblChallenge.AutoSize = True
        Me.lblChallenge.Location = New System.Drawing.Point(6, 51)
        Me.lblChallenge.Name = "lblChallenge"
        Me.lblChallenge.Size = New System.Drawing.Size(58, 13)
        Me.lblChallenge.TabIndex = 1
        Me.lblChallenge.Text = "Challenge:"
        '
        'lblEnterResponse
        '
        Me.lblEnterResponse.AutoSize = True
        Me.lblEnterResponse.Location = New System.Drawing.Point(6, 112)
        Me.lblEnterResponse.Name = "lblEnterResponse"
        Me.lblEnterResponse.Size = New System.Drawing.Size(87, 13)
        Me.lblEnterResponse.TabIndex = 4
        Me.lblEnterResponse.Text = "Enter Response:"
        '
        'txtResponse
        '
        Me.txtResponse.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtResponse.Location = New System.Drawing.Point(99, 112)
        Me.txtResponse.Multiline = True
        Me.txtResponse.Name = "txtResponse"
        Me.txtResponse.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtResponse.Size = New System.Drawing.Size(860, 245)
        Me.txtResponse.TabIndex = 5
        Me.txtResponse.Tag = ControlExtensionProperites4
        '
        'txtChallenge
        '
        Me.txtChallenge.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtChallenge.Location = New System.Drawing.Point(99, 47)
        Me.txtChallenge.Name = "txtChallenge"
        Me.txtChallenge.ReadOnly = True
        Me.txtChallenge.Size = New System.Drawing.Size(860, 21)
        Me.txtChallenge.TabIndex = 2
        Me.txtChallenge.Tag = ControlExtensionProperites5
        '
        'btnCopyChallenge
        '
        Me.btnCopyChallenge.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCopyChallenge.Location = New System.Drawing.Point(863, 74)
        Me.btnCopyChallenge.Name = "btnCopyChallenge"
        Me.btnCopyChallenge.Size = New System.Drawing.Size(96, 32)
        Me.btnCopyChallenge.TabIndex = 3
        Me.btnCopyChallenge.Text = "Copy Challenge"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(863, 363)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 32)
        Me.btnOK.TabIndex = 6
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(761, 363)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 32)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "Cancel"
        '
        'chkAllowDeveloperSQLQueryFullAccess
        '
        Me.chkAllowDeveloperSQLQueryFullAccess.Location = New System.Drawing.Point(99, 363)
        Me.chkAllowDeveloperSQLQueryFullAccess.Name = "chkAllowDeveloperSQLQueryFullAccess"
        Me.chkAllowDeveloperSQLQueryFullAccess.Size = New System.Drawing.Size(155, 23)
        Me.chkAllowDeveloperSQLQueryFullAccess.TabIndex = 8
        Me.chkAllowDeveloperSQLQueryFullAccess.Text = "Allow Full SQL Access"
        '
        'DeveloperSQLQueryLoginForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(965, 401)
        Me.Controls.Add(Me.chkAllowDeveloperSQLQueryFullAccess)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCopyChallenge)
        Me.Controls.Add(Me.txtResponse)
        Me.Controls.Add(Me.txtChallenge)
        Me.Controls.Add(Me.lblEnterResponse)
        Me.Controls.Add(Me.lblChallenge)
        Me.Controls.Add(Me.lblInfo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DeveloperSQLQueryLoginForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Developer/Support SQL Query Authentication"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblInfo As Label
    Friend WithEvents lblChallenge As Label
    Friend WithEvents lblEnterResponse As Label
    Friend WithEvents txtResponse As FENSALIXEditBox
    Friend WithEvents txtChallenge As FENSALIXEditBox
    Friend WithEvents btnCopyChallenge As FENSALIXButton
    Friend WithEvents btnOK As FENSALIXButton
    Friend WithEvents btnCancel As FENSALIXButton
    Friend WithEvents chkAllowDeveloperSQLQueryFullAccess As FENSALIXCheckBox
End Class
