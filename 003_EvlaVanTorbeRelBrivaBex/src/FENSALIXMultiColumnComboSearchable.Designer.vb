Partial Class FENSALIXMultiColumnComboSearchable

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    Friend WithEvents DataLoadTimer As System.Windows.Forms.Timer
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.DataLoadTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'FENSALIXMultiColumnComboSearchable
        '
        Me.AcceptsReturn = True
        Me.AcceptsTab = True
        Me.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.Ellipsis
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
