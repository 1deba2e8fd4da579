<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXNoteViewer
    Inherits System.Windows.Forms.Form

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
        Me.txtRTFNotes = New System.Windows.Forms.RichTextBox()
        Me.SuspendLayout()
        '
        'txtRTFNotes
        '
        Me.txtRTFNotes.BackColor = System.Drawing.Color.LightYellow
        Me.txtRTFNotes.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtRTFNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtRTFNotes.Location = New System.Drawing.Point(0, 0)
        Me.txtRTFNotes.Name = "txtRTFNotes"
        Me.txtRTFNotes.ReadOnly = True
        Me.txtRTFNotes.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.ForcedVertical
        Me.txtRTFNotes.Size = New System.Drawing.Size(240, 216)
        Me.txtRTFNotes.TabIndex = 3
        Me.txtRTFNotes.Text = ""
        '
        'FENSALIXNoteViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.LightYellow
        Me.ClientSize = New System.Drawing.Size(240, 216)
        Me.Controls.Add(Me.txtRTFNotes)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Location = New System.Drawing.Point(10, 10)
        Me.Name = "FENSALIXNoteViewer"
        Me.Opacity = 0.9R
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.[Show]
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Notes"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtRTFNotes As System.Windows.Forms.RichTextBox
End Class
