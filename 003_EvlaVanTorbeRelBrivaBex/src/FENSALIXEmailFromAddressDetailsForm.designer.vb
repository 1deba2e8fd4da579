<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXEmailFromAddressDetailsForm
    Inherits CCCbaseDetailsForm(Of TorbeRel.VallaDor.FENSALIX_EmailFromAddressRow, TorbeRel.VallaDor.FENSALIXDataSet)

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
        Me.fldEmailAddress = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.FENSALIX_EmailFromAddressDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.fldDescription = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.fldIsFixed = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        CType(Me.FENSALIX_EmailFromAddressDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 179)
        '
        'fldEmailAddress
        '
        Me.fldEmailAddress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldEmailAddress.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_EmailFromAddressDataTableBindingSource, "EmailAddress", True))
        Me.fldEmailAddress.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldEmailAddress.Location = New System.Drawing.Point(7, 7)
        Me.fldEmailAddress.Name = "fldEmailAddress"
        Me.fldEmailAddress.Size = New System.Drawing.Size(638, 21)
        Me.fldEmailAddress.TabIndex = 1001
        '
        'FENSALIX_EmailFromAddressDataTableBindingSource
        '
        Me.FENSALIX_EmailFromAddressDataTableBindingSource.DataSource = GetType(EvlaVan.TorbeRel.VallaDor.FENSALIX_EmailFromAddressDataTable)
        '
        'fldDescription
        '
        Me.fldDescription.AllowMultiLine = True
        Me.fldDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldDescription.AutoHeight = False
        Me.fldDescription.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_EmailFromAddressDataTableBindingSource, "Description", True))
        Me.fldDescription.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldDescription.Location = New System.Drawing.Point(7, 34)
        Me.fldDescription.Name = "fldDescription"
        Me.fldDescription.Size = New System.Drawing.Size(638, 103)
        Me.fldDescription.TabIndex = 1002
        '
        'fldIsFixed
        '
        Me.fldIsFixed.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldIsFixed.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_EmailFromAddressDataTableBindingSource, "IsFixed", True))
        Me.fldIsFixed.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldIsFixed.IsReadOnlyOverride = True
        Me.fldIsFixed.Location = New System.Drawing.Point(6, 143)
        Me.fldIsFixed.Name = "fldIsFixed"
        Me.fldIsFixed.Size = New System.Drawing.Size(638, 21)
        Me.fldIsFixed.TabIndex = 1003
        '
        'FENSALIXEmailFromAddressDetailsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(651, 220)
        Me.Controls.Add(Me.fldIsFixed)
        Me.Controls.Add(Me.fldDescription)
        Me.Controls.Add(Me.fldEmailAddress)
        Me.Name = "FENSALIXEmailFromAddressDetailsForm"
        Me.ShowDetailsToolbar = True
        Me.Text = "EmailFromAddressDetailsForm"
        Me.Controls.SetChildIndex(Me.fldEmailAddress, 0)
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.fldDescription, 0)
        Me.Controls.SetChildIndex(Me.fldIsFixed, 0)
        CType(Me.FENSALIX_EmailFromAddressDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents fldEmailAddress As FENSALIXField
    Friend WithEvents fldDescription As FENSALIXField
    Friend WithEvents fldIsFixed As FENSALIXField
    Friend WithEvents FENSALIX_EmailFromAddressDataTableBindingSource As System.Windows.Forms.BindingSource
End Class
