<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXCriteriaFormForSnapshotID
    Inherits Global.EvlaVan.TorbeRel.BrivaBex.CCCbaseCriteriaForm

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
        Dim ControlExtensionProperites1 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites2 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites3 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Me.grdSelectedItems = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.lblItemsSelected = New System.Windows.Forms.Label()
        Me.lblError = New System.Windows.Forms.Label()
        Me.pnlSnapshot = New System.Windows.Forms.Panel()
        Me.optCustom = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.cmbPeriodType = New Janus.Windows.EditControls.UIComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtNumber = New EvlaVan.TorbeRel.BrivaBex.FENSALIXNumericEditBox()
        Me.optPeriod = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optMostRecent = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.pnlSnapshot.SuspendLayout()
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
        Me.grdSelectedItems.Location = New System.Drawing.Point(3, 116)
        Me.grdSelectedItems.Name = "grdSelectedItems"
        Me.grdSelectedItems.NewRecordCommand.IsVisible = False
        Me.grdSelectedItems.ShowButtonsPanel = False
        Me.grdSelectedItems.Size = New System.Drawing.Size(471, 319)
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
        'lblItemsSelected
        '
        Me.lblItemsSelected.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblItemsSelected.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lblItemsSelected.Location = New System.Drawing.Point(369, 435)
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
        'pnlSnapshot
        '
        Me.pnlSnapshot.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlSnapshot.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSnapshot.Controls.Add(Me.lblItemsSelected)
        Me.pnlSnapshot.Controls.Add(Me.grdSelectedItems)
        Me.pnlSnapshot.Controls.Add(Me.optCustom)
        Me.pnlSnapshot.Controls.Add(Me.cmbPeriodType)
        Me.pnlSnapshot.Controls.Add(Me.Label2)
        Me.pnlSnapshot.Controls.Add(Me.Label1)
        Me.pnlSnapshot.Controls.Add(Me.txtNumber)
        Me.pnlSnapshot.Controls.Add(Me.optPeriod)
        Me.pnlSnapshot.Controls.Add(Me.optMostRecent)
        Me.pnlSnapshot.Location = New System.Drawing.Point(3, 3)
        Me.pnlSnapshot.Name = "pnlSnapshot"
        Me.pnlSnapshot.Size = New System.Drawing.Size(478, 456)
        Me.pnlSnapshot.TabIndex = 1008
        '
        'optCustom
        '
        Me.optCustom.Location = New System.Drawing.Point(7, 90)
        Me.optCustom.Name = "optCustom"
        Me.optCustom.Size = New System.Drawing.Size(162, 23)
        Me.optCustom.TabIndex = 16
        Me.optCustom.Tag = ControlExtensionProperites1
        Me.optCustom.Text = "Custom (Select from list) :"
        '
        'cmbPeriodType
        '
        Me.cmbPeriodType.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbPeriodType.Location = New System.Drawing.Point(121, 67)
        Me.cmbPeriodType.Name = "cmbPeriodType"
        Me.cmbPeriodType.Size = New System.Drawing.Size(75, 21)
        Me.cmbPeriodType.TabIndex = 15
        Me.cmbPeriodType.Text = "UiComboBox1"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(41, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 13)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Period Type : "
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(61, 46)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 13)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Number : "
        '
        'txtNumber
        '
        Me.txtNumber.Location = New System.Drawing.Point(121, 42)
        Me.txtNumber.MaxValue = Nothing
        Me.txtNumber.MinValue = Nothing
        Me.txtNumber.Name = "txtNumber"
        Me.txtNumber.Size = New System.Drawing.Size(75, 21)
        Me.txtNumber.TabIndex = 12
        Me.txtNumber.Text = "0"
        Me.txtNumber.Value = 0
        Me.txtNumber.ValueType = CType(9, Janus.Windows.GridEX.NumericEditValueType)
        '
        'optPeriod
        '
        Me.optPeriod.Location = New System.Drawing.Point(7, 21)
        Me.optPeriod.Name = "optPeriod"
        Me.optPeriod.Size = New System.Drawing.Size(75, 23)
        Me.optPeriod.TabIndex = 2
        Me.optPeriod.Tag = ControlExtensionProperites2
        Me.optPeriod.Text = "Period"
        '
        'optMostRecent
        '
        Me.optMostRecent.Checked = True
        Me.optMostRecent.Location = New System.Drawing.Point(7, 2)
        Me.optMostRecent.Name = "optMostRecent"
        Me.optMostRecent.Size = New System.Drawing.Size(162, 23)
        Me.optMostRecent.TabIndex = 1
        Me.optMostRecent.TabStop = True
        Me.optMostRecent.Tag = ControlExtensionProperites3
        Me.optMostRecent.Text = "Most Recent Snapshot"
        '
        'FENSALIXCriteriaFormForSnapshotID
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(484, 500)
        Me.Controls.Add(Me.pnlSnapshot)
        Me.Controls.Add(Me.lblError)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MaximiseWhenOpening = False
        Me.MinimumSize = New System.Drawing.Size(500, 300)
        Me.Name = "FENSALIXCriteriaFormForSnapshotID"
        Me.Controls.SetChildIndex(Me.btnClear, 0)
        Me.Controls.SetChildIndex(Me.lblError, 0)
        Me.Controls.SetChildIndex(Me.pnlSnapshot, 0)
        Me.pnlSnapshot.ResumeLayout(False)
        Me.pnlSnapshot.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents grdSelectedItems As FENSALIXWinDataGrid
    Friend WithEvents lblItemsSelected As System.Windows.Forms.Label
    Friend WithEvents lblError As System.Windows.Forms.Label
    Friend WithEvents pnlSnapshot As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtNumber As FENSALIXNumericEditBox
    Public WithEvents optPeriod As FENSALIXRadioButton
    Public WithEvents optMostRecent As FENSALIXRadioButton
    Friend WithEvents cmbPeriodType As Janus.Windows.EditControls.UIComboBox
    Public WithEvents optCustom As FENSALIXRadioButton
End Class
