<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCReactivateModuleForm
	Inherits CCCbaseDialogFormWithButtons

    'Form overrides dispose to clean up the component list.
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
        Me.lblCode = New System.Windows.Forms.Label()
        Me.txtReactivate = New System.Windows.Forms.TextBox()
        Me.lblReactivateScreen = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblCode
        '
        Me.lblCode.AutoSize = True
        Me.lblCode.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCode.Location = New System.Drawing.Point(6, 59)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Size = New System.Drawing.Size(36, 13)
        Me.lblCode.TabIndex = 1002
        Me.lblCode.Text = "Code:"
        '
        'txtReactivate
        '
        Me.txtReactivate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtReactivate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtReactivate.Location = New System.Drawing.Point(44, 56)
        Me.txtReactivate.Name = "txtReactivate"
        Me.txtReactivate.Size = New System.Drawing.Size(257, 21)
        Me.txtReactivate.TabIndex = 1003
        '
        'lblReactivateScreen
        '
        Me.lblReactivateScreen.AutoSize = True
        Me.lblReactivateScreen.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReactivateScreen.Location = New System.Drawing.Point(6, 3)
        Me.lblReactivateScreen.Name = "lblReactivateScreen"
        Me.lblReactivateScreen.Size = New System.Drawing.Size(221, 26)
        Me.lblReactivateScreen.TabIndex = 1001
        Me.lblReactivateScreen.Text = "Please enter the code provided by Brennox " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "to reactivate the module."
        '
        'CCCReactivateModuleForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(307, 133)
        Me.Controls.Add(Me.lblCode)
        Me.Controls.Add(Me.txtReactivate)
        Me.Controls.Add(Me.lblReactivateScreen)
        Me.Name = "CCCReactivateModuleForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Reactivate Module"
        Me.Controls.SetChildIndex(Me.lblReactivateScreen, 0)
        Me.Controls.SetChildIndex(Me.txtReactivate, 0)
        Me.Controls.SetChildIndex(Me.lblCode, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

	End Sub
	Friend WithEvents lblCode As System.Windows.Forms.Label
	Friend WithEvents txtReactivate As System.Windows.Forms.TextBox
	Friend WithEvents lblReactivateScreen As System.Windows.Forms.Label
End Class
