<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXFileViewMode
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
        Me.cboView = New Janus.Windows.EditControls.UIComboBox
        Me.lblView = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'cboView
        '
        Me.cboView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboView.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboView.Location = New System.Drawing.Point(64, 5)
        Me.cboView.Name = "cboView"
        Me.cboView.Size = New System.Drawing.Size(233, 20)
        Me.cboView.TabIndex = 10
        '
        'lblView
        '
        Me.lblView.AutoSize = True
        Me.lblView.Location = New System.Drawing.Point(3, 7)
        Me.lblView.Name = "lblView"
        Me.lblView.Size = New System.Drawing.Size(33, 13)
        Me.lblView.TabIndex = 9
        Me.lblView.Text = "View:"
        '
        'FENSALIXFileViewMode
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.cboView)
        Me.Controls.Add(Me.lblView)
        Me.Name = "FENSALIXFileViewMode"
        Me.Size = New System.Drawing.Size(300, 32)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboView As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents lblView As System.Windows.Forms.Label

End Class
