' Edits one allocated sub-report row of a report definition. The user picks how another report or
' message is tied in (embedded sub-report, separated sub-report, drill-through linked report or
' attachment), which report, the data source link that joins the two, and, for attachments, the
' output format. InitialiseFormForDataRow loads the radio buttons from the row's flags. It then
' runs visibility, report-location and link-description setup, and finally reads the attachment
' flag and format. Event handlers keep DataRow and the dependent controls in step; most skip row
' writes while IsInitialisingFormForDataRow is set. EnsureDataBindingsAreWritten, OnChangesStoring
' and StoreChangesIfValid copy option state back onto DataRow. ValidateForm adds heading-column
' and duplicate drill-through checks across the chain of original datasets.
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXDataTypeConverter
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXLibrary
Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Imports EvlaVan.TorbeRel.BrivaBex.BrivaBexFENSALIXFieldLibrary


<System.ComponentModel.ToolboxItem(False)> _
Partial Public Class FENSALIXReportBuilder_SubReportDetails
    Inherits FENSALIXReportBuilder_SubReportDetailsInner

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

#End Region

    ''' <summary>
    ''' Returns at most one help context key, matching the checked type option. When the separated
    ''' sub-report option is the one checked, the list comes back empty because no key is added for
    ''' it.
    ''' </summary>
    Public Overrides Function GetHelpAdditionalContexts() As System.Collections.Generic.IEnumerable(Of String)
        Dim ctxs As New List(Of String)
        If optSubreport.Checked Then
            ctxs.Add("FENSALIXReportBuilder_SubReportDetails.SubReport")
        ElseIf optLinkedReport.Checked Then
            ctxs.Add("FENSALIXReportBuilder_SubReportDetails.LinkedReport")
        ElseIf optAttachment.Checked Then
            ctxs.Add("FENSALIXReportBuilder_SubReportDetails.Attachment")
        End If
        Return ctxs
    End Function
    ''' <summary>
    ''' The row picked in a lookup field's drop-down, as the caller's row type; Nothing where none
    ''' is picked.
    ''' </summary>
    Private Function FindLookupFieldSelectedRow(Of R As FENSALIXDataRow)(ByVal fld As FENSALIXField) As R
        ' The searchable combo can return the typed row directly. The plain multi-column combo
        ' only gives a selected item, so it is mapped to its data row and then TryCast. A row of
        ' another type therefore yields Nothing rather than an error.
        Dim cboSearchable As FENSALIXMultiColumnComboSearchable = TryCast(fld.DataControl, FENSALIXMultiColumnComboSearchable)
        If cboSearchable IsNot Nothing Then Return cboSearchable.GetSelectedRow(Of R)()
        Dim cbo As Janus.Windows.GridEX.EditControls.MultiColumnCombo = TryCast(fld.DataControl, Janus.Windows.GridEX.EditControls.MultiColumnCombo)
        If cbo IsNot Nothing Then Return TryCast(FENSALIXDataSetLibrary.FindDataRow(cbo.SelectedItem), R)
        Return Nothing
    End Function

#Region " Linked Report Functionality "
    ''' <summary>
    ''' None makes CanUseAttachment false. Attachment lets the user toggle the attachment option.
    ''' Any other value, on a report that allows attachments, forces the attachment flag on (see
    ''' SaveIsAttachmentOption and SetupControlVisibility).
    ''' </summary>
    Public Property SubReportFilterType As FENSALIX_Report_AllocatedSubReportDataTable.SubReportFilterType = FENSALIX_Report_AllocatedSubReportDataTable.SubReportFilterType.None

    ''' <summary>
    ''' Exposes the same object as DataSet, typed as a report dataset, for use by callers and by the
    ''' code below.
    ''' </summary>
    Public ReadOnly Property MyReportDataSet As FENSALIXReportDataSet
        Get
            Return Me.DataSet
        End Get
    End Property

    ''' <summary>
    ''' Feeds the report field caption and the New button text in SetupControlVisibility. For the
    ''' other options it follows the dataset's entity name.
    ''' </summary>
    Public ReadOnly Property EntityName As String
        Get
            If optAttachment.Checked Then
                'Always return Report/Message when using Attachment
                'Because an attachment could be anything and we cannot start trying to work
                'out which type it is at this stage.
                Return "Report"
            End If

            Return DataSet.EntityName
        End Get
    End Property

    ''' <summary>
    ''' The order matters. The base call binds DataRow, the type radios are then set from the row,
    ''' and visibility depends on those radios. Attachment state is read last because
    ''' SetupControlVisibility may already have forced optAttachment.
    ''' </summary>
    Public Overrides Sub InitialiseFormForDataRow(ByVal Row As FENSALIX_Report_AllocatedSubReportRow, ByVal MakeFieldsReadOnly As Boolean)
        btnNewReport.Image = BrivaBexResourcesLibrary.NewRecord
        MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)

        SetupCaptionControl()

        ' A null flag counts as False. The attachment option is not read here;
        ' LoadIsAttachmentField applies it later and may replace the default chosen below.
        optLinkedReport.Checked = DataRow.IsDrillthroughReport.GetValueOrDefault
        optSeparatedSubreport.Checked = DataRow.IsLinkedSeparateSubReport.GetValueOrDefault

        ' With no stored type, embedded sub-report is the default.
        If Not optSubreport.Checked AndAlso Not optLinkedReport.Checked AndAlso Not optSeparatedSubreport.Checked Then
            optSubreport.Checked = True
        End If

        SetupControlVisibility()
        SetupLinkedReportControls()

        ' Also copies the current link value into DataRow.DataSourceLinkID.
        UpdateLinkDescription()

        ' A new row is placed after the highest existing order in the top-most original dataset,
        ' with null orders ranked as 0. For example, with existing orders 1, 3 and 2, the last row
        ' by order is 3, so the new row gets 4. If that last row's order is null, nullable
        ' arithmetic leaves the new order null.
        If Row.RowState = DataRowState.Added Then
            Dim DStop As FENSALIXReportDataSet = TryCast(DataSet.GetMostOriginalDataSet, FENSALIXReportDataSet)
            If Not DStop Is Nothing Then
                Dim LastRow As FENSALIX_Report_AllocatedSubReportRow = DStop.AllocatedSubReports.OrderBy(Function(r) r.SubReportOrder.GetValueOrDefault).LastOrDefault
                If Not LastRow Is Nothing Then
                    Row.SubReportOrder = LastRow.SubReportOrder + 1
                End If
            End If
        End If

        ' Runs after SetupControlVisibility so that the stored attachment flag, when the user may
        ' edit it, replaces the checked state set there.
        LoadIsAttachmentField()
        ' Selects the format radio from the stored format first, then lets SetReportFormat
        ' reconcile the radios with what the selected report supports.
        ReadAttachmentReportFormat()
    End Sub

    Private Sub fldIncludeCaption_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fldIncludeCaption.ValueChanged
        SetupCaptionControl()
    End Sub

    ''' <summary>
    ''' When the caption is not included, the alternative caption is blanked and locked, so no stale
    ''' alternative text is saved with the row.
    ''' </summary>
    Protected Overridable Sub SetupCaptionControl()
        If CBool(fldIncludeCaption.Value) Then
            fldAlternativeCaption.IsReadOnlyOverride = False
        Else
            fldAlternativeCaption.Value = ""
            fldAlternativeCaption.IsReadOnlyOverride = True
        End If
    End Sub

    Public Overrides Function GetScreenCaption() As String

        Return "Linked Report/Message Details"
            
    End Function

    ''' <summary>
    ''' The link column only matters for drill-through reports. Its field is reset according to the
    ''' linked-report option, its label is shown only for that option, and its drop-down is
    ''' refilled.
    ''' </summary>
    Private Sub SetLinkColumnNameField()
        BrivaBexCCCFieldLibrary.ResetFENSALIXField(optLinkedReport.Checked, True, DataRow, fldLinkColumnName)
        lblLinkColumnName.Visible = optLinkedReport.Checked
        ReloadLinkColumnDropdownList()
    End Sub

    ''' <summary>
    ''' Lists the columns of the top-most original report dataset, shown by caption, so the
    ''' drill-through column is chosen from the main report. Nothing happens when there is no
    ''' dataset or the top dataset is not a report dataset.
    ''' </summary>
    Private Sub ReloadLinkColumnDropdownList()
        If DataSet IsNot Nothing Then
            Dim DStop As FENSALIXReportDataSet = TryCast(DataSet.GetMostOriginalDataSet, FENSALIXReportDataSet)
            If Not DStop Is Nothing Then
                Dim tblColumn As FENSALIX_Report_ColumnDataTable = DStop.Columns
                Dim DV As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(tblColumn)
                Dim colsLookup As New FENSALIXLookup(tblColumn, DV, tblColumn.CaptionColumn)
                fldLinkColumnName.ReloadDropDownList(colsLookup)
            End If
        End If
    End Sub


    ''' <summary>
    ''' One handler serves all four type radios. Each switch raises CheckedChanged on both the
    ''' button being cleared and the one being set, so the Checked test makes the work run once per
    ''' switch, for the newly chosen option.
    ''' </summary>
    Private Sub optLinkedReport_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optLinkedReport.CheckedChanged, optSubreport.CheckedChanged, optSeparatedSubreport.CheckedChanged, optAttachment.CheckedChanged
        If Not DataSet Is Nothing AndAlso DirectCast(sender, FENSALIXRadioButton).Checked Then
            SetLinkColumnNameField()
            SetupControlVisibility()

            ' During initialisation only the controls are rearranged. The row is written only for
            ' real user changes.
            If Not IsInitialisingFormForDataRow Then
                ' Leaving drill-through mode clears both the flag and the column, so the
                ' duplicate-column validation no longer counts this row.
                If Not optLinkedReport.Checked Then
                    DataRow.IsDrillthroughReport = False
                    DataRow.DrillthroughColumnName = Nothing
                End If
                ' True asks for the report list to be refilled if the stored attachment flag
                ' actually changes.
                SaveIsAttachmentOption(True)
                ' Ensure we are not a Forced Linked Separate Subreport
                If Not optSeparatedSubreport.Checked Then
                    DataRow.IsLinkedSeparateSubReport = False
                End If
                HasUserEditedData = True
            End If
        End If
    End Sub

    Private Sub chkOnlyAttachIfThereIsData_CheckedChanged(sender As Object, e As EventArgs) Handles chkOnlyAttachIfThereIsData.CheckedChanged
        ' The same row updates as a type switch, so ticking the data-only box also refreshes the
        ' attachment flags and marks the form edited.
        If DataSet IsNot Nothing AndAlso Not IsInitialisingFormForDataRow Then
            If Not optLinkedReport.Checked Then
                DataRow.IsDrillthroughReport = False
                DataRow.DrillthroughColumnName = Nothing
            End If
            SaveIsAttachmentOption(True)
            HasUserEditedData = True
        End If
        
    End Sub


    ''' <summary>
    ''' The base runs first, then the type flags are copied. UpdateSubReportTypes runs after the
    ''' flags are set so it sees the new values.
    ''' </summary>
    Protected Overrides Sub OnChangesStoring(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnChangesStoring(e)
        DataRow.IsDrillthroughReport = optLinkedReport.Checked
        DataRow.IsLinkedSeparateSubReport = optSeparatedSubreport.Checked
        SaveIsAttachmentOption(False)
        DataRow.Table.UpdateSubReportTypes()

        ' Stores the chosen report's name and the link's description on the allocation row. Each
        ' keeps its old value when nothing is selected in the matching lookup.
        Dim reportRow As FENSALIX_ReportRow = FindLookupFieldSelectedRow(Of FENSALIX_ReportRow)(fldSubReportID)
        If Not reportRow Is Nothing Then
            DataRow.ReportName = reportRow.ReportName
        End If
        Dim linkRow As FENSALIX_vDataSourceLinkRow = FindLookupFieldSelectedRow(Of FENSALIX_vDataSourceLinkRow)(fldLink)
        If Not linkRow Is Nothing Then
            DataRow.LinkDescription = linkRow.Description
        End If
    End Sub

    ''' <summary>
    ''' Writes the same type flags as OnChangesStoring, but passes False so that no drop-down list
    ''' is reloaded while bindings are being flushed.
    ''' </summary>
    Public Overrides Function EnsureDataBindingsAreWritten() As FENSALIXBrokenRulesList
        Dim res As FENSALIXBrokenRulesList = MyBase.EnsureDataBindingsAreWritten
        DataRow.IsDrillthroughReport = optLinkedReport.Checked
        DataRow.IsLinkedSeparateSubReport = optSeparatedSubreport.Checked
        SaveIsAttachmentOption(False)

        Return res
    End Function



    Private Sub LoadIsAttachmentField()
        ' The stored flag drives the radio only when the filter type makes attachment
        ' user-editable. Otherwise optAttachment keeps the state SetupControlVisibility gave it.
        If DataSet.ReportRow.CanUseAttachment AndAlso SubReportFilterType = FENSALIX_Report_AllocatedSubReportDataTable.SubReportFilterType.Attachment Then
            optAttachment.Checked = DataRow.IsAttachment.GetValueOrDefault
        End If
        ' The data-only checkbox mirrors the row only for an active attachment; otherwise it is
        ' cleared.
        If CanUseAttachment AndAlso optAttachment.Checked Then
            chkOnlyAttachIfThereIsData.Checked = DataRow.OnlyAttachIfThereIsData.GetValueOrDefault
        Else
            chkOnlyAttachIfThereIsData.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Attachments are unavailable when the report disallows them, when the filter type is None, or
    ''' when IsTeams is True. A null IsTeams makes that comparison Nothing, which does not block
    ''' attachments.
    ''' </summary>
    Private ReadOnly Property CanUseAttachment() As Boolean
        Get
            'If Report is not attachable or IsTeams is True (not allocated to UI) then we cannot use an attachment

            If Not DataSet.ReportRow.CanUseAttachment OrElse SubReportFilterType = FENSALIX_Report_AllocatedSubReportDataTable.SubReportFilterType.None OrElse MyReportDataSet.ReportRow.IsTeams = True Then
                Return False
            End If

            Return True
        End Get
    End Property

    ''' <summary>
    ''' True only for the Attachment filter type. Other usable filter types leave the option fixed
    ''' on.
    ''' </summary>
    Private ReadOnly Property CanEditAttachmentFlag As Boolean
        Get
            If CanUseAttachment AndAlso SubReportFilterType = FENSALIX_Report_AllocatedSubReportDataTable.SubReportFilterType.Attachment Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Three cases decide the stored flag. When the flag is editable, it follows the radio. When
    ''' attachments are usable but not editable, it is forced True. When they are unusable, it is
    ''' forced False. A null stored flag always counts as a change, so the first save of a new row
    ''' reports a change.
    ''' </summary>
    Private Sub SaveIsAttachmentOption(ByVal ReloadReportListIfNecessary As Boolean)
        'Need to know if checkbox is 'changed' as opposed to being 'user editable'
        'So if not user editable we set it to true
        'Therefore if it has changed state we then reload the report/message dropdown list
        Dim isAttachmentOptionChanged As Boolean = False

        If CanEditAttachmentFlag Then
            If DataRow.IsAttachment.HasValue = False OrElse DataRow.IsAttachment.Value <> optAttachment.Checked Then
                DataRow.IsAttachment = optAttachment.Checked
                isAttachmentOptionChanged = True
            End If
        Else
            If CanUseAttachment Then
                If DataRow.IsAttachment.HasValue = False OrElse DataRow.IsAttachment.Value = False Then
                    DataRow.IsAttachment = True
                    isAttachmentOptionChanged = True
                End If
            Else
                If DataRow.IsAttachment.HasValue = False OrElse DataRow.IsAttachment.Value Then
                    DataRow.IsAttachment = False
                    isAttachmentOptionChanged = True
                End If
            End If
        End If

        ' The report list is refilled only when the caller asks and the stored flag really
        ' changed, which avoids reloads on every keystroke-level save.
        If ReloadReportListIfNecessary Then
            If isAttachmentOptionChanged Then
                fldSubReportID.ReloadDropDownList()
            End If
        End If

        ' OnlyAttachIfThereIsData is only kept for an active attachment; every other case stores
        ' False.
        If CanUseAttachment AndAlso optAttachment.Checked Then
            DataRow.OnlyAttachIfThereIsData = chkOnlyAttachIfThereIsData.Checked
        Else
            DataRow.OnlyAttachIfThereIsData = False
        End If
    End Sub

    Private ReadOnly Property SelectedReportFormat As ReportFormat?
        Get
            ' Nothing when no report is selected. WriteAttachmentReportFormat then stores a null
            ' format.
            Dim ReportOrMsg As FENSALIX_ReportRow = FindLookupFieldSelectedRow(Of FENSALIX_ReportRow)(fldSubReportID)
            If ReportOrMsg Is Nothing Then
                Return Nothing
            Else
                With ReportOrMsg
                    ' For reports the format comes from the radios. Export is the fallback
                    ' whenever neither Paper nor Document is checked, even if Export itself is
                    ' unchecked.
                    If .IsReport Then
                        If optPaperFormat.Checked Then
                            Return ReportFormat.Paper
                        ElseIf optDocumentFormat.Checked Then
                            Return ReportFormat.Document
                        Else
                            Return ReportFormat.Export
                        End If
                    ' For messages the format comes from the message type, not from the radios,
                    ' which SetReportFormat disables for messages. Any unsupported message type
                    ' throws, and the exception reaches StoreChangesIfValid through
                    ' WriteAttachmentReportFormat.
                    ElseIf .IsMessage Then
                        ' An envelope is accepted only at the SMS text layout wizard step, which
                        ' maps to Document; any other step throws.
                        If .IsEnvelope Then
                            Select Case .MessageBuilderWizardArrivedStep
                                Case MessageWizardArrivedStep.SMSTextLayout, MessageWizardArrivedStep.SMSTextLayout
                                    Return ReportFormat.Document
                                Case Else
                                    Throw New System.Exception("Could not determine message format")
                            End Select
                        ElseIf .IsDocument Then
                            Return ReportFormat.Document
                        ElseIf .IsSMS Then
                            Throw New System.Exception("SMS messages cannot be used as sub attachments")
                        ElseIf .IsEmail Then
                            Throw New System.Exception("Email messages cannot be used as sub attachments")
                        Else
                            Throw New System.Exception("Could not determine message format")
                        End If
                    Else
                        Throw New System.Exception("Could not determine report/message format")
                    End If
                End With
            End If
        End Get
    End Property

    ''' <summary>
    ''' Acts only when attachments are usable and a report is selected; otherwise the format radios
    ''' are left untouched.
    ''' </summary>
    Private Sub SetReportFormat()
        If CanUseAttachment Then
            Dim ReportOrMsg As FENSALIX_ReportRow = FindLookupFieldSelectedRow(Of FENSALIX_ReportRow)(fldSubReportID)

            If ReportOrMsg IsNot Nothing Then
                If ReportOrMsg.IsReport Then
                    ' A chart report counts as paper-capable, so a chart-only report enables the
                    ' Paper radio.
                    Dim IsPaperEnabled As Boolean = ReportOrMsg.IsPaper.GetValueOrDefault OrElse ReportOrMsg.IsChart.GetValueOrDefault
                    Dim IsDocEnabled As Boolean = ReportOrMsg.IsDocument.GetValueOrDefault
                    Dim IsExportEnabled As Boolean = ReportOrMsg.IsExport.GetValueOrDefault

                    optPaperFormat.Enabled = IsPaperEnabled
                    optDocumentFormat.Enabled = IsDocEnabled
                    optExportFormat.Enabled = IsExportEnabled

                    ' A checked format the report cannot produce is cleared. The fallback check
                    ' below then sees that nothing usable is checked.
                    If optPaperFormat.Checked AndAlso Not IsPaperEnabled Then
                        optPaperFormat.Checked = False
                    End If

                    If optDocumentFormat.Checked AndAlso Not IsDocEnabled Then
                        optDocumentFormat.Checked = False
                    End If

                    If optExportFormat.Checked AndAlso Not IsExportEnabled Then
                        optExportFormat.Checked = False
                    End If

                    ' After the clearing above, this holds exactly when no format radio is
                    ' checked. Example: Export was checked and IsExport is false, so Export is
                    ' cleared and the report's default format gets checked instead.
                    If (Not optPaperFormat.Checked OrElse Not IsPaperEnabled) AndAlso _
                        (Not optDocumentFormat.Checked OrElse Not IsDocEnabled) AndAlso _
                        (Not optExportFormat.Checked OrElse Not IsExportEnabled) Then

                        Select Case FENSALIXReportDataSet.GetDefaultReportFormat(ReportOrMsg)
                            Case ReportFormat.Paper, ReportFormat.Chart
                                optPaperFormat.Checked = True
                            Case ReportFormat.Document
                                optDocumentFormat.Checked = True
                            Case ReportFormat.Export
                                optExportFormat.Checked = True
                            ' A default outside the known formats leaves every format radio
                            ' disabled and unchecked.
                            Case Else
                                optPaperFormat.Enabled = False
                                optDocumentFormat.Enabled = False
                                optExportFormat.Enabled = False

                                optPaperFormat.Checked = False
                                optDocumentFormat.Checked = False
                                optExportFormat.Checked = False
                        End Select

                    End If

                Else
                    ' Messages get no format choice from the radios; SelectedReportFormat derives
                    ' their format from the message type.
                    optPaperFormat.Enabled = False
                    optDocumentFormat.Enabled = False
                    optExportFormat.Enabled = False

                    optPaperFormat.Checked = False
                    optDocumentFormat.Checked = False
                    optExportFormat.Checked = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only an active attachment stores a format; any other type stores null.
    ''' </summary>
    Private Sub WriteAttachmentReportFormat()
        If CanUseAttachment AndAlso optAttachment.Checked Then
            DataRow.AttachmentReportFormat = SelectedReportFormat
        Else
            DataRow.AttachmentReportFormat = Nothing
        End If
    End Sub

    ''' <summary>
    ''' A stored Chart format selects the Paper radio, matching SetReportFormat. A null or other
    ''' stored value leaves the radios as they are.
    ''' </summary>
    Private Sub ReadAttachmentReportFormat()
        Select Case DataRow.AttachmentReportFormat
            Case ReportFormat.Paper, ReportFormat.Chart
                optPaperFormat.Checked = True
            Case ReportFormat.Document
                optDocumentFormat.Checked = True
            Case ReportFormat.Export
                optExportFormat.Checked = True
        End Select

        SetReportFormat()
    End Sub

    ''' <summary>
    ''' The format is written before the base call validates and stores the row, so the stored row
    ''' includes it.
    ''' </summary>
    Protected Friend Overrides Function StoreChangesIfValid(ByVal IgnoreDataConflicts As Boolean) As FENSALIXBrokenRulesList
        WriteAttachmentReportFormat()
        Return MyBase.StoreChangesIfValid(IgnoreDataConflicts)
    End Function

    ' Hide or show controls dependent on options
    Protected Overridable Sub SetupControlVisibility()

        ' Sub-report options and drill-through are each offered only when the report supports
        ' them; attachment depends on CanUseAttachment.
        optSubreport.Enabled = DataSet.ReportRow.CanUseSubReports
        optSubreport.Visible = DataSet.ReportRow.CanUseSubReports

        optSeparatedSubreport.Enabled = DataSet.ReportRow.CanUseSubReports
        optSeparatedSubreport.Visible = DataSet.ReportRow.CanUseSubReports

        optLinkedReport.Enabled = DataSet.ReportRow.CanUseDrillThrough
        optLinkedReport.Visible = DataSet.ReportRow.CanUseDrillThrough

        optAttachment.Enabled = CanUseAttachment
        optAttachment.Visible = CanUseAttachment

        ' Without sub-reports, the linked and attachment options shift to the sub-report position.
        ' The panel is then sized to the linked option's right edge plus the same left margin. For
        ' example, with the left position at 10 and the linked option 100 wide, the width becomes
        ' 120.
        If DataSet.ReportRow.CanUseSubReports = False Then
            optLinkedReport.Left = optSubreport.Left
            optAttachment.Left = optSubreport.Left
            pnlType.Width = optLinkedReport.Right + optSubreport.Left
        Else
            ' With only the sub-report options showing, the panel gets a fixed width.
            If CanUseAttachment = False AndAlso DataSet.ReportRow.CanUseDrillThrough = False Then
                pnlType.Width = 319
            End If
        End If

        fldSubReportID.CaptionOverride = EntityName
        btnNewReport.Text = "New " & EntityName

        ' The sub-report captions always use the dataset's entity name, unlike EntityName, which
        ' becomes Report for attachments.
        optSubreport.Text = "Sub-" & DataSet.EntityName
        optSeparatedSubreport.Text = "Separated Sub-" & DataSet.EntityName
        ' The attachment options group follows the attachment radio. When the flag is not
        ' user-editable, the radio is locked and forced on; checking it raises the shared type
        ' handler.
        If CanUseAttachment Then
            grpAttachmentOptions.Visible = optAttachment.Checked
            grpAttachmentOptions.Enabled = optAttachment.Checked

            SetReportFormat()

            If CanEditAttachmentFlag Then
                optAttachment.Enabled = True
            Else
                optAttachment.Enabled = False
                optAttachment.Checked = True
            End If
        Else
            optAttachment.Checked = False
            grpAttachmentOptions.Visible = False
        End If

        ' Sub-report layout options apply only to sub-report types on paper reports.
        grpOptions.Visible = (optSubreport.Checked OrElse optSeparatedSubreport.Checked) AndAlso DataSet.ReportRow.IsPaper.GetValueOrDefault
        grpDrillThrough.Visible = optLinkedReport.Checked

        ' A report sourced from Linked gets no editable or required link field.
        If DataSet.ReportRow.ReportSourceID = ReportSource.Linked Then
            fldLink.Enabled = False
            fldLink.IsRequiredFieldOverride = False
        Else
            fldLink.Enabled = True
            fldLink.IsRequiredFieldOverride = True
        End If

        ' Ensure we are looking at an allowed type
        If optSubreport.Checked AndAlso optSubreport.Enabled = False Then
            ' If the checked sub-report option is not allowed, the choice moves to another enabled
            ' type, tried in this order: separated sub-report, then linked report.
            If optSeparatedSubreport.Enabled Then
                optSeparatedSubreport.Checked = True
            ElseIf optLinkedReport.Enabled Then
                optLinkedReport.Checked = True
            End If
        End If
    End Sub

    Protected Friend Overrides Function ValidateForm() As FENSALIXBrokenRulesList
        'Standard Broken Rules
        Dim rules As FENSALIXBrokenRulesList = MyBase.ValidateForm

        'Get Originally opened DataSet for this sub report allocation
        Dim reportDataSet As FENSALIXReportDataSet = TryCast(Me.DataSet.GetMostOriginalDataSet, FENSALIXReportDataSet)

        ' This is the report definition the allocation belongs to; its columns are used for the
        ' heading check below.
        Dim ReportRow As FENSALIX_ReportRow = reportDataSet.ReportRow

        'If base method returns valid then perform our extended validation
        If rules.IsAllValid Then

            'Validate Link column - has one that is a heading been selected?
            Dim IDForCol As Object = GetValueFromLookup(fldLinkColumnName, reportDataSet.Columns.ReportColumnIDColumn.ColumnName)
            ' The link column's report column ID is read from the lookup. A column with a heading
            ' level cannot serve as a drill-through column, so it is rejected with strict
            ' enforcement.
            Dim ColRow As FENSALIX_Report_ColumnRow = Nothing
            If Not IDForCol Is Nothing Then
                ColRow = reportDataSet.Columns.FindByReportColumnID(DirectCast(IDForCol, System.Guid))
            End If
            If Not ColRow Is Nothing Then
                If ColRow.ReportHeadingLevel.HasValue Then
                    rules.Add(String.Format("The selected column '{0}' is a heading column and cannot be used as a Drill-through column.", FENSALIXDataTypeConverter.Convert(Of String)(fldLinkColumnName.Value)), EnforcementLevel.StrictEnforcement)
                End If
            End If

            'CONBR12954: Cannot have more than one drill through report for the same drill through column
            Dim ReportDS As FENSALIXReportDataSet = Me.DataSet
            ' Walks from this dataset up through each OriginalDataSet, checking every level's
            ' allocated sub-reports. It stops at the first broken rule or when the chain ends with
            ' Nothing.
            While Not ReportDS Is Nothing
                ValidateAllocatedSubReports(rules, ReportDS.AllocatedSubReports)

                If rules.IsAllValid Then
                    ReportDS = DirectCast(ReportDS.OriginalDataSet, FENSALIXReportDataSet)
                Else
                    Exit While
                End If
            End While

            ' Chart linked-report checks run against the report's default database connection and
            ' only once the earlier rules pass.
            rules.AppendRules(CCCbaseReportViewerHelper.ValidateChartLinkedReportsForReport(reportDataSet, DataRow.SubReportID.Value, FENSALIXDatabaseConnectInfoList.FindDatabaseConnectInfoDefault(reportDataSet, True)))
        End If

        Return rules
    End Function
    ''' <summary>
    ''' Adds at most one rule. It returns at the first other row that is a non-attachment
    ''' drill-through on the same column name, compared case-insensitively, so "Customer" and
    ''' "CUSTOMER" clash. The current row is skipped by comparing allocation IDs, with null IDs read
    ''' as the type's default.
    ''' </summary>
    Private Sub ValidateAllocatedSubReports(ByVal rules As FENSALIXBrokenRulesList, ByVal AllocatedSubReports As FENSALIX_Report_AllocatedSubReportDataTable)
        For Each AR As FENSALIX_Report_AllocatedSubReportRow In AllocatedSubReports.Select
            If DataRow.ReportAllocatedSubReportID.GetValueOrDefault <> AR.ReportAllocatedSubReportID.GetValueOrDefault Then
                If AR.IsDrillthroughReport.GetValueOrDefault AndAlso Not AR.IsAttachment.GetValueOrDefault AndAlso String.Equals(AR.DrillthroughColumnName, FENSALIXDataTypeConverter.Convert(Of String)(fldLinkColumnName.Value), StringComparison.OrdinalIgnoreCase) Then
                    rules.Add(String.Format("The selected column '{0}' has already been allocated to a Drill-through report '{1}', please just edit the existing Column's Sub Report details.", fldLinkColumnName.Value.ToString, AR.ReportName))
                    Return
                End If
            End If
        Next
    End Sub

#Region " Data Source Link Functionality "

    ''' <summary>
    ''' Reacts only once the form exists and is not loading. The report list is reloaded because it
    ''' is refilled whenever the link changes.
    ''' </summary>
    Private Sub fldLink_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles fldLink.ValueChanged
        If Me.Created AndAlso Not IsInitialisingFormForDataRow Then
            UpdateLinkDescription()

            fldSubReportID.ReloadDropDownList()

            ' Only a value the user entered rewrites the custom join fields. Programmatic
            ' assignments, such as the automatic link choice, leave them alone.
            If fldLink.IsUserEnteringValue Then
                Dim LinkID As Nullable(Of System.Guid) = FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(fldLink.Value)
                If LinkID.HasValue Then
                    ' A custom link starts with the main report's data source as parent. When that
                    ' source has a single primary key column, its name becomes the parent key
                    ' field.
                    If LinkID.Value = FENSALIXDataViewDataSet.uidCUSTOM Then
                        DataRow.ParentDataSourceID = MyReportDataSet.ReportRow.DataSourceID
                        ParentDataSourceIDFensalixField.Value = DataRow.ParentDataSourceID
                        Dim DRow As FENSALIXDataSourceDataSet = FENSALIXMetaData.FindDataSource(DataRow.ParentDataSourceID.GetValueOrDefault)
                        If Not DRow Is Nothing Then
                            Dim Str As String = DRow.Columns.FindSinglePrimaryKeyColumnName
                            If Len(Str) > 0 Then
                                DataRow.ParentKeyFields = Str
                                ParentKeyFieldsFENSALIXField.Value = DataRow.ParentKeyFields
                            End If
                        End If
                    Else
                        'reset - joins with subreport
                        ParentDataSourceIDFensalixField.Value = Nothing
                        ' Any non-custom link clears all four custom join fields, so no stale
                        ' custom join remains on the row.
                        ParentKeyFieldsFENSALIXField.Value = Nothing
                        ChildDataSourceIDFensalixField.Value = Nothing
                        ChildKeyFieldsFensalixField.Value = Nothing
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' A blank link value leaves DataRow.DataSourceLinkID unchanged; only a value is written.
    ''' </summary>
    Private Sub UpdateLinkDescription()

        Dim linkID As Nullable(Of System.Guid)
        linkID = FENSALIXDataTypeConverter.Convert(Of Nullable(Of System.Guid))(fldLink.Value)

        If linkID.HasValue Then
            DataRow.DataSourceLinkID = linkID
        End If

        If linkID.HasValue Then
            ' A custom link shows the editable key-field panel. Other links show the generated
            ' join SQL as read-only text.
            If linkID.Value = FENSALIXDataViewDataSet.uidCUSTOM Then
                pnlLinkFields.Visible = True
                txtLinkDescription.Visible = False
                UpdateLinkFields()
            Else
                pnlLinkFields.Visible = False
                txtLinkDescription.Visible = True
                Dim SQLLink As String = ""
                ' If the loader throws, SQLLink stays empty, so the description box is blanked.
                Try
                    SQLLink = CCCbaseReportDataLoader.GetExistSQLForReportLinkedToSubreportJoin(DataRow, DataSet)
                Catch ex As Exception

                End Try
                txtLinkDescription.Text = SQLLink
            End If

        Else
            pnlLinkFields.Visible = False
            txtLinkDescription.Visible = True
            txtLinkDescription.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Each key field is editable only once its data source is chosen. After its list is refilled,
    ''' the value is re-read from the binding source so the control shows the row's current keys.
    ''' </summary>
    Private Sub UpdateLinkFields()
        ParentKeyFieldsFENSALIXField.Enabled = Not FENSALIXBlankLibrary.IsBlank(ParentDataSourceIDFensalixField.Value)
        ChildKeyFieldsFensalixField.Enabled = Not FENSALIXBlankLibrary.IsBlank(ChildDataSourceIDFensalixField.Value)

        If ParentKeyFieldsFENSALIXField.Enabled Then
            ParentKeyFieldsFENSALIXField.ReloadDropDownList()

            ReadFENSALIXFieldValueFromBindingSource(ParentKeyFieldsFENSALIXField)
        End If
        If ChildKeyFieldsFensalixField.Enabled Then
            ChildKeyFieldsFensalixField.ReloadDropDownList()
            ReadFENSALIXFieldValueFromBindingSource(ChildKeyFieldsFensalixField)
        End If

        ' The report list is refilled because the report choice is refreshed whenever the custom
        ' join changes.
        fldSubReportID.ReloadDropDownList()

    End Sub

    Private Sub ParentDataSourceIDFensalixField_ValueChanged(sender As Object, e As EventArgs) Handles ParentDataSourceIDFensalixField.ValueChanged
        UpdateLinkFields()
        ' Relies on the binding having already written the new ParentDataSourceID to DataRow, and
        ' defaults the key fields from it.
        If ParentDataSourceIDFensalixField.IsUserEnteringValue Then
            ParentKeyFieldsFENSALIXField.Value = FENSALIX_DataSource_LinkDataTable.FindKeyFields(DataRow.ParentDataSourceID, Nothing)
        End If
    End Sub

    Private Sub ChildDataSourceIDFensalixField_ValueChanged(sender As Object, e As EventArgs) Handles ChildDataSourceIDFensalixField.ValueChanged
        UpdateLinkFields()
        ' Child keys are matched against the parent key fields already on the row, so the parent
        ' side should be set first.
        If ChildDataSourceIDFensalixField.IsUserEnteringValue Then
            ChildKeyFieldsFensalixField.Value = FENSALIX_DataSource_LinkDataTable.FindMatchingFields(DataRow.ChildDataSourceID, DataRow.ParentKeyFields, Nothing)
        End If
    End Sub

    Private Sub ParentKeyFieldsFENSALIXField_ValueChanged(sender As Object, e As EventArgs) Handles ParentKeyFieldsFENSALIXField.ValueChanged
        ' The child field is re-read because its list and value are taken from the binding source
        ' after the parent keys change. The control text is then set so the lookup shows the raw
        ' key list.
        ReadFENSALIXFieldValueFromBindingSource(ChildKeyFieldsFensalixField)
        Dim Ctl As ICCCLookupControl = TryCast(ParentKeyFieldsFENSALIXField.DataControl, ICCCLookupControl)

        If Not Ctl Is Nothing Then
            Ctl.Text = CStr(ParentKeyFieldsFENSALIXField.Value)
        End If
    End Sub

    Private Sub ChildKeyFieldsFENSALIXField_ValueChanged(sender As Object, e As EventArgs) Handles ChildKeyFieldsFensalixField.ValueChanged
        Dim Ctl As ICCCLookupControl = TryCast(ChildKeyFieldsFensalixField.DataControl, ICCCLookupControl)

        If Not Ctl Is Nothing Then
            Ctl.Text = CStr(ChildKeyFieldsFensalixField.Value)
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Does nothing until the form exists and loading has finished.
    ''' </summary>
    Private Sub fldSubReportID_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles fldSubReportID.ValueChanged
        If Not Me.Created OrElse IsInitialisingFormForDataRow Then

        Else
            ' No link chosen yet with a report selected: a link is picked automatically. The same
            ' data source uses the default system link. Otherwise the candidate links are those
            ' touching the report's source as parent or child: one is used directly, several open
            ' a chooser form, and none raises a warning only when the link is required.
            If FENSALIXBlankLibrary.IsBlank(fldLink.Value) AndAlso Not FENSALIXBlankLibrary.IsBlank(fldSubReportID.Value) Then
                Dim dtLookupLink As FENSALIX_vDataSourceLinkDataTable = TryCast(fldLink.Lookup.DataTable, FENSALIX_vDataSourceLinkDataTable)
                'Have not selected a link but must have a report selected so can attempt to work out the link to use automatically
                Dim ReportRow As FENSALIX_ReportRow = FindLookupFieldSelectedRow(Of FENSALIX_ReportRow)(fldSubReportID)
                If Not ReportRow Is Nothing Then
                    If MyReportDataSet.ReportRow.DataSourceID.GetValueOrDefault = ReportRow.DataSourceID.GetValueOrDefault Then
                        fldLink.Value = FENSALIXDataViewDataSet.uidDEFAULTSYSTEM
                    Else
                        Dim rowDSL As IEnumerable(Of FENSALIX_vDataSourceLinkRow) = dtLookupLink.Select().Where(Function(r) r.ChildDataSourceID.GetValueOrDefault = ReportRow.DataSourceID.GetValueOrDefault OrElse r.ParentDataSourceID.GetValueOrDefault = ReportRow.DataSourceID.GetValueOrDefault)
                        If rowDSL.Count = 1 Then
                            fldLink.Value = rowDSL(0).DataSourceLinkID
                        ElseIf rowDSL.Count > 1 Then
                            Dim Form As FENSALIXReportBuilder_SubReportDetailsSelectLink = FENSALIXObjectFactory.CreateObject(Of FENSALIXReportBuilder_SubReportDetailsSelectLink)(Me)
                            Form.Setup(fldLink, rowDSL)
                            Me.OpenChildForm(Form)
                        Else
                            'Link is required
                            If fldLink.IsRequiredFieldOverride Then
                                FENSALIXMessagePresentation.ShowMessage("There aren't any Data Source Links between the Selected Sub Report and the Main Report", "No Valid Links", Me, fldSubReportID, MessageIconType.WarningMessage, MessageType.FadingMessage)
                            End If
                        End If
                    End If
                End If
            ElseIf (Not FENSALIXBlankLibrary.IsBlank(fldLink.Value) AndAlso FENSALIXDataTypeConverter.Convert(Of Nullable(Of System.Guid))(fldLink.Value) = FENSALIXDataViewDataSet.uidCUSTOM) AndAlso Not FENSALIXBlankLibrary.IsBlank(fldSubReportID.Value) Then
                If FENSALIXBlankLibrary.IsBlank(ChildDataSourceIDFensalixField.Value) Then
                    Dim ID As Nullable(Of System.Guid) = FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(fldSubReportID.Value)
                    If ID.HasValue Then
                        Dim Report As FENSALIXReportDataSet = FENSALIXMetaData.FindReport(ID.Value)
                        If Not Report Is Nothing Then
                            If Report.ReportRow.DataSourceID.HasValue Then
                                ChildDataSourceIDFensalixField.Value = Report.ReportRow.DataSourceID
                                UpdateLinkFields()
                                ChildKeyFieldsFensalixField.Value = FENSALIX_DataSource_LinkDataTable.FindMatchingFields(DataRow.ChildDataSourceID, DataRow.ParentKeyFields, Nothing)
                            End If
                        End If
                    End If
                End If
            End If
            ' Runs for every real report change, so the format radios match the newly selected
            ' report.
            SetReportFormat()
        End If
    End Sub


#End Region

#Region " Linked Report Location "

    ''' <summary>
    ''' Computed once per form instance on first setup. True when the report's default connection
    ''' differs from the main system database, which makes the other-database location available.
    ''' </summary>
    Private m_AllowReportSource As Nullable(Of Boolean)

    Protected Overridable Sub SetupLinkedReportControls()

        'MOBR3285 - Lock linked reports from one database to another
        If Not m_AllowReportSource.HasValue Then
            Dim CI As FENSALIXDatabaseConnectInfo = FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo
            Dim CI2 As FENSALIXDatabaseConnectInfo = FENSALIXDatabaseConnectInfoList.FindDatabaseConnectInfoDefault(MyReportDataSet, True)

            If Equals(CI2, CI) Then
                m_AllowReportSource = False
            Else
                m_AllowReportSource = True
            End If
            ' The tooltips name both databases, so the user can see which one each location option
            ' refers to.
            ttpReportLocationMainDatabase.Tooltip = "Main Database where the application you're running now holds its Report Definitions. Database Description: " & CI.FullDatabaseDescription
            ttpReportLocationOtherDatabase.Tooltip = "Other Database where the Data Source Definition you're using for this Report lives. Database Description: " & CI2.FullDatabaseDescription
        End If
        optLinkedDatabase.Enabled = m_AllowReportSource.GetValueOrDefault

        ' A stored location choice is applied first; the link check below can replace it.
        If DataRow.LinkedDatabaseChecked.HasValue Then
            optLinkedDatabase.Checked = DataRow.LinkedDatabaseChecked.Value
        End If
        Dim NLinkID As Nullable(Of Guid) = DataRow.DataSourceLinkID
        ' For a non-default link, the lookup table is loaded and searched for the stored link. If
        ' it is absent from the current list, the row is switched to the linked database and both
        ' lists are reloaded. The link is then reassigned so it resolves against the new list.
        If NLinkID.HasValue AndAlso NLinkID.Value <> FENSALIXDataViewDataSet.uidDEFAULTSYSTEM AndAlso m_AllowReportSource.GetValueOrDefault Then
            Dim Lookup As FENSALIXLookup = fldLink.Lookup
            Dim dtLookupLink As FENSALIX_vDataSourceLinkDataTable = TryCast(Lookup.DataTable, FENSALIX_vDataSourceLinkDataTable)
            dtLookupLink.Load(Lookup.DataView)
            Dim FirstRow As FENSALIX_vDataSourceLinkRow = dtLookupLink.Select().Where(Function(r) r.DataSourceLinkID.GetValueOrDefault = NLinkID.Value).FirstOrDefault
            If FirstRow Is Nothing AndAlso m_AllowReportSource.GetValueOrDefault Then
                DataRow.LinkedDatabaseChecked = True
                optLinkedDatabase.Checked = DataRow.LinkedDatabaseChecked.Value
                fldLink.ReloadDropDownList()
                fldSubReportID.ReloadDropDownList()
                fldLink.Value = NLinkID
            End If
        Else
            ' A missing or default link, or no other database, always lands on the main database,
            ' overriding any stored choice.
            optMainDatabase.Checked = True
        End If

        SetupReportControl()
    End Sub

    ''' <summary>
    ''' Only the main-database radio's event is handled. A switch between the two radios fires it
    ''' once, and the linked radio's state is what gets stored.
    ''' </summary>
    Private Sub optMainDatabase_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optMainDatabase.CheckedChanged
        If Not IsInitialisingFormForDataRow AndAlso Me.Created Then
            DataRow.LinkedDatabaseChecked = optLinkedDatabase.Checked
            fldLink.ReloadDropDownList()
            fldSubReportID.ReloadDropDownList()
            SetupReportControl()
        End If
    End Sub

    ''' <summary>
    ''' Finding or creating a report is offered only for the main database.
    ''' </summary>
    Private Sub SetupReportControl()
        fldSubReportID.ShowFindButtonOverride = Not DataRow.LinkedDatabaseChecked.GetValueOrDefault
        btnNewReport.Enabled = Not DataRow.LinkedDatabaseChecked.GetValueOrDefault
    End Sub

#End Region

    Private Sub btnNewReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNewReport.Click
        Dim gridNav As ICCCDataGridNavigator = New FENSALIXDummyDataGridNavigator
        ' A message definition wants a new message, unless the allocation is an attachment, in
        ' which case it wants a report. A report definition always wants a report.
        Dim isReportWanted As Boolean
        With MyReportDataSet.ReportRow
            If .IsMessage Then
                If optAttachment.Checked Then
                    isReportWanted = True
                Else
                    isReportWanted = False
                End If
            Else
                isReportWanted = True
            End If
        End With
      
        ' The new definition copies the parent's output-type flags and takes the parent's name
        ' plus "_Sub". It is kept off every shared menu, dashboard and screen, and off both
        ' signatures.
        Dim NestedRDS As FENSALIXReportDataSet = FENSALIXObjectFactory.CreateObject(Of FENSALIXReportDataSet)(Me)
        Dim NestedRR As FENSALIX_ReportRow = NestedRDS.Report.NewRow
        NestedRDS.IsUnsavedTemporaryReport = False
        NestedRR.ReportName = MyReportDataSet.ReportRow.ReportName & "_Sub"
        NestedRR.IsReport = isReportWanted
        NestedRR.IsMessage = Not isReportWanted     'Same code exists in FENSALIX_ReportDataSet - CreateForNewRecord
        NestedRR.IsChart = MyReportDataSet.ReportRow.IsChart
        NestedRR.IsDocument = MyReportDataSet.ReportRow.IsDocument
        NestedRR.IsEmail = MyReportDataSet.ReportRow.IsEmail
        NestedRR.IsEnvelope = MyReportDataSet.ReportRow.IsEnvelope
        NestedRR.IsExport = False
        NestedRR.IsGrid = False
        NestedRR.IsPaper = MyReportDataSet.ReportRow.IsPaper
        NestedRR.IsSMS = MyReportDataSet.ReportRow.IsSMS
        NestedRR.IsTeams = MyReportDataSet.ReportRow.IsTeams
        NestedRR.EmailFormatID = MyReportDataSet.ReportRow.EmailFormatID
        NestedRR.IsAvailableFromCentralReports = False
        NestedRR.IsAvailableFromDashBoards = False
        NestedRR.IsLinkedToDataSourceScreens = False
        NestedRR.IsLinkedToApplicationScreens = False
        NestedRR.UseGlobalSignature = False
        NestedRR.UseUserSignatureByDefault = False
        NestedRDS.Report.AddRow(NestedRR)

        ' The new report's data source comes from the selected link. The default system link uses
        ' the parent's source, and the custom link uses the row's child source. A link whose child
        ' is the parent's source uses its parent end; any other link uses its child end.
        Dim DSLRow As FENSALIX_vDataSourceLinkRow = FindLookupFieldSelectedRow(Of FENSALIX_vDataSourceLinkRow)(fldLink)
        If Not DSLRow Is Nothing Then
            Dim CurrentID As Guid = MyReportDataSet.ReportRow.DataSourceID.GetValueOrDefault
            If DSLRow.ChildDataSourceID = FENSALIXDataViewDataSet.uidDEFAULTSYSTEM Then
                NestedRR.DataSourceID = CurrentID
            ElseIf DSLRow.ChildDataSourceID = FENSALIXDataViewDataSet.uidCUSTOM Then
                NestedRR.DataSourceID = DataRow.ChildDataSourceID
            ElseIf DSLRow.ChildDataSourceID = CurrentID Then
                NestedRR.DataSourceID = DSLRow.ParentDataSourceID
            Else
                NestedRR.DataSourceID = DSLRow.ChildDataSourceID
            End If
        End If

        ' The builder opens in new-record mode with a placeholder navigator. ChildFormClosed then
        ' selects the saved report in the drop-down.
        If NestedRR.IsReport Then
            Dim NestedChildForm As FENSALIXReportBuilder = FENSALIXObjectFactory.CreateObject(Of FENSALIXReportBuilder)(Me)
            NestedChildForm.SetGridNavigator(FormDataMode.NewRecord, gridNav)
            NestedChildForm.InitialiseFormForDataRow(NestedRR, False)
            Me.OpenChildForm(NestedChildForm)
        Else
            Dim NestedChildForm As FENSALIXMessageBuilder = FENSALIXObjectFactory.CreateObject(Of FENSALIXMessageBuilder)(Me)
            NestedChildForm.SetGridNavigator(FormDataMode.NewRecord, gridNav)
            NestedChildForm.InitialiseFormForDataRow(NestedRR, False)
            Me.OpenChildForm(NestedChildForm)
        End If


    End Sub

    ''' <summary>
    ''' Opens the selected report or message for editing. A fixed definition is blocked outside the
    ''' development environment. A null IsFixed passes the outer test but not the inner one, so it
    ''' opens.
    ''' </summary>
    Private Sub fldSubReportID_FindButtonClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles fldSubReportID.FindButtonClicked
        Dim ReportRow As FENSALIX_ReportRow = FindLookupFieldSelectedRow(Of FENSALIX_ReportRow)(fldSubReportID)
        If Not ReportRow Is Nothing Then
            If ReportRow.IsFixed.GetValueOrDefault OrElse ReportRow.IsFixed Is Nothing Then
                If Not FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment AndAlso Not (ReportRow.IsFixed Is Nothing) Then
                    Dim ReportType As String = "report"
                    If ReportRow.IsMessage Then
                        ReportType = "message"
                    End If
                    FENSALIXMessagePresentation.ShowMessage("The selected " & ReportType & " - " & ReportRow.ReportName.ToString & " is a fixed " & ReportType & " and cannot be edited.", "Fixed " & ReportType, Me, fldSubReportID)
                    Return
                End If
            End If
            Dim NestedChildForm As ICCCDataEntryForm
            If ReportRow.IsReport Then
                NestedChildForm = FENSALIXObjectFactory.CreateObject(Of FENSALIXReportBuilder)(Me)
            Else
                NestedChildForm = FENSALIXObjectFactory.CreateObject(Of FENSALIXMessageBuilder)(Me)
            End If

            FENSALIXFormOpener.OpenDataEntryForm(NestedChildForm, ReportRow, Me)

        End If

    End Sub

    ''' <summary>
    ''' Acts only for a report builder whose wizard finished. The report lookup is reloaded and the
    ''' new report's ID selected, whichever combo type the field uses.
    ''' </summary>
    Private Sub FENSALIXReportBuilder_SubReportDetails_ChildFormClosed(ByVal sender As Object, ByVal e As FENSALIXFormClosedEventArgs) Handles Me.ChildFormClosed
        Dim RF As FENSALIXReportBuilder = TryCast(sender, FENSALIXReportBuilder)
        If Not RF Is Nothing AndAlso RF.WizardHasFinished Then
            Dim RDS As FENSALIXReportDataSet = RF.ReportDefinition
            If Not RDS Is Nothing Then
                Dim cb As FENSALIXMultiColumnComboSearchable = TryCast(fldSubReportID.DataControl, FENSALIXMultiColumnComboSearchable)
                If Not cb Is Nothing Then
                    cb.ReloadLookup()
                    cb.SelectedValue = RDS.ReportRow.ReportID
                Else
                    Dim cb2 As FENSALIXMultiColumnCombo = TryCast(fldSubReportID.DataControl, FENSALIXMultiColumnCombo)
                    If Not cb2 Is Nothing Then
                        cb2.ClearList(True)
                        cb2.EnsureDropDownListIsLoaded(False)
                        cb2.SelectedValue = RDS.ReportRow.ReportID
                    End If
                End If
                ' The top dataset's cached sub-report loads are cleared, so they are rebuilt with
                ' the new or changed report.
                Dim RDSForSave As FENSALIXReportDataSet = TryCast(Me.MyReportDataSet.GetMostOriginalDataSet, FENSALIXReportDataSet)
                If Not RDSForSave Is Nothing Then
                    RDSForSave.AllocatedSubReports.ClearLoadedSubReports()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' One handler for all three format radios. They are not bound to the row, so the dataset is
    ''' marked edited here, but only after loading has finished.
    ''' </summary>
    Private Sub optPaperFormat_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optPaperFormat.CheckedChanged, optDocumentFormat.CheckedChanged, optExportFormat.CheckedChanged
        If Not IsInitialisingFormForDataRow AndAlso Me.Created AndAlso Not DataSet Is Nothing Then
            DataSet.HasUserEditedData = True
        End If
    End Sub

End Class
