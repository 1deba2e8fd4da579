Option Strict On
Option Explicit On

Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXReportTemplatesDetailsForm

    Private m_IsFormReadOnly As Boolean = False
    Protected ReadOnly Property IsFormReadonly As Boolean
        Get
            Return m_IsFormReadOnly
        End Get
    End Property

    ''' <summary>
    ''' The font list is filled after InitializeComponent, once the picker exists.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        cboFontPicker.PopulateFontList()

    End Sub

    Public Overrides Sub InitialiseFormForDataRow(ByVal Row As VallaDor.CCC_Report_TemplateRow, ByVal MakeFieldsReadOnly As Boolean)
        ' Read-only if the caller asks for it, or if the row is fixed outside development. A null
        ' IsFixed counts as not fixed.
        m_IsFormReadOnly = MakeFieldsReadOnly OrElse (Row.IsFixed.GetValueOrDefault AndAlso Not FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment)

        ' Passes the combined flag so the base form also locks the bound fields, not just the
        ' controls disabled below.
        MyBase.InitialiseFormForDataRow(Row, m_IsFormReadOnly)

        'Disable certain things for read-only forms
        cboFontPicker.Enabled = Not Me.IsFormReadonly
        ' Import is disabled but export stays enabled, so a read-only template can still be saved
        ' to a file.
        btnImportRDL.Enabled = Not Me.IsFormReadonly
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)

        ' Retrieve data from the calling form. This is the record
        ' that has been clicked on within the report builder
        Dim ReportBuilderParent As FENSALIXReportBuilderSelectionForm = TryCast(Me.CallingForm, FENSALIXReportBuilderSelectionForm)
        If ReportBuilderParent IsNot Nothing Then
            Dim ReportTemplateData As VallaDor.CCC_Report_TemplateRow = CType(ReportBuilderParent.grdReports.SelectedRow, VallaDor.CCC_Report_TemplateRow)

            ' If this report is new, use the data
            ' and store it within the datarow
            If ReportTemplateData IsNot Nothing Then
                ' Values from the grid's selected row are copied only into a new record, so an
                ' existing record is never overwritten by the selection.
                If (Me.FormDataMode = BrivaBex.FormDataMode.NewRecord) Then
                    DataRow.TemplateName = ReportTemplateData.TemplateName
                    DataRow.TemplateRDL = ReportTemplateData.TemplateRDL
                    DataRow.DefaultFontName = ReportTemplateData.DefaultFontName
                    DataRow.DefaultFontSize = ReportTemplateData.DefaultFontSize
                End If
            End If
        End If

        ' The IsFixed flag can only be seen and changed in development, so users elsewhere cannot
        ' unlock a fixed template.
        cfcIsFixed.Visible = FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment
        cfcIsFixed.Enabled = FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment

        'The following will update the preview when the record is changed
        AddHandler NextRecordCommand.Executed, AddressOf RecordChanged
        AddHandler PreviousRecordCommand.Executed, AddressOf RecordChanged
        AddHandler AddAnotherCommand.Executed, AddressOf RecordChanged
    End Sub

    Private Sub FENSALIXReportTemplatesDetailsForm_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown

        ' Show template
        If DataRow.TemplateRDL IsNot Nothing Then
            Dim Reader As New System.IO.StringReader(DataRow.TemplateRDL)
            UpdatePreviewFromXML(Reader)
        End If
    End Sub

    Private ReadOnly Property DataRow As FENSALIX_Report_TemplateRow
        Get
            Return MyBase.DataRow
        End Get
    End Property

    Private Sub PrepareReportViewer()
        ' Reset drops the previous definition and restores default settings, so external images
        ' must be enabled again afterwards.
        ReportViewer.Reset()

        If (Me.ReportViewer.LocalReport IsNot Nothing) Then
            Me.ReportViewer.LocalReport.EnableExternalImages = True
        End If

        ReportViewer.ProcessingMode = Microsoft.Reporting.WinForms.ProcessingMode.Local

        Dim dts As DataTable = New DataTable
        ' An empty table lets the preview render the layout without real data.
        Dim rdsTenancy As Microsoft.Reporting.WinForms.ReportDataSource = New Microsoft.Reporting.WinForms.ReportDataSource("DataSet1", dts)

        ' Clear all data sources
        Me.ReportViewer.LocalReport.DataSources.Clear()

        ' Then add the new dummy data source
        Me.ReportViewer.LocalReport.DataSources.Add(rdsTenancy)

        Me.ReportViewer.LocalReport.DisplayName = "Test"

    End Sub

    Private Sub FinaliseReportViewer()
        Me.ReportViewer.SetDisplayMode(Microsoft.Reporting.WinForms.DisplayMode.Normal)
        Me.ReportViewer.ZoomMode = Microsoft.Reporting.WinForms.ZoomMode.PageWidth
        Me.ReportViewer.RefreshReport()
    End Sub

    Private Sub UpdatePreviewFromXML(ByVal stmContent As IO.TextReader)
        ' Reset the viewer with a dummy data source.
        ' Then load a report from the specified XML
        PrepareReportViewer()
        ReportViewer.LocalReport.LoadReportDefinition(stmContent)
        FinaliseReportViewer()

        FENSALIXReportLibrary.ShowInvalidMessageIfTemplateNotValid(DataRow, Me, Me.DetailsToolbar)
    End Sub

    Private Sub btnExportRDL_Click(sender As System.Object, e As System.EventArgs) Handles btnExportRDL.Click
        Dim RDLFile As String = DataRow.TemplateRDL

        ' The template name is offered as the file name, and the dialog adds the default "rdl"
        ' extension if none is typed.
        SaveFileDialog1.FileName = DataRow.TemplateName

        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim FileName As String = SaveFileDialog1.FileName
            ' WriteAllText overwrites any existing file of that name without asking.
            System.IO.File.WriteAllText(FileName, RDLFile)
            If ShowAskQuestion("Report template successfully exported." & vbCrLf & _
                            "Do you want to edit this template now in the application registered to edit rdl/rdlc files?", _
                            "Confirm Edit now", Me, btnExportRDL) Then
                OpenFile(FileName)
            End If
        End If
    End Sub

    Private Sub btnImportRDL_Click(sender As System.Object, e As System.EventArgs) Handles btnImportRDL.Click
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim FileName As String = OpenFileDialog1.FileName

            ' If the file doesn't exist, then return
            If Not IO.File.Exists(FileName) Then
                ShowMessage("Template could not be loaded, please check the file exists", "Could Not Load Template", Me, btnImportRDL, MessageIconType.ErrorMessage)

                Exit Sub
            End If

            ' Get a file stream from the user-specified file
            Using stmContent As System.IO.Stream = New System.IO.FileStream(FileName, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)

                Dim Reader As New IO.StreamReader(stmContent, System.Text.Encoding.UTF8)
                stmContent.Position = 0
                Dim NewRDLContents As String = Reader.ReadToEnd()

                ' Validation reads the stream itself. On failure the method exits before the field
                ' or the preview is changed.
                If Not CCCRDLValidationLibrary.ValidateRDL(stmContent) Then
                    ShowMessage(CCCRDLValidationLibrary.ErrorMessage, "Could Not Parse RDL File", Me, btnImportRDL, MessageIconType.ErrorMessage, MessageType.DialogMessage)

                    Exit Sub
                End If

                ' Rewind the file stream, as, when checking to see whether the control
                ' structure is valid within the RDL, we are at the end of the stream
                stmContent.Position = 0

                ' The new contents are stored in the bound field before the preview runs its
                ' validity check.
                cfcTemplate.Value = NewRDLContents
                UpdatePreviewFromXML(Reader)

                ' Rewind the stream to allow the report builder to cope with it later
                stmContent.Position = 0

            End Using
        End If
    End Sub

    Private Sub RecordChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If DataRow.TemplateRDL IsNot Nothing Then
            Dim Reader As New System.IO.StringReader(DataRow.TemplateRDL)
            UpdatePreviewFromXML(Reader)
        End If
    End Sub



    Private Sub ReportBuilderLink_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles ReportBuilderLink.LinkClicked
        ' Opens the download page in the default browser.
        Process.Start("https://www.microsoft.com/en-us/download/details.aspx?id=53613")
    End Sub
End Class
