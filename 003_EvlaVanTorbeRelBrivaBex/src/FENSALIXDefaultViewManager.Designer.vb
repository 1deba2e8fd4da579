<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXDefaultViewManager
    Inherits CCCbaseForm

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
        Me.grdDefaultViews = New FENSALIXWinDataGrid()
        Me.SuspendLayout()
        '
        'grdDefaultViews
        '
        Me.grdDefaultViews.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdDefaultViews.BackColor = System.Drawing.Color.Transparent
        Me.grdDefaultViews.Location = New System.Drawing.Point(6, 6)
        Me.grdDefaultViews.Name = "grdDefaultViews"
        Me.grdDefaultViews.Size = New System.Drawing.Size(648, 389)
        Me.grdDefaultViews.TabIndex = 0
        '
        'FENSALIXDefaultViewManager
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(660, 401)
        Me.Controls.Add(Me.grdDefaultViews)
        Me.MaximiseWhenOpening = False
        Me.Name = "FENSALIXDefaultViewManager"
        Me.Text = "Default View Manager"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grdDefaultViews As FENSALIXWinDataGrid
End Class
