<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCSnapshotDatasourcesConfigurationPanel
    Inherits CCCbaseActionConfigurationPanel(Of EvlaVan.TorbeRel.VallaDor.FENSALIXSnapshotDatasourcesActionData)

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(disposing As Boolean)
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
        Me.chkOnlySnapshotDatasourcesThatAreInUse = New Janus.Windows.EditControls.UICheckBox
        Me.SuspendLayout()
        '
        'chkOnlySnapshotDatasourcesThatAreInUse
        '
        Me.chkOnlySnapshotDatasourcesThatAreInUse.Location = New System.Drawing.Point(0, 0)
        Me.chkOnlySnapshotDatasourcesThatAreInUse.Name = "chkOnlySnapshotDatasourcesThatAreInUse"
        Me.chkOnlySnapshotDatasourcesThatAreInUse.Size = New System.Drawing.Size(272, 23)
        Me.chkOnlySnapshotDatasourcesThatAreInUse.TabIndex = 0
        Me.chkOnlySnapshotDatasourcesThatAreInUse.Text = "Only Snapshot Data Sources That Are In Use"
        Me.chkOnlySnapshotDatasourcesThatAreInUse.ToolTipText = "If checked then the worker service only snapshots a data source if it is assigned" & _
            " to at least one report or message that is set to use snapshotted data"
        '
        'CCCSnapshotDatasourcesConfigurationPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.chkOnlySnapshotDatasourcesThatAreInUse)
        Me.Name = "CCCSnapshotDatasourcesConfigurationPanel"
        Me.Size = New System.Drawing.Size(406, 160)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkOnlySnapshotDatasourcesThatAreInUse As Janus.Windows.EditControls.UICheckBox
End Class
