<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Globalization", "CA1303:Do not pass literals as localized parameters")> _
Partial Class FENSALIXAuditActionConfigurationPanel
    Inherits CCCbaseActionConfigurationPanel(Of TorbeRel.VallaDor.FENSALIXAuditActionData)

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
        Me.chkAuditTrail = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox
        Me.chkActionLog = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox
        Me.chkFeatureUsage = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox
        Me.grpDelete = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox
        Me.chkLoginAudit = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox
        Me.grpFilter = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtLength = New EvlaVan.TorbeRel.BrivaBex.FENSALIXIntegerUpDown
        Me.chkWebError = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox
        CType(Me.grpDelete, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDelete.SuspendLayout()
        CType(Me.grpFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFilter.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkAuditTrail
        '
        Me.chkAuditTrail.Location = New System.Drawing.Point(6, 19)
        Me.chkAuditTrail.Name = "chkAuditTrail"
        Me.chkAuditTrail.Size = New System.Drawing.Size(104, 23)
        Me.chkAuditTrail.TabIndex = 0
        Me.chkAuditTrail.Text = "Audit Trail Data"
        '
        'chkActionLog
        '
        Me.chkActionLog.Location = New System.Drawing.Point(116, 19)
        Me.chkActionLog.Name = "chkActionLog"
        Me.chkActionLog.Size = New System.Drawing.Size(126, 23)
        Me.chkActionLog.TabIndex = 1
        Me.chkActionLog.Text = "Bulk Update History"
        '
        'chkFeatureUsage
        '
        Me.chkFeatureUsage.Location = New System.Drawing.Point(248, 19)
        Me.chkFeatureUsage.Name = "chkFeatureUsage"
        Me.chkFeatureUsage.Size = New System.Drawing.Size(121, 23)
        Me.chkFeatureUsage.TabIndex = 2
        Me.chkFeatureUsage.Text = "Feature Usage Data"
        '
        'grpDelete
        '
        Me.grpDelete.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpDelete.BindableValue = Nothing
        Me.grpDelete.Controls.Add(Me.chkWebError)
        Me.grpDelete.Controls.Add(Me.chkLoginAudit)
        Me.grpDelete.Controls.Add(Me.chkActionLog)
        Me.grpDelete.Controls.Add(Me.chkFeatureUsage)
        Me.grpDelete.Controls.Add(Me.chkAuditTrail)
        Me.grpDelete.Location = New System.Drawing.Point(6, 6)
        Me.grpDelete.Name = "grpDelete"
        Me.grpDelete.Size = New System.Drawing.Size(589, 52)
        Me.grpDelete.TabIndex = 0
        Me.grpDelete.Text = "Delete ..."
        '
        'chkLoginAudit
        '
        Me.chkLoginAudit.Location = New System.Drawing.Point(375, 19)
        Me.chkLoginAudit.Name = "chkLoginAudit"
        Me.chkLoginAudit.Size = New System.Drawing.Size(109, 23)
        Me.chkLoginAudit.TabIndex = 3
        Me.chkLoginAudit.Text = "Login Audit Data"
        '
        'grpFilter
        '
        Me.grpFilter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpFilter.BindableValue = Nothing
        Me.grpFilter.Controls.Add(Me.Label3)
        Me.grpFilter.Controls.Add(Me.Label2)
        Me.grpFilter.Controls.Add(Me.Label1)
        Me.grpFilter.Controls.Add(Me.txtLength)
        Me.grpFilter.Location = New System.Drawing.Point(6, 64)
        Me.grpFilter.Name = "grpFilter"
        Me.grpFilter.Size = New System.Drawing.Size(589, 53)
        Me.grpFilter.TabIndex = 1
        Me.grpFilter.Text = "Length of Time"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.Label3.Location = New System.Drawing.Point(367, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(216, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "NOTE:  Set value to be 0 will delete all data."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(128, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "month(s)"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "older than:"
        '
        'txtLength
        '
        Me.txtLength.Location = New System.Drawing.Point(69, 19)
        Me.txtLength.Maximum = 2147483647
        Me.txtLength.Minimum = -2147483648
        Me.txtLength.Name = "txtLength"
        Me.txtLength.Size = New System.Drawing.Size(53, 20)
        Me.txtLength.TabIndex = 1
        Me.txtLength.Value = 1
        '
        'chkWebError
        '
        Me.chkWebError.Location = New System.Drawing.Point(490, 19)
        Me.chkWebError.Name = "chkWebError"
        Me.chkWebError.Size = New System.Drawing.Size(98, 23)
        Me.chkWebError.TabIndex = 4
        Me.chkWebError.Text = "Web Error Data"
        '
        'FENSALIXAuditActionConfigurationPanel
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.grpFilter)
        Me.Controls.Add(Me.grpDelete)
        Me.Name = "FENSALIXAuditActionConfigurationPanel"
        Me.Size = New System.Drawing.Size(601, 123)
        CType(Me.grpDelete, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDelete.ResumeLayout(False)
        CType(Me.grpFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFilter.ResumeLayout(False)
        Me.grpFilter.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents chkAuditTrail As FENSALIXCheckBox
    Friend WithEvents chkActionLog As FENSALIXCheckBox
    Friend WithEvents chkFeatureUsage As FENSALIXCheckBox
    Friend WithEvents grpDelete As FENSALIXGroupBox
    Friend WithEvents grpFilter As FENSALIXGroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtLength As FENSALIXIntegerUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkLoginAudit As FENSALIXCheckBox
    Friend WithEvents chkWebError As FENSALIXCheckBox
End Class
