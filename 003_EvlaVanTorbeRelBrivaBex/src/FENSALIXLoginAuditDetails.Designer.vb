<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXLoginAuditDetails
    Inherits FENSALIXLoginAuditDetailsInner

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
        Me.fldUserName = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.FENSALIX_LoginAuditDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.fldDateTime = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.fldIsSuccess = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.fldErrorMessage = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.fldSource = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.fldSystemType = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.fldType = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        CType(Me.FENSALIX_LoginAuditDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 276)
        '
        'fldUserName
        '
        Me.fldUserName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldUserName.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_LoginAuditDataTableBindingSource, "UserName", True))
        Me.fldUserName.Location = New System.Drawing.Point(7, 7)
        Me.fldUserName.Name = "fldUserName"
        Me.fldUserName.Size = New System.Drawing.Size(638, 21)
        Me.fldUserName.TabIndex = 1001
        '
        'FENSALIX_LoginAuditDataTableBindingSource
        '
        Me.FENSALIX_LoginAuditDataTableBindingSource.DataSource = GetType(EvlaVan.TorbeRel.VallaDor.FENSALIX_LoginAuditDataTable)
        '
        'fldDateTime
        '
        Me.fldDateTime.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldDateTime.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_LoginAuditDataTableBindingSource, "DateTime", True))
        Me.fldDateTime.Location = New System.Drawing.Point(7, 34)
        Me.fldDateTime.Name = "fldDateTime"
        Me.fldDateTime.Size = New System.Drawing.Size(638, 21)
        Me.fldDateTime.TabIndex = 1002
        '
        'fldIsSuccess
        '
        Me.fldIsSuccess.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldIsSuccess.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_LoginAuditDataTableBindingSource, "IsSuccess", True))
        Me.fldIsSuccess.Location = New System.Drawing.Point(7, 88)
        Me.fldIsSuccess.Name = "fldIsSuccess"
        Me.fldIsSuccess.Size = New System.Drawing.Size(638, 21)
        Me.fldIsSuccess.TabIndex = 1003
        '
        'fldErrorMessage
        '
        Me.fldErrorMessage.AllowMultiLine = True
        Me.fldErrorMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldErrorMessage.AutoHeight = False
        Me.fldErrorMessage.AutoWidth = False
        Me.fldErrorMessage.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_LoginAuditDataTableBindingSource, "ErrorMessage", True))
        Me.fldErrorMessage.Location = New System.Drawing.Point(7, 169)
        Me.fldErrorMessage.Name = "fldErrorMessage"
        Me.fldErrorMessage.Size = New System.Drawing.Size(638, 92)
        Me.fldErrorMessage.TabIndex = 1004
        '
        'fldSource
        '
        Me.fldSource.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldSource.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_LoginAuditDataTableBindingSource, "Source", True))
        Me.fldSource.Location = New System.Drawing.Point(7, 115)
        Me.fldSource.Name = "fldSource"
        Me.fldSource.Size = New System.Drawing.Size(638, 21)
        Me.fldSource.TabIndex = 1005
        '
        'fldSystemType
        '
        Me.fldSystemType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldSystemType.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_LoginAuditDataTableBindingSource, "SystemType", True))
        Me.fldSystemType.Location = New System.Drawing.Point(7, 142)
        Me.fldSystemType.Name = "fldSystemType"
        Me.fldSystemType.Size = New System.Drawing.Size(638, 21)
        Me.fldSystemType.TabIndex = 1006
        '
        'fldType
        '
        Me.fldType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldType.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_LoginAuditDataTableBindingSource, "Type", True))
        Me.fldType.Location = New System.Drawing.Point(7, 61)
        Me.fldType.Name = "fldType"
        Me.fldType.Size = New System.Drawing.Size(638, 21)
        Me.fldType.TabIndex = 1007
        '
        'FENSALIXLoginAuditDetails
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(651, 317)
        Me.Controls.Add(Me.fldType)
        Me.Controls.Add(Me.fldSystemType)
        Me.Controls.Add(Me.fldSource)
        Me.Controls.Add(Me.fldErrorMessage)
        Me.Controls.Add(Me.fldIsSuccess)
        Me.Controls.Add(Me.fldDateTime)
        Me.Controls.Add(Me.fldUserName)
        Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.Yes
        Me.Name = "FENSALIXLoginAuditDetails"
        Me.ShowDetailsToolbar = True
        Me.Text = "FENSALIXLoginAuditDetails"
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.fldUserName, 0)
        Me.Controls.SetChildIndex(Me.fldDateTime, 0)
        Me.Controls.SetChildIndex(Me.fldIsSuccess, 0)
        Me.Controls.SetChildIndex(Me.fldErrorMessage, 0)
        Me.Controls.SetChildIndex(Me.fldSource, 0)
        Me.Controls.SetChildIndex(Me.fldSystemType, 0)
        Me.Controls.SetChildIndex(Me.fldType, 0)
        CType(Me.FENSALIX_LoginAuditDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents fldUserName As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents fldDateTime As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents fldIsSuccess As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents fldErrorMessage As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents FENSALIX_LoginAuditDataTableBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents fldSource As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents fldSystemType As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents fldType As EvlaVan.TorbeRel.BrivaBex.CCCField
End Class
