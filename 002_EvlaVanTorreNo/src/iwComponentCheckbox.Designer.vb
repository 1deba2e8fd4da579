<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class iwComponentCheckbox
    Inherits System.Windows.Forms.UserControl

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
        Me.chkComponent = New EvlaVan.TorreNo.iwCheckBox()
        Me.SuspendLayout()
        '
        'chkComponent
        '
        Me.chkComponent.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkComponent.BackColor = System.Drawing.Color.Transparent
        Me.chkComponent.Checked = True
        Me.chkComponent.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkComponent.FriendlyName = ""
        Me.chkComponent.InstallVar = ""
        Me.chkComponent.Location = New System.Drawing.Point(3, 3)
        Me.chkComponent.Name = "chkComponent"
        Me.chkComponent.Size = New System.Drawing.Size(533, 23)
        Me.chkComponent.TabIndex = 2
        Me.chkComponent.Text = "Install Component"
        '
        'iwComponentCheckbox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.chkComponent)
        Me.Name = "iwComponentCheckbox"
        Me.Size = New System.Drawing.Size(539, 210)
        Me.ResumeLayout(False)

    End Sub
    Protected WithEvents chkComponent As iwCheckBox
End Class
