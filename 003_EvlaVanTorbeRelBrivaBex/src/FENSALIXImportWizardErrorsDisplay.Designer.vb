<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXImportWizardErrorsDisplay
    Inherits FENSALIXBaseDialogForm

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
        Me.txtStatus = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtSource = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.txtErrorSummary = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.btnCopy = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.grdErrors = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtStatus
        '
        Me.txtStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStatus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStatus.Location = New System.Drawing.Point(73, 3)
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.ReadOnly = True
        Me.txtStatus.Size = New System.Drawing.Size(758, 21)
        Me.txtStatus.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(3, 4)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 23)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Status:"
        '
        'txtSource
        '
        Me.txtSource.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSource.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSource.Location = New System.Drawing.Point(73, 1)
        Me.txtSource.Name = "txtSource"
        Me.txtSource.ReadOnly = True
        Me.txtSource.Size = New System.Drawing.Size(758, 21)
        Me.txtSource.TabIndex = 1
        '
        'txtErrorSummary
        '
        Me.txtErrorSummary.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtErrorSummary.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtErrorSummary.Location = New System.Drawing.Point(73, 26)
        Me.txtErrorSummary.Multiline = True
        Me.txtErrorSummary.Name = "txtErrorSummary"
        Me.txtErrorSummary.ReadOnly = True
        Me.txtErrorSummary.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtErrorSummary.Size = New System.Drawing.Size(715, 31)
        Me.txtErrorSummary.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(3, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 32)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Error Summary:"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Source:"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.Location = New System.Drawing.Point(6, 6)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnCopy)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtSource)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtErrorSummary)
        Me.SplitContainer1.Panel1MinSize = 60
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.grdErrors)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label3)
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtStatus)
        Me.SplitContainer1.Panel2MinSize = 150
        Me.SplitContainer1.Size = New System.Drawing.Size(834, 514)
        Me.SplitContainer1.SplitterDistance = 60
        Me.SplitContainer1.TabIndex = 0
        '
        'btnCopy
        '
        Me.btnCopy.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCopy.Location = New System.Drawing.Point(791, 25)
        Me.btnCopy.MaximumSize = New System.Drawing.Size(40, 32)
        Me.btnCopy.MinimumSize = New System.Drawing.Size(40, 32)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(40, 32)
        Me.btnCopy.StandardButtonSize = EvlaVan.TorbeRel.BrivaBex.StandardButtonSize.RegularNarrow
        Me.btnCopy.TabIndex = 4
        Me.btnCopy.Text = "Copy"
        Me.btnCopy.ToolTipText = "Copy Error Summary to Clipboard"
        '
        'grdErrors
        '
        Me.grdErrors.AllowEdit = False
        Me.grdErrors.AllowListDragDrop = False
        Me.grdErrors.AllowSearchPanel = False
        Me.grdErrors.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdErrors.BackColor = System.Drawing.Color.Transparent
        Me.grdErrors.BulkUpdatesCommand.IsEnabled = False
        Me.grdErrors.BulkUpdatesCommand.IsVisible = False
        Me.grdErrors.DefaultReportCommand.IsEnabled = False
        Me.grdErrors.DefaultReportCommand.IsVisible = False
        Me.grdErrors.DeleteCommand.IsEnabled = False
        Me.grdErrors.DeleteCommand.IsVisible = False
        Me.grdErrors.Location = New System.Drawing.Point(3, 30)
        Me.grdErrors.Name = "grdErrors"
        Me.grdErrors.NewRecordCommand.IsEnabled = False
        Me.grdErrors.NewRecordCommand.IsVisible = False
        Me.grdErrors.ShowButtonsPanel = False
        Me.grdErrors.Size = New System.Drawing.Size(825, 417)
        Me.grdErrors.SizeColumnstoFitGrid = True
        Me.grdErrors.TabIndex = 5
        Me.grdErrors.ViewDetailsCommand.IsEnabled = False
        Me.grdErrors.ViewDetailsCommand.IsVisible = False
        Me.grdErrors.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdErrors.ViewSettingsCommand.AllowConditionalFormatting = False
        Me.grdErrors.ViewSettingsCommand.AllowFiltering = False
        Me.grdErrors.ViewSettingsCommand.AllowLinkedDataSourceColumns = False
        Me.grdErrors.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdErrors.ViewSettingsCommand.AllowSettingsRestoreDefault = False
        Me.grdErrors.ViewSettingsCommand.IsEnabled = False
        Me.grdErrors.ViewSettingsCommand.IsVisible = False
        '
        'FENSALIXImportWizardErrorsDisplay
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(846, 526)
        Me.Controls.Add(Me.SplitContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.Name = "FENSALIXImportWizardErrorsDisplay"
        Me.Text = "Import Source Errors "
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtStatus As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtSource As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents txtErrorSummary As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents btnCopy As FENSALIXButton
    Friend WithEvents grdErrors As FENSALIXWinDataGrid
End Class
