Option Explicit On
Option Infer Off

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXImportWizardStep_ImportSummary
    Inherits FENSALIXBaseWizardStep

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
        Dim GridImportFileList_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXImportWizardStep_ImportSummary))
        Me.btnPreview = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.btnDisplayErrors = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        Me.GridImportFileList = New Janus.Windows.GridEX.GridEX()
        Me.btnRemove = New EvlaVan.TorbeRel.BrivaBex.FENSALIXButton()
        CType(Me.GridImportFileList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnPreview
        '
        Me.btnPreview.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPreview.Location = New System.Drawing.Point(3, 393)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(96, 32)
        Me.btnPreview.TabIndex = 1
        Me.btnPreview.Text = "&Preview Data..."
        Me.btnPreview.ToolTipText = "Open a form to browse the data that has been imported"
        '
        'btnDisplayErrors
        '
        Me.btnDisplayErrors.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDisplayErrors.Location = New System.Drawing.Point(105, 393)
        Me.btnDisplayErrors.Name = "btnDisplayErrors"
        Me.btnDisplayErrors.Size = New System.Drawing.Size(96, 32)
        Me.btnDisplayErrors.TabIndex = 2
        Me.btnDisplayErrors.Text = "&Display Errors..."
        Me.btnDisplayErrors.ToolTipText = "Open a form to display the details of any errors for the selected file"
        '
        'GridImportFileList
        '
        Me.GridImportFileList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridImportFileList.ColumnAutoResize = True
        GridImportFileList_DesignTimeLayout.LayoutString = resources.GetString("GridImportFileList_DesignTimeLayout.LayoutString")
        Me.GridImportFileList.DesignTimeLayout = GridImportFileList_DesignTimeLayout
        Me.GridImportFileList.FocusCellDisplayMode = Janus.Windows.GridEX.FocusCellDisplayMode.UseSelectedFormatting
        Me.GridImportFileList.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GridImportFileList.GroupByBoxVisible = False
        Me.GridImportFileList.Location = New System.Drawing.Point(3, 3)
        Me.GridImportFileList.Name = "GridImportFileList"
        Me.GridImportFileList.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        Me.GridImportFileList.Size = New System.Drawing.Size(698, 384)
        Me.GridImportFileList.TabIndex = 0
        '
        'btnRemove
        '
        Me.btnRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRemove.Location = New System.Drawing.Point(207, 393)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(96, 32)
        Me.btnRemove.TabIndex = 3
        Me.btnRemove.Text = "&Remove..."
        Me.btnRemove.ToolTipText = "Remove the selected file/database from the list of items to be imported"
        '
        'FENSALIXImportWizardStep_ImportSummary
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.btnRemove)
        Me.Controls.Add(Me.GridImportFileList)
        Me.Controls.Add(Me.btnPreview)
        Me.Controls.Add(Me.btnDisplayErrors)
        Me.Name = "FENSALIXImportWizardStep_ImportSummary"
        Me.StepDescription = "Please review the status of each imported file, (including previewing the data if " & _
    "available) click Next when you are done..."
        Me.StepName = "Importing Status Summary"
        CType(Me.GridImportFileList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnPreview As FENSALIXButton
    Friend WithEvents btnDisplayErrors As FENSALIXButton
    Friend WithEvents GridImportFileList As Janus.Windows.GridEX.GridEX
    Friend WithEvents btnRemove As FENSALIXButton
End Class
