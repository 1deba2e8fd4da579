<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CCCIndicatorSelectionPanel
    Inherits CCCbaseUserControl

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
        Dim ControlExtensionProperites1 As ControlExtensionProperites = New ControlExtensionProperites()
        Me.grdIcons = New CCCWinDataGrid()
        Me.btnDefaultIconSets = New CCCCommandButton()
        Me.CccIndicatorIconPreview1 = New CCCIndicatorIconPreview()
        Me.SuspendLayout()
        '
        'grdIcons
        '
        Me.grdIcons.AllowEdit = False
        Me.grdIcons.AllowFindPanel = False
        Me.grdIcons.AllowListDragDrop = False
        Me.grdIcons.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdIcons.BackColor = System.Drawing.Color.Transparent
        Me.grdIcons.BulkUpdatesCommand.IsEnabled = False
        Me.grdIcons.BulkUpdatesCommand.IsVisible = False
        Me.grdIcons.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdIcons.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdIcons.ExportToExcelCommand.IsEnabled = False
        Me.grdIcons.ExportToExcelCommand.IsVisible = False
        Me.grdIcons.Location = New System.Drawing.Point(3, 3)
        Me.grdIcons.Name = "grdIcons"
        Me.grdIcons.NewRecordCommand.DataEntryFormName = "CCCIndicatorSelectionDetailsForm"
        Me.grdIcons.Size = New System.Drawing.Size(757, 229)
        Me.grdIcons.SizeColumnstoFitGrid = True
        Me.grdIcons.TabIndex = 2
        Me.grdIcons.ViewDetailsCommand.DataEntryFormName = "CCCIndicatorSelectionDetailsForm"
        Me.grdIcons.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdIcons.ViewSettingsCommand.AllowConditionalFormatting = False
        Me.grdIcons.ViewSettingsCommand.AllowFiltering = False
        Me.grdIcons.ViewSettingsCommand.AllowLinkedDataSourceColumns = False
        Me.grdIcons.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdIcons.ViewSettingsCommand.AllowSettingsRestoreDefault = False
        Me.grdIcons.ViewSettingsCommand.AllowSorting = False
        Me.grdIcons.ViewSettingsCommand.IsEnabled = False
        Me.grdIcons.ViewSettingsCommand.IsVisible = False
        Me.grdIcons.ViewSettingsCommand.SelectingViewsIsEnabled = False
        '
        'btnDefaultIconSets
        '
        Me.btnDefaultIconSets.Location = New System.Drawing.Point(233, 200)
        Me.btnDefaultIconSets.Name = "btnDefaultIconSets"
        Me.btnDefaultIconSets.Size = New System.Drawing.Size(96, 32)
        Me.btnDefaultIconSets.TabIndex = 3
        Me.btnDefaultIconSets.Tag = ControlExtensionProperites1
        Me.btnDefaultIconSets.Text = ""
        '
        'CccIndicatorIconPreview1
        '
        Me.CccIndicatorIconPreview1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CccIndicatorIconPreview1.CaptionWhenNoIndicatorIconsToPreview = "No indicator icons are defined"
        Me.CccIndicatorIconPreview1.Location = New System.Drawing.Point(3, 238)
        Me.CccIndicatorIconPreview1.Name = "CccIndicatorIconPreview1"
        Me.CccIndicatorIconPreview1.Size = New System.Drawing.Size(754, 158)
        Me.CccIndicatorIconPreview1.TabIndex = 4
        '
        'CCCIndicatorSelectionPanel
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.CccIndicatorIconPreview1)
        Me.Controls.Add(Me.btnDefaultIconSets)
        Me.Controls.Add(Me.grdIcons)
        Me.Name = "CCCIndicatorSelectionPanel"
        Me.Size = New System.Drawing.Size(760, 399)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grdIcons As CCCWinDataGrid
    Friend WithEvents btnDefaultIconSets As CCCCommandButton
    Friend WithEvents CccIndicatorIconPreview1 As CCCIndicatorIconPreview

End Class
