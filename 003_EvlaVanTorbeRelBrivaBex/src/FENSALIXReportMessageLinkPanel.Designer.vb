<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FENSALIXReportMessageLinkPanel
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim cboLink_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXReportMessageLinkPanel))
        Me.lblLink = New System.Windows.Forms.Label()
        Me.cboLink = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnCombo()
        Me.lblMessage = New System.Windows.Forms.Label()
        CType(Me.cboLink, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblLink
        '
        Me.lblLink.AutoSize = True
        Me.lblLink.BackColor = System.Drawing.Color.Transparent
        Me.lblLink.Location = New System.Drawing.Point(-2, 3)
        Me.lblLink.Name = "lblLink"
        Me.lblLink.Size = New System.Drawing.Size(30, 13)
        Me.lblLink.TabIndex = 5
        Me.lblLink.Text = "Link:"
        '
        'cboLink
        '
        Me.cboLink.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        cboLink_DesignTimeLayout.LayoutString = resources.GetString("cboLink_DesignTimeLayout.LayoutString")
        Me.cboLink.DesignTimeLayout = cboLink_DesignTimeLayout
        Me.cboLink.Location = New System.Drawing.Point(34, 0)
        Me.cboLink.Name = "cboLink"
        Me.cboLink.SelectedIndex = -1
        Me.cboLink.SelectedItem = Nothing
        Me.cboLink.Size = New System.Drawing.Size(405, 20)
        Me.cboLink.TabIndex = 4
        '
        'lblMessage
        '
        Me.lblMessage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMessage.Location = New System.Drawing.Point(34, 23)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(405, 35)
        Me.lblMessage.TabIndex = 6
        '
        'FENSALIXReportMessageLinkPanel
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.lblLink)
        Me.Controls.Add(Me.cboLink)
        Me.Name = "FENSALIXReportMessageLinkPanel"
        Me.Size = New System.Drawing.Size(439, 60)
        CType(Me.cboLink, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblLink As Label
    Friend WithEvents cboLink As FENSALIXMultiColumnCombo
    Friend WithEvents lblMessage As Label
End Class
