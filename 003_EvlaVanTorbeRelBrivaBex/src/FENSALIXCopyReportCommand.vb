Imports EvlaVan.TorbeRel.VallaDor

''' -----------------------------------------------------------------------------
''' Project	 : BrivaBex
''' Class	 : Command.FENSALIXCopyReportCommand
''' 
''' -----------------------------------------------------------------------------
''' <summary>
''' A command to copy a selected report
''' </summary>
''' <remarks>
''' </remarks>
''' -----------------------------------------------------------------------------
Public Class FENSALIXCopyReportCommand
    Inherits CCCbaseReportGridCommand

    Public Sub New(ByVal CommandDescription As String)
        ' Shortcut is Ctrl+Alt+C.
        SetProperties("Copy...",
                      CommandDescription,
                      BrivaBexResourcesLibrary.Copy,
                      New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.C})
    End Sub

    Public Sub New()
        Me.New("Copy the Selected Report Definition")
    End Sub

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
        Dim SelectedReport As FENSALIXReportDataSet
        Dim ReportPermissions As FENSALIXPermissionObjectDataSet
        Dim RelatedForm As ICCCDataEntryForm

        SelectedReport = GetSelectedReport(True)
        ReportPermissions = New FENSALIXPermissionObjectDataSet
        ' A null IsMessage is treated as a report.
        ReportPermissions.LoadForReport(SelectedReport, SelectedReport.Report(0).IsMessage.GetValueOrDefault)

        ' Check that we can open the selected report
        If Not GetIsEnabled() Then
            ' Raised when the single-selection or Open/edit permission rules in GetIsEnabled fail.
            Throw New FENSALIXBusinessException("Viewing Report Details is not currently allowed.", Nothing)
        End If

        If Grid.SelectedRow Is Nothing Then
            Throw New FENSALIXBusinessException("No record is selected to copy", Nothing)
        End If

        Dim sw As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        RelatedForm = GetDataEntryForm(ReportPermissions)
        FENSALIXTrace.TraceMessage("Created details form", sw)

        FENSALIXCheck.CheckCondition(RelatedForm IsNot Nothing, "A details form could not be created for table '{0}'", Table.TableName)

        Dim FormDataMode As FormDataMode
        FormDataMode = FormDataMode.NewRecord
        InitialiseForm(FormDataMode, Grid, RelatedForm)

        ' Every form returned by GetDataEntryForm must derive from Form, or this cast throws.
        Dim Frm As System.Windows.Forms.Form = CType(RelatedForm, System.Windows.Forms.Form)
        OpenChildForm(Frm)
        FENSALIXTrace.TraceMessage("Opened form '{0}'", Frm.Name)
    End Sub

    '*******************************************************************************************************************
    '
    ' Method     : GetDataEntryForm
    '
    ' Description: Create a new instance of an object that implements the ICCCDataEntryForm interface 
    '              to display the details of a table
    '
    ' Parameters : -
    '
    ' Returns    : -
    '
    '*******************************************************************************************************************
    Protected Overridable Function GetDataEntryForm(ReportPermissions As FENSALIXPermissionObjectDataSet) As ICCCDataEntryForm
        Dim FormToOpen As FENSALIXReportBuilder
        FormToOpen = FENSALIXObjectFactory.CreateObject(Of FENSALIXReportBuilder)(Me)
        FormToOpen.ReportPermissions = ReportPermissions
        Return FormToOpen
    End Function

    '*******************************************************************************************************************
    '
    ' Method     : GetEditableRow
    '
    ' Description: Get the row that is being edited by the form
    '
    ' Parameters : <Description of parameters to the GetEditableRow method>
    '
    ' Returns    : <The value returned by the GetEditableRow method>
    '
    '*******************************************************************************************************************
    Protected Overrides Function GetEditableRow(ByVal FormDataMode As FormDataMode,
                                                ByVal DataGridNavigator As ICCCDataGridNavigator,
                                                ByVal DataEntryForm As ICCCDataEntryForm) As FENSALIXDataRow
        Dim SelectedReport As FENSALIXReportDataSet
        Dim CopyOfSelectedReport As FENSALIXReportDataSet

        ' Builds a fresh copy of the selected report and returns its row, so the builder never
        ' edits the original. The copy is stamped with the current user and time.
        SelectedReport = GetSelectedReport(True)
        CopyOfSelectedReport = GetCopyOfReport(SelectedReport)
        CopyOfSelectedReport.Report(0).CreatedBy = FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing)
        CopyOfSelectedReport.Report(0).CreatedDate = FENSALIXDateTimeLibrary.Now
        Return CopyOfSelectedReport.Report(0)
    End Function

    '*******************************************************************************************************************
    '
    ' Method     : GetCopyOfReport
    '
    ' Description: Get a copy of the report that is passed in
    '
    ' Parameters : ReportToCopy   - Report to copy
    '
    ' Returns    : Copy of report
    '
    '*******************************************************************************************************************
    Protected Overridable Function GetCopyOfReport(ReportToCopy As FENSALIXReportDataSet) As FENSALIXReportDataSet
        Dim CopyOfReport As FENSALIXReportDataSet
        Dim CopyOfReportRow As FENSALIX_ReportRow
        Dim VCopyOfReportName As String
        Dim VCopyOfReportNameMaxLength As Integer
        Dim DestroyLink As FENSALIX_DataViewRow

        ' DataSet.Copy copies structure and data, so the re-keying below leaves the selected
        ' report untouched.
        CopyOfReport = ReportToCopy.Copy()

        FENSALIXDataSetLibrary.MakeDataSetEditable(CopyOfReport)
        CopyOfReportRow = CopyOfReport.Report(0)
        VCopyOfReportName = CopyOfReportRow.ReportName
        VCopyOfReportNameMaxLength = CopyOfReportRow.Table.ReportNameColumn.MaxLength
        ' "Copy of " adds 8 characters; with a MaxLength of 50, a 45-character name becomes 53
        ' characters and is cut back to 50.
        CopyOfReportRow.ReportName = FENSALIXStringLibrary.TruncateText(VCopyOfReportNameMaxLength, "Copy of " + VCopyOfReportName, True)
        CopyOfReportRow.LastModifiedBy = Nothing
        CopyOfReportRow.LastModifiedDate = Nothing
        ' Cleared so the copy is not fixed: the export command refuses fixed definitions outside
        ' the development environment.
        CopyOfReportRow.IsFixed = False
        CopyOfReportRow.IsSampleReport = False

        ' Need to change the row's Primary key to GUID so that the links will be set up correctly
        ' The saving logic for the Report Builder will automatically destroy any existing relationship in the pk
        ' This is then replaced by the temporary pk generated in this method
        ' As the row saving code assumes that the CopyFromRow's PrimaryKey was set by the database it doesn't re-map
        ' any incoming links to a row based on the new pk.
        ' E.g if t1.pk(1000) were copied to t2.pk(1001) and t3.fk references t1.pk, t3.fk will be left pointing to t2.pk(1000).
        FENSALIXDataSetLibrary.ChangeRowsGUIDPrimaryKey(CopyOfReport.Report)
        ' Every child table gets new keys. This list must match the MarkRowsAsAdded list below: a
        ' table missing from both keeps the keys of the original rows.
        FENSALIXDataSetLibrary.ChangeRowsGUIDPrimaryKey(CopyOfReport.Columns)
        FENSALIXDataSetLibrary.ChangeRowsGUIDPrimaryKey(CopyOfReport.Column_IndicatorIcon)
        FENSALIXDataSetLibrary.ChangeRowsGUIDPrimaryKey(CopyOfReport.Criteria)
        FENSALIXDataSetLibrary.ChangeRowsGUIDPrimaryKey(CopyOfReport.Filters)
        FENSALIXDataSetLibrary.ChangeRowsGUIDPrimaryKey(CopyOfReport.SortOrders)
        FENSALIXDataSetLibrary.ChangeRowsGUIDPrimaryKey(CopyOfReport.Formats)
        FENSALIXDataSetLibrary.ChangeRowsGUIDPrimaryKey(CopyOfReport.Views)
        FENSALIXDataSetLibrary.ChangeRowsGUIDPrimaryKey(CopyOfReport.MessageAttachments)
        FENSALIXDataSetLibrary.ChangeRowsGUIDPrimaryKey(CopyOfReport.AllocatedLinks)
        FENSALIXDataSetLibrary.ChangeRowsGUIDPrimaryKey(CopyOfReport.AllocatedSubReports)

        ' Re-map the copied report's source DataView to the report's GUID key as it will get wiped out when the new report is saved.
        If CopyOfReport.Report.Count > 0 Then
            ' Only when the report has a source DataView: every view row that has a ReportID is
            ' pointed at the copy's new key, because the change of key above does not follow these
            ' links.
            If (CopyOfReport.ReportRow.ReportDataViewID.HasValue) Then
                ' If the copied report has an allocated ReportDataViewID
                For Each DestroyLink In CopyOfReport.Views
                    ' If this dataview row maps to the report that we've destroyed the primary key for.
                    If (DestroyLink.ReportID.HasValue) Then
                        ' Change the link to the new pk
                        DestroyLink.ReportID = CopyOfReport.ReportRow.ReportID
                    End If
                Next
            End If
        End If

        If CopyOfReport.Report.Count > 0 Then
            ' For BUG 3918: Change the key value so that the Indicator Icon Columnsthat use this caption will be linked correctly
            Dim fensalixColumnIcon As FENSALIX_Report_Column_IndicatorIconRow
            ' Indicator icon rows are pointed at the copy's new report key for the same reason.
            For Each fensalixColumnIcon In CopyOfReport.Column_IndicatorIcon
                fensalixColumnIcon.ReportID = CopyOfReport.ReportRow.ReportID
            Next
        End If

        ' TFS 104951 : Indicator Columns not copying correctly
        Dim ccReportIndicatorIconColumnRows() As FENSALIX_Report_Column_IndicatorIconRow
        ' Select() returns an array snapshot, so deleting rows inside the loop does not change the
        ' sequence being enumerated.
        ccReportIndicatorIconColumnRows = CopyOfReport.Column_IndicatorIcon.Select()
        For Each llTempreportIconColumnRow As FENSALIX_Report_Column_IndicatorIconRow In ccReportIndicatorIconColumnRows
            Dim NewReportColumnRow As FENSALIX_Report_ColumnRow
            ' Icons are re-linked to columns by caption because the column keys changed. An icon
            ' whose caption matches no copied column is deleted rather than left pointing at the
            ' original column.
            NewReportColumnRow = CopyOfReport.Columns.FindByCaption(llTempreportIconColumnRow.ReportColumnCaption)
            If (NewReportColumnRow IsNot Nothing) Then
                llTempreportIconColumnRow.ReportColumnID = NewReportColumnRow.ReportColumnID.Value
            Else
                llTempreportIconColumnRow.Delete()
            End If
        Next

        ' Done last, after all keys and links are set, so every copied row is treated as a new row
        ' when saved.
        FENSALIXDataSetLibrary.MarkRowsAsAdded(CopyOfReport.Report)
        FENSALIXDataSetLibrary.MarkRowsAsAdded(CopyOfReport.Columns)
        FENSALIXDataSetLibrary.MarkRowsAsAdded(CopyOfReport.Column_IndicatorIcon)
        FENSALIXDataSetLibrary.MarkRowsAsAdded(CopyOfReport.Criteria)
        FENSALIXDataSetLibrary.MarkRowsAsAdded(CopyOfReport.Filters)
        FENSALIXDataSetLibrary.MarkRowsAsAdded(CopyOfReport.SortOrders)
        FENSALIXDataSetLibrary.MarkRowsAsAdded(CopyOfReport.Formats)
        FENSALIXDataSetLibrary.MarkRowsAsAdded(CopyOfReport.Views)
        FENSALIXDataSetLibrary.MarkRowsAsAdded(CopyOfReport.MessageAttachments)
        FENSALIXDataSetLibrary.MarkRowsAsAdded(CopyOfReport.AllocatedLinks)
        FENSALIXDataSetLibrary.MarkRowsAsAdded(CopyOfReport.AllocatedSubReports)

        Return CopyOfReport
    End Function

    Public Overrides Function GetIsEnabled() As Boolean
        Dim Result As Boolean

        Result = MyBase.GetIsEnabled()
        ' The extra rules apply only while visible; otherwise the base result is returned
        ' unchanged. It requires exactly one selected record.
        If IsVisible Then
            Result = Result AndAlso (Grid.IsSingleRecordSelected AndAlso Not Grid.AreMultipleRecordsSelected)
            If Result Then
                If Not CanExecuteCommand() Then
                    Result = False
                End If
            End If
        End If

        Return Result
    End Function

    Private Function CanExecuteCommand() As Boolean
        Dim ReturnResult As Boolean
        ' The development environment skips the permission check entirely.
        If FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment Then
            ReturnResult = True
        Else
            Dim ReportDS As FENSALIXReportDataSet = GetSelectedReport(False)
            Dim ReportRow As FENSALIX_ReportRow
            ReportRow = Nothing
            If ReportDS IsNot Nothing Then
                ReportRow = ReportDS.ReportRow
            End If

            If ReportRow IsNot Nothing Then
                Dim ReportPemType As PermissionObjectType
                ReportPemType = PermissionObjectType.Report
                ' A null IsMessage is treated as a report.
                If ReportRow.IsMessage.GetValueOrDefault Then
                    ReportPemType = PermissionObjectType.Message
                End If
                ' Either Open permission or edit permission is enough; no selected report row
                ' means disabled.
                If FENSALIXPermissionsLibrary.DoesUserHavePermission(FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing), ReportRow.ReportName, "Open", ReportPemType, True) Then
                    ReturnResult = True
                ElseIf FENSALIX_ReportDataTable.DoesUserHavePermissionToEditReport(ReportRow) Then
                    ReturnResult = True
                Else
                    ReturnResult = False
                End If
            Else
                ReturnResult = False
            End If
        End If
        Return ReturnResult
    End Function

End Class
