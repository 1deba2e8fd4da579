<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<Global.System.ComponentModel.ToolboxItem(True)> _
Partial Class FENSALIXAuditRecordPanel
    Inherits CCCbaseContextPanel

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
        Me.components = New System.ComponentModel.Container
        Dim fensalixExtProperty1 As ControlExtensionProperites = New ControlExtensionProperites
        Me.panelButton = New System.Windows.Forms.Panel
        Me.btnOpenAuditManager = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton
        Me.panelBasicAudit = New System.Windows.Forms.Panel
        Me.pnlCreatedInfo = New System.Windows.Forms.Panel
        Me.pnlLastModifiedInfo = New System.Windows.Forms.Panel
        Me.Label7 = New System.Windows.Forms.Label
        Me.lblLastModified = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblCreatedProductName = New System.Windows.Forms.Label
        Me.lblCreatedContext = New System.Windows.Forms.Label
        Me.lblCreated = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.panelFullAuditTrail = New System.Windows.Forms.Panel
        Me.grdAuditList = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid
        Me.Label12 = New System.Windows.Forms.Label
        Me.grpContextOptions = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox
        Me.optContextAll = New Janus.Windows.EditControls.UIRadioButton
        Me.optContextCurrentOnly = New Janus.Windows.EditControls.UIRadioButton
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.panelButton.SuspendLayout()
        Me.panelBasicAudit.SuspendLayout()
        Me.pnlCreatedInfo.SuspendLayout()
        Me.pnlLastModifiedInfo.SuspendLayout()
        Me.panelFullAuditTrail.SuspendLayout()
        CType(Me.grpContextOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpContextOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'panelButton
        '
        Me.panelButton.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panelButton.Controls.Add(Me.btnOpenAuditManager)
        Me.panelButton.Location = New System.Drawing.Point(0, 360)
        Me.panelButton.Name = "panelButton"
        Me.panelButton.Size = New System.Drawing.Size(221, 40)
        Me.panelButton.TabIndex = 31
        '
        'btnOpenAuditManager
        '
        Me.btnOpenAuditManager.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOpenAuditManager.Location = New System.Drawing.Point(3, 4)
        Me.btnOpenAuditManager.Name = "btnOpenAuditManager"
        Me.btnOpenAuditManager.Size = New System.Drawing.Size(96, 32)
        Me.btnOpenAuditManager.TabIndex = 20
        Me.btnOpenAuditManager.Text = "Open Audit..."
        Me.ToolTip1.SetToolTip(Me.btnOpenAuditManager, "Open Audit Records Explorer ")
        '
        'panelBasicAudit
        '
        Me.panelBasicAudit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panelBasicAudit.Controls.Add(Me.pnlCreatedInfo)
        Me.panelBasicAudit.Controls.Add(Me.Label3)
        Me.panelBasicAudit.Location = New System.Drawing.Point(3, 4)
        Me.panelBasicAudit.Name = "panelBasicAudit"
        Me.panelBasicAudit.Size = New System.Drawing.Size(276, 99)
        Me.panelBasicAudit.TabIndex = 30
        '
        'pnlCreatedInfo
        '
        Me.pnlCreatedInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.pnlCreatedInfo.Controls.Add(Me.pnlLastModifiedInfo)
        Me.pnlCreatedInfo.Controls.Add(Me.Label5)
        Me.pnlCreatedInfo.Controls.Add(Me.Label4)
        Me.pnlCreatedInfo.Controls.Add(Me.Label1)
        Me.pnlCreatedInfo.Controls.Add(Me.lblCreatedProductName)
        Me.pnlCreatedInfo.Controls.Add(Me.lblCreatedContext)
        Me.pnlCreatedInfo.Controls.Add(Me.lblCreated)
        Me.pnlCreatedInfo.Location = New System.Drawing.Point(0, 14)
        Me.pnlCreatedInfo.Name = "pnlCreatedInfo"
        Me.pnlCreatedInfo.Size = New System.Drawing.Size(276, 82)
        Me.pnlCreatedInfo.TabIndex = 30
        '
        'pnlLastModifiedInfo
        '
        Me.pnlLastModifiedInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.pnlLastModifiedInfo.Controls.Add(Me.Label7)
        Me.pnlLastModifiedInfo.Controls.Add(Me.lblLastModified)
        Me.pnlLastModifiedInfo.Location = New System.Drawing.Point(0, 63)
        Me.pnlLastModifiedInfo.Name = "pnlLastModifiedInfo"
        Me.pnlLastModifiedInfo.Size = New System.Drawing.Size(277, 19)
        Me.pnlLastModifiedInfo.TabIndex = 31
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(3, 1)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(68, 17)
        Me.Label7.TabIndex = 24
        Me.Label7.Text = "Last Mod:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label7, "Last Modified")
        '
        'lblLastModified
        '
        Me.lblLastModified.BackColor = System.Drawing.SystemColors.Control
        Me.lblLastModified.Location = New System.Drawing.Point(56, 1)
        Me.lblLastModified.Name = "lblLastModified"
        Me.lblLastModified.Size = New System.Drawing.Size(187, 20)
        Me.lblLastModified.TabIndex = 27
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(3, 44)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(62, 17)
        Me.Label5.TabIndex = 23
        Me.Label5.Text = "Product:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(3, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(63, 17)
        Me.Label4.TabIndex = 22
        Me.Label4.Text = "Context:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(3, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 17)
        Me.Label1.TabIndex = 21
        Me.Label1.Text = "Created:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCreatedProductName
        '
        Me.lblCreatedProductName.BackColor = System.Drawing.SystemColors.Control
        Me.lblCreatedProductName.Location = New System.Drawing.Point(56, 44)
        Me.lblCreatedProductName.Name = "lblCreatedProductName"
        Me.lblCreatedProductName.Size = New System.Drawing.Size(130, 20)
        Me.lblCreatedProductName.TabIndex = 29
        '
        'lblCreatedContext
        '
        Me.lblCreatedContext.BackColor = System.Drawing.SystemColors.Control
        Me.lblCreatedContext.Location = New System.Drawing.Point(56, 24)
        Me.lblCreatedContext.Name = "lblCreatedContext"
        Me.lblCreatedContext.Size = New System.Drawing.Size(130, 20)
        Me.lblCreatedContext.TabIndex = 28
        '
        'lblCreated
        '
        Me.lblCreated.BackColor = System.Drawing.SystemColors.Control
        Me.lblCreated.Location = New System.Drawing.Point(56, 4)
        Me.lblCreated.Name = "lblCreated"
        Me.lblCreated.Size = New System.Drawing.Size(190, 20)
        Me.lblCreated.TabIndex = 26
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(3, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(147, 20)
        Me.Label3.TabIndex = 20
        Me.Label3.Text = "Basic Audit Information"
        '
        'panelFullAuditTrail
        '
        Me.panelFullAuditTrail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.panelFullAuditTrail.Controls.Add(Me.grdAuditList)
        Me.panelFullAuditTrail.Controls.Add(Me.Label12)
        Me.panelFullAuditTrail.Controls.Add(Me.grpContextOptions)
        Me.panelFullAuditTrail.Location = New System.Drawing.Point(3, 101)
        Me.panelFullAuditTrail.Name = "panelFullAuditTrail"
        Me.panelFullAuditTrail.Size = New System.Drawing.Size(217, 257)
        Me.panelFullAuditTrail.TabIndex = 25
        '
        'grdAuditList
        '
        Me.grdAuditList.AllowEdit = False
        Me.grdAuditList.AllowFindPanel = False
        Me.grdAuditList.AllowListDragDrop = False
        Me.grdAuditList.AllowMultiSelect = False
        Me.grdAuditList.AllowSelectAll = False
        Me.grdAuditList.AllowUserToShowOrHideFindPanel = False
        Me.grdAuditList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdAuditList.BackColor = System.Drawing.Color.Transparent
        Me.grdAuditList.BulkUpdatesCommand.IsEnabled = False
        Me.grdAuditList.BulkUpdatesCommand.IsVisible = False
        Me.grdAuditList.DeleteCommand.IsEnabled = False
        Me.grdAuditList.DeleteCommand.IsVisible = False
        Me.grdAuditList.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdAuditList.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdAuditList.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdAuditList.InitialRowLoadLimit = 50
        Me.grdAuditList.Location = New System.Drawing.Point(0, 63)
        Me.grdAuditList.Name = "grdAuditList"
        Me.grdAuditList.NewRecordCommand.IsEnabled = False
        Me.grdAuditList.NewRecordCommand.IsVisible = False
        Me.grdAuditList.ShowButtonsPanel = False
        Me.grdAuditList.Size = New System.Drawing.Size(217, 192)
        Me.grdAuditList.SizeColumnstoFitGrid = True
        Me.grdAuditList.TabIndex = 17
        Me.grdAuditList.ViewDetailsCommand.DataEntryFormName = "FENSALIXAuditListDetails"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(3, 3)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(176, 15)
        Me.Label12.TabIndex = 19
        Me.Label12.Text = "Full Audit Trail Information"
        '
        'grpContextOptions
        '
        Me.grpContextOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpContextOptions.BackColor = System.Drawing.Color.Transparent
        Me.grpContextOptions.BindableValue = Nothing
        Me.grpContextOptions.Controls.Add(Me.optContextAll)
        Me.grpContextOptions.Controls.Add(Me.optContextCurrentOnly)
        Me.grpContextOptions.Location = New System.Drawing.Point(0, 21)
        Me.grpContextOptions.Name = "grpContextOptions"
        Me.grpContextOptions.Size = New System.Drawing.Size(215, 40)
        Me.grpContextOptions.TabIndex = 18
        Me.grpContextOptions.Tag = fensalixExtProperty1
        Me.grpContextOptions.Text = "Filter trail for context:"
        '
        'optContextAll
        '
        Me.optContextAll.Checked = True
        Me.optContextAll.Location = New System.Drawing.Point(10, 14)
        Me.optContextAll.Name = "optContextAll"
        Me.optContextAll.Size = New System.Drawing.Size(43, 22)
        Me.optContextAll.TabIndex = 1
        Me.optContextAll.TabStop = True
        Me.optContextAll.Text = "All "
        '
        'optContextCurrentOnly
        '
        Me.optContextCurrentOnly.Location = New System.Drawing.Point(59, 14)
        Me.optContextCurrentOnly.Name = "optContextCurrentOnly"
        Me.optContextCurrentOnly.Size = New System.Drawing.Size(91, 22)
        Me.optContextCurrentOnly.TabIndex = 0
        Me.optContextCurrentOnly.Text = "Current Only"
        '
        'FENSALIXAuditRecordPanel
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.panelButton)
        Me.Controls.Add(Me.panelBasicAudit)
        Me.Controls.Add(Me.panelFullAuditTrail)
        Me.Name = "FENSALIXAuditRecordPanel"
        Me.panelButton.ResumeLayout(False)
        Me.panelBasicAudit.ResumeLayout(False)
        Me.pnlCreatedInfo.ResumeLayout(False)
        Me.pnlCreatedInfo.PerformLayout()
        Me.pnlLastModifiedInfo.ResumeLayout(False)
        Me.pnlLastModifiedInfo.PerformLayout()
        Me.panelFullAuditTrail.ResumeLayout(False)
        CType(Me.grpContextOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpContextOptions.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents lblCreated As System.Windows.Forms.Label
    Public WithEvents lblLastModified As System.Windows.Forms.Label
    Public WithEvents lblCreatedContext As System.Windows.Forms.Label
    Public WithEvents lblCreatedProductName As System.Windows.Forms.Label
    Friend WithEvents panelBasicAudit As System.Windows.Forms.Panel
    Friend WithEvents pnlCreatedInfo As System.Windows.Forms.Panel
    Friend WithEvents pnlLastModifiedInfo As System.Windows.Forms.Panel
    Public WithEvents grdAuditList As EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid
    Public WithEvents grpContextOptions As EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox
    Public WithEvents optContextAll As Janus.Windows.EditControls.UIRadioButton
    Public WithEvents optContextCurrentOnly As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents panelFullAuditTrail As System.Windows.Forms.Panel
    Friend WithEvents btnOpenAuditManager As EvlaVan.TorbeRel.BrivaBex.FENSALIXButton
    Friend WithEvents panelButton As System.Windows.Forms.Panel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

End Class
