<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXSpellCheckButton
	Inherits System.Windows.Forms.UserControl

	'UserControl overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		Try
			If disposing Then
				If Not (components Is Nothing) Then
					components.Dispose()
				End If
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
		Me.btnSpellCheck = New FENSALIXButton
		Me.SuspendLayout()
		'
		'btnSpellCheck
		'
		Me.btnSpellCheck.Location = New System.Drawing.Point(0, 0)
		Me.btnSpellCheck.Name = "btnSpellCheck"
		Me.btnSpellCheck.Size = New System.Drawing.Size(24, 21)
		Me.btnSpellCheck.StandardButtonSize = StandardButtonSize.Custom
		Me.btnSpellCheck.TabIndex = 0
		Me.btnSpellCheck.ToolTipText = "Spell check"
		'
		'FENSALIXSpellCheckButton
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.Controls.Add(Me.btnSpellCheck)
		Me.Name = "FENSALIXSpellCheckButton"
		Me.Size = New System.Drawing.Size(24, 21)
		Me.ResumeLayout(False)

	End Sub

	Friend WithEvents btnSpellCheck As FENSALIXButton

End Class
