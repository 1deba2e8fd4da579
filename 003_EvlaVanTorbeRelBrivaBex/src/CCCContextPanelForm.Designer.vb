<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCContextPanelForm
    Inherits CCCbaseForm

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

    ' Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'CCCContextPanelForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(375, 435)
        Me.ContextType = EvlaVan.TorbeRel.BrivaBex.ContextType.IgnoreMeImNotHere
        Me.MaximiseWhenOpening = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CCCContextPanelForm"
        Me.ShowIcon = False
        Me.Text = "CCCContextPanelForm"
        Me.ResumeLayout(False)

    End Sub

End Class
