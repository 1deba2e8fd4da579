<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXReportBuilderStep_SelectLinkedReport
    Inherits FENSALIXBaseReportBuilderWizardStep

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
        Me.components = New System.ComponentModel.Container
        Me.cboDatabase = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnComboSearchable
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cboReport = New EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnComboSearchable
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblReportListNote = New System.Windows.Forms.Label
        Me.lblDatabaseInfo = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip
        Me.FensalixRequiredFieldIcon1 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRequiredFieldIcon
        Me.FensalixRequiredFieldIcon2 = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRequiredFieldIcon
        Me.SuspendLayout()
        '
        'cboDatabase
        '
        Me.cboDatabase.AcceptsReturn = True
        Me.cboDatabase.AcceptsTab = True
        Me.cboDatabase.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDatabase.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.Ellipsis
        Me.cboDatabase.Location = New System.Drawing.Point(108, 29)
        Me.cboDatabase.Name = "cboDatabase"
        Me.cboDatabase.Size = New System.Drawing.Size(440, 21)
        Me.cboDatabase.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(28, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Database:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(28, 66)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Report:"
        '
        'cboReport
        '
        Me.cboReport.AcceptsReturn = True
        Me.cboReport.AcceptsTab = True
        Me.cboReport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboReport.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.Ellipsis
        Me.cboReport.Location = New System.Drawing.Point(108, 61)
        Me.cboReport.Name = "cboReport"
        Me.cboReport.Size = New System.Drawing.Size(440, 21)
        Me.cboReport.TabIndex = 2
        '
        'lblReportListNote
        '
        Me.lblReportListNote.AutoSize = True
        Me.lblReportListNote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReportListNote.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lblReportListNote.Location = New System.Drawing.Point(105, 97)
        Me.lblReportListNote.Name = "lblReportListNote"
        Me.lblReportListNote.Size = New System.Drawing.Size(324, 39)
        Me.lblReportListNote.TabIndex = 12
        Me.lblReportListNote.Text = "NOTE: Reports listed from the selected Database are restricted to" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Standard " & _
            "Report Types" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- Reports that have a Chart Format."
        '
        'lblDatabaseInfo
        '
        Me.lblDatabaseInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDatabaseInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblDatabaseInfo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.lblDatabaseInfo.Location = New System.Drawing.Point(554, 29)
        Me.lblDatabaseInfo.MaximumSize = New System.Drawing.Size(18, 18)
        Me.lblDatabaseInfo.MinimumSize = New System.Drawing.Size(18, 18)
        Me.lblDatabaseInfo.Name = "lblDatabaseInfo"
        Me.lblDatabaseInfo.Size = New System.Drawing.Size(18, 18)
        Me.lblDatabaseInfo.TabIndex = 17
        Me.lblDatabaseInfo.Tooltip = "Only databases that have been Enabled and flagged as Supports Reports are shown i" & _
            "n this list"
        '
        'FensalixRequiredFieldIcon1
        '
        Me.FensalixRequiredFieldIcon1.Location = New System.Drawing.Point(96, 34)
        Me.FensalixRequiredFieldIcon1.MaximumSize = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon1.MinimumSize = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon1.Name = "FensalixRequiredFieldIcon1"
        Me.FensalixRequiredFieldIcon1.Size = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon1.TabIndex = 18
        '
        'FensalixRequiredFieldIcon2
        '
        Me.FensalixRequiredFieldIcon2.Location = New System.Drawing.Point(96, 67)
        Me.FensalixRequiredFieldIcon2.MaximumSize = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon2.MinimumSize = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon2.Name = "FensalixRequiredFieldIcon2"
        Me.FensalixRequiredFieldIcon2.Size = New System.Drawing.Size(10, 10)
        Me.FensalixRequiredFieldIcon2.TabIndex = 19
        '
        'FENSALIXReportBuilderStep_SelectLinkedReport
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.FensalixRequiredFieldIcon2)
        Me.Controls.Add(Me.FensalixRequiredFieldIcon1)
        Me.Controls.Add(Me.lblDatabaseInfo)
        Me.Controls.Add(Me.lblReportListNote)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cboReport)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboDatabase)
        Me.Name = "FENSALIXReportBuilderStep_SelectLinkedReport"
        Me.StepDescription = "Choose a Report from another Contoso system and have this report available in Cent" & _
            "ral Report selection screens and Dashboard"
        Me.StepName = "Select Linked Report"
        Me.Tag = ""
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboDatabase As EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnComboSearchable
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboReport As EvlaVan.TorbeRel.BrivaBex.FENSALIXMultiColumnComboSearchable
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblReportListNote As System.Windows.Forms.Label
    Friend WithEvents lblDatabaseInfo As FENSALIXTooltip
    Friend WithEvents FensalixRequiredFieldIcon1 As FENSALIXRequiredFieldIcon
    Friend WithEvents FensalixRequiredFieldIcon2 As FENSALIXRequiredFieldIcon

End Class
