<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated(), _
    Obsolete("This layout of allocate buttons has been seen to be confusing for too many users and will be retired soon, please just use FENSALIXAllocateUnallocate control"), _
    System.ComponentModel.ToolboxItem(True), _
    System.ComponentModel.DesignTimeVisible(True), _
    System.ComponentModel.DefaultEvent("AllocateUnallocate")> _
Partial Public Class FENSALIXAllocateUnallocateAll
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
        Me.btnAllocate = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.btnAllocateAll = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.btnUnAllocateAll = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.btnUnAllocate = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.SuspendLayout()
        '
        'btnAllocate
        '
        Me.btnAllocate.ImageHorizontalAlignment = Janus.Windows.EditControls.ImageHorizontalAlignment.Near
        Me.btnAllocate.Location = New System.Drawing.Point(0, 25)
        Me.btnAllocate.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnAllocate.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnAllocate.Name = "btnAllocate"
        Me.btnAllocate.Size = New System.Drawing.Size(26, 26)
        Me.btnAllocate.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.SmallSquare
        Me.btnAllocate.TabIndex = 3
        Me.btnAllocate.ToolTipText = "Allocate selection"
        '
        'btnAllocateAll
        '
        Me.btnAllocateAll.ImageHorizontalAlignment = Janus.Windows.EditControls.ImageHorizontalAlignment.Near
        Me.btnAllocateAll.Location = New System.Drawing.Point(0, 0)
        Me.btnAllocateAll.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnAllocateAll.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnAllocateAll.Name = "btnAllocateAll"
        Me.btnAllocateAll.Size = New System.Drawing.Size(26, 26)
        Me.btnAllocateAll.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.SmallSquare
        Me.btnAllocateAll.TabIndex = 2
        Me.btnAllocateAll.ToolTipText = "Allocate All"
        '
        'btnUnAllocateAll
        '
        Me.btnUnAllocateAll.ImageHorizontalAlignment = Janus.Windows.EditControls.ImageHorizontalAlignment.Near
        Me.btnUnAllocateAll.Location = New System.Drawing.Point(0, 75)
        Me.btnUnAllocateAll.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnUnAllocateAll.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnUnAllocateAll.Name = "btnUnAllocateAll"
        Me.btnUnAllocateAll.Size = New System.Drawing.Size(26, 26)
        Me.btnUnAllocateAll.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.SmallSquare
        Me.btnUnAllocateAll.TabIndex = 5
        Me.btnUnAllocateAll.ToolTipText = "Un-Allocate All"
        '
        'btnUnAllocate
        '
        Me.btnUnAllocate.ImageHorizontalAlignment = Janus.Windows.EditControls.ImageHorizontalAlignment.Near
        Me.btnUnAllocate.Location = New System.Drawing.Point(0, 50)
        Me.btnUnAllocate.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnUnAllocate.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnUnAllocate.Name = "btnUnAllocate"
        Me.btnUnAllocate.Size = New System.Drawing.Size(26, 26)
        Me.btnUnAllocate.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.SmallSquare
        Me.btnUnAllocate.TabIndex = 4
        Me.btnUnAllocate.ToolTipText = "Un-Allocate selection"
        '
        'FENSALIXAllocateUnallocateAll
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.btnUnAllocateAll)
        Me.Controls.Add(Me.btnUnAllocate)
        Me.Controls.Add(Me.btnAllocate)
        Me.Controls.Add(Me.btnAllocateAll)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximumSize = New System.Drawing.Size(26, 101)
        Me.MinimumSize = New System.Drawing.Size(26, 101)
        Me.Name = "FENSALIXAllocateUnallocateAll"
        Me.Size = New System.Drawing.Size(26, 101)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnAllocate As BrivaBex.FENSALIXButton
    Friend WithEvents btnAllocateAll As BrivaBex.FENSALIXButton
    Friend WithEvents btnUnAllocateAll As BrivaBex.FENSALIXButton
    Friend WithEvents btnUnAllocate As BrivaBex.FENSALIXButton

End Class
