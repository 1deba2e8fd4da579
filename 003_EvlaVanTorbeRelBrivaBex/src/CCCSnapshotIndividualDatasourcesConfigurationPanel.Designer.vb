<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCSnapshotIndividualDatasourcesConfigurationPanel
    Inherits CCCbaseActionConfigurationPanel(Of EvlaVan.TorbeRel.VallaDor.FENSALIXSnapshotIndividualDatasourcesActionData)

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
        Me.lblDataSource = New System.Windows.Forms.Label
        Me.cboDataSourceID = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnComboSearchable
        Me.SuspendLayout()
        '
        'cboDataSourceID
        '
        Me.cboDataSourceID.AcceptsReturn = True
        Me.cboDataSourceID.AcceptsTab = True
        Me.cboDataSourceID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDataSourceID.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.Ellipsis
        Me.cboDataSourceID.Location = New System.Drawing.Point(80, 0)
        Me.cboDataSourceID.Name = "cboDataSourceID"
        Me.cboDataSourceID.Size = New System.Drawing.Size(10, 21)
        Me.cboDataSourceID.TabIndex = 1
        '
        'lblDataSource
        '
        Me.lblDataSource.Location = New System.Drawing.Point(0, 0)
        Me.lblDataSource.Name = "lblDataSource"
        Me.lblDataSource.Size = New System.Drawing.Size(201, 20)
        Me.lblDataSource.TabIndex = 0
        Me.lblDataSource.Text = "Datasource: "
        Me.lblDataSource.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CCCSnapshotIndividualDatasourcesConfigurationPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cboDataSourceID)
        Me.Controls.Add(Me.lblDataSource)
        Me.Name = "CCCSnapshotDatasourcesConfigurationPanel"
        Me.Size = New System.Drawing.Size(406, 160)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cboDataSourceID As CCCMultiColumnComboSearchable
    Friend WithEvents lblDataSource As System.Windows.Forms.Label
End Class
