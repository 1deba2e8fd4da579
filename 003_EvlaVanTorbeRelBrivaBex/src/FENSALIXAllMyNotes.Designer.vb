<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXAllMyNotes

    Inherits CCCbaseForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Grid = New FENSALIXWinDataGrid()
        Me.grpShow = New Janus.Windows.EditControls.UIGroupBox()
        Me.optTODOOnly = New Janus.Windows.EditControls.UIRadioButton()
        Me.optAlertsOnly = New Janus.Windows.EditControls.UIRadioButton()
        Me.optAll = New Janus.Windows.EditControls.UIRadioButton()
        Me.chkMyNotesOnly = New EvlaVan.TorbeRel.BrivaBex.FENSALIXCheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboDataSource = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnComboSearchable()
        CType(Me.grpShow, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpShow.SuspendLayout()
        Me.SuspendLayout()
        '
        'Grid
        '
        Me.Grid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Grid.BackColor = System.Drawing.Color.Transparent
        Me.Grid.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Grid.Location = New System.Drawing.Point(6, 42)
        Me.Grid.Name = "Grid"
        Me.Grid.NewRecordCommand.DataEntryFormName = "FENSALIXNoteDetails"
        Me.Grid.Size = New System.Drawing.Size(696, 387)
        Me.Grid.SizeColumnstoFitGrid = True
        Me.Grid.TabIndex = 0
        Me.Grid.ViewDetailsCommand.DataEntryFormName = "FENSALIXNoteDetails"
        '
        'grpShow
        '
        Me.grpShow.BackColor = System.Drawing.Color.Transparent
        Me.grpShow.Controls.Add(Me.optTODOOnly)
        Me.grpShow.Controls.Add(Me.optAlertsOnly)
        Me.grpShow.Controls.Add(Me.optAll)
        Me.grpShow.Location = New System.Drawing.Point(6, 2)
        Me.grpShow.Name = "grpShow"
        Me.grpShow.Size = New System.Drawing.Size(222, 35)
        Me.grpShow.TabIndex = 4
        Me.grpShow.Text = "Show"
        '
        'optTODOOnly
        '
        Me.optTODOOnly.BackColor = System.Drawing.Color.Transparent
        Me.optTODOOnly.Location = New System.Drawing.Point(134, 13)
        Me.optTODOOnly.Name = "optTODOOnly"
        Me.optTODOOnly.Size = New System.Drawing.Size(78, 17)
        Me.optTODOOnly.TabIndex = 2
        Me.optTODOOnly.Text = "TODO Only"
        '
        'optAlertsOnly
        '
        Me.optAlertsOnly.BackColor = System.Drawing.Color.Transparent
        Me.optAlertsOnly.Location = New System.Drawing.Point(53, 13)
        Me.optAlertsOnly.Name = "optAlertsOnly"
        Me.optAlertsOnly.Size = New System.Drawing.Size(78, 17)
        Me.optAlertsOnly.TabIndex = 1
        Me.optAlertsOnly.Text = "Alerts Only"
        '
        'optAll
        '
        Me.optAll.BackColor = System.Drawing.Color.Transparent
        Me.optAll.Checked = True
        Me.optAll.Location = New System.Drawing.Point(11, 13)
        Me.optAll.Name = "optAll"
        Me.optAll.Size = New System.Drawing.Size(28, 17)
        Me.optAll.TabIndex = 0
        Me.optAll.TabStop = True
        Me.optAll.Text = "All"
        '
        'chkMyNotesOnly
        '
        Me.chkMyNotesOnly.Location = New System.Drawing.Point(235, 10)
        Me.chkMyNotesOnly.Name = "chkMyNotesOnly"
        Me.chkMyNotesOnly.Size = New System.Drawing.Size(138, 23)
        Me.chkMyNotesOnly.TabIndex = 5
        Me.chkMyNotesOnly.Text = "Only Show My Notes"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(367, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Data Source:"
        '
        'cboDataSource
        '
        Me.cboDataSource.AcceptsReturn = True
        Me.cboDataSource.AcceptsTab = True
        Me.cboDataSource.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.Ellipsis
        Me.cboDataSource.Location = New System.Drawing.Point(443, 12)
        Me.cboDataSource.Name = "cboDataSource"
        Me.cboDataSource.Size = New System.Drawing.Size(212, 21)
        Me.cboDataSource.TabIndex = 7
        '
        'FENSALIXAllMyNotes
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(708, 435)
        Me.Controls.Add(Me.cboDataSource)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkMyNotesOnly)
        Me.Controls.Add(Me.grpShow)
        Me.Controls.Add(Me.Grid)
        Me.Name = "FENSALIXAllMyNotes"
        Me.Text = "All Notes"
        CType(Me.grpShow, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpShow.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents Grid As FENSALIXWinDataGrid
    Public WithEvents grpShow As Janus.Windows.EditControls.UIGroupBox
    Public WithEvents optAlertsOnly As Janus.Windows.EditControls.UIRadioButton
    Public WithEvents optAll As Janus.Windows.EditControls.UIRadioButton
    Public WithEvents optTODOOnly As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents chkMyNotesOnly As FENSALIXCheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboDataSource As FENSALIXMultiColumnComboSearchable

End Class
