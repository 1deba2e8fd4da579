<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXNotesButton
    Inherits CCCbaseSystemUserControl

    'Control overrides dispose to clean up the component list.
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
        Me.btnNotes = New Janus.Windows.EditControls.UIButton()
        Me.SuspendLayout()
        '
        'btnNotes
        '
        Me.btnNotes.Image = My.Resources.Resources.Notes
        Me.btnNotes.ImageHorizontalAlignment = Janus.Windows.EditControls.ImageHorizontalAlignment.Near
        Me.btnNotes.Location = New System.Drawing.Point(0, 0)
        Me.btnNotes.Name = "btnNotes"
        Me.btnNotes.Size = New System.Drawing.Size(24, 22)
        Me.btnNotes.TabIndex = 0
        Me.btnNotes.Text = "1*"
        Me.btnNotes.TextHorizontalAlignment = Janus.Windows.EditControls.TextAlignment.Far
        '
        'FENSALIXNotesButton
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.btnNotes)
        Me.Name = "FENSALIXNotesButton"
        Me.Size = New System.Drawing.Size(24, 22)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnNotes As Janus.Windows.EditControls.UIButton

End Class
