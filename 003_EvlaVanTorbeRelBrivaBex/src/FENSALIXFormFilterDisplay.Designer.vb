<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXFormFilterDisplay
    Inherits FENSALIXBaseDialogForm

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtFilter As Janus.Windows.GridEX.EditControls.EditBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtFilter = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtRowDesc = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.btnCopyRowDesc = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.btnCopyRowFilter = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.btnCopySQL = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.SuspendLayout()
        '
        'txtFilter
        '
        Me.txtFilter.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFilter.Location = New System.Drawing.Point(6, 74)
        Me.txtFilter.Multiline = True
        Me.txtFilter.Name = "txtFilter"
        Me.txtFilter.ReadOnly = True
        Me.txtFilter.Size = New System.Drawing.Size(410, 77)
        Me.txtFilter.TabIndex = 7
        Me.txtFilter.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(6, 57)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(192, 16)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Row Filter from Details Form:"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(6, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(254, 14)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Row Description from Details Form:"
        '
        'txtRowDesc
        '
        Me.txtRowDesc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRowDesc.Location = New System.Drawing.Point(6, 20)
        Me.txtRowDesc.Multiline = True
        Me.txtRowDesc.Name = "txtRowDesc"
        Me.txtRowDesc.ReadOnly = True
        Me.txtRowDesc.Size = New System.Drawing.Size(410, 27)
        Me.txtRowDesc.TabIndex = 10
        Me.txtRowDesc.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'btnCopyRowDesc
        '
        Me.btnCopyRowDesc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCopyRowDesc.Location = New System.Drawing.Point(422, 20)
        Me.btnCopyRowDesc.Name = "btnCopyRowDesc"
        Me.btnCopyRowDesc.Size = New System.Drawing.Size(26, 27)
        Me.btnCopyRowDesc.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.Custom
        Me.btnCopyRowDesc.TabIndex = 13
        Me.btnCopyRowDesc.ToolTipText = "Copy Row Description to Clipboard"
        '
        'btnCopyRowFilter
        '
        Me.btnCopyRowFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCopyRowFilter.Location = New System.Drawing.Point(422, 74)
        Me.btnCopyRowFilter.Name = "btnCopyRowFilter"
        Me.btnCopyRowFilter.Size = New System.Drawing.Size(26, 27)
        Me.btnCopyRowFilter.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.Custom
        Me.btnCopyRowFilter.TabIndex = 12
        Me.btnCopyRowFilter.ToolTipText = "Copy Row Filter to Clipboard"
        '
        'btnCopySQL
        '
        Me.btnCopySQL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCopySQL.Location = New System.Drawing.Point(6, 157)
        Me.btnCopySQL.Name = "btnCopySQL"
        Me.btnCopySQL.Size = New System.Drawing.Size(113, 27)
        Me.btnCopySQL.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.Custom
        Me.btnCopySQL.TabIndex = 9
        Me.btnCopySQL.Text = "Copy SQL"
        Me.btnCopySQL.ToolTipText = "Copy SQL that was used to load the Details Form record grid to Clipboard"
        '
        'FENSALIXFormFilterDisplay
        '
        Me.ClientSize = New System.Drawing.Size(456, 189)
        Me.Controls.Add(Me.btnCopyRowDesc)
        Me.Controls.Add(Me.btnCopyRowFilter)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtRowDesc)
        Me.Controls.Add(Me.btnCopySQL)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtFilter)
        Me.Name = "FENSALIXFormFilterDisplay"
        Me.Text = "Form Filter Display"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCopySQL As BrivaBex.FENSALIXButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtRowDesc As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents btnCopyRowFilter As EvlaVan.TorbeRel.BrivaBex.FENSALIXButton
    Friend WithEvents btnCopyRowDesc As EvlaVan.TorbeRel.BrivaBex.FENSALIXButton
End Class
