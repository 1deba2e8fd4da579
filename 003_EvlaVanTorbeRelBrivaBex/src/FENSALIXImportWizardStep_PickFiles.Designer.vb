<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXImportWizardStep_PickFiles
    Inherits TorbeRel.BrivaBex.FENSALIXBaseWizardStep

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
        Me.optPickImportType = New TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.optPickFiles = New TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.tabType = New TorbeRel.BrivaBex.FENSALIXTab()
        Me.pgType = New Janus.Windows.UI.Tab.UITabPage()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.FensalixImportWizard_PickMultipleFiles_Type = TorbeRel.VallaDor.FENSALIXObjectFactory.CreateObject(Of TorbeRel.BrivaBex.FENSALIXImportWizard_PickMultipleFiles)()
        Me.grpImportType = New TorbeRel.BrivaBex.FENSALIXGroupBox()
        Me.grdImportType = New TorbeRel.BrivaBex.FENSALIXWinDataGrid()
        Me.pgFile = New Janus.Windows.UI.Tab.UITabPage()
        Me.FensalixImportWizard_PickMultipleFiles_Files = TorbeRel.VallaDor.FENSALIXObjectFactory.CreateObject(Of TorbeRel.BrivaBex.FENSALIXImportWizard_PickMultipleFiles)()
        CType(Me.tabType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabType.SuspendLayout()
        Me.pgType.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.grpImportType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpImportType.SuspendLayout()
        Me.pgFile.SuspendLayout()
        Me.SuspendLayout()
        '
        'optPickImportType
        '
        Me.optPickImportType.Checked = True
        Me.optPickImportType.Location = New System.Drawing.Point(11, 3)
        Me.optPickImportType.Name = "optPickImportType"
        Me.optPickImportType.Size = New System.Drawing.Size(136, 23)
        Me.optPickImportType.TabIndex = 4
        Me.optPickImportType.TabStop = True
        Me.optPickImportType.Text = "Pick Import Type first..."
        '
        'optPickFiles
        '
        Me.optPickFiles.Location = New System.Drawing.Point(157, 3)
        Me.optPickFiles.Name = "optPickFiles"
        Me.optPickFiles.Size = New System.Drawing.Size(146, 23)
        Me.optPickFiles.TabIndex = 5
        Me.optPickFiles.Text = "Just pick Files to Import..."
        '
        'tabType
        '
        Me.tabType.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabType.BackColor = System.Drawing.Color.Transparent
        Me.tabType.FlatBorderColor = System.Drawing.Color.Transparent
        Me.tabType.Location = New System.Drawing.Point(7, 32)
        Me.tabType.Name = "tabType"
        Me.tabType.PageBorder = Janus.Windows.UI.Tab.PageBorder.Etched
        Me.tabType.Size = New System.Drawing.Size(688, 393)
        Me.tabType.TabIndex = 6
        Me.tabType.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.pgType, Me.pgFile})
        Me.tabType.TabStripAlignment = Janus.Windows.UI.Tab.TabStripAlignment.Bottom
        Me.tabType.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
        '
        'pgType
        '
        Me.pgType.Controls.Add(Me.TableLayoutPanel1)
        Me.pgType.Location = New System.Drawing.Point(0, 0)
        Me.pgType.Name = "pgType"
        Me.pgType.Padding = New System.Windows.Forms.Padding(3)
        Me.pgType.Size = New System.Drawing.Size(688, 373)
        Me.pgType.TabStop = True
        Me.pgType.Text = "Type"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.FensalixImportWizard_PickMultipleFiles_Type, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.grpImportType, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 59.01639!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 40.9836!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(682, 367)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'FensalixImportWizard_PickMultipleFiles_Type
        '
        Me.FensalixImportWizard_PickMultipleFiles_Type.CurrentImportSelectFileType = EvlaVan.TorbeRel.VallaDor.ImportSelectFileType.SelectFiles
        Me.FensalixImportWizard_PickMultipleFiles_Type.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FensalixImportWizard_PickMultipleFiles_Type.Location = New System.Drawing.Point(0, 216)
        Me.FensalixImportWizard_PickMultipleFiles_Type.Margin = New System.Windows.Forms.Padding(0)
        Me.FensalixImportWizard_PickMultipleFiles_Type.Name = "FensalixImportWizard_PickMultipleFiles_Type"
        Me.FensalixImportWizard_PickMultipleFiles_Type.ShouldDisableSelectButton = False
        Me.FensalixImportWizard_PickMultipleFiles_Type.Size = New System.Drawing.Size(682, 151)
        Me.FensalixImportWizard_PickMultipleFiles_Type.TabIndex = 0
        '
        'grpImportType
        '
        Me.grpImportType.BindableValue = Nothing
        Me.grpImportType.Controls.Add(Me.grdImportType)
        Me.grpImportType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpImportType.Location = New System.Drawing.Point(0, 0)
        Me.grpImportType.Margin = New System.Windows.Forms.Padding(0)
        Me.grpImportType.Name = "grpImportType"
        Me.grpImportType.Size = New System.Drawing.Size(682, 216)
        Me.grpImportType.TabIndex = 0
        Me.grpImportType.Text = "Import Type"
        '
        'grdImportType
        '
        Me.grdImportType.AllowDefaultViews = EvlaVan.TorbeRel.VallaDor.DefaultViewSettingsOptions.True
        Me.grdImportType.AllowMultiSelect = False
        Me.grdImportType.BackColor = System.Drawing.Color.Transparent
        Me.grdImportType.BulkUpdatesCommand.IsEnabled = False
        Me.grdImportType.BulkUpdatesCommand.IsVisible = False
        Me.grdImportType.DeleteCommand.IsEnabled = False
        Me.grdImportType.DeleteCommand.IsVisible = False
        Me.grdImportType.DisableSettingOfCategories = True
        Me.grdImportType.DisplayDataSourceOptionsCommand.IsEnabled = False
        Me.grdImportType.DisplayDataSourceOptionsCommand.IsVisible = False
        Me.grdImportType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdImportType.ExportToExcelCommand.IsEnabled = False
        Me.grdImportType.ExportToExcelCommand.IsVisible = False
        Me.grdImportType.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdImportType.Location = New System.Drawing.Point(3, 17)
        Me.grdImportType.Name = "grdImportType"
        Me.grdImportType.NewRecordCommand.IsEnabled = False
        Me.grdImportType.NewRecordCommand.IsVisible = False
        Me.grdImportType.ShowButtonsPanel = False
        Me.grdImportType.Size = New System.Drawing.Size(676, 196)
        Me.grdImportType.SizeColumnstoFitGrid = True
        Me.grdImportType.TabIndex = 0
        Me.grdImportType.ViewDetailsCommand.IsEnabled = False
        Me.grdImportType.ViewDetailsCommand.IsVisible = False
        Me.grdImportType.ViewSettingsCommand.AllowChangeColumns = False
        Me.grdImportType.ViewSettingsCommand.AllowConditionalFormatting = False
        Me.grdImportType.ViewSettingsCommand.AllowFiltering = False
        Me.grdImportType.ViewSettingsCommand.AllowSavingLoadingViews = False
        Me.grdImportType.ViewSettingsCommand.AllowSettingsRestoreDefault = False
        Me.grdImportType.ViewSettingsCommand.AllowSorting = False
        Me.grdImportType.ViewSettingsCommand.IsEnabled = False
        Me.grdImportType.ViewSettingsCommand.IsVisible = False
        '
        'pgFile
        '
        Me.pgFile.Controls.Add(Me.FensalixImportWizard_PickMultipleFiles_Files)
        Me.pgFile.Location = New System.Drawing.Point(0, 0)
        Me.pgFile.Name = "pgFile"
        Me.pgFile.Padding = New System.Windows.Forms.Padding(3)
        Me.pgFile.Size = New System.Drawing.Size(688, 373)
        Me.pgFile.TabStop = True
        Me.pgFile.Text = "File"
        '
        'FensalixImportWizard_PickMultipleFiles_Files
        '
        Me.FensalixImportWizard_PickMultipleFiles_Files.CurrentImportSelectFileType = EvlaVan.TorbeRel.VallaDor.ImportSelectFileType.SelectFiles
        Me.FensalixImportWizard_PickMultipleFiles_Files.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FensalixImportWizard_PickMultipleFiles_Files.Location = New System.Drawing.Point(3, 3)
        Me.FensalixImportWizard_PickMultipleFiles_Files.Name = "FensalixImportWizard_PickMultipleFiles_Files"
        Me.FensalixImportWizard_PickMultipleFiles_Files.ShouldDisableSelectButton = False
        Me.FensalixImportWizard_PickMultipleFiles_Files.Size = New System.Drawing.Size(682, 367)
        Me.FensalixImportWizard_PickMultipleFiles_Files.TabIndex = 0
        '
        'FENSALIXImportWizardStep_PickFiles
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.tabType)
        Me.Controls.Add(Me.optPickImportType)
        Me.Controls.Add(Me.optPickFiles)
        Me.Name = "FENSALIXImportWizardStep_PickFiles"
        Me.StepDescription = "Either select the Import type then add the files/databases Or pick files and let " &
    "the system try to figure out the type of import. Then click Next to start the pr" &
    "ocess of importing the data..."
        Me.StepName = "Pick data to Import"
        CType(Me.tabType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabType.ResumeLayout(False)
        Me.pgType.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.grpImportType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpImportType.ResumeLayout(False)
        Me.pgFile.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents optPickImportType As FENSALIXRadioButton
    Friend WithEvents optPickFiles As FENSALIXRadioButton
    Friend WithEvents tabType As FENSALIXTab
    Friend WithEvents pgType As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents pgFile As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents grpImportType As FENSALIXGroupBox
    Friend WithEvents grdImportType As FENSALIXWinDataGrid
    Friend WithEvents FensalixImportWizard_PickMultipleFiles_Files As FENSALIXImportWizard_PickMultipleFiles
    Friend WithEvents FensalixImportWizard_PickMultipleFiles_Type As FENSALIXImportWizard_PickMultipleFiles
End Class
