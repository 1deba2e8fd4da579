<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXDictionaryDetailsForm
    Inherits BrivaBex.CCCbaseDetailsForm(Of EvlaVan.TorbeRel.VallaDor.FENSALIX_DictionaryRow, EvlaVan.TorbeRel.VallaDor.FENSALIXDataSet)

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
        Dim ControlExtensionProperites1 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites2 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Me.WordFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.IsFixedFENSALIXField = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 120)
        Me.DetailsToolbar.Size = New System.Drawing.Size(477, 38)
        '
        'WordFENSALIXField
        '
        Me.WordFENSALIXField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WordFENSALIXField.AutoWidth = False
        Me.WordFENSALIXField.ColumnNameForBinding = "Word"
        Me.WordFENSALIXField.LabelWidth = 100
        Me.WordFENSALIXField.Location = New System.Drawing.Point(3, 6)
        Me.WordFENSALIXField.Name = "WordFENSALIXField"
        Me.WordFENSALIXField.Size = New System.Drawing.Size(474, 23)
        Me.WordFENSALIXField.TabIndex = 1001
        Me.WordFENSALIXField.Tag = ControlExtensionProperites1
        '
        'IsFixedFENSALIXField
        '
        Me.IsFixedFENSALIXField.ColumnNameForBinding = "IsFixed"
        Me.IsFixedFENSALIXField.LabelWidth = 100
        Me.IsFixedFENSALIXField.Location = New System.Drawing.Point(3, 35)
        Me.IsFixedFENSALIXField.Name = "IsFixedFENSALIXField"
        Me.IsFixedFENSALIXField.Size = New System.Drawing.Size(149, 23)
        Me.IsFixedFENSALIXField.TabIndex = 1002
        Me.IsFixedFENSALIXField.Tag = ControlExtensionProperites2
        '
        'FENSALIXDictionaryDetailsForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(483, 161)
        Me.Controls.Add(Me.IsFixedFENSALIXField)
        Me.Controls.Add(Me.WordFENSALIXField)
        Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.Yes
        Me.Name = "FENSALIXDictionaryDetailsForm"
        Me.ShowDetailsToolbar = True
        Me.Text = "FENSALIXDictionaryDetailsForm"
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.Controls.SetChildIndex(Me.WordFENSALIXField, 0)
        Me.Controls.SetChildIndex(Me.IsFixedFENSALIXField, 0)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WordFENSALIXField As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents IsFixedFENSALIXField As EvlaVan.TorbeRel.BrivaBex.CCCField
End Class
