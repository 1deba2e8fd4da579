<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXUpDown
    Inherits CCCbaseSystemUserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private WithEvents btnDown As BrivaBex.FENSALIXButton
    Private WithEvents btnUp As BrivaBex.FENSALIXButton
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.btnDown = New BrivaBex.FENSALIXButton()
        Me.btnUp = New BrivaBex.FENSALIXButton()
        Me.SuspendLayout()
        '
        'btnDown
        '
        Me.btnDown.ImageHorizontalAlignment = Janus.Windows.EditControls.ImageHorizontalAlignment.Near
        Me.btnDown.Location = New System.Drawing.Point(0, 25)
        Me.btnDown.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnDown.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(26, 26)
        Me.btnDown.StandardButtonSize = StandardButtonSize.SmallSquare
        Me.btnDown.TabIndex = 7
        Me.btnDown.ToolTipText = "Move selection down"
        '
        'btnUp
        '
        Me.btnUp.ImageHorizontalAlignment = Janus.Windows.EditControls.ImageHorizontalAlignment.Near
        Me.btnUp.Location = New System.Drawing.Point(0, 0)
        Me.btnUp.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnUp.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(26, 26)
        Me.btnUp.StandardButtonSize = StandardButtonSize.SmallSquare
        Me.btnUp.TabIndex = 6
        Me.btnUp.ToolTipText = "Move selection up"
        '
        'FENSALIXUpDown
        '
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.btnDown)
        Me.Controls.Add(Me.btnUp)
        Me.MaximumSize = New System.Drawing.Size(26, 52)
        Me.MinimumSize = New System.Drawing.Size(26, 52)
        Me.Name = "FENSALIXUpDown"
        Me.Size = New System.Drawing.Size(26, 52)
        Me.ResumeLayout(False)

    End Sub
End Class
