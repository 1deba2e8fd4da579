<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXSearchList
    Inherits EvlaVan.TorbeRel.BrivaBex.CCCbaseSystemUserControl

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
        Me.FensalixWinDataGrid1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.UiButton1 = New Janus.Windows.EditControls.UIButton()
        Me.SuspendLayout()
        '
        'FensalixWinDataGrid1
        '
        Me.FensalixWinDataGrid1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FensalixWinDataGrid1.BackColor = System.Drawing.Color.Transparent
        Me.FensalixWinDataGrid1.BulkUpdatesCommand.IsVisible = False
        Me.FensalixWinDataGrid1.DeleteCommand.IsVisible = False
        Me.FensalixWinDataGrid1.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.FensalixWinDataGrid1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FensalixWinDataGrid1.Location = New System.Drawing.Point(0, 34)
        Me.FensalixWinDataGrid1.Name = "FensalixWinDataGrid1"
        Me.FensalixWinDataGrid1.NewRecordCommand.IsVisible = False
        Me.FensalixWinDataGrid1.ShowButtonsPanel = False
        Me.FensalixWinDataGrid1.Size = New System.Drawing.Size(329, 355)
        Me.FensalixWinDataGrid1.TabIndex = 0
        Me.FensalixWinDataGrid1.ViewDetailsCommand.IsVisible = False
        Me.FensalixWinDataGrid1.ViewSettingsCommand.AllowFiltering = False
        Me.FensalixWinDataGrid1.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.FensalixWinDataGrid1.ViewSettingsCommand.AllowSettingsRestoreDefault = False
        Me.FensalixWinDataGrid1.ViewSettingsCommand.IsVisible = False
        '
        'UiButton1
        '
        Me.UiButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiButton1.Location = New System.Drawing.Point(254, 0)
        Me.UiButton1.Name = "UiButton1"
        Me.UiButton1.Size = New System.Drawing.Size(75, 32)
        Me.UiButton1.TabIndex = 1
        Me.UiButton1.Text = "Search"
        Me.UiButton1.ToolTipText = "Search now"
        '
        'FENSALIXSearchList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.UiButton1)
        Me.Controls.Add(Me.FensalixWinDataGrid1)
        Me.Name = "FENSALIXSearchList"
        Me.Size = New System.Drawing.Size(329, 389)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FensalixWinDataGrid1 As EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid
    Friend WithEvents UiButton1 As Janus.Windows.EditControls.UIButton

End Class
