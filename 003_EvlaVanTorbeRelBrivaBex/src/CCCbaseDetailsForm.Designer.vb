<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CCCbaseDetailsForm
    Inherits CCCbaseForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.DetailsToolbar = New EvlaVan.TorbeRel.BrivaBex.FENSALIXDetailsToolbar()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.BackColor = System.Drawing.Color.Transparent
        Me.DetailsToolbar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.DetailsToolbar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 392)
        Me.DetailsToolbar.MaximumSize = New System.Drawing.Size(4000, 38)
        Me.DetailsToolbar.MinimumSize = New System.Drawing.Size(302, 38)
        Me.DetailsToolbar.Name = "DetailsToolbar"
        Me.DetailsToolbar.Padding = New System.Windows.Forms.Padding(1)
        Me.DetailsToolbar.Size = New System.Drawing.Size(645, 38)
        Me.DetailsToolbar.TabIndex = 1000
        '
        'CCCbaseDetailsForm
        '
        Me.AllowDrop = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(651, 433)
        Me.Controls.Add(Me.DetailsToolbar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(350, 200)
        Me.Name = "CCCbaseDetailsForm"
        Me.Text = "Details Form"
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents DetailsToolbar As EvlaVan.TorbeRel.BrivaBex.FENSALIXDetailsToolbar

End Class
