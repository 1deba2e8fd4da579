<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXCriteriaFormForLists
    Inherits EvlaVan.TorbeRel.BrivaBex.CCCbaseCriteriaForm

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
        Me.grdSelectedItems = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.grpShowData = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.optNotSelected = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optSelected = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.lblItemsSelected = New System.Windows.Forms.Label()
        Me.lblError = New System.Windows.Forms.Label()
        CType(Me.grpShowData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpShowData.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(5, 462)
        '
        'grdSelectedItems
        '
        Me.grdSelectedItems.AllowDefaultViews = EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions.True
        Me.grdSelectedItems.AllowEdit = False
        Me.grdSelectedItems.AllowListDragDrop = False
        Me.grdSelectedItems.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdSelectedItems.BackColor = System.Drawing.Color.Transparent
        Me.grdSelectedItems.BulkUpdatesCommand.IsVisible = False
        Me.grdSelectedItems.DeleteCommand.IsVisible = False
        Me.grdSelectedItems.DisableSettingOfCategories = True
        Me.grdSelectedItems.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdSelectedItems.ExportToExcelCommand.IsVisible = False
        Me.grdSelectedItems.Location = New System.Drawing.Point(6, 6)
        Me.grdSelectedItems.Name = "grdSelectedItems"
        Me.grdSelectedItems.NewRecordCommand.IsVisible = False
        Me.grdSelectedItems.ShowButtonsPanel = False
        Me.grdSelectedItems.Size = New System.Drawing.Size(472, 367)
        Me.grdSelectedItems.SizeColumnstoFitGrid = True
        Me.grdSelectedItems.TabIndex = 0
        Me.grdSelectedItems.UseRecentItems = False
        Me.grdSelectedItems.ViewDetailsCommand.IsVisible = False
        Me.grdSelectedItems.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdSelectedItems.ViewSettingsCommand.AllowConditionalFormatting = False
        Me.grdSelectedItems.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdSelectedItems.ViewSettingsCommand.AllowSettingsRestoreDefault = False
        Me.grdSelectedItems.ViewSettingsCommand.AllowSorting = False
        Me.grdSelectedItems.ViewSettingsCommand.IsVisible = False
        Me.grdSelectedItems.ViewSettingsCommand.SelectingViewsIsEnabled = False
        '
        'grpShowData
        '
        Me.grpShowData.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grpShowData.BindableValue = Nothing
        Me.grpShowData.Controls.Add(Me.optNotSelected)
        Me.grpShowData.Controls.Add(Me.optSelected)
        Me.grpShowData.Location = New System.Drawing.Point(5, 375)
        Me.grpShowData.Name = "grpShowData"
        Me.grpShowData.Size = New System.Drawing.Size(286, 36)
        Me.grpShowData.TabIndex = 1001
        Me.grpShowData.Text = "Show data"
        '
        'optNotSelected
        '
        Me.optNotSelected.Location = New System.Drawing.Point(141, 12)
        Me.optNotSelected.Name = "optNotSelected"
        Me.optNotSelected.Size = New System.Drawing.Size(136, 21)
        Me.optNotSelected.TabIndex = 1
        Me.optNotSelected.Text = "NOT in the selected list"
        '
        'optSelected
        '
        Me.optSelected.Checked = True
        Me.optSelected.Location = New System.Drawing.Point(16, 11)
        Me.optSelected.Name = "optSelected"
        Me.optSelected.Size = New System.Drawing.Size(119, 22)
        Me.optSelected.TabIndex = 0
        Me.optSelected.TabStop = True
        Me.optSelected.Text = "In the selected list"
        '
        'lblItemsSelected
        '
        Me.lblItemsSelected.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblItemsSelected.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lblItemsSelected.Location = New System.Drawing.Point(369, 389)
        Me.lblItemsSelected.Name = "lblItemsSelected"
        Me.lblItemsSelected.Size = New System.Drawing.Size(109, 18)
        Me.lblItemsSelected.TabIndex = 1002
        Me.lblItemsSelected.Text = "0 Items selected"
        Me.lblItemsSelected.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblError
        '
        Me.lblError.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblError.AutoEllipsis = True
        Me.lblError.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblError.ForeColor = System.Drawing.Color.Red
        Me.lblError.Location = New System.Drawing.Point(6, 6)
        Me.lblError.Name = "lblError"
        Me.lblError.Size = New System.Drawing.Size(472, 178)
        Me.lblError.TabIndex = 1005
        Me.lblError.Text = "Label1"
        '
        'FENSALIXCriteriaFormForLists
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(484, 500)
        Me.Controls.Add(Me.lblError)
        Me.Controls.Add(Me.lblItemsSelected)
        Me.Controls.Add(Me.grpShowData)
        Me.Controls.Add(Me.grdSelectedItems)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MaximiseWhenOpening = False
        Me.MinimumSize = New System.Drawing.Size(500, 300)
        Me.Name = "FENSALIXCriteriaFormForLists"
        Me.Controls.SetChildIndex(Me.btnClear, 0)
        Me.Controls.SetChildIndex(Me.grdSelectedItems, 0)
        Me.Controls.SetChildIndex(Me.grpShowData, 0)
        Me.Controls.SetChildIndex(Me.lblItemsSelected, 0)
        Me.Controls.SetChildIndex(Me.lblError, 0)
        CType(Me.grpShowData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpShowData.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents grdSelectedItems As FENSALIXWinDataGrid
    Public WithEvents grpShowData As FENSALIXGroupBox
    Public WithEvents optNotSelected As FENSALIXRadioButton
    Public WithEvents optSelected As FENSALIXRadioButton
    Friend WithEvents lblItemsSelected As System.Windows.Forms.Label
    Friend WithEvents lblError As System.Windows.Forms.Label
End Class
