' Grid toolbar commands for the report and message list: creating a message with default values,
' opening the permission settings of the selected item, deleting reports, opening report options
' and showing feature usage. The commands read the grid's selected row or rows as report rows, by
' casting them or by reading columns such as ReportName and IsMessage by name. Edit permission is
' checked with FENSALIX_ReportDataTable.DoesUserHavePermissionToEditReport before permission
' settings, deletion or options are opened. Deletion runs in stages: ExecuteCore vets the whole
' selection for permission, then the base command calls the single or multiple delete override,
' and each of those asks for confirmation, with an extra warning when a report is used elsewhere.
Option Explicit On
Option Strict On
Imports EvlaVan.TorbeRel.VallaDor
Imports System.Windows.Forms
Imports EvlaVan.TorbeRel.VallaDor.XML
Imports EvlaVan.TorbeRel.BrivaBex.FENSALIXReportLibrary.ReportEngineXML.z_XMLShared
Imports EvlaVan.TorbeRel.BrivaBex.ToolBar.Commands.FENSALIXDataViewFilterColumnnPicker
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXEntityDefinition

''' <summary>
''' Command to create a "New record" that is a message 
''' </summary>
Public Class FENSALIXNewMessageCommand
    Inherits FENSALIXGridNewRecordCommand

    ''' <summary>
    ''' The constructor is Protected Friend, so it can only be called from within this assembly or
    ''' from subclasses. It sets the form name, which determines the data entry form that the
    ''' inherited new-record handling opens.
    ''' </summary>
    Protected Friend Sub New()
        DataEntryFormName = "FENSALIXMessageBuilder"
    End Sub


    ''' <summary>
    ''' Override the GetEditable row to set the default values for messages
    ''' </summary>
    Protected Overrides Function GetEditableRow(FormDataMode As FormDataMode, DataGridNavigator As ICCCDataGridNavigator, DataEntryForm As ICCCDataEntryForm) As FENSALIXDataRow
        ' The base command builds the new row first. Message defaults are applied only when that
        ' row is a report row, and any other row type is returned unchanged.
        Dim ret = MyBase.GetEditableRow(FormDataMode, DataGridNavigator, DataEntryForm)
        Dim r = TryCast(ret, FENSALIX_ReportRow)
        If Not r Is Nothing Then
            FENSALIX_ReportDataTable.MessageDefaultValues(r)
        End If
        Return ret
    End Function

End Class

''' <summary>
''' Opens the permission settings of the selected report or message. The form is bound to that
''' item's "Open" permission action row, not to the grid row itself, and the command is enabled only
''' for a single selected item that the user may edit.
''' </summary>
Public Class FENSALIXReportPermissionActionDetailsCommand
    Inherits FENSALIXGridDetailsCommand

    Public Sub New()
        SetProperties("Report/Message Permissions",
         "Change the permission settings for the selected Report/Message",
         BrivaBexResourcesLibrary.Permissions,
         {Keys.P Or Keys.Control Or Keys.Alt})
    End Sub

    Public Overrides Function GetDataEntryForm() As ICCCDataEntryForm
        ' Navigation is switched off and the navigator is cleared, so the form shows the one
        ' permission row and cannot step through the report grid's rows.
        Dim form = New FENSALIXPermissionActionDetails With {.SupportsNavigation = False}
        form.SetGridNavigator(FormDataMode.NewRecord, Nothing)
        Return form
    End Function

    Protected Overrides Sub InitialiseForm(FormDataMode As FormDataMode, DataGrid As ICCCDataGrid, DataEntryForm As ICCCDataEntryForm)
        ' The navigator is needed only so that GetEditableRow can read the selected report. It is
        ' not handed to the form, which keeps the form detached from the grid.
        Dim DataGridNavigator As ICCCDataGridNavigator = CreateGridNavigator(DataGrid)
        'Determine the current row
        Dim r As FENSALIXDataRow = GetEditableRow(FormDataMode, DataGridNavigator, DataEntryForm)
        DataEntryForm.SetGridNavigator(FormDataMode, Nothing)
        Dim IsReadOnly As Boolean = (FormDataMode = FormDataMode.ReadOnlyRecord)
        DataEntryForm.InitialiseFormForDataRow(r, IsReadOnly)
    End Sub

    ''' <summary>
    ''' Looks up the permission action whose object name equals the selected row's ReportName and
    ''' whose action name is "Open". When rows are found the first is returned, and when none are
    ''' found Nothing is returned, so the form is initialised with no row.
    ''' </summary>
    Protected Overrides Function GetEditableRow(FormDataMode As FormDataMode, DataGridNavigator As ICCCDataGridNavigator, DataEntryForm As ICCCDataEntryForm) As FENSALIXDataRow
        Dim r = DataGridNavigator.SelectedRow
        Dim ds As New FENSALIXPermissionObjectDataSet
        Dim dv = FENSALIXDataViewDataSet.CreateDataView(ds.ObjectAction)
        With dv
            .Columns.AddAllColumns(False, False)
            .Filters.SetColumnFilter(ds.ObjectAction.ObjectNameColumn, r("ReportName"))
            .Filters.SetColumnFilter(ds.ObjectAction.ActionNameColumn, "Open")
        End With
        ' The table adapter applies both column filters from the data view, so at most the
        ' matching rows for this report and action are loaded.
        ds.ObjectAction.TableAdapter.Load(ds.ObjectAction, dv)
        If ds.ObjectAction.Rows.Count > 0 Then
            Return ds.ObjectAction(0)
        Else
            FENSALIXCheck.CheckNotNothing(ds.ObjectAction, ds.ObjectAction.TableName)
            Return Nothing
        End If

    End Function


    Public Overrides Function GetIsEnabled() As Boolean
        Dim Enabled As Boolean = MyBase.GetIsEnabled()
        If Me.IsVisible Then
            ' Requires exactly one selected record. A multiple selection disables the command even
            ' if the base command would enable it.
            Enabled = Enabled AndAlso Grid.IsSingleRecordSelected AndAlso Not Grid.AreMultipleRecordsSelected
            If Enabled Then
                Dim reportRow = TryCast(Grid.SelectedRow, FENSALIX_ReportRow)
                If Not reportRow Is Nothing Then
                    ' When the selection is not a report row the permission check is skipped, so
                    ' enabling then depends only on the base rules and the single-selection test.
                    If Not FENSALIX_ReportDataTable.DoesUserHavePermissionToEditReport(reportRow) Then
                        Enabled = False
                    End If
                End If
            End If
        End If
        Return Enabled
    End Function

End Class

''' <summary>
''' Command to handle deletion of a report
''' </summary>
Public Class FENSALIXReportDeleteCommand
    Inherits FENSALIXGridDeleteNoneFixedDataCommand

#Region "Public Methods and Properties"
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Returns False, after listing the names of the blocked items to the user, when any selected
    ''' report lacks edit permission. It returns True for an empty or missing selection or when
    ''' every row passes. For example, with three reports selected and one of them blocked, that one
    ''' name is listed and none of the three are deleted.
    ''' </summary>
    Private Function CheckForReportsThatHaveNoEditPermissions(ParamArray rows() As System.Data.DataRow) As Boolean

        If Not rows Is Nothing AndAlso rows.Length > 0 Then


            Dim ReportsWithNoEditingPermission As List(Of FENSALIX_ReportRow) = Nothing
            Dim MsgOrReports As String = Nothing

            ' Each selected row is cast to FENSALIX_ReportRow by the loop, so the selection
            ' must hold only report rows.
            For Each reportInRows As FENSALIX_ReportRow In rows
                If Not reportInRows Is Nothing Then

                    ' The noun is set once, on the first non-empty row. It comes from rows(0): if
                    ' that row is a message, "message(s)" is used for the whole selection.
                    If Len(MsgOrReports) = 0 Then
                        MsgOrReports = "report(s)"
                        If CType(rows(0), FENSALIX_ReportRow).IsMessage.GetValueOrDefault Then
                            MsgOrReports = "message(s)"
                        End If
                    End If

                    If Not FENSALIX_ReportDataTable.DoesUserHavePermissionToEditReport(reportInRows) Then

                        ' The list is created only on the first failure, so a Nothing list
                        ' afterwards means every row passed.
                        If ReportsWithNoEditingPermission Is Nothing Then
                            ReportsWithNoEditingPermission = New List(Of FENSALIX_ReportRow)
                        End If
                        ReportsWithNoEditingPermission.Add(reportInRows)

                    End If
                End If
            Next

            If Not ReportsWithNoEditingPermission Is Nothing AndAlso ReportsWithNoEditingPermission.Count > 0 Then

                'Show message to user that they cannot delete the selected items due to permissions
                Dim messageString As New Text.StringBuilder

                messageString.AppendLine(String.Format("You do not have edit permissions to at least one of the selected {0} so none of the selected {0} will be deleted.", MsgOrReports))
                messageString.AppendLine(String.Format("You do not have permission to edit the following {0}:", MsgOrReports))

                For Each reportInList In ReportsWithNoEditingPermission
                    messageString.Append("- ")
                    messageString.AppendLine(reportInList.ReportName)
                Next

                ' When the grid is a Windows grid, its form and the grid itself are passed to the
                ' message presentation. Otherwise both are Nothing.
                Dim winGrid = TryCast(Grid, FENSALIXWinDataGrid)
                If Not winGrid Is Nothing Then
                    FENSALIXMessagePresentation.ShowMessage(messageString.ToString, "Cannot Delete Selected Items Due to Permissions", winGrid.FindForm, winGrid)
                Else
                    FENSALIXMessagePresentation.ShowMessage(messageString.ToString, "Cannot Delete Selected Items Due to Permissions", Nothing, Nothing)
                End If

                Return False

            Else
                Return True
            End If
        Else
            Return True
        End If
    End Function

#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Returns True without asking when no usage rows reference the report's ReportID. Otherwise it
    ''' lists each usage description in alphabetical order and returns the user's answer to the
    ''' confirmation question.
    ''' </summary>
    Private Function GetConformationToDeleteReportReferencedElsewhere(tbl As FENSALIX_ReportDataTable,
                   row As FENSALIX_ReportRow, CallingControl As Control) As Boolean

        Dim ret As Boolean = True

        'Find if the report is used in any other parts of the system 
        Dim TblReportUsage = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Report_UsageDataTable)(Me)
        Dim FindOtherReferences As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(TblReportUsage)
        FindOtherReferences.Columns.AddAllColumns()
        FindOtherReferences.Filters.SetColumnFilter(TblReportUsage.ReportIDColumn, row.ReportID)
        TblReportUsage.Load(FindOtherReferences)
        If TblReportUsage.Count > 0 Then
            Dim strMessage As String = "WARNING: The Report is being used in other parts of the system:" & vbNewLine
            For Each r In TblReportUsage.Select.OrderBy(Function(rw) rw.UsageDescription)
                strMessage = strMessage & " - " & r.UsageDescription & vbNewLine
            Next
            strMessage = strMessage & vbNewLine & "Please confirm you really want to delete this Report?"
            ret = FENSALIXMessagePresentation.ShowAskQuestion(strMessage, "Confirm Delete Report", Nothing, CallingControl)
        End If
        Return ret
    End Function

#End Region

#Region "Subclass Overridden Methods"

    ''' <summary>
    ''' The standard delete prompt comes first, then the usage warning, so the user may be asked
    ''' twice. The sound and the grid reload happen only after the delete call returns without an
    ''' exception.
    ''' </summary>
    Protected Overrides Sub DeleteSingleRecord(CallingControl As System.Windows.Forms.Control)

        Dim r As FENSALIX_ReportRow = CType(Grid.SelectedRow, FENSALIX_ReportRow)
        Dim tbl = CType(Table, FENSALIX_ReportDataTable)
        Dim MsgOrReports As String = tbl.DataSourceDefinition.DataSourceRow.Caption
        If PromptUserToConfirmDelete(MsgOrReports, 1, True, r.GetRowDescription, CallingControl, {r}) Then
            If GetConformationToDeleteReportReferencedElsewhere(tbl, r, CallingControl) Then
                'Delete
                Try
                    tbl.TableAdapter.DeleteReportData(r.ReportID.GetValueOrDefault, True, r)
                Catch objError As Exception
                    ' Database errors are rethrown as a formatted exception, so the sound and the
                    ' reload are skipped.
                    Throw CCCSQLErrorFormatter.CreateMeaningfulException(objError, tbl, Nothing, Nothing)
                End Try
                FENSALIXSoundPlayer.PlayDeleteSound()
                Grid.ReloadListToShowChangedData()
            End If
        End If
    End Sub

    ''' <summary>
    ''' All deletes run inside one transaction scope. If any delete throws, Complete is never
    ''' reached, and the scope ends without completing, so the earlier deletes in the batch are not
    ''' committed.
    ''' </summary>
    Protected Overrides Sub DeleteMultipleRecords(CallingControl As System.Windows.Forms.Control)

        Dim rows = Grid.SelectedRows
        'Delete
        Dim tbl = CType(Table, FENSALIX_ReportDataTable)
        Dim MsgOrReports As String = Table.DataSourceDefinition.DataSourceRow.Caption
        If PromptUserToConfirmDelete(MsgOrReports, rows.Length, True,
         "", CallingControl, rows) Then

            Dim recordsDeleted As Boolean = False
            Try
                Using scope As New FENSALIXTransactionScope
                    ' Each row gets its own usage confirmation inside the transaction. Declining
                    ' one skips only that row, while the others are still deleted.
                    For Each row As FENSALIX_ReportRow In rows

                        If GetConformationToDeleteReportReferencedElsewhere(tbl, row, CallingControl) Then
                            tbl.TableAdapter.DeleteReportData(row.ReportID.GetValueOrDefault, True, row)
                            recordsDeleted = True
                        End If

                    Next
                    scope.Complete()
                End Using


            Catch objError As Exception
                Throw CCCSQLErrorFormatter.CreateMeaningfulException(objError, tbl, Nothing, Nothing)
            End Try

            ' The sound and the reload run only if at least one row was actually deleted. If the
            ' user declined every usage warning, the grid is left as it was.
            If recordsDeleted Then
                FENSALIXSoundPlayer.PlayDeleteSound()
                Grid.ReloadListToShowChangedData()
            End If
        End If
    End Sub
    Protected Overrides Sub ExecuteCore(ctl As System.Windows.Forms.Control)
        ' The permission check covers the whole selection before the base command chooses single
        ' or multiple deletion, so no delete prompt is shown when any row is blocked.
        If CheckForReportsThatHaveNoEditPermissions(Grid.SelectedRows) Then
            MyBase.ExecuteCore(ctl)
        End If
    End Sub
#End Region
End Class

''' <summary>
''' Command to give access to the Report Options for a report (update list columns, sort orders etc)
''' </summary>
Public Class FENSALIXReportDetailsCommand
    Inherits FENSALIXGridDetailsCommand

#Region "Public Methods"
    Public Sub New()
        MyBase.New()
    End Sub
#End Region

#Region "Subclassed Overridden methods"

    ''' <summary>
    ''' The fixed-report check runs first and shows its own message. The permission check runs only
    ''' for report rows that are not fixed.
    ''' </summary>
    Protected Overrides Sub ExecuteCore(ctl As System.Windows.Forms.Control)
        Dim g = CType(Grid, FENSALIXWinDataGrid)
        If Not IsFixedReport(g) Then
            If Not Grid Is Nothing Then
                Dim reportRow = TryCast(Grid.SelectedRow, FENSALIX_ReportRow)
                If Not reportRow Is Nothing Then
                    If FENSALIX_ReportDataTable.DoesUserHavePermissionToEditReport(reportRow) Then
                        MyBase.ExecuteCore(ctl)
                    Else

                        'show message 

                        'Is the selected report a message or report 
                        Dim strReportOrMessage As String = "report"
                        ' IsMessage and ReportName are read by column name from the selected row
                        ' only to word the refusal message.
                        Dim blnIsMessage As Boolean = CBool(CType(g.SelectedRow, System.Data.DataRow)("IsMessage"))
                        If blnIsMessage Then
                            strReportOrMessage = "message"
                        End If

                        FENSALIXMessagePresentation.ShowMessage("The selected " & strReportOrMessage & " - " & CType(g.SelectedRow, System.Data.DataRow)("ReportName").ToString & " cannot be edited  as you do not have the appropriate permissions.", "No Permissions to edit " & strReportOrMessage, g.FindForm, g)

                    End If

                End If

            End If
        End If
    End Sub
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' In a development environment every report counts as not fixed, so fixed reports can be
    ''' edited there. Elsewhere it returns True and tells the user when the selected row's IsFixed
    ''' column is true. The message is anchored to the grid's delete button.
    ''' </summary>
    Private Function IsFixedReport(grd As FENSALIXWinDataGrid) As Boolean
        If FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment() Then
            Return False
        Else
            If Not grd.SelectedRow Is Nothing Then
                Dim blnIsFixedReport As Boolean = CBool(CType(grd.SelectedRow, System.Data.DataRow)("IsFixed"))
                If blnIsFixedReport Then
                    'Is the selected report a message or report 
                    Dim strReportOrMessage As String = "report"
                    Dim blnIsMessage As Boolean = CBool(CType(grd.SelectedRow, System.Data.DataRow)("IsMessage"))
                    If blnIsMessage Then
                        strReportOrMessage = "message"
                    End If

                    FENSALIXMessagePresentation.ShowMessage("The selected " & strReportOrMessage & " - " & CType(grd.SelectedRow, System.Data.DataRow)("ReportName").ToString & " is a fixed " & strReportOrMessage & " and cannot be edited or deleted.", "Fixed " & strReportOrMessage, grd.FindForm, grd.DeleteButton)
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        End If
    End Function

#End Region

End Class

''' <summary>
''' Opens the feature usage list for the single selected report or message. The command is shown
''' only when feature usage logging is enabled.
''' </summary>
Public Class FENSALIXReportFeatureUsageCommand
    Inherits CCCbaseReportGridCommand
    Public Sub New()
        SetProperties("Feature Usage...", "Show feature usage logging information for the selected Report/Message", BrivaBexResourcesLibrary.InfoSmall, {Keys.F Or Keys.Control Or Keys.Alt})
    End Sub

    Protected Overrides Sub ExecuteCore(ctl As Control)
        If Grid.SelectedRow Is Nothing Then
            ' Guards against an empty selection, because the next line reads columns from the
            ' selected row.
            Throw New FENSALIXBusinessException("No record is selected to view the feature usage logging information", Nothing)
        End If
        ' The IsMessage column decides whether the usage list is filtered as message or as report
        ' usage.
        Dim usageForm As New FENSALIXFeatureUsageListForm(CType(Grid.SelectedRow, DataRow)("ReportName").ToString, GetFeatureUsageType(CBool(CType(Grid.SelectedRow, DataRow)("IsMessage"))))
        OpenChildForm(usageForm)
    End Sub

    Public Overrides Function GetIsEnabled() As Boolean
        Dim BaseEnabled As Boolean = MyBase.GetIsEnabled()
        If Me.IsVisible Then
            BaseEnabled = BaseEnabled AndAlso Grid.IsSingleRecordSelected AndAlso Not Grid.AreMultipleRecordsSelected
        End If
        Return BaseEnabled
    End Function

    Public Overrides Function GetIsVisible() As Boolean
        ' Visibility also gates GetIsEnabled, because that method narrows enabling only while the
        ' command is visible.
        Return MyBase.GetIsVisible() AndAlso FENSALIXFeatures.EnableFeatureUsageLogging
    End Function

    Private Function GetFeatureUsageType(IsMessage As Boolean) As FeatureUsageType
        If IsMessage Then
            Return FeatureUsageType.Message
        Else
            Return FeatureUsageType.Report
        End If
    End Function

End Class
