<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXDataSourceManagerWizardStep_ConfigureColumns
    Inherits FENSALIXBaseWizardStep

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
        Me.components = New System.ComponentModel.Container()
        Me.grdColumns = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.SuspendLayout
        '
        'grdColumns
        '
        Me.grdColumns.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom)  _
            Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.grdColumns.BackColor = System.Drawing.Color.Transparent
        Me.grdColumns.BulkUpdatesCommand.IsVisible = false
        Me.grdColumns.DisplayDataSourceOptionsCommand.IsEnabled = false
        Me.grdColumns.DisplayDataSourceOptionsCommand.IsVisible = false
        Me.grdColumns.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.grdColumns.Location = New System.Drawing.Point(9, 7)
        Me.grdColumns.Name = "grdColumns"
        Me.grdColumns.NewRecordCommand.DataEntryFormName = "FENSALIXDataSourceManagerColumnDetails"
        Me.grdColumns.Size = New System.Drawing.Size(683, 416)
        Me.grdColumns.SizeColumnstoFitGrid = true
        Me.grdColumns.TabIndex = 1
        Me.grdColumns.ViewDetailsCommand.DataEntryFormName = "FENSALIXDataSourceManagerColumnDetails"
        Me.grdColumns.ViewSettingsCommand.AllowChangeColumns = false
        Me.grdColumns.ViewSettingsCommand.AllowFiltering = false
        Me.grdColumns.ViewSettingsCommand.AllowSavingLoadingViews = false
        Me.grdColumns.ViewSettingsCommand.AllowSettingsRestoreDefault = false
        Me.grdColumns.ViewSettingsCommand.IsEnabled = false
        Me.grdColumns.ViewSettingsCommand.IsVisible = false
        '
        'FENSALIXDataSourceManagerWizardStep_ConfigureColumns
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.grdColumns)
        Me.Name = "FENSALIXDataSourceManagerWizardStep_ConfigureColumns"
        Me.StepDescription = "Change any attributes of any of the columns in your data source here, for exampl"& _ 
    "e lookups. Also you can add other columns such as expression columns here."
        Me.StepName = "Configure Columns"
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents grdColumns As FENSALIXWinDataGrid
End Class
