<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCTextEditForm
    Inherits CCCbaseDialogFormWithButtons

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
        Dim ControlExtensionProperites1 As ControlExtensionProperites = New ControlExtensionProperites()
        Me.CccEditBox1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.SuspendLayout()
        '
        'CccEditBox1
        '
        Me.CccEditBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CccEditBox1.Location = New System.Drawing.Point(6, 6)
        Me.CccEditBox1.Multiline = True
        Me.CccEditBox1.Name = "CccEditBox1"
        Me.CccEditBox1.Size = New System.Drawing.Size(513, 255)
        Me.CccEditBox1.TabIndex = 1001
        Me.CccEditBox1.Tag = ControlExtensionProperites1
        '
        'CCCTextEditForm
        '
        Me.AcceptButton = Nothing
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(522, 305)
        Me.Controls.Add(Me.CccEditBox1)
        Me.Name = "CCCTextEditForm"
        Me.Text = "Text Edit"
        Me.Controls.SetChildIndex(Me.CccEditBox1, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CccEditBox1 As EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox
End Class
