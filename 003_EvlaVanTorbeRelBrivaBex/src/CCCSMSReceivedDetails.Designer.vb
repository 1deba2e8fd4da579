<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCSMSReceivedDetails
    Inherits CCCBaseDetailsForm(Of VallaDor.FENSALIX_SMSReceivedRow, VallaDor.FENSALIXDataSet)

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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CccField1 = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.CCC_SMSDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.CccField2 = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.txtSMSMessage = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.CCC_SMSDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 282)
        Me.DetailsToolbar.Size = New System.Drawing.Size(703, 38)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 5)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Attachments:"
        '
        'CccField1
        '
        Me.CccField1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CccField1.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_SMSDataTableBindingSource, "MobileNo", True))
        Me.CccField1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CccField1.LabelWidth = 110
        Me.CccField1.Location = New System.Drawing.Point(6, 6)
        Me.CccField1.Name = "CccField1"
        Me.CccField1.Size = New System.Drawing.Size(477, 21)
        Me.CccField1.TabIndex = 1
        '
        'CCC_SMSDataTableBindingSource
        '
        Me.CCC_SMSDataTableBindingSource.DataSource = GetType(EvlaVan.TorbeRel.VallaDor.FENSALIX_SMSReceivedDataTable)
        '
        'CccField2
        '
        Me.CccField2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CccField2.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.CCC_SMSDataTableBindingSource, "ReceivedDate", True))
        Me.CccField2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CccField2.LabelWidth = 85
        Me.CccField2.Location = New System.Drawing.Point(489, 6)
        Me.CccField2.Name = "CccField2"
        Me.CccField2.Size = New System.Drawing.Size(214, 21)
        Me.CccField2.TabIndex = 2
        '
        'txtSMSMessage
        '
        Me.txtSMSMessage.AcceptsReturn = True
        Me.txtSMSMessage.AcceptsTab = True
        Me.txtSMSMessage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSMSMessage.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.txtSMSMessage.Location = New System.Drawing.Point(10, 33)
        Me.txtSMSMessage.Multiline = True
        Me.txtSMSMessage.Name = "txtSMSMessage"
        Me.txtSMSMessage.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSMSMessage.Size = New System.Drawing.Size(693, 243)
        Me.txtSMSMessage.TabIndex = 5
        '
        'CCCSMSReceivedDetails
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(709, 323)
        Me.ContextType = ContextType.IgnoreMeImNotHere
        Me.Controls.Add(Me.txtSMSMessage)
        Me.Controls.Add(Me.CccField1)
        Me.Controls.Add(Me.CccField2)
        Me.DisplayFullAuditDetails = VallaDor.FullAuditDetails.Yes
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.Name = "CCCSMSReceivedDetails"
        Me.ShowDetailsToolbar = True
        Me.Text = "CCCSMSDetails"
        Me.Controls.SetChildIndex(Me.CccField2, 0)
        Me.Controls.SetChildIndex(Me.CccField1, 0)
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.txtSMSMessage, 0)
        CType(Me.CCC_SMSDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CccField1 As TorbeRel.BrivaBex.CCCField
    Friend WithEvents CCC_SMSDataTableBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents CccField2 As TorbeRel.BrivaBex.CCCField
    Friend WithEvents txtSMSMessage As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

End Class
