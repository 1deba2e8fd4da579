<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXMessageSenderStep_PreviewDocument
    Inherits FENSALIXBaseWizardStep

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnPreview = New Janus.Windows.EditControls.UIButton()
        Me.lblPreviewRows = New System.Windows.Forms.Label()
        Me.UpDownPreviewLines = New EvlaVan.TorbeRel.BrivaBex.FENSALIXIntegerUpDown()
        Me.grdDocuments = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.pnlLoadingData = New System.Windows.Forms.Panel()
        Me.lblLoadingDataHeading = New System.Windows.Forms.Label()
        Me.ProgressBarLoadingData = New System.Windows.Forms.ProgressBar()
        Me.lblLoadingData = New System.Windows.Forms.Label()
        Me.pnlLoadingData.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnPreview
        '
        Me.btnPreview.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPreview.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnPreview.Location = New System.Drawing.Point(595, 396)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(96, 32)
        Me.btnPreview.TabIndex = 4
        Me.btnPreview.Text = "Pre&view..."
        Me.btnPreview.ToolTipText = "Preview Selected Document(s) (Documents will not be marked as 'Printed')"
        '
        'lblPreviewRows
        '
        Me.lblPreviewRows.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPreviewRows.AutoSize = True
        Me.lblPreviewRows.Location = New System.Drawing.Point(443, 404)
        Me.lblPreviewRows.Name = "lblPreviewRows"
        Me.lblPreviewRows.Size = New System.Drawing.Size(101, 13)
        Me.lblPreviewRows.TabIndex = 2
        Me.lblPreviewRows.Text = "Max Preview Rows:"
        '
        'UpDownPreviewLines
        '
        Me.UpDownPreviewLines.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UpDownPreviewLines.Location = New System.Drawing.Point(548, 401)
        Me.UpDownPreviewLines.Maximum = 10
        Me.UpDownPreviewLines.Minimum = 3
        Me.UpDownPreviewLines.Name = "UpDownPreviewLines"
        Me.UpDownPreviewLines.Size = New System.Drawing.Size(41, 21)
        Me.UpDownPreviewLines.TabIndex = 3
        Me.UpDownPreviewLines.Value = 3
        '
        'grdDocuments
        '
        Me.grdDocuments.AllowDefaultViews = EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions.True
        Me.grdDocuments.AllowEdit = False
        Me.grdDocuments.AllowMultiSelect = False
        Me.grdDocuments.AllowSelectAll = False
        Me.grdDocuments.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdDocuments.BackColor = System.Drawing.Color.Transparent
        Me.grdDocuments.BulkUpdatesCommand.IsVisible = False
        Me.grdDocuments.DataViewPickerWidth = 100
        Me.grdDocuments.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdDocuments.ForceSaveDirectlyToDatabase = True
        Me.grdDocuments.Location = New System.Drawing.Point(6, 6)
        Me.grdDocuments.Name = "grdDocuments"
        Me.grdDocuments.NewRecordCommand.IsVisible = False
        Me.grdDocuments.Size = New System.Drawing.Size(685, 425)
        Me.grdDocuments.SizeColumnstoFitGrid = True
        Me.grdDocuments.TabIndex = 0
        Me.grdDocuments.ViewDetailsCommand.IsVisible = False
        Me.grdDocuments.ViewSettingsCommand.AllowChangeColumns = False
        '
        'pnlLoadingData
        '
        Me.pnlLoadingData.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlLoadingData.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlLoadingData.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlLoadingData.Controls.Add(Me.lblLoadingDataHeading)
        Me.pnlLoadingData.Controls.Add(Me.ProgressBarLoadingData)
        Me.pnlLoadingData.Controls.Add(Me.lblLoadingData)
        Me.pnlLoadingData.Location = New System.Drawing.Point(192, 113)
        Me.pnlLoadingData.Name = "pnlLoadingData"
        Me.pnlLoadingData.Size = New System.Drawing.Size(322, 155)
        Me.pnlLoadingData.TabIndex = 1
        Me.pnlLoadingData.Visible = False
        '
        'lblLoadingDataHeading
        '
        Me.lblLoadingDataHeading.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLoadingDataHeading.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.lblLoadingDataHeading.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoadingDataHeading.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lblLoadingDataHeading.Location = New System.Drawing.Point(20, 16)
        Me.lblLoadingDataHeading.Name = "lblLoadingDataHeading"
        Me.lblLoadingDataHeading.Size = New System.Drawing.Size(280, 28)
        Me.lblLoadingDataHeading.TabIndex = 0
        Me.lblLoadingDataHeading.Text = " Generating Documents  . . ."
        Me.lblLoadingDataHeading.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ProgressBarLoadingData
        '
        Me.ProgressBarLoadingData.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBarLoadingData.Location = New System.Drawing.Point(21, 118)
        Me.ProgressBarLoadingData.Name = "ProgressBarLoadingData"
        Me.ProgressBarLoadingData.Size = New System.Drawing.Size(279, 19)
        Me.ProgressBarLoadingData.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBarLoadingData.TabIndex = 2
        '
        'lblLoadingData
        '
        Me.lblLoadingData.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLoadingData.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lblLoadingData.Location = New System.Drawing.Point(35, 51)
        Me.lblLoadingData.Name = "lblLoadingData"
        Me.lblLoadingData.Size = New System.Drawing.Size(254, 58)
        Me.lblLoadingData.TabIndex = 1
        Me.lblLoadingData.Text = "Document Messages are now being generated"
        Me.lblLoadingData.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FENSALIXMessageSenderStep_PreviewDocument
        '
        Me.Controls.Add(Me.pnlLoadingData)
        Me.Controls.Add(Me.lblPreviewRows)
        Me.Controls.Add(Me.UpDownPreviewLines)
        Me.Controls.Add(Me.btnPreview)
        Me.Controls.Add(Me.grdDocuments)
        Me.Name = "FENSALIXMessageSenderStep_PreviewDocument"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.Size = New System.Drawing.Size(697, 437)
        Me.StepDescription = "Preview Documents before processing. You can also remove documents and print/prev" &
    "iew a selection"
        Me.StepName = "Preview Documents"
        Me.pnlLoadingData.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnPreview As Janus.Windows.EditControls.UIButton
    Friend WithEvents lblPreviewRows As System.Windows.Forms.Label
    Friend WithEvents UpDownPreviewLines As FENSALIXIntegerUpDown
    Friend WithEvents grdDocuments As FENSALIXWinDataGrid
    Friend WithEvents pnlLoadingData As System.Windows.Forms.Panel
    Friend WithEvents lblLoadingDataHeading As System.Windows.Forms.Label
    Friend WithEvents ProgressBarLoadingData As System.Windows.Forms.ProgressBar
    Friend WithEvents lblLoadingData As System.Windows.Forms.Label

End Class
