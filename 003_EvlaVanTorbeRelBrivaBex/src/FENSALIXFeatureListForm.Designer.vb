<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FENSALIXFeatureListForm
    Inherits CCCbaseForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.grdFeatures = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.txtCode = New EvlaVan.TorbeRel.BrivaBex.FENSALIXEditBox()
        Me.btnTestKey = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'grdFeatures
        '
        Me.grdFeatures.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdFeatures.BackColor = System.Drawing.Color.Transparent
        Me.grdFeatures.BulkUpdatesCommand.IsEnabled = False
        Me.grdFeatures.BulkUpdatesCommand.IsVisible = False
        Me.grdFeatures.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdFeatures.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdFeatures.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdFeatures.Location = New System.Drawing.Point(7, 7)
        Me.grdFeatures.Name = "grdCategories"
        Me.grdFeatures.NewRecordCommand.DataEntryFormName = ""
        Me.grdFeatures.Size = New System.Drawing.Size(546, 243)
        Me.grdFeatures.SizeColumnstoFitGrid = True
        Me.grdFeatures.TabIndex = 0
        Me.grdFeatures.ViewDetailsCommand.DataEntryFormName = ""
        Me.grdFeatures.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdFeatures.ViewSettingsCommand.AllowConditionalFormatting = False
        Me.grdFeatures.ViewSettingsCommand.AllowFiltering = False
        Me.grdFeatures.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdFeatures.ViewSettingsCommand.AllowSettingsRestoreDefault = False
        Me.grdFeatures.ViewSettingsCommand.AllowSorting = False
        Me.grdFeatures.ViewSettingsCommand.IsEnabled = False
        Me.grdFeatures.ViewSettingsCommand.IsVisible = False
        '
        'txtCode
        '
        Me.txtCode.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtCode.Location = New System.Drawing.Point(46, 261)
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Size = New System.Drawing.Size(139, 21)
        Me.txtCode.TabIndex = 1
        '
        'btnTestKey
        '
        Me.btnTestKey.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnTestKey.Location = New System.Drawing.Point(191, 258)
        Me.btnTestKey.MaximumSize = New System.Drawing.Size(9999, 26)
        Me.btnTestKey.MinimumSize = New System.Drawing.Size(0, 26)
        Me.btnTestKey.Name = "btnTestKey"
        Me.btnTestKey.Size = New System.Drawing.Size(84, 26)
        Me.btnTestKey.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.SmallCustomWidth
        Me.btnTestKey.TabIndex = 3
        Me.btnTestKey.Text = "Validate Key"
        Me.btnTestKey.ToolTipText = "Load record from the database using the code and check the key is valid"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 264)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Code"
        '
        'FENSALIXFeatureListForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(559, 294)
        Me.ContextType = EvlaVan.TorbeRel.BrivaBex.ContextType.IgnoreMeImNotHere
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnTestKey)
        Me.Controls.Add(Me.txtCode)
        Me.Controls.Add(Me.grdFeatures)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FENSALIXFeatureListForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Features"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents grdFeatures As FENSALIXWinDataGrid
    Friend WithEvents txtCode As FENSALIXEditBox
    Friend WithEvents btnTestKey As FENSALIXButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
