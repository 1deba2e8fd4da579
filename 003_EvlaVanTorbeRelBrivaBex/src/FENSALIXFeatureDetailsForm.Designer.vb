Imports EvlaVan.TorbeRel.VallaDor

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FENSALIXFeatureDetailsForm
    Inherits CCCbaseDetailsForm(Of FENSALIX_FeatureRow, FENSALIXDataSet)

    'Form overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Me.FeatureDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.fldCode = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.btnGenerateKey = New Janus.Windows.EditControls.UIButton()
        Me.btnValdateKey = New Janus.Windows.EditControls.UIButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtKey = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.btnCopyScript = New Janus.Windows.EditControls.UIButton()
        CType(Me.FeatureDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 138)
        Me.DetailsToolbar.Size = New System.Drawing.Size(514, 38)
        '
        'fldCode
        '
        Me.fldCode.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldCode.AutoWidth = False
        Me.fldCode.CaptionOverride = Nothing
        Me.fldCode.ColumnNameForBinding = "Code"
        Me.fldCode.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldCode.LabelWidth = 130
        Me.fldCode.Location = New System.Drawing.Point(6, 11)
        Me.fldCode.Name = "fldCode"
        Me.fldCode.Size = New System.Drawing.Size(490, 21)
        Me.fldCode.TabIndex = 1002
        '
        'btnGenerateKey
        '
        Me.btnGenerateKey.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGenerateKey.Location = New System.Drawing.Point(135, 80)
        Me.btnGenerateKey.Name = "btnGenerateKey"
        Me.btnGenerateKey.Size = New System.Drawing.Size(98, 30)
        Me.btnGenerateKey.TabIndex = 1003
        Me.btnGenerateKey.Text = "Generate Key"
        Me.btnGenerateKey.ToolTipText = "Generate Key"
        '
        'btnValdateKey
        '
        Me.btnValdateKey.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnValdateKey.Location = New System.Drawing.Point(239, 80)
        Me.btnValdateKey.Name = "btnValdateKey"
        Me.btnValdateKey.Size = New System.Drawing.Size(98, 30)
        Me.btnValdateKey.TabIndex = 1004
        Me.btnValdateKey.Text = "Validate Key"
        Me.btnValdateKey.ToolTipText = "Validate Key"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 13)
        Me.Label1.TabIndex = 1005
        Me.Label1.Text = "Key:"
        '
        'txtKey
        '
        Me.txtKey.Location = New System.Drawing.Point(135, 38)
        Me.txtKey.Name = "txtKey"
        Me.txtKey.Size = New System.Drawing.Size(361, 21)
        Me.txtKey.TabIndex = 1006
        '
        'btnCopyScript
        '
        Me.btnCopyScript.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCopyScript.Location = New System.Drawing.Point(343, 80)
        Me.btnCopyScript.Name = "btnCopyScript"
        Me.btnCopyScript.Size = New System.Drawing.Size(98, 30)
        Me.btnCopyScript.TabIndex = 1007
        Me.btnCopyScript.Text = "Copy Script"
        Me.btnCopyScript.ToolTipText = "Copy SQL for updating Key for this code to the Clipboard"
        '
        'FENSALIXFeatureDetailsForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(520, 179)
        Me.Controls.Add(Me.btnCopyScript)
        Me.Controls.Add(Me.txtKey)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnValdateKey)
        Me.Controls.Add(Me.btnGenerateKey)
        Me.Controls.Add(Me.fldCode)
        Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.Yes
        Me.Name = "FENSALIXFeatureDetailsForm"
        Me.ShowDetailsToolbar = True
        Me.Text = "Customer Type Details Form"
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.fldCode, 0)
        Me.Controls.SetChildIndex(Me.btnGenerateKey, 0)
        Me.Controls.SetChildIndex(Me.btnValdateKey, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.txtKey, 0)
        Me.Controls.SetChildIndex(Me.btnCopyScript, 0)
        CType(Me.FeatureDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents FeatureDataTableBindingSource As BindingSource
    Friend WithEvents fldCode As FENSALIXField
    Public WithEvents btnGenerateKey As Janus.Windows.EditControls.UIButton
    Public WithEvents btnValdateKey As Janus.Windows.EditControls.UIButton
    Friend WithEvents Label1 As Label
    Friend WithEvents txtKey As FENSALIXEditBox
    Public WithEvents btnCopyScript As Janus.Windows.EditControls.UIButton
End Class
