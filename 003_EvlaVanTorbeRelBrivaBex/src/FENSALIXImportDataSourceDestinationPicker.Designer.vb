<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXImportDataSourceDestinationPicker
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
        Me.cfcDataSourceID = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.lblDataSourceDescription = New System.Windows.Forms.Label()
        Me.txtDataSourceDescription = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.btnBrowse = New Janus.Windows.EditControls.UIButton()
        Me.SuspendLayout()
        '
        'cfcDataSourceID
        '
        Me.cfcDataSourceID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cfcDataSourceID.AutoWidth = False
        Me.cfcDataSourceID.CaptionOverride = "Data Source"
        Me.cfcDataSourceID.ControlTypeOverride = EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType.Combo
        Me.cfcDataSourceID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cfcDataSourceID.LabelWidth = 117
        Me.cfcDataSourceID.Location = New System.Drawing.Point(10, 12)
        Me.cfcDataSourceID.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.cfcDataSourceID.Name = "cfcDataSourceID"
        Me.cfcDataSourceID.Size = New System.Drawing.Size(416, 21)
        Me.cfcDataSourceID.TabIndex = 7
        '
        'lblDataSourceDescription
        '
        Me.lblDataSourceDescription.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataSourceDescription.Location = New System.Drawing.Point(10, 43)
        Me.lblDataSourceDescription.Name = "lblDataSourceDescription"
        Me.lblDataSourceDescription.Size = New System.Drawing.Size(90, 44)
        Me.lblDataSourceDescription.TabIndex = 9
        Me.lblDataSourceDescription.Text = "Data Source Description:"
        '
        'txtDataSourceDescription
        '
        Me.txtDataSourceDescription.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDataSourceDescription.BackColor = System.Drawing.SystemColors.Control
        Me.txtDataSourceDescription.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataSourceDescription.Location = New System.Drawing.Point(127, 43)
        Me.txtDataSourceDescription.Margin = New System.Windows.Forms.Padding(3, 3, 10, 3)
        Me.txtDataSourceDescription.Multiline = True
        Me.txtDataSourceDescription.Name = "txtDataSourceDescription"
        Me.txtDataSourceDescription.ReadOnly = True
        Me.txtDataSourceDescription.Size = New System.Drawing.Size(393, 51)
        Me.txtDataSourceDescription.TabIndex = 10
        '
        'btnBrowse
        '
        Me.btnBrowse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowse.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowse.Location = New System.Drawing.Point(432, 6)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(88, 32)
        Me.btnBrowse.TabIndex = 8
        Me.btnBrowse.Text = "&Browse Data..."
        Me.btnBrowse.ToolTipText = "Browse Selected Data Source"
        '
        'FENSALIXImportDataSourceDestinationPicker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.cfcDataSourceID)
        Me.Controls.Add(Me.lblDataSourceDescription)
        Me.Controls.Add(Me.txtDataSourceDescription)
        Me.Controls.Add(Me.btnBrowse)
        Me.Name = "FENSALIXImportDataSourceDestinationPicker"
        Me.Size = New System.Drawing.Size(523, 96)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cfcDataSourceID As FENSALIXField
    Friend WithEvents lblDataSourceDescription As System.Windows.Forms.Label
    Friend WithEvents txtDataSourceDescription As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents btnBrowse As Janus.Windows.EditControls.UIButton

End Class
