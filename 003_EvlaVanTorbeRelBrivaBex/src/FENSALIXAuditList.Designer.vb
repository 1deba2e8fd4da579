<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXAuditList
    Inherits EvlaVan.TorbeRel.BrivaBex.CCCbaseForm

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
        Me.grdAuditList = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.datFrom = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCalendarCombo()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.datTo = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCalendarCombo()
        Me.tabDetails = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab()
        Me.pagAuditRecords = New Janus.Windows.UI.Tab.UITabPage()
        Me.pagAuditSchedule = New Janus.Windows.UI.Tab.UITabPage()
        Me.schAuditList = New EvlaVan.TorbeRel.BrivaBex.FENSALIXSchedule()
        Me.pagAuditTrialAPI = New Janus.Windows.UI.Tab.UITabPage()
        Me.grdAuditAPIList = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.cboDataSource = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnComboSearchable()
        Me.lblDataSource = New System.Windows.Forms.Label()
        CType(Me.tabDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabDetails.SuspendLayout()
        Me.pagAuditRecords.SuspendLayout()
        Me.pagAuditSchedule.SuspendLayout()
        Me.pagAuditTrialAPI.SuspendLayout()
        Me.SuspendLayout()
        '
        'grdAuditList
        '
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
        Me.grdAuditList.Location = New System.Drawing.Point(9, 9)
        Me.grdAuditList.Name = "grdAuditList"
        Me.grdAuditList.NewRecordCommand.IsEnabled = False
        Me.grdAuditList.NewRecordCommand.IsVisible = False
        Me.grdAuditList.Size = New System.Drawing.Size(644, 430)
        Me.grdAuditList.SizeColumnstoFitGrid = True
        Me.grdAuditList.TabIndex = 0
        Me.grdAuditList.ViewDetailsCommand.DataEntryFormName = "FENSALIXAuditListDetails"
        '
        'datFrom
        '
        Me.datFrom.Location = New System.Drawing.Point(44, 8)
        Me.datFrom.Name = "datFrom"
        Me.datFrom.Size = New System.Drawing.Size(95, 21)
        Me.datFrom.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "From:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(166, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(23, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "To:"
        '
        'datTo
        '
        Me.datTo.Location = New System.Drawing.Point(195, 8)
        Me.datTo.Name = "datTo"
        Me.datTo.Size = New System.Drawing.Size(95, 21)
        Me.datTo.TabIndex = 3
        '
        'tabDetails
        '
        Me.tabDetails.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabDetails.BackColor = System.Drawing.Color.Transparent
        Me.tabDetails.Location = New System.Drawing.Point(6, 37)
        Me.tabDetails.Name = "tabDetails"
        Me.tabDetails.Size = New System.Drawing.Size(664, 470)
        Me.tabDetails.TabIndex = 5
        Me.tabDetails.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pagAuditRecords, Me.pagAuditSchedule, Me.pagAuditTrialAPI})
        Me.tabDetails.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'pagAuditRecords
        '
        Me.pagAuditRecords.Controls.Add(Me.grdAuditList)
        Me.pagAuditRecords.Location = New System.Drawing.Point(1, 21)
        Me.pagAuditRecords.Name = "pagAuditRecords"
        Me.pagAuditRecords.Padding = New System.Windows.Forms.Padding(6)
        Me.pagAuditRecords.Size = New System.Drawing.Size(662, 448)
        Me.pagAuditRecords.TabStop = True
        Me.pagAuditRecords.Text = "Audit Records"
        '
        'pagAuditSchedule
        '
        Me.pagAuditSchedule.Controls.Add(Me.schAuditList)
        Me.pagAuditSchedule.Location = New System.Drawing.Point(1, 21)
        Me.pagAuditSchedule.Name = "pagAuditSchedule"
        Me.pagAuditSchedule.Padding = New System.Windows.Forms.Padding(6)
        Me.pagAuditSchedule.Size = New System.Drawing.Size(662, 448)
        Me.pagAuditSchedule.TabStop = True
        Me.pagAuditSchedule.Text = "Audit History Calendar"
        '
        'schAuditList
        '
        Me.schAuditList.AllowEditingColumn = Nothing
        Me.schAuditList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.schAuditList.DeleteCommand.IsEnabled = False
        Me.schAuditList.DeleteCommand.IsVisible = False
        Me.schAuditList.FilterAndReloadBasedOnDate = False
        Me.schAuditList.FromDate = Nothing
        Me.schAuditList.Location = New System.Drawing.Point(9, 9)
        Me.schAuditList.Name = "schAuditList"
        Me.schAuditList.NewRecordCommand.DataEntryFormName = "FENSALIXAuditListDetails"
        Me.schAuditList.NewRecordCommand.IsEnabled = False
        Me.schAuditList.NewRecordCommand.IsVisible = False
        Me.schAuditList.Size = New System.Drawing.Size(644, 430)
        Me.schAuditList.TabIndex = 0
        Me.schAuditList.ToDate = Nothing
        Me.schAuditList.ViewDetailsCommand.DataEntryFormName = "FENSALIXAuditListDetails"
        '
        'pagAuditTrialAPI
        '
        Me.pagAuditTrialAPI.Controls.Add(Me.grdAuditAPIList)
        Me.pagAuditTrialAPI.Location = New System.Drawing.Point(1, 21)
        Me.pagAuditTrialAPI.Name = "pagAuditTrialAPI"
        Me.pagAuditTrialAPI.Padding = New System.Windows.Forms.Padding(3)
        Me.pagAuditTrialAPI.Size = New System.Drawing.Size(662, 448)
        Me.pagAuditTrialAPI.TabStop = True
        Me.pagAuditTrialAPI.Text = "Audit API Records"
        '
        'grdAuditAPIList
        '
        Me.grdAuditAPIList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdAuditAPIList.BackColor = System.Drawing.Color.Transparent
        Me.grdAuditAPIList.BulkUpdatesCommand.IsEnabled = False
        Me.grdAuditAPIList.BulkUpdatesCommand.IsVisible = False
        Me.grdAuditAPIList.DeleteCommand.IsEnabled = False
        Me.grdAuditAPIList.DeleteCommand.IsVisible = False
        Me.grdAuditAPIList.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdAuditAPIList.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdAuditAPIList.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdAuditAPIList.Location = New System.Drawing.Point(12, 12)
        Me.grdAuditAPIList.Name = "grdAuditAPIList"
        Me.grdAuditAPIList.NewRecordCommand.IsEnabled = False
        Me.grdAuditAPIList.NewRecordCommand.IsVisible = False
        Me.grdAuditAPIList.Size = New System.Drawing.Size(638, 424)
        Me.grdAuditAPIList.SizeColumnstoFitGrid = True
        Me.grdAuditAPIList.TabIndex = 1
        Me.grdAuditAPIList.ViewDetailsCommand.DataEntryFormName = ""
        '
        'cboDataSource
        '
        Me.cboDataSource.AcceptsReturn = True
        Me.cboDataSource.AcceptsTab = True
        Me.cboDataSource.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.Ellipsis
        Me.cboDataSource.Location = New System.Drawing.Point(407, 8)
        Me.cboDataSource.Name = "cboDataSource"
        Me.cboDataSource.Size = New System.Drawing.Size(212, 21)
        Me.cboDataSource.TabIndex = 11
        '
        'lblDataSource
        '
        Me.lblDataSource.AutoSize = True
        Me.lblDataSource.Location = New System.Drawing.Point(331, 12)
        Me.lblDataSource.Name = "lblDataSource"
        Me.lblDataSource.Size = New System.Drawing.Size(70, 13)
        Me.lblDataSource.TabIndex = 10
        Me.lblDataSource.Text = "Data Source:"
        '
        'FENSALIXAuditList
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(676, 513)
        Me.Controls.Add(Me.cboDataSource)
        Me.Controls.Add(Me.lblDataSource)
        Me.Controls.Add(Me.tabDetails)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.datTo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.datFrom)
        Me.Name = "FENSALIXAuditList"
        Me.Text = "Audit Records Explorer"
        CType(Me.tabDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabDetails.ResumeLayout(False)
        Me.pagAuditRecords.ResumeLayout(False)
        Me.pagAuditSchedule.ResumeLayout(False)
        Me.pagAuditTrialAPI.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents datFrom As BrivaBex.FENSALIXCalendarCombo
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents datTo As BrivaBex.FENSALIXCalendarCombo
    Public WithEvents grdAuditList As BrivaBex.FENSALIXWinDataGrid
    Friend WithEvents tabDetails As BrivaBex.FENSALIXTab
    Friend WithEvents pagAuditRecords As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents pagAuditSchedule As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents schAuditList As BrivaBex.FENSALIXSchedule
    Friend WithEvents cboDataSource As BrivaBex.FENSALIXMultiColumnComboSearchable
    Friend WithEvents lblDataSource As System.Windows.Forms.Label
    Friend WithEvents pagAuditTrialAPI As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents grdAuditAPIList As BrivaBex.FENSALIXWinDataGrid
End Class
