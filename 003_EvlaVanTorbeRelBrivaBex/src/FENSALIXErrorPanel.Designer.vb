<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXErrorPanel
    Inherits BrivaBex.CCCbaseSystemUserControl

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
        Me.RichTextBoxErrors = New System.Windows.Forms.RichTextBox()
        Me.SuspendLayout()
        '
        'RichTextBoxErrors
        '
        Me.RichTextBoxErrors.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichTextBoxErrors.Location = New System.Drawing.Point(0, 0)
        Me.RichTextBoxErrors.Name = "RichTextBoxErrors"
        Me.RichTextBoxErrors.ReadOnly = True
        Me.RichTextBoxErrors.Size = New System.Drawing.Size(369, 200)
        Me.RichTextBoxErrors.TabIndex = 0
        Me.RichTextBoxErrors.Text = ""
        '
        'FENSALIXErrorPanel
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.RichTextBoxErrors)
        Me.Name = "FENSALIXErrorPanel"
        Me.Size = New System.Drawing.Size(369, 200)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RichTextBoxErrors As System.Windows.Forms.RichTextBox

End Class
