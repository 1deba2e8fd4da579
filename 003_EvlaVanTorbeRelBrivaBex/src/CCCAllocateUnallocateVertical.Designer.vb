Imports System.ComponentModel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCAllocateUnallocateVertical
    Inherits CCCbaseSystemUserControl

    'UserControl overrides dispose to clean up the component list.
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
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
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnUp = New CCCButton()
        Me.btnDown = New CCCButton()
        Me.SuspendLayout()
        '
        'btnUp
        '
        Me.btnUp.ImageHorizontalAlignment = Janus.Windows.EditControls.ImageHorizontalAlignment.Near
        Me.btnUp.Location = New System.Drawing.Point(26, 0)
        Me.btnUp.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnUp.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(26, 26)
        Me.btnUp.StandardButtonSize = StandardButtonSize.SmallSquare
        Me.btnUp.TabIndex = 3
        Me.btnUp.ToolTipText = "Un-Allocate selection"
        '
        'btnDown
        '
        Me.btnDown.ImageHorizontalAlignment = Janus.Windows.EditControls.ImageHorizontalAlignment.Near
        Me.btnDown.Location = New System.Drawing.Point(0, 0)
        Me.btnDown.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnDown.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(26, 26)
        Me.btnDown.StandardButtonSize = StandardButtonSize.SmallSquare
        Me.btnDown.TabIndex = 2
        Me.btnDown.ToolTipText = "Allocate selection"
        '
        'CCCAllocateUnallocateVertical
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.btnUp)
        Me.Controls.Add(Me.btnDown)
        Me.MaximumSize = New System.Drawing.Size(52, 26)
        Me.MinimumSize = New System.Drawing.Size(52, 26)
        Me.Name = "CCCAllocateUnallocateVertical"
        Me.Size = New System.Drawing.Size(52, 26)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnUp As CCCButton
    Friend WithEvents btnDown As CCCButton

End Class
