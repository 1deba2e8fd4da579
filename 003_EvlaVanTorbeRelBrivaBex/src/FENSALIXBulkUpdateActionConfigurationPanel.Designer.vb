<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXBulkUpdateActionConfigurationPanel

    'UserControl overrides dispose to clean up the component list.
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
        Dim cboLink_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXBulkUpdateActionConfigurationPanel))
        Me.pnlLink = New System.Windows.Forms.Panel()
        Me.lblLink = New System.Windows.Forms.Label()
        Me.cboLink = New FENSALIXMultiColumnCombo()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.chkIgnoreValidation = New FENSALIXCheckBox()
        Me.chkUseDatabaseDirectUpdate = New FENSALIXCheckBox()
        Me.pnlLink.SuspendLayout()
        CType(Me.cboLink, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlLink
        '
        Me.pnlLink.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlLink.Controls.Add(Me.lblLink)
        Me.pnlLink.Controls.Add(Me.cboLink)
        Me.pnlLink.Location = New System.Drawing.Point(6, 6)
        Me.pnlLink.Name = "pnlLink"
        Me.pnlLink.Size = New System.Drawing.Size(461, 32)
        Me.pnlLink.TabIndex = 5
        '
        'lblLink
        '
        Me.lblLink.AutoSize = True
        Me.lblLink.Location = New System.Drawing.Point(3, 9)
        Me.lblLink.Name = "lblLink"
        Me.lblLink.Size = New System.Drawing.Size(30, 13)
        Me.lblLink.TabIndex = 3
        Me.lblLink.Text = "Link:"
        '
        'cboLink
        '
        Me.cboLink.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        cboLink_DesignTimeLayout.LayoutString = resources.GetString("cboLink_DesignTimeLayout.LayoutString")
        Me.cboLink.DesignTimeLayout = cboLink_DesignTimeLayout
        Me.cboLink.Location = New System.Drawing.Point(39, 6)
        Me.cboLink.Name = "cboLink"
        Me.cboLink.SelectedIndex = -1
        Me.cboLink.SelectedItem = Nothing
        Me.cboLink.Size = New System.Drawing.Size(413, 20)
        Me.cboLink.TabIndex = 2
        '
        'lblMessage
        '
        Me.lblMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMessage.Location = New System.Drawing.Point(42, 41)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(416, 35)
        Me.lblMessage.TabIndex = 7
        '
        'chkIgnoreValidation
        '
        Me.chkIgnoreValidation.Location = New System.Drawing.Point(12, 79)
        Me.chkIgnoreValidation.Name = "chkIgnoreValidation"
        Me.chkIgnoreValidation.Size = New System.Drawing.Size(108, 25)
        Me.chkIgnoreValidation.TabIndex = 8
        Me.chkIgnoreValidation.Text = "Ignore Validation"
        '
        'chkUseDatabaseDirectUpdate
        '
        Me.chkUseDatabaseDirectUpdate.Location = New System.Drawing.Point(12, 110)
        Me.chkUseDatabaseDirectUpdate.Name = "chkUseDatabaseDirectUpdate"
        Me.chkUseDatabaseDirectUpdate.Size = New System.Drawing.Size(186, 25)
        Me.chkUseDatabaseDirectUpdate.TabIndex = 9
        Me.chkUseDatabaseDirectUpdate.Text = "Use Database Direct Update"
        Me.chkUseDatabaseDirectUpdate.Visible = False
        '
        'FENSALIXBulkUpdateActionConfigurationPanel
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.chkUseDatabaseDirectUpdate)
        Me.Controls.Add(Me.chkIgnoreValidation)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.pnlLink)
        Me.Name = "FENSALIXBulkUpdateActionConfigurationPanel"
        Me.Size = New System.Drawing.Size(502, 262)
        Me.pnlLink.ResumeLayout(False)
        Me.pnlLink.PerformLayout()
        CType(Me.cboLink, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlLink As Panel
    Friend WithEvents lblLink As Label
    Friend WithEvents cboLink As FENSALIXMultiColumnCombo
    Friend WithEvents lblMessage As Label
    Friend WithEvents chkIgnoreValidation As FENSALIXCheckBox
    Friend WithEvents chkUseDatabaseDirectUpdate As FENSALIXCheckBox
End Class
