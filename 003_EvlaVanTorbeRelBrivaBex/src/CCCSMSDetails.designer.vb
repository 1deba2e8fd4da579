<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCSMSDetails
    Inherits EvlaVan.TorbeRel.BrivaBex.CCCbaseDetailsForm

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
        Me.FensalixField1 = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.FENSALIX_SMSDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.FensalixField2 = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.FensalixField3 = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.FensalixField4 = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.imgError = New System.Windows.Forms.PictureBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cfcDescription = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.FensalixField5 = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.fldSMSText = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        CType(Me.FENSALIX_SMSDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgError, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 433)
        Me.DetailsToolbar.Size = New System.Drawing.Size(798, 38)
        Me.DetailsToolbar.TabIndex = 7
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
        'FensalixField1
        '
        Me.FensalixField1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FensalixField1.AutoWidth = False
        Me.FensalixField1.CaptionOverride = "Recipient Number"
        Me.FensalixField1.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_SMSDataTableBindingSource, "MobileNo", True))
        Me.FensalixField1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FensalixField1.IsReadOnlyOverride = True
        Me.FensalixField1.LabelWidth = 110
        Me.FensalixField1.Location = New System.Drawing.Point(7, 33)
        Me.FensalixField1.Name = "FensalixField1"
        Me.FensalixField1.Size = New System.Drawing.Size(572, 21)
        Me.FensalixField1.TabIndex = 1
        '
        'FENSALIX_SMSDataTableBindingSource
        '
        Me.FENSALIX_SMSDataTableBindingSource.DataSource = GetType(EvlaVan.TorbeRel.VallaDor.FENSALIX_SMSDataTable)
        '
        'FensalixField2
        '
        Me.FensalixField2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FensalixField2.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_SMSDataTableBindingSource, "SentDate", True))
        Me.FensalixField2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FensalixField2.IsReadOnlyOverride = True
        Me.FensalixField2.LabelWidth = 70
        Me.FensalixField2.Location = New System.Drawing.Point(585, 33)
        Me.FensalixField2.Name = "FensalixField2"
        Me.FensalixField2.Size = New System.Drawing.Size(214, 21)
        Me.FensalixField2.TabIndex = 2
        '
        'FensalixField3
        '
        Me.FensalixField3.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_SMSDataTableBindingSource, "SMSStatus", True))
        Me.FensalixField3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FensalixField3.IsReadOnlyOverride = True
        Me.FensalixField3.LabelWidth = 110
        Me.FensalixField3.Location = New System.Drawing.Point(7, 60)
        Me.FensalixField3.Name = "FensalixField3"
        Me.FensalixField3.Size = New System.Drawing.Size(282, 21)
        Me.FensalixField3.TabIndex = 3
        '
        'FensalixField4
        '
        Me.FensalixField4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FensalixField4.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_SMSDataTableBindingSource, "DueDate", True))
        Me.FensalixField4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FensalixField4.IsReadOnlyOverride = True
        Me.FensalixField4.LabelWidth = 70
        Me.FensalixField4.Location = New System.Drawing.Point(585, 6)
        Me.FensalixField4.Name = "FensalixField4"
        Me.FensalixField4.Size = New System.Drawing.Size(214, 21)
        Me.FensalixField4.TabIndex = 5
        '
        'imgError
        '
        Me.imgError.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgError.Location = New System.Drawing.Point(295, 62)
        Me.imgError.Name = "imgError"
        Me.imgError.Size = New System.Drawing.Size(18, 17)
        Me.imgError.TabIndex = 1005
        Me.imgError.TabStop = False
        Me.ToolTip1.SetToolTip(Me.imgError, "Click to display error message")
        Me.imgError.Visible = False
        '
        'cfcDescription
        '
        Me.cfcDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cfcDescription.AutoWidth = False
        Me.cfcDescription.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_SMSDataTableBindingSource, "RowDescription", True))
        Me.cfcDescription.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cfcDescription.IsReadOnlyOverride = True
        Me.cfcDescription.LabelWidth = 110
        Me.cfcDescription.Location = New System.Drawing.Point(7, 6)
        Me.cfcDescription.Name = "cfcDescription"
        Me.cfcDescription.Size = New System.Drawing.Size(572, 21)
        Me.cfcDescription.TabIndex = 0
        '
        'FensalixField5
        '
        Me.FensalixField5.AutoWidth = False
        Me.FensalixField5.CaptionOverride = Nothing
        Me.FensalixField5.ControlTypeOverride = EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType.CheckBox
        Me.FensalixField5.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_SMSDataTableBindingSource, "SendErrorToEmailOnError", True))
        Me.FensalixField5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FensalixField5.IsReadOnlyOverride = True
        Me.FensalixField5.LabelWidth = 82
        Me.FensalixField5.Location = New System.Drawing.Point(318, 60)
        Me.FensalixField5.Name = "FensalixField5"
        Me.FensalixField5.Size = New System.Drawing.Size(261, 21)
        Me.FensalixField5.TabIndex = 4
        '
        'fldSMSText
        '
        Me.fldSMSText.AllowMultiLine = True
        Me.fldSMSText.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldSMSText.AutoHeight = False
        Me.fldSMSText.AutoWidth = False
        Me.fldSMSText.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_SMSDataTableBindingSource, "Message", True))
        Me.fldSMSText.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldSMSText.LabelWidth = 110
        Me.fldSMSText.Location = New System.Drawing.Point(10, 87)
        Me.fldSMSText.Name = "fldSMSText"
        Me.fldSMSText.ShowLabel = False
        Me.fldSMSText.Size = New System.Drawing.Size(789, 340)
        Me.fldSMSText.TabIndex = 6
        '
        'CCCSMSDetails
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(804, 474)
        Me.ContextType = EvlaVan.TorbeRel.BrivaBex.ContextType.NoContext
        Me.Controls.Add(Me.fldSMSText)
        Me.Controls.Add(Me.FensalixField5)
        Me.Controls.Add(Me.cfcDescription)
        Me.Controls.Add(Me.imgError)
        Me.Controls.Add(Me.FensalixField4)
        Me.Controls.Add(Me.FensalixField3)
        Me.Controls.Add(Me.FensalixField1)
        Me.Controls.Add(Me.FensalixField2)
        Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.Yes
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.Name = "CCCSMSDetails"
        Me.ShowDetailsToolbar = True
        Me.Text = "CCCSMSDetails"
        Me.Controls.SetChildIndex(Me.FensalixField2, 0)
        Me.Controls.SetChildIndex(Me.FensalixField1, 0)
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.FensalixField3, 0)
        Me.Controls.SetChildIndex(Me.FensalixField4, 0)
        Me.Controls.SetChildIndex(Me.imgError, 0)
        Me.Controls.SetChildIndex(Me.cfcDescription, 0)
        Me.Controls.SetChildIndex(Me.FensalixField5, 0)
        Me.Controls.SetChildIndex(Me.fldSMSText, 0)
        CType(Me.FENSALIX_SMSDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgError, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents FensalixField1 As FENSALIXField
    Friend WithEvents FENSALIX_SMSDataTableBindingSource As BindingSource
    Friend WithEvents FensalixField2 As FENSALIXField
    Friend WithEvents FensalixField3 As FENSALIXField
    Friend WithEvents FensalixField4 As FENSALIXField
    Friend WithEvents imgError As PictureBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents cfcDescription As FENSALIXField
    Friend WithEvents FensalixField5 As FENSALIXField
    Friend WithEvents fldSMSText As FENSALIXField
End Class
