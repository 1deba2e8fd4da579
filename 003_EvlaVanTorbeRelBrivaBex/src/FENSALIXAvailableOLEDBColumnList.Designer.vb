<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXAvailableOLEDBColumnList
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
        Dim GridAvailableColumns_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXAvailableOLEDBColumnList))
        Me.GridAvailableColumns = New Janus.Windows.GridEX.GridEX
        Me.pnlErrorMessage = New System.Windows.Forms.Panel
        Me.lblErrorHeading = New System.Windows.Forms.Label
        Me.lblErrorMessage = New System.Windows.Forms.Label
        CType(Me.GridAvailableColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlErrorMessage.SuspendLayout()
        Me.SuspendLayout()
        '
        'GridAvailableColumns
        '
        Me.GridAvailableColumns.AllowCardSizing = False
        Me.GridAvailableColumns.AllowColumnDrag = False
        Me.GridAvailableColumns.ColumnAutoResize = True
        GridAvailableColumns_DesignTimeLayout.LayoutString = resources.GetString("GridAvailableColumns_DesignTimeLayout.LayoutString")
        Me.GridAvailableColumns.DesignTimeLayout = GridAvailableColumns_DesignTimeLayout
        Me.GridAvailableColumns.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridAvailableColumns.FocusCellDisplayMode = CType(1, Janus.Windows.GridEX.FocusCellDisplayMode)
        Me.GridAvailableColumns.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.GridAvailableColumns.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.GridAvailableColumns.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridAvailableColumns.GroupByBoxVisible = False
        Me.GridAvailableColumns.HideSelection = CType(2, Janus.Windows.GridEX.HideSelection)
        Me.GridAvailableColumns.Location = New System.Drawing.Point(0, 0)
        Me.GridAvailableColumns.Name = "GridAvailableColumns"
        Me.GridAvailableColumns.SelectedInactiveFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.GridAvailableColumns.SelectedInactiveFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.GridAvailableColumns.SelectionMode = CType(1, Janus.Windows.GridEX.SelectionMode)
        Me.GridAvailableColumns.Size = New System.Drawing.Size(342, 337)
        Me.GridAvailableColumns.TabIndex = 9
        '
        'pnlErrorMessage
        '
        Me.pnlErrorMessage.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlErrorMessage.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlErrorMessage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlErrorMessage.Controls.Add(Me.lblErrorHeading)
        Me.pnlErrorMessage.Controls.Add(Me.lblErrorMessage)
        Me.pnlErrorMessage.Location = New System.Drawing.Point(9, 56)
        Me.pnlErrorMessage.Name = "pnlErrorMessage"
        Me.pnlErrorMessage.Size = New System.Drawing.Size(322, 155)
        Me.pnlErrorMessage.TabIndex = 10
        Me.pnlErrorMessage.Visible = False
        '
        'lblErrorHeading
        '
        Me.lblErrorHeading.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblErrorHeading.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblErrorHeading.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblErrorHeading.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lblErrorHeading.Location = New System.Drawing.Point(20, 16)
        Me.lblErrorHeading.Name = "lblErrorHeading"
        Me.lblErrorHeading.Size = New System.Drawing.Size(280, 28)
        Me.lblErrorHeading.TabIndex = 0
        Me.lblErrorHeading.Text = "Error Loading Columns"
        Me.lblErrorHeading.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblErrorMessage
        '
        Me.lblErrorMessage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblErrorMessage.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lblErrorMessage.Location = New System.Drawing.Point(35, 51)
        Me.lblErrorMessage.Name = "lblErrorMessage"
        Me.lblErrorMessage.Size = New System.Drawing.Size(254, 102)
        Me.lblErrorMessage.TabIndex = 1
        Me.lblErrorMessage.Text = "Data is now being loaded"
        Me.lblErrorMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FENSALIXAvailableOLEDBColumnList
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.pnlErrorMessage)
        Me.Controls.Add(Me.GridAvailableColumns)
        Me.Name = "FENSALIXAvailableOLEDBColumnList"
        Me.Size = New System.Drawing.Size(342, 337)
        CType(Me.GridAvailableColumns, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlErrorMessage.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GridAvailableColumns As Janus.Windows.GridEX.GridEX
    Friend WithEvents pnlErrorMessage As System.Windows.Forms.Panel
    Friend WithEvents lblErrorHeading As System.Windows.Forms.Label
    Friend WithEvents lblErrorMessage As System.Windows.Forms.Label

End Class
