<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXDataViewInfo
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
        Me.FensalixTooltipSelectedViewInfo = New FENSALIXTooltip()
        Me.SuspendLayout()
        '
        'FensalixTooltipSelectedViewInfo
        '
        Me.FensalixTooltipSelectedViewInfo.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.FensalixTooltipSelectedViewInfo.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTooltipSelectedViewInfo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FensalixTooltipSelectedViewInfo.Location = New System.Drawing.Point(11, 7)
        Me.FensalixTooltipSelectedViewInfo.MaximumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipSelectedViewInfo.MinimumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipSelectedViewInfo.Name = "FensalixTooltipSelectedViewInfo"
        Me.FensalixTooltipSelectedViewInfo.Size = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipSelectedViewInfo.TabIndex = 27
        Me.FensalixTooltipSelectedViewInfo.Tooltip = "Lists what other parts of the system are using this saved Data View."
        '
        'FENSALIXDataViewInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.FensalixTooltipSelectedViewInfo)
        Me.Name = "FENSALIXDataViewInfo"
        Me.Size = New System.Drawing.Size(40, 32)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents FensalixTooltipSelectedViewInfo As FENSALIXTooltip

End Class
