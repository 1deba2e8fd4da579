' Adds a grid command that imports one or more exported report or message definition XML files
' chosen in an open-file dialog. ExecuteCore runs ImportReportDefinition and then reloads the
' grid. For each file, ImportReportDefinition reads the dataset and, for email messages, calls
' ImportAttachedResources to bring in attached files from the export's side directory. It then
' calls SaveReportDefinitionFile, with all of this inside one transaction scope per file.
' SaveReportDefinitionFile settles name clashes by asking the user through BuildImportOptions and
' BuildImportOptionMessage, and keeps the answer in m_strImportAction so that a "Replace All"
' choice is reused for later files in the same batch. Broken rules from every file go into one
' list, which becomes a success, warning or error message once the loop ends.
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCImportReportCommand
    Inherits CCCbaseGridCommand

    ''' <summary>
    ''' Supplies the default description; the other constructor does the actual setup.
    ''' </summary>
    Public Sub New()

        Me.New("Import a Report Definition")
    End Sub

    Public Sub New(ByVal CommandDescription As String)

        MyBase.New()
        MyBase.SetProperties("Import...", CommandDescription, BrivaBexResourcesLibrary.Import, New Keys() {Keys.Control Or Keys.I Or Keys.Alt})

    End Sub

    ''' <summary>
    ''' The grid reload runs inside the same CCCExecutionContext, before it is disposed. If
    ''' ImportReportDefinition throws (it rethrows IOException), the reload is skipped.
    ''' </summary>
    Protected Overrides Sub ExecuteCore(ByVal ctl As Control)

        Using securityContext As CCCExecutionContext = New CCCExecutionContext("Importcccrpt")
            ImportReportDefinition(ctl)
            Grid.ReloadListToShowChangedData()
        End Using
    End Sub

    ''' <summary>
    ''' Re-creates files attached to an email message from the copies saved beside the export,
    ''' keeping each file's FileID so the attachment rows still point at it. Attachments whose file
    ''' exists neither in the database nor in the export directory are deleted from dstReport, and a
    ''' single warning-level broken rule reports that. The caller runs it inside its transaction
    ''' scope before saving the report, so these file rows commit or roll back with the report.
    ''' </summary>
    Private Function ImportAttachedResources(ByVal strImportFilePath As String, dstReport As CCCReportImportExportDataSet) As CCCBrokenRulesList

        Dim brokenRulesresult As New CCCBrokenRulesList
        CCCCheck.CheckNotNothing(dstReport, "dstReport")
        ' IsMessage and IsEmail are nullable, so this passes only when both are True; the caller
        ' checks the same flags before calling.
        CCCCheck.CheckCondition(dstReport.Report(0).IsMessage AndAlso dstReport.Report(0).IsEmail, "Can only Import Embedded Resources for email messages")

        'Save the Files associated with this message (if any)
        Dim fileTable As CCC_FileDataTable = CCCObjectFactory.CreateObject(Of CCC_FileDataTable)(Me)

        'Iterate through all of the files in the sub directory and import any that need importing
        Dim strExportedAttachedEntityFilePath As String = CCC_FileDataTable.GetExportedAttachedEntityFilePath(strImportFilePath)

        Dim bFileImportFailures As Boolean = False
        If IO.Directory.Exists(strExportedAttachedEntityFilePath) Then
            ' Select() returns an array of rows, so deleting an attachment inside the loop does
            ' not disturb the iteration.
            For Each attachment As CCC_Report_MessageAttachmentRow In dstReport.MessageAttachments.Select()
                If attachment.FileID IsNot Nothing Then
                    ' A file already present with this ID is reused as is, and nothing is imported
                    ' for it.
                    Dim file As CCC_FileRow = CCC_FileDataTable.FindFileByFileID(attachment.FileID)

                    If file Is Nothing Then
                        ' Looks up the exported copy by FileID inside the export directory; an
                        ' empty result means no copy was found.
                        Dim strFileToImportPath As String = CCC_FileDataTable.FindFilePathFromFileID(strExportedAttachedEntityFilePath, attachment.FileID)

                        If (Len(strFileToImportPath) > 0 AndAlso IO.File.Exists(strFileToImportPath)) Then
                            'Extract the original file name from the name of the file to import
                            Dim strOriginalFileName As String = CCC_FileDataTable.TryToExtractOriginalFileNameFromImportedEmbeddedFile(strFileToImportPath, attachment.FileID)
                            If Len(strOriginalFileName) > 0 Then
                                'Save a new file from the file that was just exported
                                Dim fileToImport As CCC_FileRow = fileTable.NewRow(strFileToImportPath, False, FileStorageType.Database)
                                fileToImport.OriginalFileName = strOriginalFileName

                                'Import the file with the same File ID as was used in the original report definition
                                'or else the File/Attachment link will be broken
                                fileToImport.FileID = attachment.FileID.Value

                                'Add that file to our table of new files
                                fileTable.Rows.Add(fileToImport)
                            Else
                                'Can't import this file, because the original file name was not in the exported file name. 
                                'This file will not be correctly attached
                                attachment.Delete()
                                bFileImportFailures = True
                            End If
                        Else
                            'Can't find the attachment. The attachment will not be imported
                            attachment.Delete()
                            bFileImportFailures = True
                        End If
                    End If
                End If
            Next
        Else
            'No attachments on the message to import
            If dstReport.MessageAttachments.Count > 0 Then
                ' Without the export directory, each attachment is kept only if a file with its
                ' FileID is already in the database.
                For Each attachment As CCC_Report_MessageAttachmentRow In dstReport.MessageAttachments.Select()
                    Dim existingFile As CCC_FileRow = CCC_FileDataTable.FindFileByFileID(attachment.FileID)

                    If existingFile Is Nothing Then
                        'Can't find the attachment. Then Message will not import with attachments
                        bFileImportFailures = True
                        attachment.Delete()
                    End If
                Next
            End If
        End If

        ' One warning covers every dropped attachment. Warnings alone do not stop the import; the
        ' caller shows them in a warning message instead of throwing.
        If (bFileImportFailures) Then
            brokenRulesresult.Add("One or more of the files associated with this message or report could not be imported because they were not found. " &
                    "These files have been removed from the report or message", EnforcementLevel.WarningEnforcement)
        End If

        ' Runs even when no rows were added. Because it is inside the caller's transaction, a
        ' report save that returns no ID leaves the scope incomplete, and these files are rolled
        ' back too.
        fileTable.TableAdapter.Save(fileTable)
        Return brokenRulesresult

    End Function

    ''' <summary>
    ''' Shows a multi-select open dialog and imports each chosen file in turn. Each file gets its
    ''' own transaction scope, so files imported before a failure stay imported. If
    ''' SaveReportDefinitionFile returns no ID, that file's scope is rolled back and the method
    ''' returns at once. This happens on cancel, on a fixed report or on missing permission, and it
    ''' skips the remaining files, the action check and the summary message.
    ''' </summary>
    Protected Overridable Sub ImportReportDefinition(ByVal ctl As Control)

        Dim ctlImportDialog As OpenFileDialog = New OpenFileDialog()

        '************************************************************
        'Set up properties of the standard cccrpt import dialog window
        '************************************************************

        ctlImportDialog.AddExtension = True
        'This line tells the dialog box what extension to add if a file name is entered but there is no extension
        ctlImportDialog.DefaultExt = "xml"
        ' The text before the bar is the label and the part after it is the pattern, so only files
        ' ending in .cccrpt.xml are listed.
        Dim strImportFilter As String = GetReportOrMessageText() & " Definition (*.cccrpt.xml)|*.cccrpt.xml"
        ctlImportDialog.Filter = strImportFilter
        ctlImportDialog.Title = "Import " & GetReportOrMessageText() & " Definition..."
        ctlImportDialog.Multiselect = True

        'Reset the ImportAction. This will make the system ask the user if it needs to decide.
        m_strImportAction = ""

        ' brokenRules gathers rules from every file so one message can summarise the whole batch.
        Dim arrImportedIDs As List(Of Guid) = New List(Of Guid)
        Dim brokenRules As CCCBrokenRulesList = New CCCBrokenRulesList

        'Show the dialog box, and import the file if necessary.
        If ctlImportDialog.ShowDialog() = DialogResult.OK Then

            Dim strImportFile As String = ""

            Try
                ' Stored in a field because SaveReportDefinitionFile reads it to decide whether to
                ' offer "Replace All". For example, selecting 3 files makes it 3 and adds that
                ' option to the clash prompt.
                m_TotalNumberFilesToImport = ctlImportDialog.FileNames.Length

                'To support multiple files chosen at once, use ctlImportDialog.FileNames, not ctlImportDialog.FileName
                'Use a For Each loop to loop thru the file names.
                For Each importfilename In ctlImportDialog.FileNames
                    strImportFile = importfilename

                    Dim ReportDefinition As CCCReportImportExportDataSet = CCCObjectFactory.CreateObject(Of CCCReportImportExportDataSet)(Me)
                    ' The compatibility setup runs before ReadXml and the fix-up after it, so the
                    ' fix-up works on the rows just read from the file.
                    ReportDefinition.AddFieldsForBackwardsCompatibility(False)
                    ReportDefinition.ReadXml(strImportFile)

                    ReportDefinition.FixReportDefinitionForBackwardsCompatibility(Nothing)

                    Dim tReportID As Guid?

                    ' One scope per file. The attached files and the report definition are saved
                    ' inside it, and Complete is only reached when both saves return without an
                    ' exception and the report definition was actually saved.
                    Using TransactionScope As New CCCTransactionScope

                        ' Only a row with both nullable flags set to True is treated as an email
                        ' message whose attached files must be imported.
                        If ReportDefinition.Report(0).IsMessage IsNot Nothing AndAlso ReportDefinition.Report(0).IsMessage Then
                            If ReportDefinition.Report(0).IsEmail IsNot Nothing AndAlso ReportDefinition.Report(0).IsEmail Then
                                Dim brokenRulesMessageResult As CCCBrokenRulesList = ImportAttachedResources(strImportFile, ReportDefinition)
                                brokenRules.AddRange(brokenRulesMessageResult)
                            End If
                        End If

                        ' Returns Nothing when the user cancels or the import is refused. The
                        ' rules list is passed on, but SaveReportDefinitionFile only checks that
                        ' it is not Nothing.
                        tReportID = SaveReportDefinitionFile(ReportDefinition, ctl, brokenRules)

                        If tReportID.HasValue Then
                            TransactionScope.Complete()
                        End If

                    End Using

                    ' The scope has already been disposed by this point, so a missing ID means
                    ' this file's work was rolled back while earlier files stay committed.
                    If Not tReportID.HasValue Then
                        Exit Sub
                    Else
                        arrImportedIDs.Add(tReportID)
                    End If

                    ' Selects the imported row in the grid by the ReportID it was saved with,
                    ' which may be a fresh ID from AssignNewReportIDToReport.
                    CCCJanusGridExLibrary.FindRow(DirectCast(Grid, CCCWinDataGrid).DataGrid, "ReportID", ReportDefinition.Report(0).ReportID)
                Next

                'Ensure that the object actions for the report are present if any report
                'was inserted as a result
                Dim action As CCC_Permission_ObjectActionDataTable = CCCObjectFactory.CreateObject(Of CCC_Permission_ObjectActionDataTable)(Me)
                ' Runs once for the whole batch, after every file has been saved.
                action.TableAdapter.EnsureReportActionsArePresent()

                ' Three outcomes are possible. Warnings only give a fading warning that lists
                ' them. Any error-level rule throws a CCCBusinessException, which the Catch below
                ' turns into an import error message. No rules at all give a plain success
                ' message.
                If (Not CCCBrokenRulesList.GetRulesAreAllValid(brokenRules)) AndAlso CCCBrokenRulesList.GetRulesAreAllValidAllowWarnings(brokenRules) Then
                    CCCMessagePresentation.ShowMessage(ctlImportDialog.FileNames.Length & " " & GetReportOrMessageText() & "(s) successfully imported. However " &
                                                    "at least one warning was produced; " & vbCrLf & brokenRules.GetBrokenRulesText,
                                    "Successfully Imported with Warnings", ctl.FindForm(), ctl, MessageIconType.WarningMessage, MessageType.FadingMessage)
                Else
                    If Not CCCBrokenRulesList.GetRulesAreAllValid(brokenRules) Then
                        Throw New CCCBusinessException(brokenRules.GetBrokenRulesText)
                    Else
                        CCCMessagePresentation.ShowMessage(ctlImportDialog.FileNames.Length & " " & GetReportOrMessageText() & "(s) successfully imported." _
                                , "Successfully Imported", ctl.FindForm(), ctl, MessageIconType.InfoMessage, MessageType.FadingMessage)
                    End If
                End If

            Catch ioException As System.IO.IOException
                ' An IOException propagates to ExecuteCore instead of being shown here, so the
                ' grid reload there is skipped.
                Throw
            Catch EX As Exception
                Dim strMoreDetail As String = ""

                ' ImportAction still holds the last clash choice, so a failure during Replace gets
                ' the extra reason. strImportFile names the file being processed when the error
                ' occurred.
                Select Case ImportAction
                    Case "Replace", "Replace All"
                        strMoreDetail = " because the existing " & GetReportOrMessageText() & " could not be replaced/deleted"
                    Case Else
                        strMoreDetail = ""
                End Select
                CCCMessagePresentation.ShowMessage(String.Format("The {0} '{1}' could not be imported{2}:" & vbCrLf & vbCrLf & "{3}",
                    GetReportOrMessageText(), strImportFile, strMoreDetail, EX.Message), "Import Error", ctl.FindForm(), ctl, MessageIconType.ErrorMessage)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Holds the user's answer to the name-clash prompt. ImportReportDefinition resets it to empty
    ''' for each import, SaveReportDefinitionFile sets it and the error handler reads it. Only a
    ''' value ending in "All" carries over to the next file without asking again.
    ''' </summary>
    Private m_strImportAction As String = ""
    Private ReadOnly Property ImportAction() As String
        Get
            Return m_strImportAction
        End Get
    End Property

    ''' <summary>
    ''' The number of files chosen in the current dialog; a value greater than 1 makes the prompt
    ''' offer "Replace All".
    ''' </summary>
    Private m_TotalNumberFilesToImport As Integer = 0
    Private ReadOnly Property TotalNumberFilesToImport() As Integer
        Get
            Return m_TotalNumberFilesToImport
        End Get
    End Property


    ''' <summary>
    ''' Prepares one definition and saves it, returning its ReportID, or Nothing when this file must
    ''' not be imported. A report found by name leads to Replace, New or Cancel. Otherwise, a report
    ''' that already uses the same ID makes the import take a fresh ID. Any exception, including one
    ''' from the save, is rethrown through CCCSQLErrorFormatter.
    ''' </summary>
    Public Overridable Function SaveReportDefinitionFile(ReportDefinition As CCCReportImportExportDataSet, ctl As Control, rules As CCCBrokenRulesList) As Guid?

        CCCCheck.CheckNotNothing(rules, "rules")

        Try
            Dim Options As CCCButtonOption = Nothing

            ReportDefinition.EnsureRequiredFieldsAreFilledIn()

            'Convert multi-part message format to single-part for import
            With ReportDefinition.Report(0)
                ' Only email definitions are changed here: an HTML format becomes plain text
                ' before the save.
                If .IsEmail Then
                    If .EmailFormatID = TextFormat.HTML Then .EmailFormatID = TextFormat.PlainTextFile
                End If
            End With

            ' Name clashes are checked first; the ID check in the Else branch runs only when no
            ' report has this name.
            Dim dstExistingReport As CCCReportDataSet = CCCMetaData.FindReport(ReportDefinition.Report(0).ReportName, Nothing)
            If dstExistingReport IsNot Nothing Then
                ' Outside the development environment, a fixed report with the same name blocks
                ' the import before the user is asked anything, and Nothing is returned.
                If Not CCCEnvironmentLibrary.IsDevelopmentEnvironment Then
                    If dstExistingReport.Report(0).IsFixed.GetValueOrDefault Then
                        CCCMessagePresentation.ShowMessage(String.Format("Cannot import the {0} with the name ""{1}"". A fixed {0} " _
                            & "with the same name already exists.", GetReportOrMessageText, ReportDefinition.Report(0).ReportName),
                            String.Format("Cannot Import {0} Definition", GetReportOrMessageText), ctl.FindForm(), ctl)
                        Return Nothing
                    End If
                End If

                ' This is the existing report's ID, not the imported one. Replace deletes by this
                ' ID, and the imported definition then saves under its own ReportID.
                Dim tImportedReportID As Guid = dstExistingReport.Report(0).ReportID
                Dim strImportOptionMessage = BuildImportOptionMessage(ReportDefinition.Report(0).ReportName,
                                                        (TotalNumberFilesToImport > 1))
                ' Prompts again unless the previous answer was "Replace All", because "Replace",
                ' "New" and "Cancel" apply to one file only. The chosen button's Caption becomes
                ' the action, so the captions in BuildImportOptions must match the cases below.
                If Len(m_strImportAction) = 0 OrElse Not m_strImportAction.EndsWith("All") Then
                    Options = BuildImportOptions(strImportOptionMessage, ctl, (TotalNumberFilesToImport > 1))
                    m_strImportAction = Options.Caption
                End If

                Select Case m_strImportAction
                    Case "Replace", "Replace All"
                        'Find the report to be replaced
                        If CCC_ReportDataTable.DoesUserHavePermissionToEditReport(dstExistingReport.Report(0)) Then

                            '    Get rid of the existing report
                            ReportDefinition.Report.TableAdapter.DeleteReportData(tImportedReportID, True, Nothing)
                        Else
                            ' Without edit permission on the existing report, nothing is deleted
                            ' and Nothing is returned, so the caller rolls back this file and
                            ' stops the batch.
                            CCCMessagePresentation.ShowMessage(String.Format("The report '{0}' could " _
                                & "not be overwritten as you do not have edit permissions for the report being overwritten",
                                                                          ReportDefinition.ReportRow.ReportName),
                                String.Format("Cannot Import {0} Definition", GetReportOrMessageText), ctl.FindForm(), ctl)
                            Return Nothing
                        End If
                    ' Keeps the existing report and saves the import beside it, under a new name
                    ' and a new ID.
                    Case "New"
                        'Add text to signify that it was imported
                        Dim strNewReportName As String = ReportDefinition.Report(0).ReportName
                        Dim strDateAdded As String = CCCDateTimeLibrary.Today
                        ' Slashes in the date text become dashes before the date goes into the
                        ' name.
                        strDateAdded = strDateAdded.Replace("/", "-")
                        Dim strName = strNewReportName & " (Imported " & strDateAdded & ")"

                        ' The base name is shortened so the suffix always fits. For example, with
                        ' a MaxLength of 50 and a suffix of 22 characters, a 40-character name
                        ' gives 62. The name is cut to its first 28 characters and the suffix
                        ' appended, giving exactly 50.
                        If Len(strName) > ReportDefinition.Report.ReportNameColumn.MaxLength Then
                            Dim intStrLenLastPart As Integer = Len(" (Imported " & strDateAdded & ")")
                            strNewReportName = strNewReportName.Substring(0, ReportDefinition.Report.ReportNameColumn.MaxLength - intStrLenLastPart)
                            strName = strNewReportName & " (Imported " & strDateAdded & ")"
                        End If

                        ReportDefinition.Report(0).ReportName = strName
                        ' A fresh ID means the copy does not reuse the ID carried in the file,
                        ' which may be the existing report's.
                        AssignNewReportIDToReport(ReportDefinition)
                    Case "Cancel"
                        Return Nothing
                End Select
            Else
                Dim tImportedReportID As Guid? = ReportDefinition.Report(0).ReportID

                ' This is reached only when no report has this name, so a match here means a
                ' differently named report already uses this ID.
                If CCCMetaData.FindReport(tImportedReportID.GetValueOrDefault()) IsNot Nothing Then
                    'Create new GUIDs for the report. This is to avoid clashes. 
                    'This step is necessary if the entity is being exported from one system and re-imported into the same system
                    AssignNewReportIDToReport(ReportDefinition)
                End If
            End If

            ' Runs inside the caller's transaction scope, so it commits only if the caller reaches
            ' Complete.
            ReportDefinition.Save(True)

            ' ReportID is read after the save, so it reflects any new ID assigned above.
            Dim k As Guid? = ReportDefinition.Report(0).ReportID
            Return k.Value

        Catch EX As System.Exception
            ' ImportReportDefinition's Catch shows the message of the exception built here from
            ' the Report table.
            Throw CCCSQLErrorFormatter.CreateMeaningfulException(EX, ReportDefinition.Report, Nothing, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Grants a permission group the Open and Edit actions of one report or message. It loads the
    ''' report by ID with report permissions ignored, and finds exactly two matching object actions
    ''' by the report's name and type. It then saves two new group-action rows, one for each action.
    ''' </summary>
    Private Sub AddReportToGroup(ReportID As Guid, GroupID As Guid)
        Dim dtReport As CCC_ReportDataTable = CCCObjectFactory.CreateObject(Of CCC_ReportDataTable)(Me)
        Dim dstReport As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(dtReport)
        dstReport.Columns.EnsureColumnsAreSelected(False, False, New DataColumn() {dtReport.ReportNameColumn, dtReport.IsMessageColumn})
        dstReport.Filters.SetColumnFilter(dtReport.ReportIDColumn, ReportID, FilterOperator.OperatorEquals)
        Try
            ' The local cache for each table is cleared before every load or save. Failures while
            ' clearing are ignored and the operation continues.
            CCCDataCache.RemoveLocalCacheForDataSource(dtReport)
        Catch ex As Exception
            'Do nothing
        End Try
        dtReport.IgnoreReportPermissionsWhenLoading = True
        dtReport.TableAdapter.Load(dtReport, dstReport)
        ' Exactly one report must match the ID, or CheckCondition fails with ReportID filled into
        ' the message.
        CCCCheck.CheckCondition(dtReport.Count = 1, GetReportOrMessageText() & " with id '{0}' not found", ReportID)

        Dim dtPermissionObjectAction As CCC_Permission_ObjectActionDataTable = CCCObjectFactory.CreateObject(Of CCC_Permission_ObjectActionDataTable)(Me)
        Dim dstPermissionObjectAction As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(dtPermissionObjectAction)
        dstPermissionObjectAction.Columns.EnsureColumnIsSelected(False, False, dtPermissionObjectAction.PermissionObjectActionIDColumn)
        dstPermissionObjectAction.Filters.SetColumnFilter(dtPermissionObjectAction.ObjectNameColumn, dtReport(0).ReportName, FilterOperator.OperatorEquals)
        ' The object type filter is "Message" when IsMessage is True and "Report" otherwise,
        ' including when IsMessage is Nothing.
        If dtReport(0).IsMessage IsNot Nothing AndAlso dtReport(0).IsMessage Then
            dstPermissionObjectAction.Filters.SetColumnFilter(dtPermissionObjectAction.ObjectTypeColumn, "Message", FilterOperator.OperatorEquals)
        Else
            dstPermissionObjectAction.Filters.SetColumnFilter(dtPermissionObjectAction.ObjectTypeColumn, "Report", FilterOperator.OperatorEquals)
        End If
        ' OperatorInList takes a quoted, comma-separated list, so either action name matches.
        dstPermissionObjectAction.Filters.SetColumnFilter(dtPermissionObjectAction.ActionNameColumn, "'Open','Edit'", FilterOperator.OperatorInList)

        Try
            CCCDataCache.RemoveLocalCacheForDataSource(dtPermissionObjectAction)
        Catch ex As Exception
            'Do nothing
        End Try

        dtPermissionObjectAction.TableAdapter.Load(dtPermissionObjectAction, dstPermissionObjectAction)
        ' Exactly two rows must be found. They are then used by index 0 and 1, so both actions get
        ' a group row whichever order they load in.
        CCCCheck.CheckCondition(dtPermissionObjectAction.Count = 2, "Could not find Permission Object Action for " & GetReportOrMessageText() & " '{0}'", CType(dtReport(0), CCC_ReportRow).ReportName)

        Dim dtPermissionGroup_ObjectAction As CCC_Permission_GroupObjectActionDataTable = CCCObjectFactory.CreateObject(Of CCC_Permission_GroupObjectActionDataTable)(Me)

        Dim rowPermissionGroup_ObjectAction As CCC_Permission_GroupObjectActionRow = dtPermissionGroup_ObjectAction.NewRow
        rowPermissionGroup_ObjectAction.PermissionGroupObjectActionID = System.Guid.NewGuid()
        rowPermissionGroup_ObjectAction.PermissionObjectActionID = dtPermissionObjectAction(0).PermissionObjectActionID.Value
        rowPermissionGroup_ObjectAction.PermissionGroupID = GroupID
        dtPermissionGroup_ObjectAction.AddRow(rowPermissionGroup_ObjectAction)

        rowPermissionGroup_ObjectAction = dtPermissionGroup_ObjectAction.NewRow
        rowPermissionGroup_ObjectAction.PermissionGroupObjectActionID = System.Guid.NewGuid()
        rowPermissionGroup_ObjectAction.PermissionObjectActionID = dtPermissionObjectAction(1).PermissionObjectActionID.Value
        rowPermissionGroup_ObjectAction.PermissionGroupID = GroupID
        dtPermissionGroup_ObjectAction.AddRow(rowPermissionGroup_ObjectAction)
        Try
            CCCDataCache.RemoveLocalCacheForDataSource(dtPermissionGroup_ObjectAction)
        Catch ex As Exception
            'Do nothing
        End Try

        dtPermissionGroup_ObjectAction.TableAdapter.Save(dtPermissionGroup_ObjectAction)
    End Sub

    ''' <summary>
    ''' Gives the report a new GUID and rewrites ReportID on view rows that have one and on every
    ''' column row, so those child rows keep pointing at the report.
    ''' </summary>
    Protected Sub AssignNewReportIDToReport(dstReportToUpdate As CCCReportImportExportDataSet)
        'Create a new ReportID for the report and all of it's related rows
        Dim NewReportID As Guid = Guid.NewGuid

        With dstReportToUpdate
            .Report(0).ReportID = NewReportID
        End With

        For Each r As CCC_DataViewRow In dstReportToUpdate.Views.Rows
            ' View rows without a ReportID are left unchanged.
            If r.ReportID IsNot Nothing Then
                r.ReportID = NewReportID
            End If
        Next
        For Each r As CCC_Report_ColumnRow In dstReportToUpdate.Columns.Rows
            r.ReportID = NewReportID
        Next
    End Sub

    ''' <summary>
    ''' This noun appears in every dialog title, filter label and message of this command; a derived
    ''' command can override it to change that wording.
    ''' </summary>
    Protected Overridable Function GetReportOrMessageText() As String
        Return "Report"
    End Function

    ''' <summary>
    ''' Asks how to handle a name clash and returns the chosen button. The dialog takes five option
    ''' slots and unused slots get Nothing. A single-file import therefore shows Replace, New and
    ''' Cancel, and a batch adds Replace All as the second button.
    ''' </summary>
    Private Function BuildImportOptions(strMessage As String, ctl As Control, ShowReplaceAllOption As Boolean) As CCCButtonOption

        Dim Options As CCCButtonOption = Nothing

        If (ShowReplaceAllOption) Then
            Options = CCCMessagePresentation.ShowAskCustomQuestion(strMessage, GetReportOrMessageText() & " Exists", ctl.FindForm(), ctl,
            New CCCButtonOption("Replace", "Replace the " & GetReportOrMessageText()),
            New CCCButtonOption("Replace All", "For all duplicates, Replace the " & GetReportOrMessageText()),
            New CCCButtonOption("New", "Import as a new " & GetReportOrMessageText() & " with text 'imported' added to the name"),
            New CCCButtonOption("Cancel", "Abort the import process"),
            Nothing)
        Else
            Options = CCCMessagePresentation.ShowAskCustomQuestion(strMessage, GetReportOrMessageText() & " Exists", ctl.FindForm(), ctl,
            New CCCButtonOption("Replace", "Replace the " & GetReportOrMessageText()),
            New CCCButtonOption("New", "Import as a new " & GetReportOrMessageText() & " with text 'imported' added to the name"),
            New CCCButtonOption("Cancel", "Abort the import process"),
            Nothing, Nothing)
        End If
        Return Options
    End Function

    ''' <summary>
    ''' Builds the prompt text listing the same choices BuildImportOptions shows. For a single file
    ''' named Sales, the prompt reads 'A Report with the name "Sales" already exists.', a blank line
    ''' and 'Please select an option:'. One line each follows for Replace, New and Cancel, and a
    ''' batch inserts a Replace All line after Replace.
    ''' </summary>
    Private Function BuildImportOptionMessage(strReportName As String, ShouldShowReplaceAll As Boolean) As String

        Dim strReplace = String.Format(" - Replace: Replace the existing {0} (Delete the existing {0})",
                                       GetReportOrMessageText)
        If ShouldShowReplaceAll Then
            strReplace = String.Format("{0}{1} - Replace All: Replace all duplicates {2}  (Delete the existing {2})",
                                       strReplace, vbCrLf, GetReportOrMessageText)
        End If

        Dim strNew = String.Format("{0} - New: Import the {1} as a New {1}", vbCrLf, GetReportOrMessageText)
        Dim strCancel = String.Format("{0} - Cancel: Abort the import process", vbCrLf)

        Dim strImportOptionMessage As String = String.Format("A {0} with the name ""{1}"" already exists.{2}{2}Please select an option:{2}",
                                                             GetReportOrMessageText, strReportName, vbCrLf)
        strImportOptionMessage = String.Format("{0}{1}{2}{3}", strImportOptionMessage, strReplace, strNew, strCancel)

        Return strImportOptionMessage
    End Function
End Class
