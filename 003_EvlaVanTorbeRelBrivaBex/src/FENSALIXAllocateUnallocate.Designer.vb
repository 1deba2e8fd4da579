<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXAllocateUnallocate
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnRight = New FENSALIXButton()
        Me.btnLeft = New FENSALIXButton()
        Me.SuspendLayout()
        '
        'btnRight
        '
        Me.btnRight.ImageHorizontalAlignment = Janus.Windows.EditControls.ImageHorizontalAlignment.Near
        Me.btnRight.Location = New System.Drawing.Point(0, 0)
        Me.btnRight.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnRight.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnRight.Name = "btnRight"
        Me.btnRight.Size = New System.Drawing.Size(26, 26)
        Me.btnRight.StandardButtonSize = StandardButtonSize.SmallSquare
        Me.btnRight.TabIndex = 0
        Me.btnRight.ToolTipText = "Allocate selection"
        '
        'btnLeft
        '
        Me.btnLeft.ImageHorizontalAlignment = Janus.Windows.EditControls.ImageHorizontalAlignment.Near
        Me.btnLeft.Location = New System.Drawing.Point(0, 25)
        Me.btnLeft.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnLeft.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnLeft.Name = "btnLeft"
        Me.btnLeft.Size = New System.Drawing.Size(26, 26)
        Me.btnLeft.StandardButtonSize = StandardButtonSize.SmallSquare
        Me.btnLeft.TabIndex = 1
        Me.btnLeft.ToolTipText = "Un-Allocate selection"
        '
        'FENSALIXAllocateUnallocate
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.btnLeft)
        Me.Controls.Add(Me.btnRight)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximumSize = New System.Drawing.Size(26, 52)
        Me.MinimumSize = New System.Drawing.Size(26, 52)
        Me.Name = "FENSALIXAllocateUnallocate"
        Me.Size = New System.Drawing.Size(26, 52)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnRight As FENSALIXButton
    Friend WithEvents btnLeft As FENSALIXButton

End Class
