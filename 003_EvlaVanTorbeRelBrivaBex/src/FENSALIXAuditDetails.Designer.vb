<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXAuditDetails
    Inherits FENSALIXBaseDialogForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents panelBasicAudit As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.panelBasicAudit = New System.Windows.Forms.Panel()
        Me.pnlLastModifiedInfo = New System.Windows.Forms.Panel()
        Me.lblLastModifiedBy = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblLastModifiedOn = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.pnlCreatedInfo = New System.Windows.Forms.Panel()
        Me.lblCreatedProductName = New System.Windows.Forms.Label()
        Me.lblCreatedContext = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblCreatedOn = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblCreatedBy = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.panelFullAuditTrail = New System.Windows.Forms.Panel()
        Me.grpContextOptions = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.optContextAll = New Janus.Windows.EditControls.UIRadioButton()
        Me.optContextCurrentOnly = New Janus.Windows.EditControls.UIRadioButton()
        Me.grdAuditList = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.panelBasicAudit.SuspendLayout
        Me.pnlLastModifiedInfo.SuspendLayout
        Me.pnlCreatedInfo.SuspendLayout
        Me.panelFullAuditTrail.SuspendLayout
        CType(Me.grpContextOptions, System.ComponentModel.ISupportInitialize).BeginInit
        Me.grpContextOptions.SuspendLayout
        Me.SuspendLayout
        '
        'panelBasicAudit
        '
        Me.panelBasicAudit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.panelBasicAudit.Controls.Add(Me.pnlLastModifiedInfo)
        Me.panelBasicAudit.Controls.Add(Me.pnlCreatedInfo)
        Me.panelBasicAudit.Controls.Add(Me.Label3)
        Me.panelBasicAudit.Location = New System.Drawing.Point(0, 0)
        Me.panelBasicAudit.Name = "panelBasicAudit"
        Me.panelBasicAudit.Size = New System.Drawing.Size(644, 109)
        Me.panelBasicAudit.TabIndex = 10
        '
        'pnlLastModifiedInfo
        '
        Me.pnlLastModifiedInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.pnlLastModifiedInfo.Controls.Add(Me.lblLastModifiedBy)
        Me.pnlLastModifiedInfo.Controls.Add(Me.Label7)
        Me.pnlLastModifiedInfo.Controls.Add(Me.lblLastModifiedOn)
        Me.pnlLastModifiedInfo.Controls.Add(Me.Label6)
        Me.pnlLastModifiedInfo.Location = New System.Drawing.Point(8, 78)
        Me.pnlLastModifiedInfo.Name = "pnlLastModifiedInfo"
        Me.pnlLastModifiedInfo.Size = New System.Drawing.Size(631, 24)
        Me.pnlLastModifiedInfo.TabIndex = 20
        '
        'lblLastModifiedBy
        '
        Me.lblLastModifiedBy.BackColor = System.Drawing.SystemColors.Control
        Me.lblLastModifiedBy.Location = New System.Drawing.Point(95, 0)
        Me.lblLastModifiedBy.Name = "lblLastModifiedBy"
        Me.lblLastModifiedBy.Size = New System.Drawing.Size(200, 20)
        Me.lblLastModifiedBy.TabIndex = 17
        Me.lblLastModifiedBy.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.AutoSize = true
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(3, 4)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(89, 13)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "Last Modified By:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLastModifiedOn
        '
        Me.lblLastModifiedOn.BackColor = System.Drawing.SystemColors.Control
        Me.lblLastModifiedOn.Location = New System.Drawing.Point(354, 0)
        Me.lblLastModifiedOn.Name = "lblLastModifiedOn"
        Me.lblLastModifiedOn.Size = New System.Drawing.Size(136, 20)
        Me.lblLastModifiedOn.TabIndex = 18
        Me.lblLastModifiedOn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.AutoSize = true
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(301, 4)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(25, 13)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "On:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlCreatedInfo
        '
        Me.pnlCreatedInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.pnlCreatedInfo.Controls.Add(Me.lblCreatedProductName)
        Me.pnlCreatedInfo.Controls.Add(Me.lblCreatedContext)
        Me.pnlCreatedInfo.Controls.Add(Me.Label5)
        Me.pnlCreatedInfo.Controls.Add(Me.Label4)
        Me.pnlCreatedInfo.Controls.Add(Me.lblCreatedOn)
        Me.pnlCreatedInfo.Controls.Add(Me.Label1)
        Me.pnlCreatedInfo.Controls.Add(Me.Label2)
        Me.pnlCreatedInfo.Controls.Add(Me.lblCreatedBy)
        Me.pnlCreatedInfo.Location = New System.Drawing.Point(8, 26)
        Me.pnlCreatedInfo.Name = "pnlCreatedInfo"
        Me.pnlCreatedInfo.Size = New System.Drawing.Size(631, 46)
        Me.pnlCreatedInfo.TabIndex = 19
        '
        'lblCreatedProductName
        '
        Me.lblCreatedProductName.BackColor = System.Drawing.SystemColors.Control
        Me.lblCreatedProductName.Location = New System.Drawing.Point(355, 22)
        Me.lblCreatedProductName.Name = "lblCreatedProductName"
        Me.lblCreatedProductName.Size = New System.Drawing.Size(136, 20)
        Me.lblCreatedProductName.TabIndex = 17
        Me.lblCreatedProductName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCreatedContext
        '
        Me.lblCreatedContext.BackColor = System.Drawing.SystemColors.Control
        Me.lblCreatedContext.Location = New System.Drawing.Point(95, 22)
        Me.lblCreatedContext.Name = "lblCreatedContext"
        Me.lblCreatedContext.Size = New System.Drawing.Size(200, 20)
        Me.lblCreatedContext.TabIndex = 16
        Me.lblCreatedContext.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.AutoSize = true
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(301, 26)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 13)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "Product:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.AutoSize = true
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(3, 26)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 13)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "Context:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCreatedOn
        '
        Me.lblCreatedOn.BackColor = System.Drawing.SystemColors.Control
        Me.lblCreatedOn.Location = New System.Drawing.Point(355, 1)
        Me.lblCreatedOn.Name = "lblCreatedOn"
        Me.lblCreatedOn.Size = New System.Drawing.Size(136, 20)
        Me.lblCreatedOn.TabIndex = 13
        Me.lblCreatedOn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(3, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Created By:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(301, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(25, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "On:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCreatedBy
        '
        Me.lblCreatedBy.BackColor = System.Drawing.SystemColors.Control
        Me.lblCreatedBy.Location = New System.Drawing.Point(95, 1)
        Me.lblCreatedBy.Name = "lblCreatedBy"
        Me.lblCreatedBy.Size = New System.Drawing.Size(200, 20)
        Me.lblCreatedBy.TabIndex = 12
        Me.lblCreatedBy.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label3.Location = New System.Drawing.Point(8, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(176, 20)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Basic Audit Information"
        '
        'panelFullAuditTrail
        '
        Me.panelFullAuditTrail.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.panelFullAuditTrail.Controls.Add(Me.grpContextOptions)
        Me.panelFullAuditTrail.Controls.Add(Me.grdAuditList)
        Me.panelFullAuditTrail.Controls.Add(Me.Label12)
        Me.panelFullAuditTrail.Location = New System.Drawing.Point(0, 115)
        Me.panelFullAuditTrail.Name = "panelFullAuditTrail"
        Me.panelFullAuditTrail.Size = New System.Drawing.Size(644, 316)
        Me.panelFullAuditTrail.TabIndex = 11
        '
        'grpContextOptions
        '
        Me.grpContextOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.grpContextOptions.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.grpContextOptions.BindableValue = Nothing
        Me.grpContextOptions.Controls.Add(Me.optContextAll)
        Me.grpContextOptions.Controls.Add(Me.optContextCurrentOnly)
        Me.grpContextOptions.Location = New System.Drawing.Point(11, 21)
        Me.grpContextOptions.Name = "grpContextOptions"
        Me.grpContextOptions.Size = New System.Drawing.Size(625, 36)
        Me.grpContextOptions.TabIndex = 17
        Me.grpContextOptions.Text = "View Audit Trail for:"
        '
        'optContextAll
        '
        Me.optContextAll.Checked = true
        Me.optContextAll.Location = New System.Drawing.Point(9, 12)
        Me.optContextAll.Name = "optContextAll"
        Me.optContextAll.Size = New System.Drawing.Size(89, 20)
        Me.optContextAll.TabIndex = 1
        Me.optContextAll.TabStop = true
        Me.optContextAll.Text = "All Contexts"
        '
        'optContextCurrentOnly
        '
        Me.optContextCurrentOnly.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.optContextCurrentOnly.Location = New System.Drawing.Point(104, 12)
        Me.optContextCurrentOnly.Name = "optContextCurrentOnly"
        Me.optContextCurrentOnly.Size = New System.Drawing.Size(515, 20)
        Me.optContextCurrentOnly.TabIndex = 0
        Me.optContextCurrentOnly.Text = "Current Context Only"
        '
        'grdAuditList
        '
        Me.grdAuditList.AllowEdit = false
        Me.grdAuditList.AllowFindPanel = false
        Me.grdAuditList.AllowListDragDrop = false
        Me.grdAuditList.AllowMultiSelect = false
        Me.grdAuditList.AllowSelectAll = false
        Me.grdAuditList.AllowUserToShowOrHideFindPanel = false
        Me.grdAuditList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.grdAuditList.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.grdAuditList.BulkUpdatesCommand.IsEnabled = false
        Me.grdAuditList.BulkUpdatesCommand.IsVisible = false
        '
        '
        '
        Me.grdAuditList.DeleteCommand.IsEnabled = false
        Me.grdAuditList.DeleteCommand.IsVisible = false
        '
        '
        '
        Me.grdAuditList.DisplayDataSourceOptionsCommand.IsEnabled = false
        Me.grdAuditList.DisplayDataSourceOptionsCommand.IsVisible = false
        Me.grdAuditList.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.grdAuditList.Location = New System.Drawing.Point(11, 63)
        Me.grdAuditList.Name = "grdAuditList"
        '
        '
        '
        Me.grdAuditList.NewRecordCommand.IsEnabled = false
        Me.grdAuditList.NewRecordCommand.IsVisible = false
        Me.grdAuditList.ShowButtonsPanel = false
        Me.grdAuditList.Size = New System.Drawing.Size(625, 246)
        Me.grdAuditList.SizeColumnstoFitGrid = true
        Me.grdAuditList.TabIndex = 16
        '
        '
        '
        Me.grdAuditList.ViewDetailsCommand.DataEntryFormName = "FENSALIXAuditListDetails"
        '
        '
        '
        Me.grdAuditList.ViewSettingsCommand.AllowChangeColumns = false
        Me.grdAuditList.ViewSettingsCommand.AllowConditionalFormatting = false
        Me.grdAuditList.ViewSettingsCommand.AllowFiltering = false
        Me.grdAuditList.ViewSettingsCommand.AllowSavingLoadingViews = false
        Me.grdAuditList.ViewSettingsCommand.AllowSettingsRestoreDefault = false
        Me.grdAuditList.ViewSettingsCommand.AllowSorting = false
        Me.grdAuditList.ViewSettingsCommand.IsEnabled = false
        Me.grdAuditList.ViewSettingsCommand.IsVisible = false
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label12.Location = New System.Drawing.Point(8, 3)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(176, 15)
        Me.Label12.TabIndex = 14
        Me.Label12.Text = "Full Audit Trail Information"
        '
        'FENSALIXAuditDetails
        '
        Me.ClientSize = New System.Drawing.Size(644, 428)
        Me.Controls.Add(Me.panelFullAuditTrail)
        Me.Controls.Add(Me.panelBasicAudit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.MaximiseWhenOpening = false
        Me.MinimumSize = New System.Drawing.Size(481, 230)
        Me.Name = "FENSALIXAuditDetails"
        Me.Text = "Audit Information"
        Me.panelBasicAudit.ResumeLayout(false)
        Me.pnlLastModifiedInfo.ResumeLayout(false)
        Me.pnlLastModifiedInfo.PerformLayout
        Me.pnlCreatedInfo.ResumeLayout(false)
        Me.pnlCreatedInfo.PerformLayout
        Me.panelFullAuditTrail.ResumeLayout(false)
        CType(Me.grpContextOptions, System.ComponentModel.ISupportInitialize).EndInit
        Me.grpContextOptions.ResumeLayout(false)
        Me.ResumeLayout(false)

End Sub
    Public WithEvents optContextAll As Janus.Windows.EditControls.UIRadioButton
    Public WithEvents optContextCurrentOnly As Janus.Windows.EditControls.UIRadioButton
    Public WithEvents lblCreatedOn As System.Windows.Forms.Label
    Public WithEvents lblCreatedBy As System.Windows.Forms.Label
    Public WithEvents lblLastModifiedOn As System.Windows.Forms.Label
    Public WithEvents lblLastModifiedBy As System.Windows.Forms.Label
    Public WithEvents pnlLastModifiedInfo As System.Windows.Forms.Panel
    Public WithEvents pnlCreatedInfo As System.Windows.Forms.Panel
    Public WithEvents lblCreatedProductName As System.Windows.Forms.Label
    Public WithEvents lblCreatedContext As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents panelFullAuditTrail As System.Windows.Forms.Panel
    Public WithEvents grdAuditList As FENSALIXWinDataGrid
    Public WithEvents grpContextOptions As FENSALIXGroupBox
End Class
