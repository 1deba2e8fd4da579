<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<System.ComponentModel.ToolboxItem(False)> _
Partial Class FENSALIXColumnPickField
#Region "Windows Form Designer generated code "
	Inherits CCCbaseSystemUserControl
	'UserControl overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

    Friend WithEvents txtEditBox As Janus.Windows.GridEX.EditControls.EditBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	 Private Sub InitializeComponent()
        Me.txtEditBox = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.SuspendLayout()
        '
        'txtEditBox
        '
        Me.txtEditBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEditBox.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.Ellipsis
        Me.txtEditBox.Location = New System.Drawing.Point(0, 0)
        Me.txtEditBox.Name = "txtEditBox"
        Me.txtEditBox.ReadOnly = True
        Me.txtEditBox.Size = New System.Drawing.Size(112, 21)
        Me.txtEditBox.TabIndex = 0
        Me.txtEditBox.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'FENSALIXColumnPickField
        '
        Me.Controls.Add(Me.txtEditBox)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "FENSALIXColumnPickField"
        Me.Size = New System.Drawing.Size(112, 20)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
