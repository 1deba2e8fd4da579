<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXNoteList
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
        Me.components = New System.ComponentModel.Container()
        Me.pnlMain = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnAllMyNotes = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.btnAddCmd = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiCommandButtonWithDefault(Me.components)
        Me.btnBulkAdd = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.TabControl = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab()
        Me.pagNotesText = New Janus.Windows.UI.Tab.UITabPage()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtRTFNotes = New System.Windows.Forms.RichTextBox()
        Me.grpShow = New EvlaVan.TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.optAlertsOnly = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optAll = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.pagList = New Janus.Windows.UI.Tab.UITabPage()
        Me.pnlGrid = New System.Windows.Forms.FlowLayoutPanel()
        Me.grdNotes = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        CType(Me.TabControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl.SuspendLayout()
        Me.pagNotesText.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.grpShow, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpShow.SuspendLayout()
        Me.pagList.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlMain
        '
        Me.pnlMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlMain.Location = New System.Drawing.Point(0, 322)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.pnlMain.Size = New System.Drawing.Size(220, 78)
        Me.pnlMain.TabIndex = 1
        '
        'btnAllMyNotes
        '
        Me.btnAllMyNotes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAllMyNotes.Location = New System.Drawing.Point(144, 312)
        Me.btnAllMyNotes.Margin = New System.Windows.Forms.Padding(0, 0, 3, 3)
        Me.btnAllMyNotes.MaximumSize = New System.Drawing.Size(9999, 32)
        Me.btnAllMyNotes.MinimumSize = New System.Drawing.Size(0, 32)
        Me.btnAllMyNotes.Name = "btnAllMyNotes"
        Me.btnAllMyNotes.Size = New System.Drawing.Size(85, 32)
        Me.btnAllMyNotes.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.RegularCustomWidth
        Me.btnAllMyNotes.TabIndex = 1
        Me.btnAllMyNotes.Text = "All Notes"
        Me.btnAllMyNotes.ToolTipText = "Open screen to view/manage all notes in the system"
        '
        'btnAddCmd
        '
        Me.btnAddCmd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAddCmd.ButtonStyle = CType(2, Janus.Windows.EditControls.ButtonStyle)
        Me.btnAddCmd.Location = New System.Drawing.Point(77, 312)
        Me.btnAddCmd.Margin = New System.Windows.Forms.Padding(0, 0, 3, 3)
        Me.btnAddCmd.Name = "btnAddCmd"
        Me.btnAddCmd.Size = New System.Drawing.Size(85, 32)
        Me.btnAddCmd.TabIndex = 6
        Me.btnAddCmd.Text = ""
        '
        'btnBulkAdd
        '
        Me.btnBulkAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnBulkAdd.Location = New System.Drawing.Point(-4, 312)
        Me.btnBulkAdd.Margin = New System.Windows.Forms.Padding(0, 0, 3, 3)
        Me.btnBulkAdd.MaximumSize = New System.Drawing.Size(9999, 32)
        Me.btnBulkAdd.MinimumSize = New System.Drawing.Size(0, 32)
        Me.btnBulkAdd.Name = "btnBulkAdd"
        Me.btnBulkAdd.Size = New System.Drawing.Size(85, 32)
        Me.btnBulkAdd.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.RegularCustomWidth
        Me.btnBulkAdd.TabIndex = 4
        Me.btnBulkAdd.Text = "Add..."
        Me.btnBulkAdd.ToolTipText = "Open a screen to Add notes to all records selected in the grid"
        '
        'TabControl
        '
        Me.TabControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl.BackColor = System.Drawing.Color.Transparent
        Me.TabControl.FirstTabOffset = 3
        Me.TabControl.Location = New System.Drawing.Point(0, 0)
        Me.TabControl.Margin = New System.Windows.Forms.Padding(4)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.Size = New System.Drawing.Size(220, 318)
        Me.TabControl.TabIndex = 0
        Me.TabControl.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pagNotesText, Me.pagList})
        Me.TabControl.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'pagNotesText
        '
        Me.pagNotesText.Controls.Add(Me.Panel1)
        Me.pagNotesText.Controls.Add(Me.grpShow)
        Me.pagNotesText.Location = New System.Drawing.Point(1, 21)
        Me.pagNotesText.Margin = New System.Windows.Forms.Padding(4)
        Me.pagNotesText.Name = "pagNotesText"
        Me.pagNotesText.Padding = New System.Windows.Forms.Padding(3)
        Me.pagNotesText.PanelFormatStyle.BackgroundGradientMode = Janus.Windows.UI.BackgroundGradientMode.Vertical
        Me.pagNotesText.Size = New System.Drawing.Size(218, 296)
        Me.pagNotesText.TabStop = True
        Me.pagNotesText.Text = "Notes Text"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.txtRTFNotes)
        Me.Panel1.Location = New System.Drawing.Point(-1, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(220, 253)
        Me.Panel1.TabIndex = 4
        '
        'txtRTFNotes
        '
        Me.txtRTFNotes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRTFNotes.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.txtRTFNotes.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtRTFNotes.Location = New System.Drawing.Point(6, 5)
        Me.txtRTFNotes.Margin = New System.Windows.Forms.Padding(4)
        Me.txtRTFNotes.Name = "txtRTFNotes"
        Me.txtRTFNotes.ReadOnly = True
        Me.txtRTFNotes.Size = New System.Drawing.Size(209, 245)
        Me.txtRTFNotes.TabIndex = 1
        Me.txtRTFNotes.Text = ""
        '
        'grpShow
        '
        Me.grpShow.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grpShow.BackColor = System.Drawing.Color.Transparent
        Me.grpShow.BindableValue = Nothing
        Me.grpShow.Controls.Add(Me.optAlertsOnly)
        Me.grpShow.Controls.Add(Me.optAll)
        Me.grpShow.ForeColor = System.Drawing.Color.Black
        Me.grpShow.Location = New System.Drawing.Point(7, 255)
        Me.grpShow.Margin = New System.Windows.Forms.Padding(4)
        Me.grpShow.Name = "grpShow"
        Me.grpShow.Size = New System.Drawing.Size(132, 37)
        Me.grpShow.TabIndex = 3
        Me.grpShow.Text = "Show"
        '
        'optAlertsOnly
        '
        Me.optAlertsOnly.AutoSize = True
        Me.optAlertsOnly.BackColor = System.Drawing.Color.Transparent
        Me.optAlertsOnly.Location = New System.Drawing.Point(53, 13)
        Me.optAlertsOnly.Margin = New System.Windows.Forms.Padding(4)
        Me.optAlertsOnly.Name = "optAlertsOnly"
        Me.optAlertsOnly.Size = New System.Drawing.Size(71, 17)
        Me.optAlertsOnly.TabIndex = 1
        Me.optAlertsOnly.Text = "Alerts Only"
        '
        'optAll
        '
        Me.optAll.AutoSize = True
        Me.optAll.BackColor = System.Drawing.Color.Transparent
        Me.optAll.Checked = True
        Me.optAll.Location = New System.Drawing.Point(9, 13)
        Me.optAll.Margin = New System.Windows.Forms.Padding(4)
        Me.optAll.Name = "optAll"
        Me.optAll.Size = New System.Drawing.Size(32, 17)
        Me.optAll.TabIndex = 0
        Me.optAll.TabStop = True
        Me.optAll.Text = "All"
        '
        'pagList
        '
        Me.pagList.Controls.Add(Me.pnlGrid)
        Me.pagList.Controls.Add(Me.grdNotes)
        Me.pagList.Location = New System.Drawing.Point(1, 21)
        Me.pagList.Margin = New System.Windows.Forms.Padding(4)
        Me.pagList.Name = "pagList"
        Me.pagList.Padding = New System.Windows.Forms.Padding(3)
        Me.pagList.Size = New System.Drawing.Size(218, 296)
        Me.pagList.TabStop = True
        Me.pagList.Text = "Maintain"
        '
        'pnlGrid
        '
        Me.pnlGrid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlGrid.Location = New System.Drawing.Point(2, 259)
        Me.pnlGrid.Name = "pnlGrid"
        Me.pnlGrid.Size = New System.Drawing.Size(216, 34)
        Me.pnlGrid.TabIndex = 1
        '
        'grdNotes
        '
        Me.grdNotes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdNotes.BackColor = System.Drawing.Color.Transparent
        Me.grdNotes.DataViewPickerWidth = 135
        Me.grdNotes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdNotes.Location = New System.Drawing.Point(4, 4)
        Me.grdNotes.Margin = New System.Windows.Forms.Padding(4)
        Me.grdNotes.Name = "grdNotes"
        Me.grdNotes.NewRecordCommand.DataEntryFormName = "FENSALIXNoteDetails"
        Me.grdNotes.ShowButtonsPanel = False
        Me.grdNotes.Size = New System.Drawing.Size(210, 251)
        Me.grdNotes.SizeColumnstoFitGrid = True
        Me.grdNotes.TabIndex = 0
        Me.grdNotes.ViewDetailsCommand.DataEntryFormName = "FENSALIXNoteDetails"
        '
        'FENSALIXNoteList
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Controls.Add(Me.btnAllMyNotes)
        Me.Controls.Add(Me.btnAddCmd)
        Me.Controls.Add(Me.btnBulkAdd)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.TabControl)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "FENSALIXNoteList"
        Me.Size = New System.Drawing.Size(220, 400)
        CType(Me.TabControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl.ResumeLayout(False)
        Me.pagNotesText.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.grpShow, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpShow.ResumeLayout(False)
        Me.pagList.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents TabControl As BrivaBex.FENSALIXTab
    Public WithEvents txtRTFNotes As System.Windows.Forms.RichTextBox
    Public WithEvents grpShow As BrivaBex.FENSALIXGroupBox
    Public WithEvents btnAllMyNotes As BrivaBex.FENSALIXButton
    Public WithEvents grdNotes As BrivaBex.FENSALIXWinDataGrid
    Public WithEvents optAlertsOnly As BrivaBex.FENSALIXRadioButton
    Public WithEvents optAll As BrivaBex.FENSALIXRadioButton
    Public WithEvents pagNotesText As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents pagList As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents btnAddCmd As BrivaBex.FENSALIXMultiCommandButtonWithDefault
    Public WithEvents btnBulkAdd As FENSALIXButton
    Friend WithEvents pnlMain As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents pnlGrid As FlowLayoutPanel
    Friend WithEvents Panel1 As Panel
End Class
