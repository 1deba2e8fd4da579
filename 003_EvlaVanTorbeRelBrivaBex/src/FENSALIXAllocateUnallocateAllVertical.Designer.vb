<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated(), _
    Obsolete("This layout of allocate buttons has been seen to be confusing for too many users and will be retired soon, please just use FENSALIXAllocateUnallocateVertical control"), _
    System.ComponentModel.ToolboxItem(True), _
    System.ComponentModel.DesignTimeVisible(True), _
    System.ComponentModel.DefaultEvent("AllocateUnallocate")> _
Partial Class FENSALIXAllocateUnallocateAllVertical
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
        Me.btnAllocateAll = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.btnAllocate = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.btnUnallocate = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.btnUnallocateAll = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.SuspendLayout()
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
        Me.btnAllocateAll.TabIndex = 3
        Me.btnAllocateAll.ToolTipText = "Allocate All"
        '
        'btnAllocate
        '
        Me.btnAllocate.ImageHorizontalAlignment = Janus.Windows.EditControls.ImageHorizontalAlignment.Near
        Me.btnAllocate.Location = New System.Drawing.Point(25, 0)
        Me.btnAllocate.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnAllocate.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnAllocate.Name = "btnAllocate"
        Me.btnAllocate.Size = New System.Drawing.Size(26, 26)
        Me.btnAllocate.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.SmallSquare
        Me.btnAllocate.TabIndex = 4
        Me.btnAllocate.ToolTipText = "Allocate selection"
        '
        'btnUnallocate
        '
        Me.btnUnallocate.ImageHorizontalAlignment = Janus.Windows.EditControls.ImageHorizontalAlignment.Near
        Me.btnUnallocate.Location = New System.Drawing.Point(50, 0)
        Me.btnUnallocate.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnUnallocate.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnUnallocate.Name = "btnUnallocate"
        Me.btnUnallocate.Size = New System.Drawing.Size(26, 26)
        Me.btnUnallocate.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.SmallSquare
        Me.btnUnallocate.TabIndex = 5
        Me.btnUnallocate.ToolTipText = "Un-Allocate selection"
        '
        'btnUnallocateAll
        '
        Me.btnUnallocateAll.ImageHorizontalAlignment = Janus.Windows.EditControls.ImageHorizontalAlignment.Near
        Me.btnUnallocateAll.Location = New System.Drawing.Point(75, 0)
        Me.btnUnallocateAll.MaximumSize = New System.Drawing.Size(26, 26)
        Me.btnUnallocateAll.MinimumSize = New System.Drawing.Size(26, 26)
        Me.btnUnallocateAll.Name = "btnUnallocateAll"
        Me.btnUnallocateAll.Size = New System.Drawing.Size(26, 26)
        Me.btnUnallocateAll.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.SmallSquare
        Me.btnUnallocateAll.TabIndex = 6
        Me.btnUnallocateAll.ToolTipText = "Un-Allocate All"
        '
        'FENSALIXAllocateUnallocateAllVertical
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.btnUnallocateAll)
        Me.Controls.Add(Me.btnUnallocate)
        Me.Controls.Add(Me.btnAllocate)
        Me.Controls.Add(Me.btnAllocateAll)
        Me.MaximumSize = New System.Drawing.Size(101, 26)
        Me.MinimumSize = New System.Drawing.Size(101, 26)
        Me.Name = "FENSALIXAllocateUnallocateAllVertical"
        Me.Size = New System.Drawing.Size(101, 26)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnAllocateAll As BrivaBex.FENSALIXButton
    Friend WithEvents btnAllocate As EvlaVan.TorbeRel.BrivaBex.FENSALIXButton
    Friend WithEvents btnUnallocate As EvlaVan.TorbeRel.BrivaBex.FENSALIXButton
    Friend WithEvents btnUnallocateAll As EvlaVan.TorbeRel.BrivaBex.FENSALIXButton

End Class
