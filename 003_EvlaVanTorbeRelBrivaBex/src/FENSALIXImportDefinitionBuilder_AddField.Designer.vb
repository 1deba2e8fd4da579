Imports EvlaVan.TorbeRel.VallaDor

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXImportDefinitionBuilder_AddField
    Inherits CCCbaseDetailsForm(Of FENSALIXDataRow, FENSALIXFileImportDefinitionDataSet)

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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlDataSourceColumns = New System.Windows.Forms.Panel()
        Me.grdOLEDBColumns = New FENSALIXAvailableOLEDBColumnList()
        Me.grdDataSourceColumns = New FENSALIXAvailableColumnList()
        Me.lblDataSourceColumns = New System.Windows.Forms.Label()
        Me.grpAddFieldOptions = New Janus.Windows.EditControls.UIGroupBox()
        Me.optBlank = New Janus.Windows.EditControls.UIRadioButton()
        Me.optDataSource = New Janus.Windows.EditControls.UIRadioButton()
        Me.grpPickColumnsFrom = New Janus.Windows.EditControls.UIGroupBox()
        Me.optDestination = New Janus.Windows.EditControls.UIRadioButton()
        Me.optSource = New Janus.Windows.EditControls.UIRadioButton()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.pnlDataSourceColumns.SuspendLayout()
        CType(Me.grpAddFieldOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAddFieldOptions.SuspendLayout()
        CType(Me.grpPickColumnsFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPickColumnsFrom.SuspendLayout()
        Me.SuspendLayout()
        '
        'DetailsToolbar
        '
        Me.DetailsToolbar.Location = New System.Drawing.Point(3, 453)
        Me.DetailsToolbar.Size = New System.Drawing.Size(397, 38)
        Me.DetailsToolbar.TabIndex = 1
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.pnlDataSourceColumns, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.grpAddFieldOptions, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.grpPickColumnsFrom, 0, 1)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(6, 7)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(394, 440)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'pnlDataSourceColumns
        '
        Me.pnlDataSourceColumns.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlDataSourceColumns.Controls.Add(Me.grdOLEDBColumns)
        Me.pnlDataSourceColumns.Controls.Add(Me.grdDataSourceColumns)
        Me.pnlDataSourceColumns.Controls.Add(Me.lblDataSourceColumns)
        Me.pnlDataSourceColumns.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlDataSourceColumns.Location = New System.Drawing.Point(3, 203)
        Me.pnlDataSourceColumns.Name = "pnlDataSourceColumns"
        Me.pnlDataSourceColumns.Size = New System.Drawing.Size(388, 234)
        Me.pnlDataSourceColumns.TabIndex = 2
        '
        'grdOLEDBColumns
        '
        Me.grdOLEDBColumns.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdOLEDBColumns.Location = New System.Drawing.Point(0, 22)
        Me.grdOLEDBColumns.Name = "grdOLEDBColumns"
        Me.grdOLEDBColumns.Size = New System.Drawing.Size(385, 209)
        Me.grdOLEDBColumns.TabIndex = 2
        '
        'grdDataSourceColumns
        '
        Me.grdDataSourceColumns.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdDataSourceColumns.BackColor = System.Drawing.Color.Transparent
        Me.grdDataSourceColumns.ChooseByCategory = False
        Me.grdDataSourceColumns.Location = New System.Drawing.Point(0, 22)
        Me.grdDataSourceColumns.Name = "grdDataSourceColumns"
        Me.grdDataSourceColumns.ShowDataSourceCaption = False
        Me.grdDataSourceColumns.Size = New System.Drawing.Size(385, 209)
        Me.grdDataSourceColumns.TabIndex = 1
        '
        'lblDataSourceColumns
        '
        Me.lblDataSourceColumns.AutoSize = True
        Me.lblDataSourceColumns.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataSourceColumns.Location = New System.Drawing.Point(3, 3)
        Me.lblDataSourceColumns.Name = "lblDataSourceColumns"
        Me.lblDataSourceColumns.Size = New System.Drawing.Size(155, 13)
        Me.lblDataSourceColumns.TabIndex = 0
        Me.lblDataSourceColumns.Text = "Available Data Source Columns"
        '
        'grpAddFieldOptions
        '
        Me.grpAddFieldOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpAddFieldOptions.Controls.Add(Me.optBlank)
        Me.grpAddFieldOptions.Controls.Add(Me.optDataSource)
        Me.grpAddFieldOptions.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpAddFieldOptions.Location = New System.Drawing.Point(3, 3)
        Me.grpAddFieldOptions.Name = "grpAddFieldOptions"
        Me.grpAddFieldOptions.Size = New System.Drawing.Size(388, 85)
        Me.grpAddFieldOptions.TabIndex = 0
        Me.grpAddFieldOptions.Text = "Add Field Options"
        '
        'optBlank
        '
        Me.optBlank.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optBlank.Location = New System.Drawing.Point(16, 44)
        Me.optBlank.Name = "optBlank"
        Me.optBlank.Size = New System.Drawing.Size(310, 35)
        Me.optBlank.TabIndex = 1
        Me.optBlank.Text = "Add a field that doesn't map to a column in the data source (i.e. field used to ad" & _
            "d space)"
        '
        'optDataSource
        '
        Me.optDataSource.Checked = True
        Me.optDataSource.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDataSource.Location = New System.Drawing.Point(16, 20)
        Me.optDataSource.Name = "optDataSource"
        Me.optDataSource.Size = New System.Drawing.Size(275, 18)
        Me.optDataSource.TabIndex = 0
        Me.optDataSource.TabStop = True
        Me.optDataSource.Text = "Add field(s) that map to column(s) in the data source"
        '
        'grpPickColumnsFrom
        '
        Me.grpPickColumnsFrom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpPickColumnsFrom.Controls.Add(Me.optDestination)
        Me.grpPickColumnsFrom.Controls.Add(Me.optSource)
        Me.grpPickColumnsFrom.Location = New System.Drawing.Point(3, 103)
        Me.grpPickColumnsFrom.Name = "grpPickColumnsFrom"
        Me.grpPickColumnsFrom.Size = New System.Drawing.Size(388, 86)
        Me.grpPickColumnsFrom.TabIndex = 1
        Me.grpPickColumnsFrom.Text = "Pick Columns From"
        '
        'optDestination
        '
        Me.optDestination.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.optDestination.Checked = True
        Me.optDestination.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDestination.Location = New System.Drawing.Point(16, 51)
        Me.optDestination.Name = "optDestination"
        Me.optDestination.Size = New System.Drawing.Size(366, 19)
        Me.optDestination.TabIndex = 2
        Me.optDestination.TabStop = True
        Me.optDestination.Text = "Destination"
        Me.optDestination.WordWrap = False
        '
        'optSource
        '
        Me.optSource.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.optSource.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSource.Location = New System.Drawing.Point(16, 20)
        Me.optSource.Name = "optSource"
        Me.optSource.Size = New System.Drawing.Size(366, 18)
        Me.optSource.TabIndex = 1
        Me.optSource.Text = "Source"
        Me.optSource.WordWrap = False
        '
        'FENSALIXImportDefinitionBuilder_AddField
        '
        Me.AddAnotherCommand.IsVisible = False
        Me.AllowFeatureUsageLogging = False
        Me.ApplyCommand.IsVisible = False
        Me.ClientSize = New System.Drawing.Size(403, 494)
        Me.ContextType = EvlaVan.TorbeRel.BrivaBex.ContextType.NoContext
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.DisplayFullAuditDetails = EvlaVan.TorbeRel.VallaDor.FullAuditDetails.No
        Me.Name = "FENSALIXImportDefinitionBuilder_AddField"
        Me.NextRecordCommand.IsEnabled = False
        Me.PreviousRecordCommand.IsEnabled = False
        Me.ShowDetailsToolbar = True
        Me.SupportsNavigation = False
        Me.Text = "Import Builder - Add Import Destination Field(s)"
        Me.Controls.SetChildIndex(Me.TableLayoutPanel1, 0)
        Me.Controls.SetChildIndex(Me.DetailsToolbar, 0)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.pnlDataSourceColumns.ResumeLayout(False)
        Me.pnlDataSourceColumns.PerformLayout()
        CType(Me.grpAddFieldOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAddFieldOptions.ResumeLayout(False)
        CType(Me.grpPickColumnsFrom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPickColumnsFrom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnlDataSourceColumns As System.Windows.Forms.Panel
    Friend WithEvents grdDataSourceColumns As FENSALIXAvailableColumnList
    Friend WithEvents lblDataSourceColumns As System.Windows.Forms.Label
    Friend WithEvents grpAddFieldOptions As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents optBlank As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optDataSource As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents grpPickColumnsFrom As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents optDestination As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents optSource As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents grdOLEDBColumns As FENSALIXAvailableOLEDBColumnList

End Class
