<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXDictionaryListForm
    Inherits CCCbaseForm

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
        Me.grdDictionary = New BrivaBex.FENSALIXWinDataGrid()
        Me.SuspendLayout()
        '
        'grdDictionary
        '
        Me.grdDictionary.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdDictionary.BackColor = System.Drawing.Color.Transparent
        Me.grdDictionary.BulkUpdatesCommand.IsEnabled = False
        Me.grdDictionary.BulkUpdatesCommand.IsVisible = False
        Me.grdDictionary.Location = New System.Drawing.Point(6, 6)
        Me.grdDictionary.Name = "grdDictionary"
        Me.grdDictionary.Size = New System.Drawing.Size(570, 389)
        Me.grdDictionary.TabIndex = 2
        '
        'FENSALIXDictionaryListForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(582, 401)
        Me.Controls.Add(Me.grdDictionary)
        Me.Name = "FENSALIXDictionaryListForm"
        Me.Text = "Dictionary List"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grdDictionary As BrivaBex.FENSALIXWinDataGrid
End Class
