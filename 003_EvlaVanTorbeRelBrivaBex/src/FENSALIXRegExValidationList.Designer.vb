<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXRegExValidationList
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
        Me.grdRegExValidationRules = New BrivaBex.FENSALIXWinDataGrid()
        Me.SuspendLayout()
        '
        'grdRegExValidationRules
        '
        Me.grdRegExValidationRules.AllowEdit = False
        Me.grdRegExValidationRules.AllowFindPanel = False
        Me.grdRegExValidationRules.AllowListDragDrop = False
        Me.grdRegExValidationRules.AllowMultiSelect = False
        Me.grdRegExValidationRules.AllowSearchPanel = False
        Me.grdRegExValidationRules.AllowSelectAll = False
        Me.grdRegExValidationRules.AllowUserToShowOrHideFindPanel = False
        Me.grdRegExValidationRules.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdRegExValidationRules.BackColor = System.Drawing.Color.Transparent
        Me.grdRegExValidationRules.BulkUpdatesCommand.IsEnabled = False
        Me.grdRegExValidationRules.BulkUpdatesCommand.IsVisible = False
        Me.grdRegExValidationRules.DeleteCommand.IsEnabled = False
        Me.grdRegExValidationRules.DeleteCommand.IsVisible = False
        Me.grdRegExValidationRules.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdRegExValidationRules.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdRegExValidationRules.ExportToExcelCommand.IsEnabled = False
        Me.grdRegExValidationRules.ExportToExcelCommand.IsVisible = False
        Me.grdRegExValidationRules.Location = New System.Drawing.Point(0, 0)
        Me.grdRegExValidationRules.Name = "grdRegExValidationRules"
        Me.grdRegExValidationRules.Size = New System.Drawing.Size(914, 428)
        Me.grdRegExValidationRules.SizeColumnstoFitGrid = True
        Me.grdRegExValidationRules.TabIndex = 0
        Me.grdRegExValidationRules.ViewDetailsCommand.DataEntryFormName = ""
        Me.grdRegExValidationRules.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdRegExValidationRules.ViewSettingsCommand.AllowConditionalFormatting = False
        Me.grdRegExValidationRules.ViewSettingsCommand.AllowFiltering = False
        Me.grdRegExValidationRules.ViewSettingsCommand.AllowLinkedDataSourceColumns = False
        Me.grdRegExValidationRules.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdRegExValidationRules.ViewSettingsCommand.AllowSettingsRestoreDefault = False
        Me.grdRegExValidationRules.ViewSettingsCommand.AllowSorting = False
        Me.grdRegExValidationRules.ViewSettingsCommand.IsEnabled = False
        Me.grdRegExValidationRules.ViewSettingsCommand.IsVisible = False
        Me.grdRegExValidationRules.ViewSettingsCommand.SelectingViewsIsEnabled = False
        '
        'FENSALIXRegExValidationList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grdRegExValidationRules)
        Me.Name = "FENSALIXRegExValidationList"
        Me.Size = New System.Drawing.Size(914, 428)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grdRegExValidationRules As BrivaBex.FENSALIXWinDataGrid

End Class
