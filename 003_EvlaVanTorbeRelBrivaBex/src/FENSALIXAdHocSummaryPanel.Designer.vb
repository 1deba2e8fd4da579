Option Explicit On
Option Strict On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXAdHocSummaryPanel
    Inherits System.Windows.Forms.UserControl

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
        Me.RichTextBoxSummary = New System.Windows.Forms.RichTextBox
        Me.SuspendLayout()
        '
        'RichTextBoxSummary
        '
        Me.RichTextBoxSummary.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichTextBoxSummary.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBoxSummary.Location = New System.Drawing.Point(6, 6)
        Me.RichTextBoxSummary.Name = "RichTextBoxSummary"
        Me.RichTextBoxSummary.ReadOnly = True
        Me.RichTextBoxSummary.Size = New System.Drawing.Size(533, 222)
        Me.RichTextBoxSummary.TabIndex = 1
        Me.RichTextBoxSummary.Text = ""
        '
        'FENSALIXAdHocSummaryPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.RichTextBoxSummary)
        Me.Name = "FENSALIXAdHocSummaryPanel"
        Me.Size = New System.Drawing.Size(542, 231)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RichTextBoxSummary As System.Windows.Forms.RichTextBox

End Class
