''' <summary>
''' Holds the settings for a task step that runs a report and delivers it either to a file or by
''' email, with criteria values, a send mode and optional zip compression. Validate starts from the
''' base class's broken-rules list and adds criteria checks. It then looks up the report definition
''' from the step row's ActionID, checks what kind of report it is, and copies the definition's own
''' broken rules in as warnings. Finally it checks only the fields that belong to the chosen output
''' mode. ClearEmailData blanks the body, subject and To address, and ClearFileData blanks the path.
''' </summary>
Public Class FENSALIXReportActionData
    Inherits CCCbaseActionData

    Public Enum ReportOutputMode As Byte
        File = 0
        Email = 1
    End Enum

    Public Enum ReportSendMode As Byte
        Always = 0
        OnlyWhenThereIsData = 1
    End Enum

    Public Property OutputReportFormat As ReportFormat = ReportFormat.Paper
    Public Property PaperRenderFormat As RenderFormat = RenderFormat.PDF
    ''' <summary>
    ''' Has no initialiser, so it starts as File, the enum's zero value.
    ''' </summary>
    Public Property OutputReportTo As ReportOutputMode

    Public Property EmailFormat As TextFormat = TextFormat.RichTextFile
    Public Property EmailToAddress As String
    Public Property EmailToCCAddress As String
    Public Property EmailToBccAddress As String

    Public Property EmailSubject As String

    Public Property EmailBody As String
    Public Property EmailFromAddress As String

    Public Property FilePath As String

    ''' <summary>
    ''' Starts as Always, the zero value.
    ''' </summary>
    Public Property SendMode As ReportSendMode

    ''' <summary>
    ''' Starts as an empty list rather than Nothing.
    ''' </summary>
    Public Property Criteria As New List(Of FENSALIXCriteriaValue)

    ''' <summary>
    ''' Gets or sets whether the generated file should be zipped.
    ''' </summary>
    Public Property ShouldZipGeneratedFile As Boolean

    ''' <summary>
    ''' Gets or sets the password used to zip the generated file.
    ''' </summary>
    Public Property PasswordForZippedFile As String

    Public Overrides Function Validate(Row As FENSALIX_Task_ConfiguredTask_StepRow) As FENSALIXBrokenRulesList
        ' Base-class rules come first, and every later rule is appended to this same list.
        Dim returnValue As FENSALIXBrokenRulesList = MyBase.Validate(Row)

        returnValue.AppendRules(FENSALIXCriteriaValue.ValidateCriteria(Me.Criteria))

        ' A null ActionID is looked up as 0.
        Dim reportDataSet As FENSALIXReportDataSet = FENSALIXMetaData.FindReport(Row.ActionID.GetValueOrDefault)

        If reportDataSet Is Nothing Then
            returnValue.Add("Report Definition cannot be located")
        Else
            ' Only the first row of the definition's Report table is inspected.
            Dim reportRow As FENSALIX_ReportRow = reportDataSet.Report.Item(0)

            ' Null flags count as False here, so a definition with no IsReport value is rejected.
            If reportRow.IsReport.GetValueOrDefault = False Then
                returnValue.Add("The Report Definition isn't a Report (It may have been converted into a Message)")
            ElseIf reportRow.IsPaper.GetValueOrDefault = False AndAlso reportRow.IsChart.GetValueOrDefault = False AndAlso reportRow.IsDocument.GetValueOrDefault = False AndAlso reportRow.IsExport.GetValueOrDefault = False Then
                returnValue.Add("Only Paper, Chart, Document or Export reports can be used in a task")
            End If

            ' The definition's own rules are added at warning level, each prefixed with "Report
            ' validation: ".
            Dim BrokenRules As FENSALIXBrokenRulesList = reportDataSet.Validate
            For Each br As FENSALIXBrokenRule In BrokenRules
                returnValue.Add("Report validation: " & br.Description, EnforcementLevel.WarningEnforcement)
            Next

        End If

        ' Any other OutputReportTo value gets no output checks.
        Select Case Me.OutputReportTo
            Case ReportOutputMode.File
                If IsBlank(Me.FilePath) Then
                    returnValue.Add("Output File Path cannot be left blank.")
                Else

                    ' When zipping, the file created will have file extension of .zip
                    If ShouldZipGeneratedFile Then
                        ' Zipping overrides the render-format rule, so "out.pdf" fails when
                        ' zipping is on, even for a PDF paper report.
                        If Not Me.FilePath.EndsWith(".zip", StringComparison.OrdinalIgnoreCase) Then
                            returnValue.Add("Output File Path must have file extension of .zip when the output file is being compressed.")
                        End If
                    Else
                        ' Extension rules apply only to Paper output in PDF, Excel or Word, and
                        ' other formats accept any extension.
                        If OutputReportFormat = ReportFormat.Paper Then

                            'PDF report in a task should have .pdf extension
                            If PaperRenderFormat = RenderFormat.PDF Then
                                If Not Me.FilePath.EndsWith(".pdf", StringComparison.OrdinalIgnoreCase) Then
                                    returnValue.Add("Output File Path must have file extension of .pdf for PDF paper report formats.")
                                End If
                            ElseIf PaperRenderFormat = RenderFormat.Excel Then
                                If Not Me.FilePath.EndsWith(".xls", StringComparison.OrdinalIgnoreCase) Then
                                    returnValue.Add("Output File Path must have file extension of .xls for Excel paper report formats.")
                                End If
                            ElseIf PaperRenderFormat = RenderFormat.Word Then
                                If Not Me.FilePath.EndsWith(".doc", StringComparison.OrdinalIgnoreCase) Then
                                    returnValue.Add("Output File Path must have file extension of .doc for Word paper report formats.")
                                End If
                            End If
                        End If
                    End If

                    ' The worker-service path check runs only when IsAllValid holds for the whole
                    ' list so far, which includes base, criteria and report rules. Its findings
                    ' are added as warnings.
                    If returnValue.IsAllValid Then FENSALIXValidationLibrary.ValidatePathForWorkerService(Me.FilePath, returnValue, EnforcementLevel.WarningEnforcement)
                End If
            Case ReportOutputMode.Email
                ' Both checks run independently, so both messages can appear together. CC, BCC,
                ' From and body are not checked.
                If IsBlank(Me.EmailToAddress) Then returnValue.Add("Email To Address cannot be left blank.")
                If IsBlank(Me.EmailSubject) Then returnValue.Add("Email Subject cannot be left blank.")

        End Select

        Return returnValue
    End Function

    Public Sub ClearEmailData()
        EmailBody = Nothing
        EmailSubject = Nothing
        EmailToAddress = Nothing
    End Sub

    Public Sub ClearFileData()
        FilePath = Nothing
    End Sub

End Class
