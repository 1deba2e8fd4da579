<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DeveloperSQLQueryForm
    Inherits FENSALIXBaseForm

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
        Dim ControlExtensionProperites1 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Dim ControlExtensionProperites2 As EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites = New EvlaVan.TorbeRel.BrivaBex.ControlExtensionProperites()
        Me.btnExecute = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.optSelectFromTableOrView = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optEnterSQLQuery = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.txtSQL = New System.Windows.Forms.TextBox()
        Me.grdResults = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.cboTables = New EvlaVan.TorbeRel.BrivaBex.FENSALIXComboBox()
        Me.cboDBInfoList = New EvlaVan.TorbeRel.BrivaBex.FENSALIXComboBox()
        Me.lblDBInfo = New System.Windows.Forms.Label()
        Me.pnlLoading = New EvlaVan.TorbeRel.BrivaBex.FENSALIXPanel(Me.components)
        Me.lblLoading = New System.Windows.Forms.Label()
        Me.pnlLoading.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnExecute
        '
        Me.btnExecute.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExecute.Location = New System.Drawing.Point(790, 86)
        Me.btnExecute.Name = "btnExecute"
        Me.btnExecute.Size = New System.Drawing.Size(96, 32)
        Me.btnExecute.TabIndex = 0
        Me.btnExecute.Text = "Execute"
        '
        'optSelectFromTableOrView
        '
        Me.optSelectFromTableOrView.Checked = True
        Me.optSelectFromTableOrView.Location = New System.Drawing.Point(6, 31)
        Me.optSelectFromTableOrView.Name = "optSelectFromTableOrView"
        Me.optSelectFromTableOrView.Size = New System.Drawing.Size(146, 23)
        Me.optSelectFromTableOrView.TabIndex = 1
        Me.optSelectFromTableOrView.TabStop = True
        Me.optSelectFromTableOrView.Text = "Select From Table/View"
        '
        'optEnterSQLQuery
        '
        Me.optEnterSQLQuery.Location = New System.Drawing.Point(6, 60)
        Me.optEnterSQLQuery.Name = "optEnterSQLQuery"
        Me.optEnterSQLQuery.Size = New System.Drawing.Size(146, 23)
        Me.optEnterSQLQuery.TabIndex = 2
        Me.optEnterSQLQuery.Text = "Enter SQL Query"
        '
        'lblInfo
        '
        Me.lblInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblInfo.AutoEllipsis = True
        Me.lblInfo.Location = New System.Drawing.Point(22, 86)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(762, 24)
        Me.lblInfo.TabIndex = 3
        Me.lblInfo.Text = "Info"
        '
        'txtSQL
        '
        Me.txtSQL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSQL.Location = New System.Drawing.Point(6, 124)
        Me.txtSQL.Multiline = True
        Me.txtSQL.Name = "txtSQL"
        Me.txtSQL.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSQL.Size = New System.Drawing.Size(880, 123)
        Me.txtSQL.TabIndex = 8
        '
        'grdResults
        '
        Me.grdResults.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdResults.BackColor = System.Drawing.Color.Transparent
        Me.grdResults.BulkUpdatesCommand.IsEnabled = False
        Me.grdResults.BulkUpdatesCommand.IsVisible = False
        Me.grdResults.DeleteCommand.IsEnabled = False
        Me.grdResults.DeleteCommand.IsVisible = False
        Me.grdResults.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdResults.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdResults.Location = New System.Drawing.Point(6, 253)
        Me.grdResults.Name = "grdResults"
        Me.grdResults.NewRecordCommand.IsEnabled = False
        Me.grdResults.NewRecordCommand.IsVisible = False
        Me.grdResults.ShowButtonsPanel = False
        Me.grdResults.Size = New System.Drawing.Size(880, 258)
        Me.grdResults.TabIndex = 9
        Me.grdResults.TabStop = False
        Me.grdResults.ViewDetailsCommand.IsEnabled = False
        Me.grdResults.ViewDetailsCommand.IsVisible = False
        Me.grdResults.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdResults.ViewSettingsCommand.AllowConditionalFormatting = False
        Me.grdResults.ViewSettingsCommand.AllowLinkedDataSourceColumns = False
        Me.grdResults.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdResults.ViewSettingsCommand.AllowSettingsRestoreDefault = False
        Me.grdResults.ViewSettingsCommand.IsEnabled = False
        Me.grdResults.ViewSettingsCommand.IsVisible = False
        '
        'cboTables
        '
        Me.cboTables.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboTables.Location = New System.Drawing.Point(158, 35)
        Me.cboTables.Name = "cboTables"
        Me.cboTables.Size = New System.Drawing.Size(263, 21)
        Me.cboTables.TabIndex = 11
        Me.cboTables.Tag = ControlExtensionProperites1
        '
        'cboDBInfoList
        '
        Me.cboDBInfoList.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboDBInfoList.Location = New System.Drawing.Point(70, 4)
        Me.cboDBInfoList.Name = "cboDBInfoList"
        Me.cboDBInfoList.Size = New System.Drawing.Size(196, 21)
        Me.cboDBInfoList.TabIndex = 12
        Me.cboDBInfoList.Tag = ControlExtensionProperites2
        '
        'lblDBInfo
        '
        Me.lblDBInfo.AutoSize = True
        Me.lblDBInfo.Location = New System.Drawing.Point(7, 7)
        Me.lblDBInfo.Name = "lblDBInfo"
        Me.lblDBInfo.Size = New System.Drawing.Size(57, 13)
        Me.lblDBInfo.TabIndex = 13
        Me.lblDBInfo.Text = "Database:"
        '
        'pnlLoading
        '
        Me.pnlLoading.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlLoading.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlLoading.Controls.Add(Me.lblLoading)
        Me.pnlLoading.Location = New System.Drawing.Point(331, 326)
        Me.pnlLoading.Name = "pnlLoading"
        Me.pnlLoading.Size = New System.Drawing.Size(200, 100)
        Me.pnlLoading.TabIndex = 14
        Me.pnlLoading.Visible = False
        '
        'lblLoading
        '
        Me.lblLoading.AutoEllipsis = True
        Me.lblLoading.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblLoading.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoading.Location = New System.Drawing.Point(0, 0)
        Me.lblLoading.Name = "lblLoading"
        Me.lblLoading.Size = New System.Drawing.Size(198, 98)
        Me.lblLoading.TabIndex = 4
        Me.lblLoading.Text = "Loading..."
        Me.lblLoading.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DeveloperSQLQueryForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(892, 517)
        Me.Controls.Add(Me.pnlLoading)
        Me.Controls.Add(Me.lblDBInfo)
        Me.Controls.Add(Me.grdResults)
        Me.Controls.Add(Me.txtSQL)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.optEnterSQLQuery)
        Me.Controls.Add(Me.optSelectFromTableOrView)
        Me.Controls.Add(Me.btnExecute)
        Me.Controls.Add(Me.cboTables)
        Me.Controls.Add(Me.cboDBInfoList)
        Me.Name = "DeveloperSQLQueryForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Developer SQL Query"
        Me.pnlLoading.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnExecute As FENSALIXButton
    Friend WithEvents optSelectFromTableOrView As FENSALIXRadioButton
    Friend WithEvents optEnterSQLQuery As FENSALIXRadioButton
    Friend WithEvents lblInfo As Label
    Friend WithEvents txtSQL As TextBox
    Friend WithEvents grdResults As FENSALIXWinDataGrid
    Friend WithEvents cboTables As FENSALIXComboBox
    Friend WithEvents cboDBInfoList As FENSALIXComboBox
    Friend WithEvents lblDBInfo As Label
    Friend WithEvents pnlLoading As FENSALIXPanel
    Friend WithEvents lblLoading As Label
End Class
