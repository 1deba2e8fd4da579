<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXRequiredFieldIcon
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
        Me.components = New System.ComponentModel.Container()
        Dim SuperTipSettings1 As Janus.Windows.Common.SuperTipSettings = New Janus.Windows.Common.SuperTipSettings()
        Me.lbl = New System.Windows.Forms.Label()
        Me.JanusSuperTip1 = New Janus.Windows.Common.JanusSuperTip(Me.components)
        Me.SuspendLayout()
        '
        'lbl
        '
        Me.lbl.Location = New System.Drawing.Point(0, 0)
        Me.lbl.Margin = New System.Windows.Forms.Padding(0)
        Me.lbl.MaximumSize = New System.Drawing.Size(10, 10)
        Me.lbl.MinimumSize = New System.Drawing.Size(10, 10)
        Me.lbl.Name = "lbl"
        Me.lbl.Size = New System.Drawing.Size(10, 10)
        SuperTipSettings1.ImageListProvider = Nothing
        SuperTipSettings1.Text = "Required field"
        Me.JanusSuperTip1.SetSuperTip(Me.lbl, SuperTipSettings1)
        Me.lbl.TabIndex = 1
        '
        'JanusSuperTip1
        '
        Me.JanusSuperTip1.AutoPopDelay = 200000
        Me.JanusSuperTip1.ImageList = Nothing
        Me.JanusSuperTip1.OfficeColorScheme = Janus.Windows.Common.OfficeColorScheme.DarkGray
        Me.JanusSuperTip1.ShowAlways = True
        '
        'FENSALIXRequiredFieldIcon
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lbl)
        Me.MaximumSize = New System.Drawing.Size(10, 10)
        Me.MinimumSize = New System.Drawing.Size(10, 10)
        Me.Name = "FENSALIXRequiredFieldIcon"
        Me.Size = New System.Drawing.Size(10, 10)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbl As System.Windows.Forms.Label
    Friend WithEvents JanusSuperTip1 As Janus.Windows.Common.JanusSuperTip

End Class
