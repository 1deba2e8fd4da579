Imports System.ComponentModel
Imports System.IO
Imports EvlaVan.TorbeRel.VallaDor

''' -----------------------------------------------------------------------------
''' Project	 : BrivaBex
''' Class	 : Command.FENSALIXExportReportCommand
''' 
''' -----------------------------------------------------------------------------
''' <summary>
''' This class represents a Command to export a selected report definition to an XML file
''' </summary>
''' <remarks>
''' </remarks>
''' -----------------------------------------------------------------------------
Public Class FENSALIXExportReportCommand
    Inherits CCCbaseReportGridCommand

    Public Sub New()
        Me.New("Export the Definitions of the Selected Report(s) to a file")
    End Sub

    Public Sub New(ByVal CommandDescription As String)
        ' Shortcut is Ctrl+Alt+E.
        SetProperties("Export...",
                      CommandDescription,
                      BrivaBexResourcesLibrary.Export,
                      New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.E})
    End Sub

    '*******************************************************************************************************************
    '
    ' Method     : GetIsVisible
    '
    ' Description: Should this command be visible on the current menu or toolstrip?
    '
    ' Parameters : -
    '
    ' Returns    : True if command should be visible
    '
    '*******************************************************************************************************************
    Public Overrides Function GetIsVisible() As Boolean
        ' The restricted report builder hides the command; GetIsEnabled also disables it.
        If FENSALIXFeatures.RestrictedReportBuilder Then
            Return False
        End If
        Return MyBase.GetIsVisible()
    End Function

    '*******************************************************************************************************************
    '
    ' Method     : GetIsEnabled
    '
    ' Description: Should this command be enabled on the current menu or toolstrip?
    '
    ' Parameters : -
    '
    ' Returns    : True if the command should be enabled
    '
    '*******************************************************************************************************************
    Public Overrides Function GetIsEnabled() As Boolean
        Dim Result As Boolean
        Dim CurrentReport As FENSALIX_ReportRow

        If FENSALIXFeatures.RestrictedReportBuilder Then
            Return False
        End If

        Result = MyBase.GetIsEnabled()
        If Grid.AreMultipleRecordsSelected Then
            ' Every selected row must be non-fixed unless in the development environment. And
            ' evaluates every row; the cast throws for a row that is not a report row.
            For Each DataRow As FENSALIXDataRow In Grid.SelectedRows
                CurrentReport = DirectCast(DataRow, FENSALIX_ReportRow)
                Result = Result And (FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment() OrElse Not CurrentReport.IsFixed.GetValueOrDefault())
            Next
        ElseIf Grid.IsSingleRecordSelected Then
            ' A null IsFixed counts as not fixed; with no selection the command is disabled.
            Result = Result And Me.SelectedRow IsNot Nothing AndAlso (FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment() OrElse Not SelectedRow.IsFixed.GetValueOrDefault())
        Else
            Result = False
        End If

        Return Result
    End Function

    '*******************************************************************************************************************
    '
    ' Method     : ExportEmbeddedResources
    '
    ' Description: Export the file attachments of an email message next to its exported definition
    '
    ' Parameters : strOutputFilePath - Path of the exported definition
    '              dstReport         - Message to export the attachments of
    '
    ' Returns    : -
    '
    '*******************************************************************************************************************
    Private Sub ExportEmbeddedResources(ByVal strOutputFilePath As String,
                                        ByVal dstReport As FENSALIXReportImportExportDataSet)
        ' Check that the dataset is not 'nothing' or empty
        FENSALIXCheck.CheckNotNothing(dstReport, NameOf(dstReport))
        ' Check that the DS is a message
        FENSALIXCheck.CheckCondition((dstReport.Report(0).IsMessage.HasValue AndAlso dstReport.Report(0).IsMessage.Value AndAlso dstReport.Report(0).IsEmail.HasValue) AndAlso dstReport.Report(0).IsEmail.Value, "Can only Export Embedded Resources for email messages")

        ' Attachments without a FileID, or whose file row is not found, are skipped.
        For llTempRow As Integer = 0 To dstReport.MessageAttachments.Count - 1
            ' The attachment folder is derived from the exported file path, so every attachment of
            ' one message goes to the same folder.
            Dim targetPath As String = FENSALIX_FileDataTable.GetExportedAttachedEntityFilePath(strOutputFilePath)
            If (dstReport.MessageAttachments(llTempRow).FileID.HasValue) Then
                Dim relatedFile As FENSALIX_FileRow = FENSALIX_FileDataTable.FindFileByFileID(dstReport.MessageAttachments(llTempRow).FileID.Value)

                If (relatedFile IsNot Nothing) Then
                    Dim filePath As String = FENSALIX_FileDataTable.GenerateFilePathForFileID(targetPath, dstReport.MessageAttachments(llTempRow).FileID.Value, relatedFile.OriginalFileName)

                    'Check if Attached folder exists
                    If (Not Directory.Exists(targetPath)) Then
                        Directory.CreateDirectory(targetPath)
                    End If

                    ' Linked files are copied from their URL path, overwriting any existing file;
                    ' a missing source is skipped.
                    If relatedFile.IsLinkedFile.HasValue Then
                        If (relatedFile.IsLinkedFile.Value) Then
                            ' Linked files should be extracted from the actual URL
                            If (Not File.Exists(relatedFile.URL)) Then
                                Continue For
                            End If

                            Try
                                File.Copy(relatedFile.URL, filePath, True)
                            Catch ex As Exception
                                Throw New IOException(ex.Message, ex)
                            End Try
                            Continue For
                        End If
                    End If

                    ' Extract Resource from byte stream
                    File.WriteAllBytes(filePath, relatedFile.File)
                End If
            End If
        Next
    End Sub

    '*******************************************************************************************************************
    '
    ' Property   : SelectedReport  Readonly
    '
    ' Description: Returns a FENSALIXReportDataSet for the currently selected report
    '
    '*******************************************************************************************************************
    <Browsable(False)>
    Public ReadOnly Property SelectedReport As FENSALIXReportImportExportDataSet
        Get
            If Grid.SelectedRow Is Nothing Then
                Return Nothing
            Else
                ' Rows with a PrintableItem value yield Nothing. The ReportID cast throws if that
                ' column is DBNull.
                If Not Grid.SelectedRow.IsNull("PrintableItem") Then
                    'This command should only apply to reports, not PrintableItems
                    Return Nothing
                End If
                Return FENSALIXReportImportExportDataSet.FindReport(DirectCast(Grid.SelectedRow("ReportID"), Guid), True)
            End If
        End Get
    End Property

    '*******************************************************************************************************************
    '
    ' Method     : ExecuteCore
    '
    ' Description: Execute the command
    '
    ' Parameters : <Description of parameters to the Execute method>
    '
    ' Returns    : <The value returned by the Execute method>
    '
    '*******************************************************************************************************************
    Protected Overrides Sub ExecuteCore(ctl As System.Windows.Forms.Control)
        Dim SaveFile As SaveFileDialog
        Dim SelectedReportDS As FENSALIXReportImportExportDataSet
        Dim ReportName As String
        Dim FolderDialog As FolderBrowserDialog
        Dim SelectedReportsDS As FENSALIXReportImportExportDataSet
        Dim OutputFilePath As String

        If Grid.IsSingleRecordSelected Then
            'Get the currently selected report's DataSet
            SelectedReportDS = SelectedReport
            If SelectedReportDS Is Nothing Then
                Exit Sub
            End If
            ReportName = SelectedReportDS.ReportRow.ReportName
            If FENSALIXFeatures.CanEmbedReportsInXML Then
                ' Appending the ReportID keeps file names distinct for reports that share a name.
                ReportName = ReportName & "." & SelectedReportDS.ReportRow.ReportID.ToString()
            End If

            'Display a Save file dialog to allow the user to choose a file name and location for the exported report
            SaveFile = New SaveFileDialog()
            SaveFile.Title = "Please select a file path to export " & GetReportOrMessageText().ToLower() & " to..."
            ' Characters invalid in file names are stripped, e.g. "Q1/Q2" becomes
            ' "Q1Q2.cccrpt.xml".
            SaveFile.FileName = FENSALIXStringLibrary.RemoveCharactersFromString(Path.GetInvalidFileNameChars(), ReportName) & ".cccrpt.xml"
            SaveFile.DefaultExt = "cccrpt.xml"
            SaveFile.Filter = GetReportOrMessageText() & " Definition (*.cccrpt.xml)|*.cccrpt.xml"

            If SaveFile.ShowDialog() = DialogResult.OK Then
                ' Attachments are written inside the same Try, so an IO failure there also
                ' suppresses the success message.
                Try
                    'Save the Report Definition to the selected file
                    SelectedReportDS.WriteXml(SaveFile.FileName)

                    ' Export embedded Attachments if present
                    If SelectedReportDS.Report(0).IsMessage.HasValue AndAlso SelectedReportDS.Report(0).IsMessage.Value AndAlso SelectedReportDS.Report(0).IsEmail.HasValue AndAlso SelectedReportDS.Report(0).IsEmail.Value Then
                        ExportEmbeddedResources(SaveFile.FileName, SelectedReportDS)
                    End If

                    FENSALIXMessagePresentation.ShowMessage("Exported " & GetReportOrMessageText() & " to '" & SaveFile.FileName & "'", "Export success", ctl.FindForm(), ctl, MessageIconType.InfoMessage, MessageType.FadingMessage)
                Catch ex As IOException
                    FENSALIXMessagePresentation.ShowExceptionMessage(ex, ctl.FindForm(), ctl)
                End Try
            End If
        ElseIf Grid.AreMultipleRecordsSelected Then
            'Get the FENSALIXReportDS's for the currently selected reports
            FolderDialog = New FolderBrowserDialog
            FolderDialog.Description = "Please select a folder to export " & GetReportOrMessageText().ToLower & "s to..."

            If FolderDialog.ShowDialog() = DialogResult.OK Then
                OutputFilePath = ""
                Dim UsedFilePaths As New System.Collections.Generic.HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

                For Each DataRow As FENSALIXDataRow In Grid.SelectedRows
                    SelectedReportsDS = FENSALIXReportImportExportDataSet.FindReport(DirectCast(DataRow("ReportID"), Guid), True)
                    FENSALIXCheck.CheckNotNothing(SelectedReportsDS, "Report DataSet")

                    'Export each of the Report's to the selected folder
                    ReportName = SelectedReportsDS.ReportRow.ReportName
                    If FENSALIXFeatures.CanEmbedReportsInXML Then
                        ReportName = ReportName & "." & SelectedReportsDS.ReportRow.ReportID.ToString()
                    End If
                    ' Without the ReportID suffix, reports sharing a name map to the same path, so a
                    ' repeated path gets the ReportID appended.
                    OutputFilePath = Path.Combine(FolderDialog.SelectedPath, FENSALIXStringLibrary.RemoveCharactersFromString(Path.GetInvalidFileNameChars(), ReportName) & ".cccrpt.xml")
                    If Not UsedFilePaths.Add(OutputFilePath) Then
                        OutputFilePath = Path.Combine(FolderDialog.SelectedPath, FENSALIXStringLibrary.RemoveCharactersFromString(Path.GetInvalidFileNameChars(), ReportName & "." & SelectedReportsDS.ReportRow.ReportID.ToString()) & ".cccrpt.xml")
                        UsedFilePaths.Add(OutputFilePath)
                    End If
                    ' Only IOException is caught: a failed report is reported and the loop goes on
                    ' to the next one.
                    Try
                        SelectedReportsDS.WriteXml(OutputFilePath)

                        ' Export embedded Attachments if present
                        If SelectedReportsDS.Report(0).IsMessage.HasValue AndAlso SelectedReportsDS.Report(0).IsMessage.Value AndAlso SelectedReportsDS.Report(0).IsEmail.HasValue AndAlso SelectedReportsDS.Report(0).IsEmail.Value Then
                            ExportEmbeddedResources(OutputFilePath, SelectedReportsDS)
                        End If
                    Catch ex As IOException
                        FENSALIXMessagePresentation.ShowExceptionMessage(ex, ctl.FindForm(), ctl)
                    End Try
                Next
                ' Counts all selected rows, including any whose write failed.
                FENSALIXMessagePresentation.ShowMessage("Exported " & Grid.SelectedRows.Length.ToString() & " " & GetReportOrMessageText().ToLower() & "(s) to:" & vbCrLf & FolderDialog.SelectedPath, "Export success", ctl.FindForm(), ctl, MessageIconType.InfoMessage, MessageType.FadingMessage)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Overridable so the dialog and message text can name a different kind of definition; defaults
    ''' to "Report".
    ''' </summary>
    Protected Overridable Function GetReportOrMessageText() As String
        Return "Report"
    End Function

End Class
