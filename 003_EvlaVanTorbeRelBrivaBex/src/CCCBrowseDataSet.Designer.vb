<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCBrowseDataSet
    Inherits BrivaBex.CCCbaseForm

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
        Me.cboSelectTable = New Janus.Windows.EditControls.UIComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CccWinDataGrid1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.btnReValidateData = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.SuspendLayout()
        '
        'cboSelectTable
        '
        Me.cboSelectTable.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboSelectTable.Location = New System.Drawing.Point(61, 6)
        Me.cboSelectTable.Name = "cboSelectTable"
        Me.cboSelectTable.Size = New System.Drawing.Size(256, 21)
        Me.cboSelectTable.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(5, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 16)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Data:"
        '
        'CccWinDataGrid1
        '
        Me.CccWinDataGrid1.AllowDefaultViews = EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions.False
        Me.CccWinDataGrid1.AllowEdit = False
        Me.CccWinDataGrid1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CccWinDataGrid1.BackColor = System.Drawing.Color.Transparent
        Me.CccWinDataGrid1.BulkUpdatesCommand.IsVisible = False
        Me.CccWinDataGrid1.DeleteCommand.IsVisible = False
        Me.CccWinDataGrid1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CccWinDataGrid1.Location = New System.Drawing.Point(6, 33)
        Me.CccWinDataGrid1.Name = "CccWinDataGrid1"
        Me.CccWinDataGrid1.NewRecordCommand.IsVisible = False
        Me.CccWinDataGrid1.Size = New System.Drawing.Size(766, 398)
        Me.CccWinDataGrid1.TabIndex = 4
        Me.CccWinDataGrid1.ViewDetailsCommand.IsVisible = False
        '
        'btnReValidateData
        '
        Me.btnReValidateData.Location = New System.Drawing.Point(367, 396)
        Me.btnReValidateData.Name = "btnReValidateData"
        Me.btnReValidateData.Size = New System.Drawing.Size(96, 32)
        Me.btnReValidateData.TabIndex = 5
        Me.btnReValidateData.Text = "Re-Validate"
        Me.btnReValidateData.ToolTipText = "Re-runs the validation procedure to check that there are no errors remaining"
        '
        'CCCBrowseDataSet
        '
        Me.AllowFeatureUsageLogging = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(778, 437)
        Me.Controls.Add(Me.btnReValidateData)
        Me.Controls.Add(Me.CccWinDataGrid1)
        Me.Controls.Add(Me.cboSelectTable)
        Me.Controls.Add(Me.Label1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CCCBrowseDataSet"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.Text = "Browse Data"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cboSelectTable As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CccWinDataGrid1 As EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid
    Friend WithEvents btnReValidateData As EvlaVan.TorbeRel.BrivaBex.FENSALIXButton
End Class
