<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FENSALIXReportBuilderStep_PickFormats
    Inherits FENSALIXBaseReportBuilderWizardStep

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FENSALIXReportBuilderStep_PickFormats))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.grpReportType = New System.Windows.Forms.GroupBox()
        Me.pnlReportType = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlSubReport = New System.Windows.Forms.Panel()
        Me.optSubReport = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.pnlSQLServer = New System.Windows.Forms.Panel()
        Me.optSSRS = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.pnlURL = New System.Windows.Forms.Panel()
        Me.optURL = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.pnlStandard = New System.Windows.Forms.Panel()
        Me.pnlStandardFormat = New System.Windows.Forms.TableLayoutPanel()
        Me.chkPaper = New Janus.Windows.EditControls.UICheckBox()
        Me.lblExport = New System.Windows.Forms.Label()
        Me.lblGraph = New System.Windows.Forms.Label()
        Me.lblGraphImage = New System.Windows.Forms.Label()
        Me.lblPaper = New System.Windows.Forms.Label()
        Me.chkChart = New Janus.Windows.EditControls.UICheckBox()
        Me.lblPaperImage = New System.Windows.Forms.Label()
        Me.lblExportImage = New System.Windows.Forms.Label()
        Me.chkExport = New Janus.Windows.EditControls.UICheckBox()
        Me.chkDocument = New Janus.Windows.EditControls.UICheckBox()
        Me.lblDocumentImage = New System.Windows.Forms.Label()
        Me.lblDocument = New System.Windows.Forms.Label()
        Me.chkGrid = New Janus.Windows.EditControls.UICheckBox()
        Me.lblGridImage = New System.Windows.Forms.Label()
        Me.lblGrid = New System.Windows.Forms.Label()
        Me.optStandard = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.pnlLinked = New System.Windows.Forms.Panel()
        Me.optLinked = New EvlaVan.TorbeRel.BrivaBex.FENSALIXRadioButton()
        Me.grpReportType.SuspendLayout()
        Me.pnlReportType.SuspendLayout()
        Me.pnlSubReport.SuspendLayout()
        Me.pnlSQLServer.SuspendLayout()
        Me.pnlURL.SuspendLayout()
        Me.pnlStandard.SuspendLayout()
        Me.pnlStandardFormat.SuspendLayout()
        Me.pnlLinked.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.AutomaticDelay = 1000
        Me.ToolTip1.ShowAlways = True
        '
        'grpReportType
        '
        Me.grpReportType.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                            Or System.Windows.Forms.AnchorStyles.Left) _
                            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpReportType.Controls.Add(Me.pnlReportType)
        Me.grpReportType.Location = New System.Drawing.Point(6, 6)
        Me.grpReportType.Name = "grpReportType"
        Me.grpReportType.Size = New System.Drawing.Size(681, 422)
        Me.grpReportType.TabIndex = 0
        Me.grpReportType.TabStop = False
        Me.grpReportType.Text = "Report Type"
        '
        'pnlReportType
        '
        Me.pnlReportType.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                            Or System.Windows.Forms.AnchorStyles.Left) _
                            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlReportType.ColumnCount = 1
        Me.pnlReportType.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnlReportType.Controls.Add(Me.pnlSubReport, 0, 4)
        Me.pnlReportType.Controls.Add(Me.pnlSQLServer, 0, 2)
        Me.pnlReportType.Controls.Add(Me.pnlURL, 0, 3)
        Me.pnlReportType.Controls.Add(Me.pnlStandard, 0, 0)
        Me.pnlReportType.Controls.Add(Me.pnlLinked, 0, 1)
        Me.pnlReportType.Location = New System.Drawing.Point(9, 17)
        Me.pnlReportType.Margin = New System.Windows.Forms.Padding(6)
        Me.pnlReportType.Name = "pnlReportType"
        Me.pnlReportType.RowCount = 5
        Me.pnlReportType.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 68.0!))
        Me.pnlReportType.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.0!))
        Me.pnlReportType.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.0!))
        Me.pnlReportType.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.0!))
        Me.pnlReportType.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.0!))
        Me.pnlReportType.Size = New System.Drawing.Size(663, 396)
        Me.pnlReportType.TabIndex = 10
        '
        'pnlSubReport
        '
        Me.pnlSubReport.AutoSize = True
        Me.pnlSubReport.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlSubReport.Controls.Add(Me.optSubReport)
        Me.pnlSubReport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSubReport.Location = New System.Drawing.Point(0, 362)
        Me.pnlSubReport.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlSubReport.Name = "pnlSubReport"
        Me.pnlSubReport.Size = New System.Drawing.Size(663, 34)
        Me.pnlSubReport.TabIndex = 4
        Me.pnlSubReport.TabStop = True
        '
        'optSubReport
        '
        Me.optSubReport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.optSubReport.ImageAlignment = Janus.Windows.EditControls.ImageHorizontalAlignment.Far
        Me.optSubReport.Location = New System.Drawing.Point(0, 0)
        Me.optSubReport.Name = "optSubReport"
        Me.optSubReport.Size = New System.Drawing.Size(663, 34)
        Me.optSubReport.TabIndex = 0
        Me.optSubReport.Text = "Sub Report Container: Build a Standard Paper Report containing other Standard Pap" & _
    "er/Chart Reports"
        '
        'pnlSQLServer
        '
        Me.pnlSQLServer.AutoSize = True
        Me.pnlSQLServer.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlSQLServer.Controls.Add(Me.optSSRS)
        Me.pnlSQLServer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSQLServer.Location = New System.Drawing.Point(0, 300)
        Me.pnlSQLServer.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlSQLServer.Name = "pnlSQLServer"
        Me.pnlSQLServer.Size = New System.Drawing.Size(663, 31)
        Me.pnlSQLServer.TabIndex = 2
        Me.pnlSQLServer.TabStop = True
        '
        'optSSRS
        '
        Me.optSSRS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.optSSRS.ImageAlignment = Janus.Windows.EditControls.ImageHorizontalAlignment.Far
        Me.optSSRS.Location = New System.Drawing.Point(0, 0)
        Me.optSSRS.Name = "optSSRS"
        Me.optSSRS.Size = New System.Drawing.Size(663, 31)
        Me.optSSRS.TabIndex = 0
        Me.optSSRS.Text = "SQL Server Reporting Services (SSRS) Link: Define a link to an existing SSRS repo" & _
    "rt on a Report Server"
        '
        'pnlURL
        '
        Me.pnlURL.AutoSize = True
        Me.pnlURL.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlURL.Controls.Add(Me.optURL)
        Me.pnlURL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlURL.Location = New System.Drawing.Point(0, 331)
        Me.pnlURL.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlURL.Name = "pnlURL"
        Me.pnlURL.Size = New System.Drawing.Size(663, 31)
        Me.pnlURL.TabIndex = 3
        Me.pnlURL.TabStop = True
        '
        'optURL
        '
        Me.optURL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.optURL.ImageAlignment = Janus.Windows.EditControls.ImageHorizontalAlignment.Far
        Me.optURL.Location = New System.Drawing.Point(0, 0)
        Me.optURL.Name = "optURL"
        Me.optURL.Size = New System.Drawing.Size(663, 31)
        Me.optURL.TabIndex = 0
        Me.optURL.Text = "URL Link: Define a link to an existing web page or file"
        '
        'pnlStandard
        '
        Me.pnlStandard.Controls.Add(Me.pnlStandardFormat)
        Me.pnlStandard.Controls.Add(Me.optStandard)
        Me.pnlStandard.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlStandard.Location = New System.Drawing.Point(0, 0)
        Me.pnlStandard.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlStandard.Name = "pnlStandard"
        Me.pnlStandard.Size = New System.Drawing.Size(663, 269)
        Me.pnlStandard.TabIndex = 0
        Me.pnlStandard.TabStop = True
        '
        'pnlStandardFormat
        '
        Me.pnlStandardFormat.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                            Or System.Windows.Forms.AnchorStyles.Left) _
                            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlStandardFormat.ColumnCount = 3
        Me.pnlStandardFormat.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.pnlStandardFormat.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.pnlStandardFormat.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnlStandardFormat.Controls.Add(Me.chkPaper, 0, 0)
        Me.pnlStandardFormat.Controls.Add(Me.lblExport, 2, 3)
        Me.pnlStandardFormat.Controls.Add(Me.lblGraph, 2, 1)
        Me.pnlStandardFormat.Controls.Add(Me.lblGraphImage, 1, 1)
        Me.pnlStandardFormat.Controls.Add(Me.lblPaper, 2, 0)
        Me.pnlStandardFormat.Controls.Add(Me.chkChart, 0, 1)
        Me.pnlStandardFormat.Controls.Add(Me.lblPaperImage, 1, 0)
        Me.pnlStandardFormat.Controls.Add(Me.lblExportImage, 1, 3)
        Me.pnlStandardFormat.Controls.Add(Me.chkExport, 0, 3)
        Me.pnlStandardFormat.Controls.Add(Me.chkDocument, 0, 2)
        Me.pnlStandardFormat.Controls.Add(Me.lblDocumentImage, 1, 2)
        Me.pnlStandardFormat.Controls.Add(Me.lblDocument, 2, 2)
        Me.pnlStandardFormat.Controls.Add(Me.chkGrid, 0, 4)
        Me.pnlStandardFormat.Controls.Add(Me.lblGridImage, 1, 4)
        Me.pnlStandardFormat.Controls.Add(Me.lblGrid, 2, 4)
        Me.pnlStandardFormat.Location = New System.Drawing.Point(30, 23)
        Me.pnlStandardFormat.Margin = New System.Windows.Forms.Padding(10)
        Me.pnlStandardFormat.Name = "pnlStandardFormat"
        Me.pnlStandardFormat.RowCount = 5
        Me.pnlStandardFormat.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.pnlStandardFormat.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.pnlStandardFormat.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.pnlStandardFormat.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.pnlStandardFormat.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.pnlStandardFormat.Size = New System.Drawing.Size(633, 246)
        Me.pnlStandardFormat.TabIndex = 1
        '
        'chkPaper
        '
        Me.chkPaper.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPaper.ImageAlignment = Janus.Windows.EditControls.ImageHorizontalAlignment.Far
        Me.chkPaper.Location = New System.Drawing.Point(3, 3)
        Me.chkPaper.Name = "chkPaper"
        Me.chkPaper.Size = New System.Drawing.Size(111, 25)
        Me.chkPaper.TabIndex = 0
        Me.chkPaper.Text = "&Paper Report"
        '
        'lblExport
        '
        Me.lblExport.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                            Or System.Windows.Forms.AnchorStyles.Left) _
                            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblExport.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExport.Location = New System.Drawing.Point(326, 147)
        Me.lblExport.Name = "lblExport"
        Me.lblExport.Size = New System.Drawing.Size(304, 49)
        Me.lblExport.TabIndex = 11
        Me.lblExport.Text = "This format option allows the report data to be exported to csv, xml, txt and Exc" & _
    "el."
        '
        'lblGraph
        '
        Me.lblGraph.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                            Or System.Windows.Forms.AnchorStyles.Left) _
                            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblGraph.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGraph.Location = New System.Drawing.Point(326, 49)
        Me.lblGraph.Name = "lblGraph"
        Me.lblGraph.Size = New System.Drawing.Size(304, 49)
        Me.lblGraph.TabIndex = 5
        Me.lblGraph.Text = resources.GetString("lblGraph.Text")
        '
        'lblGraphImage
        '
        Me.lblGraphImage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGraphImage.Enabled = False
        Me.lblGraphImage.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGraphImage.Image = My.Resources.Resources.ChartReportFormat
        Me.lblGraphImage.Location = New System.Drawing.Point(120, 49)
        Me.lblGraphImage.Name = "lblGraphImage"
        Me.lblGraphImage.Size = New System.Drawing.Size(200, 49)
        Me.lblGraphImage.TabIndex = 4
        '
        'lblPaper
        '
        Me.lblPaper.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                            Or System.Windows.Forms.AnchorStyles.Left) _
                            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPaper.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPaper.Location = New System.Drawing.Point(326, 0)
        Me.lblPaper.Name = "lblPaper"
        Me.lblPaper.Size = New System.Drawing.Size(304, 49)
        Me.lblPaper.TabIndex = 2
        Me.lblPaper.Text = "This format option allows the report data to be printed as a paper report (tabula" & _
    "r or matrix). You can also define headings, totals, sub totals, footer notes and" & _
    " include subreports."
        '
        'chkChart
        '
        Me.chkChart.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkChart.ImageAlignment = Janus.Windows.EditControls.ImageHorizontalAlignment.Far
        Me.chkChart.Location = New System.Drawing.Point(3, 52)
        Me.chkChart.Name = "chkChart"
        Me.chkChart.Size = New System.Drawing.Size(111, 25)
        Me.chkChart.TabIndex = 3
        Me.chkChart.Text = "Chart"
        '
        'lblPaperImage
        '
        Me.lblPaperImage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPaperImage.Enabled = False
        Me.lblPaperImage.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPaperImage.Image = My.Resources.Resources.PaperReportFormat
        Me.lblPaperImage.Location = New System.Drawing.Point(120, 0)
        Me.lblPaperImage.Name = "lblPaperImage"
        Me.lblPaperImage.Size = New System.Drawing.Size(200, 49)
        Me.lblPaperImage.TabIndex = 1
        '
        'lblExportImage
        '
        Me.lblExportImage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblExportImage.Enabled = False
        Me.lblExportImage.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExportImage.Image = My.Resources.Resources.ExportReportFormat
        Me.lblExportImage.Location = New System.Drawing.Point(120, 147)
        Me.lblExportImage.Name = "lblExportImage"
        Me.lblExportImage.Size = New System.Drawing.Size(200, 49)
        Me.lblExportImage.TabIndex = 10
        '
        'chkExport
        '
        Me.chkExport.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkExport.ImageAlignment = Janus.Windows.EditControls.ImageHorizontalAlignment.Far
        Me.chkExport.Location = New System.Drawing.Point(3, 150)
        Me.chkExport.Name = "chkExport"
        Me.chkExport.Size = New System.Drawing.Size(111, 25)
        Me.chkExport.TabIndex = 9
        Me.chkExport.Text = "&Export"
        '
        'chkDocument
        '
        Me.chkDocument.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDocument.ImageAlignment = Janus.Windows.EditControls.ImageHorizontalAlignment.Far
        Me.chkDocument.Location = New System.Drawing.Point(3, 101)
        Me.chkDocument.Name = "chkDocument"
        Me.chkDocument.Size = New System.Drawing.Size(111, 25)
        Me.chkDocument.TabIndex = 6
        Me.chkDocument.Text = "&Document"
        '
        'lblDocumentImage
        '
        Me.lblDocumentImage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDocumentImage.Enabled = False
        Me.lblDocumentImage.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDocumentImage.Image = My.Resources.Resources.DocumentReportFormat
        Me.lblDocumentImage.Location = New System.Drawing.Point(120, 98)
        Me.lblDocumentImage.Name = "lblDocumentImage"
        Me.lblDocumentImage.Size = New System.Drawing.Size(200, 49)
        Me.lblDocumentImage.TabIndex = 7
        '
        'lblDocument
        '
        Me.lblDocument.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                            Or System.Windows.Forms.AnchorStyles.Left) _
                            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDocument.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDocument.Location = New System.Drawing.Point(326, 98)
        Me.lblDocument.Name = "lblDocument"
        Me.lblDocument.Size = New System.Drawing.Size(304, 49)
        Me.lblDocument.TabIndex = 8
        Me.lblDocument.Text = "This format option allows the report data to be incorporated in a rich/plain text" & _
    " or XML document. This format can be used for mail merge style documents."
        '
        'chkGrid
        '
        Me.chkGrid.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkGrid.ImageAlignment = Janus.Windows.EditControls.ImageHorizontalAlignment.Far
        Me.chkGrid.Location = New System.Drawing.Point(3, 199)
        Me.chkGrid.Name = "chkGrid"
        Me.chkGrid.Size = New System.Drawing.Size(111, 25)
        Me.chkGrid.TabIndex = 12
        Me.chkGrid.Text = "Data &Grid"
        '
        'lblGridImage
        '
        Me.lblGridImage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGridImage.Enabled = False
        Me.lblGridImage.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGridImage.Image = My.Resources.Resources.GridReportFormat
        Me.lblGridImage.Location = New System.Drawing.Point(120, 196)
        Me.lblGridImage.Name = "lblGridImage"
        Me.lblGridImage.Size = New System.Drawing.Size(200, 50)
        Me.lblGridImage.TabIndex = 13
        '
        'lblGrid
        '
        Me.lblGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                            Or System.Windows.Forms.AnchorStyles.Left) _
                            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblGrid.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGrid.Location = New System.Drawing.Point(326, 196)
        Me.lblGrid.Name = "lblGrid"
        Me.lblGrid.Size = New System.Drawing.Size(304, 50)
        Me.lblGrid.TabIndex = 14
        Me.lblGrid.Text = "This format option allows the user to interact with the report data in a data gri" & _
    "d. Users can filter and sort the report data."
        '
        'optStandard
        '
        Me.optStandard.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.optStandard.ImageAlignment = Janus.Windows.EditControls.ImageHorizontalAlignment.Far
        Me.optStandard.Location = New System.Drawing.Point(1, 0)
        Me.optStandard.Name = "optStandard"
        Me.optStandard.Size = New System.Drawing.Size(659, 18)
        Me.optStandard.TabIndex = 0
        Me.optStandard.Text = "Standard Report: Build a new report with one or more of the following formats"
        '
        'pnlLinked
        '
        Me.pnlLinked.AutoSize = True
        Me.pnlLinked.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlLinked.Controls.Add(Me.optLinked)
        Me.pnlLinked.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlLinked.Location = New System.Drawing.Point(0, 269)
        Me.pnlLinked.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlLinked.Name = "pnlLinked"
        Me.pnlLinked.Size = New System.Drawing.Size(663, 31)
        Me.pnlLinked.TabIndex = 1
        Me.pnlLinked.TabStop = True
        '
        'optLinked
        '
        Me.optLinked.Dock = System.Windows.Forms.DockStyle.Fill
        Me.optLinked.ImageAlignment = Janus.Windows.EditControls.ImageHorizontalAlignment.Far
        Me.optLinked.Location = New System.Drawing.Point(0, 0)
        Me.optLinked.Name = "optLinked"
        Me.optLinked.Size = New System.Drawing.Size(663, 31)
        Me.optLinked.TabIndex = 0
        Me.optLinked.Text = "Standard Report Link: Link to a Standard Report already defined in another Fabrik" & _
    "am System (E.g. ProSolution, ProEngage etc..)"
        '
        'FENSALIXReportBuilderStep_PickFormats
        '
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.grpReportType)
        Me.Name = "FENSALIXReportBuilderStep_PickFormats"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.Size = New System.Drawing.Size(693, 434)
        Me.StepDescription = "Choose a report type and if applicable select the format(s) that the report can h" & _
    "ave."
        Me.StepName = "Report Type/Format"
        Me.grpReportType.ResumeLayout(False)
        Me.pnlReportType.ResumeLayout(False)
        Me.pnlReportType.PerformLayout()
        Me.pnlSubReport.ResumeLayout(False)
        Me.pnlSQLServer.ResumeLayout(False)
        Me.pnlURL.ResumeLayout(False)
        Me.pnlStandard.ResumeLayout(False)
        Me.pnlStandardFormat.ResumeLayout(False)
        Me.pnlLinked.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents grpReportType As System.Windows.Forms.GroupBox
    Friend WithEvents pnlReportType As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnlURL As System.Windows.Forms.Panel
    Friend WithEvents pnlStandard As System.Windows.Forms.Panel
    Friend WithEvents pnlStandardFormat As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents chkPaper As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents lblDocument As System.Windows.Forms.Label
    Friend WithEvents lblDocumentImage As System.Windows.Forms.Label
    Friend WithEvents lblExport As System.Windows.Forms.Label
    Friend WithEvents chkGrid As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents lblGrid As System.Windows.Forms.Label
    Friend WithEvents lblGraph As System.Windows.Forms.Label
    Friend WithEvents chkExport As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents lblGraphImage As System.Windows.Forms.Label
    Friend WithEvents lblPaper As System.Windows.Forms.Label
    Friend WithEvents chkDocument As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents lblPaperImage As System.Windows.Forms.Label
    Friend WithEvents lblGridImage As System.Windows.Forms.Label
    Friend WithEvents lblExportImage As System.Windows.Forms.Label
    Friend WithEvents chkChart As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents optStandard As FENSALIXRadioButton
    Friend WithEvents optURL As FENSALIXRadioButton
    Friend WithEvents optSubReport As FENSALIXRadioButton
    Friend WithEvents pnlSQLServer As Panel
    Friend WithEvents optSSRS As FENSALIXRadioButton
    Friend WithEvents pnlLinked As Panel
    Friend WithEvents pnlSubReport As Panel
    Friend WithEvents optLinked As FENSALIXRadioButton
End Class
