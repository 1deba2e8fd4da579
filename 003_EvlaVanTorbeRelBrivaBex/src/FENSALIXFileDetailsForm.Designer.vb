<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXFileDetailsForm
    Inherits CCCbaseDetailsForm(Of EvlaVan.TorbeRel.VallaDor.FENSALIX_FileRow, EvlaVan.TorbeRel.VallaDor.FENSALIXDataSet)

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
        Me.components = New System.ComponentModel.Container()
        Me.FENSALIX_FileDataTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.fldFileName = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.fldURL = New EvlaVan.TorbeRel.BrivaBex.FENSALIXFileURLField()
        Me.fldFileSize = New EvlaVan.TorbeRel.BrivaBex.FENSALIXFileSizeField()
        Me.fldIsLibraryFile = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.fldIsCompressed = New EvlaVan.TorbeRel.BrivaBex.FENSALIXFileIsCompressedField()
        Me.fldRatio = New EvlaVan.TorbeRel.BrivaBex.CCCField()
        Me.fldCompressedSize = New EvlaVan.TorbeRel.BrivaBex.FENSALIXFileSizeField()
        Me.grpCompression = New Janus.Windows.EditControls.UIGroupBox()
        Me.btnCmdOpen = New EvlaVan.TorbeRel.BrivaBex.CCCCommandButton()
        Me.tabMain = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTab()
        Me.pagDetails = New Janus.Windows.UI.Tab.UITabPage()
        Me.btnBrowse = New Janus.Windows.EditControls.UIButton()
        Me.FensalixTooltipLinkOnly = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip()
        Me.FensalixTooltipDatabase = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip()
        Me.FensalixTooltipAWS = New EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip()
        Me.grpShow = New System.Windows.Forms.GroupBox()
        Me.optLinkOnly = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optAWSBucket = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optDatabase = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.pagReferences = New Janus.Windows.UI.Tab.UITabPage()
        Me.lblNoReferencesLoaded = New System.Windows.Forms.Label()
        Me.grdReferences = New EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        CType(Me.FENSALIX_FileDataTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpCompression, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCompression.SuspendLayout()
        CType(Me.tabMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabMain.SuspendLayout()
        Me.pagDetails.SuspendLayout()
        Me.grpShow.SuspendLayout()
        Me.pagReferences.SuspendLayout()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 320)
        Me.DetailsToolbar.Size = New System.Drawing.Size(665, 38)
        Me.DetailsToolbar.TabIndex = 8
        '
        'FENSALIX_FileDataTableBindingSource
        '
        Me.FENSALIX_FileDataTableBindingSource.DataSource = GetType(EvlaVan.TorbeRel.VallaDor.FENSALIX_FileDataTable)
        '
        'fldFileName
        '
        Me.fldFileName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldFileName.AutoWidth = False
        Me.fldFileName.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_FileDataTableBindingSource, "OriginalFileName", True))
        Me.fldFileName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldFileName.Location = New System.Drawing.Point(20, 49)
        Me.fldFileName.Name = "fldFileName"
        Me.fldFileName.Size = New System.Drawing.Size(607, 21)
        Me.fldFileName.TabIndex = 0
        '
        'fldURL
        '
        Me.fldURL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fldURL.AutoWidth = False
        Me.fldURL.CustomFindButtonToolTipText = "Update Location of file"
        Me.fldURL.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_FileDataTableBindingSource, "URL", True))
        Me.fldURL.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldURL.Location = New System.Drawing.Point(20, 76)
        Me.fldURL.Name = "fldURL"
        Me.fldURL.ShowFindButtonOverride = True
        Me.fldURL.Size = New System.Drawing.Size(631, 21)
        Me.fldURL.TabIndex = 1
        '
        'fldFileSize
        '
        Me.fldFileSize.AutoWidth = False
        Me.fldFileSize.CaptionOverride = "Actual Size"
        Me.fldFileSize.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_FileDataTableBindingSource, "Size", True))
        Me.fldFileSize.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldFileSize.Location = New System.Drawing.Point(20, 130)
        Me.fldFileSize.Name = "fldFileSize"
        Me.fldFileSize.Size = New System.Drawing.Size(297, 21)
        Me.fldFileSize.TabIndex = 4
        '
        'fldIsLibraryFile
        '
        Me.fldIsLibraryFile.CustomDataControlTooltipTextShowIcon = True
        Me.fldIsLibraryFile.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_FileDataTableBindingSource, "IsLibraryFile", True))
        Me.fldIsLibraryFile.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldIsLibraryFile.Location = New System.Drawing.Point(20, 103)
        Me.fldIsLibraryFile.Name = "fldIsLibraryFile"
        Me.fldIsLibraryFile.Size = New System.Drawing.Size(445, 21)
        Me.fldIsLibraryFile.TabIndex = 5
        '
        'fldIsCompressed
        '
        Me.fldIsCompressed.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_FileDataTableBindingSource, "IsCompressed", True))
        Me.fldIsCompressed.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldIsCompressed.Location = New System.Drawing.Point(8, 20)
        Me.fldIsCompressed.Name = "fldIsCompressed"
        Me.fldIsCompressed.Size = New System.Drawing.Size(406, 21)
        Me.fldIsCompressed.TabIndex = 6
        '
        'fldRatio
        '
        Me.fldRatio.AutoWidth = False
        Me.fldRatio.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_FileDataTableBindingSource, "CompressionRatio", True))
        Me.fldRatio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldRatio.Location = New System.Drawing.Point(8, 47)
        Me.fldRatio.Name = "fldRatio"
        Me.fldRatio.Size = New System.Drawing.Size(297, 21)
        Me.fldRatio.TabIndex = 7
        '
        'fldCompressedSize
        '
        Me.fldCompressedSize.AutoWidth = False
        Me.fldCompressedSize.CaptionOverride = "Compressed Size"
        Me.fldCompressedSize.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.FENSALIX_FileDataTableBindingSource, "Size", True))
        Me.fldCompressedSize.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fldCompressedSize.Location = New System.Drawing.Point(8, 74)
        Me.fldCompressedSize.Name = "fldCompressedSize"
        Me.fldCompressedSize.ShowCompressedSize = True
        Me.fldCompressedSize.Size = New System.Drawing.Size(297, 21)
        Me.fldCompressedSize.TabIndex = 9
        '
        'grpCompression
        '
        Me.grpCompression.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpCompression.BackColor = System.Drawing.Color.Transparent
        Me.grpCompression.Controls.Add(Me.fldIsCompressed)
        Me.grpCompression.Controls.Add(Me.fldCompressedSize)
        Me.grpCompression.Controls.Add(Me.fldRatio)
        Me.grpCompression.Location = New System.Drawing.Point(12, 157)
        Me.grpCompression.Name = "grpCompression"
        Me.grpCompression.Size = New System.Drawing.Size(622, 103)
        Me.grpCompression.TabIndex = 6
        Me.grpCompression.Text = "Compression Details"
        '
        'btnCmdOpen
        '
        Me.btnCmdOpen.Location = New System.Drawing.Point(364, 228)
        Me.btnCmdOpen.Name = "btnCmdOpen"
        Me.btnCmdOpen.Size = New System.Drawing.Size(96, 32)
        Me.btnCmdOpen.TabIndex = 11
        Me.btnCmdOpen.Text = ""
        '
        'tabMain
        '
        Me.tabMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabMain.BackColor = System.Drawing.Color.Transparent
        Me.tabMain.Location = New System.Drawing.Point(6, 6)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.Size = New System.Drawing.Size(659, 308)
        Me.tabMain.TabIndex = 12
        Me.tabMain.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pagDetails, Me.pagReferences})
        Me.tabMain.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.VS2005
        '
        'pagDetails
        '
        Me.pagDetails.Controls.Add(Me.btnBrowse)
        Me.pagDetails.Controls.Add(Me.FensalixTooltipLinkOnly)
        Me.pagDetails.Controls.Add(Me.FensalixTooltipDatabase)
        Me.pagDetails.Controls.Add(Me.FensalixTooltipAWS)
        Me.pagDetails.Controls.Add(Me.grpShow)
        Me.pagDetails.Controls.Add(Me.fldFileName)
        Me.pagDetails.Controls.Add(Me.btnCmdOpen)
        Me.pagDetails.Controls.Add(Me.fldURL)
        Me.pagDetails.Controls.Add(Me.grpCompression)
        Me.pagDetails.Controls.Add(Me.fldIsLibraryFile)
        Me.pagDetails.Controls.Add(Me.fldFileSize)
        Me.pagDetails.Location = New System.Drawing.Point(1, 21)
        Me.pagDetails.Name = "pagDetails"
        Me.pagDetails.Padding = New System.Windows.Forms.Padding(3)
        Me.pagDetails.Size = New System.Drawing.Size(657, 286)
        Me.pagDetails.TabStop = True
        Me.pagDetails.Text = "Details"
        '
        'btnBrowse
        '
        Me.btnBrowse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowse.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowse.Location = New System.Drawing.Point(627, 49)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(24, 22)
        Me.btnBrowse.TabIndex = 13
        Me.btnBrowse.Text = "..."
        Me.btnBrowse.ToolTipText = "Maintain Lookup Data"
        '
        'FensalixTooltipLinkOnly
        '
        Me.FensalixTooltipLinkOnly.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTooltipLinkOnly.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FensalixTooltipLinkOnly.Location = New System.Drawing.Point(192, 19)
        Me.FensalixTooltipLinkOnly.MaximumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipLinkOnly.MinimumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipLinkOnly.Name = "FensalixTooltipLinkOnly"
        Me.FensalixTooltipLinkOnly.Size = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipLinkOnly.TabIndex = 20
        Me.FensalixTooltipLinkOnly.Tooltip = Nothing
        '
        'FensalixTooltipDatabase
        '
        Me.FensalixTooltipDatabase.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTooltipDatabase.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FensalixTooltipDatabase.Location = New System.Drawing.Point(94, 19)
        Me.FensalixTooltipDatabase.MaximumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipDatabase.MinimumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipDatabase.Name = "FensalixTooltipDatabase"
        Me.FensalixTooltipDatabase.Size = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipDatabase.TabIndex = 19
        Me.FensalixTooltipDatabase.Tooltip = Nothing
        '
        'FensalixTooltipAWS
        '
        Me.FensalixTooltipAWS.BackColor = System.Drawing.Color.Transparent
        Me.FensalixTooltipAWS.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FensalixTooltipAWS.HelpTopicURL = "f9bb40e2-baed-4e70-afcf-16c6310754a8"
        Me.FensalixTooltipAWS.Location = New System.Drawing.Point(310, 19)
        Me.FensalixTooltipAWS.MaximumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipAWS.MinimumSize = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipAWS.Name = "FensalixTooltipAWS"
        Me.FensalixTooltipAWS.Size = New System.Drawing.Size(18, 18)
        Me.FensalixTooltipAWS.TabIndex = 21
        Me.FensalixTooltipAWS.Tooltip = Nothing
        '
        'grpShow
        '
        Me.grpShow.Controls.Add(Me.optLinkOnly)
        Me.grpShow.Controls.Add(Me.optAWSBucket)
        Me.grpShow.Controls.Add(Me.optDatabase)
        Me.grpShow.Location = New System.Drawing.Point(12, 2)
        Me.grpShow.Name = "grpShow"
        Me.grpShow.Size = New System.Drawing.Size(348, 41)
        Me.grpShow.TabIndex = 12
        Me.grpShow.TabStop = False
        Me.grpShow.Text = "File Type"
        '
        'optLinkOnly
        '
        Me.optLinkOnly.Location = New System.Drawing.Point(113, 12)
        Me.optLinkOnly.Name = "optLinkOnly"
        Me.optLinkOnly.Size = New System.Drawing.Size(64, 23)
        Me.optLinkOnly.TabIndex = 9
        Me.optLinkOnly.Text = "Link Only"
        '
        'optAWSBucket
        '
        Me.optAWSBucket.Location = New System.Drawing.Point(213, 12)
        Me.optAWSBucket.Name = "optAWSBucket"
        Me.optAWSBucket.Size = New System.Drawing.Size(82, 23)
        Me.optAWSBucket.TabIndex = 8
        Me.optAWSBucket.Text = "AWS Bucket"
        '
        'optDatabase
        '
        Me.optDatabase.Checked = True
        Me.optDatabase.Location = New System.Drawing.Point(12, 12)
        Me.optDatabase.Name = "optDatabase"
        Me.optDatabase.Size = New System.Drawing.Size(71, 23)
        Me.optDatabase.TabIndex = 6
        Me.optDatabase.TabStop = True
        Me.optDatabase.Text = "Database"
        '
        'pagReferences
        '
        Me.pagReferences.Controls.Add(Me.lblNoReferencesLoaded)
        Me.pagReferences.Controls.Add(Me.grdReferences)
        Me.pagReferences.Location = New System.Drawing.Point(1, 21)
        Me.pagReferences.Name = "pagReferences"
        Me.pagReferences.Padding = New System.Windows.Forms.Padding(3)
        Me.pagReferences.Size = New System.Drawing.Size(731, 343)
        Me.pagReferences.TabStop = True
        Me.pagReferences.Text = "References"
        '
        'lblNoReferencesLoaded
        '
        Me.lblNoReferencesLoaded.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNoReferencesLoaded.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNoReferencesLoaded.ForeColor = System.Drawing.Color.Red
        Me.lblNoReferencesLoaded.Location = New System.Drawing.Point(6, 6)
        Me.lblNoReferencesLoaded.Name = "lblNoReferencesLoaded"
        Me.lblNoReferencesLoaded.Size = New System.Drawing.Size(719, 37)
        Me.lblNoReferencesLoaded.TabIndex = 1
        Me.lblNoReferencesLoaded.Text = "Please save the file record to load all references for this file"
        Me.lblNoReferencesLoaded.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grdReferences
        '
        Me.grdReferences.AllowEdit = False
        Me.grdReferences.AllowFindPanel = False
        Me.grdReferences.AllowListDragDrop = False
        Me.grdReferences.AllowMultiSelect = False
        Me.grdReferences.AllowSearchPanel = False
        Me.grdReferences.AllowSelectAll = False
        Me.grdReferences.AllowUserToShowOrHideFindPanel = False
        Me.grdReferences.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdReferences.BackColor = System.Drawing.Color.Transparent
        Me.grdReferences.BulkUpdatesCommand.IsEnabled = False
        Me.grdReferences.BulkUpdatesCommand.IsVisible = False
        Me.grdReferences.DeleteCommand.IsEnabled = False
        Me.grdReferences.DeleteCommand.IsVisible = False
        Me.grdReferences.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdReferences.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdReferences.Location = New System.Drawing.Point(6, 6)
        Me.grdReferences.Name = "grdReferences"
        Me.grdReferences.NewRecordCommand.IsEnabled = False
        Me.grdReferences.NewRecordCommand.IsVisible = False
        Me.grdReferences.ShowButtonsPanel = False
        Me.grdReferences.Size = New System.Drawing.Size(719, 331)
        Me.grdReferences.SizeColumnstoFitGrid = True
        Me.grdReferences.TabIndex = 0
        Me.grdReferences.ViewDetailsCommand.IsEnabled = False
        Me.grdReferences.ViewDetailsCommand.IsVisible = False
        Me.grdReferences.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdReferences.ViewSettingsCommand.AllowConditionalFormatting = False
        Me.grdReferences.ViewSettingsCommand.AllowLinkedDataSourceColumns = False
        Me.grdReferences.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdReferences.ViewSettingsCommand.AllowSettingsRestoreDefault = False
        Me.grdReferences.ViewSettingsCommand.IsEnabled = False
        Me.grdReferences.ViewSettingsCommand.IsVisible = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "All Files|*.*"
        Me.OpenFileDialog1.Multiselect = True
        Me.OpenFileDialog1.Title = "Select File to Add"
        '
        'FENSALIXFileDetailsForm
        '
        Me.AddAnotherCommand.IsEnabled = False
        Me.AddAnotherCommand.IsVisible = False
        Me.ClientSize = New System.Drawing.Size(671, 361)
        Me.ContextType = EvlaVan.TorbeRel.BrivaBex.ContextType.NoContext
        Me.Controls.Add(Me.tabMain)
        Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.Yes
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.MaximiseWhenOpening = False
        Me.MinimumSize = New System.Drawing.Size(500, 400)
        Me.Name = "FENSALIXFileDetailsForm"
        Me.ShowDetailsToolbar = True
        Me.Text = "File Details"
        Me.Controls.SetChildIndex(Me.tabMain, 0)
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        CType(Me.FENSALIX_FileDataTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpCompression, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCompression.ResumeLayout(False)
        CType(Me.tabMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabMain.ResumeLayout(False)
        Me.pagDetails.ResumeLayout(False)
        Me.grpShow.ResumeLayout(False)
        Me.pagReferences.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents fldFileSize As EvlaVan.TorbeRel.BrivaBex.FENSALIXFileSizeField
    Friend WithEvents fldCompressedSize As EvlaVan.TorbeRel.BrivaBex.FENSALIXFileSizeField
    Friend WithEvents FENSALIX_FileDataTableBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents fldFileName As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents fldURL As EvlaVan.TorbeRel.BrivaBex.FENSALIXFileURLField
    Friend WithEvents fldIsLibraryFile As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents fldIsCompressed As EvlaVan.TorbeRel.BrivaBex.FENSALIXFileIsCompressedField
    Friend WithEvents fldRatio As EvlaVan.TorbeRel.BrivaBex.CCCField
    Friend WithEvents grpCompression As Janus.Windows.EditControls.UIGroupBox
    Public WithEvents btnCmdOpen As EvlaVan.TorbeRel.BrivaBex.CCCCommandButton
    Friend WithEvents tabMain As EvlaVan.TorbeRel.BrivaBex.FENSALIXTab
    Friend WithEvents pagDetails As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents pagReferences As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents grdReferences As EvlaVan.TorbeRel.BrivaBex.FENSALIXWinDataGrid
    Friend WithEvents lblNoReferencesLoaded As System.Windows.Forms.Label
    Public WithEvents grpShow As System.Windows.Forms.GroupBox
    Public WithEvents optLinkOnly As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Public WithEvents optAWSBucket As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Public WithEvents optDatabase As EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton
    Friend WithEvents btnBrowse As Janus.Windows.EditControls.UIButton
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents FensalixTooltipAWS As EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip
    Friend WithEvents FensalixTooltipLinkOnly As EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip
    Friend WithEvents FensalixTooltipDatabase As EvlaVan.TorbeRel.BrivaBex.FENSALIXTooltip
End Class
