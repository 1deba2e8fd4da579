' Imports one or more Data View Definition XML files into the database from a grid command, asking
' the user what to do when a view with the same name already exists. ImportDataViewDefinition
' reads each chosen file and saves it through SaveDataViewDefinitionFile inside its own
' transaction scope. When a duplicate is found, BuildImportOptionMessage and BuildImportOptions
' ask the user to replace it, import it as a renamed copy, or cancel.
' AssignNewDataViewIDToDataView gives a copy fresh keys and repoints its child rows. The chosen
' action is kept in a field across files, so a "Replace All" answer covers every later duplicate
' in the same import.
Imports System.IO
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class FENSALIXImportDataViewCommand
    Inherits CCCbaseGridCommand

    ''' <summary>
    ''' Caption of the last button the user chose ("Replace", "Replace All", "New" or "Cancel"). It
    ''' is cleared at the start of each import and reused for the following files; while it ends
    ''' with "All", no further prompt is shown.
    ''' </summary>
    Private m_strImportAction As String = ""
    ''' <summary>
    ''' Number of files picked in the dialog. When it is greater than 1, the duplicate prompt adds
    ''' the "Replace All" choice.
    ''' </summary>
    Private m_TotalNumberFilesToImport As Integer = 0

    Public Sub New()
        Me.New("Import a Data View Definition")
    End Sub

    Public Sub New(ByVal CommandDescription As String)
        MyBase.SetProperties("Import...", CommandDescription, BrivaBexResourcesLibrary.Import, New Keys() {Keys.I Or Keys.Control Or Keys.Alt})
    End Sub


    ''' <summary>
    ''' The grid reloads only if the import returns normally. An IOException that is rethrown while
    ''' reading a file leaves this method before the reload runs.
    ''' </summary>
    Protected Overrides Sub ExecuteCore(ctl As System.Windows.Forms.Control)
        Using context As New FENSALIXExecutionContext("Importcccviw")

            ImportDataViewDefinition(ctl)
            Me.Grid.ReloadListToShowChangedData()
        End Using
    End Sub


    ''' <summary>
    ''' Import a Data View Definition file into this database.
    ''' </summary>
    ''' <remarks>If ctl does not have a parent form, raises an exception.</remarks>
    Protected Overridable Sub ImportDataViewDefinition(ctl As Control)
        Dim fileData As New OpenFileDialog
        fileData.AddExtension = True
        fileData.DefaultExt = "xml"
        fileData.Filter = "Data View Definition (*.cccviw.xml)|*.cccviw.xml"
        fileData.Title = "Import Data View Definition..."
        fileData.Multiselect = True
        ' Resets the remembered choice so that a "Replace All" from an earlier import does not
        ' carry over silently.
        Me.m_strImportAction = ""
        Dim importRules As New FENSALIXBrokenRulesList

        ' If the dialog is cancelled, nothing is read or shown.
        If fileData.ShowDialog() = DialogResult.OK Then
            ' Declared outside the loop so the Catch block can report the file that was being
            ' processed when the failure happened.
            Dim strFileName As String = ""
            Try

                Me.m_TotalNumberFilesToImport = fileData.FileNames.Length
                For Each strFileName In fileData.FileNames
                    Dim DataViewDefinition As FENSALIXDataViewImportExportDataSet = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataViewImportExportDataSet)(Me)

                    DataViewDefinition.ReadXml(strFileName)

                    Dim dblNewDataViewID As Guid?

                    ' Each file gets its own transaction scope. An exception thrown by the save
                    ' skips Complete, so that file's delete and insert are not committed together.
                    ' Complete is still called when the save returns Nothing.
                    Using ts As New FENSALIXTransactionScope
                        dblNewDataViewID = SaveDataViewDefinitionFile(DataViewDefinition, ctl, importRules)
                        ts.Complete()
                    End Using

                    ' A missing ID means the user chose Cancel or a fixed view blocked the import.
                    ' The method then returns at once, so the remaining files are not imported and
                    ' no summary message appears.
                    If dblNewDataViewID.HasValue = False Then
                        Return
                    End If

                    ' Selects the imported row in the grid. The ID is read after the save, so it
                    ' is the fresh key if the view was imported as a copy.
                    FENSALIXJanusGridExLibrary.FindRow(CType(Me.Grid, FENSALIXWinDataGrid).DataGrid, "DataViewID",
                                               DataViewDefinition.GetMainDataViewRow.DataViewID.GetValueOrDefault)
                Next


                ' Warnings only: the import still counts as a success and the warning text is
                ' shown in a fading message. The reported count is every selected file, not only
                ' those that were saved.
                If FENSALIXBrokenRulesList.GetRulesAreAllValid(importRules) = False AndAlso
                   FENSALIXBrokenRulesList.GetRulesAreAllValidAllowWarnings(importRules) = True Then
                    FENSALIXMessagePresentation.ShowMessage(fileData.FileNames.Length & " Data View(s) successfully imported. However at least one warning was produced; " & vbNewLine & importRules.GetBrokenRulesText, "Successfully Imported with Warnings", ctl.FindForm, ctl, MessageIconType.WarningMessage, MessageType.FadingMessage)
                Else
                    If FENSALIXBrokenRulesList.GetRulesAreAllValid(importRules) = False Then
                        ' This exception is raised inside the Try, so the general Catch below
                        ' catches it and shows it as an import error for the last file name.
                        Throw New FENSALIXBusinessException(importRules.GetBrokenRulesText)
                    End If

                    FENSALIXMessagePresentation.ShowMessage(fileData.FileNames.Length & " Data View(s) successfully imported.", "Successfully Imported", ctl.FindForm, ctl, MessageIconType.InfoMessage, MessageType.FadingMessage)
                End If
            Catch IO As IOException

                ' File-system errors are rethrown rather than shown, so they leave ExecuteCore
                ' without the grid being reloaded.
                Throw
            Catch ex As Exception
                Dim strAddition As String = ""
                ' When the last chosen action was a replace, the message says the existing view
                ' could not be removed. This helps because the delete runs before the save.
                Select Case Me.ImportAction
                    Case "Replace", "Replace All"
                        strAddition = " because the existing Data View could not be replaced/deleted"
                    Case Else
                        strAddition = ""
                End Select

                FENSALIXMessagePresentation.ShowMessage(String.Format("The Data View '{0}' could not be imported{1}:" + vbNewLine + vbNewLine + "{2}", strFileName, strAddition, ex.Message), "Import Error", ctl.FindForm, ctl, MessageIconType.ErrorMessage)

            End Try
        End If
    End Sub


    Private ReadOnly Property ImportAction() As String
        Get
            Return Me.m_strImportAction
        End Get
    End Property

    Private ReadOnly Property TotalNumberFilesToImport() As Integer
        Get
            Return Me.m_TotalNumberFilesToImport
        End Get
    End Property

    Protected Overridable Function SaveDataViewDefinitionFile(ByVal DataViewDefinition As FENSALIXDataViewImportExportDataSet,
                                              ByVal ctl As Control, rules As FENSALIXBrokenRulesList) As Guid?
        ' Rejects a Nothing rules list before any database work starts.
        FENSALIXCheck.CheckNotNothing(rules, "rules")
        Try
            DataViewDefinition.EnsureRequiredFieldsAreFilledIn()
            Dim dt As FENSALIXDataViewDataSet = Nothing
            ' A duplicate is looked up by data source, report, view name and user together. Two
            ' views that differ in any of these are not treated as a conflict.
            With DataViewDefinition.GetMainDataViewRow
                dt = FENSALIXDataViewDataSet.FindDataView(.DataSourceID.Value, .ReportID, .DataViewName, .SystemUserID, Nothing)
            End With

            If dt IsNot Nothing Then
                Dim ExistingDataView As FENSALIX_DataViewRow = dt.GetMainDataViewRow
                ' Outside the development environment, a fixed existing view cannot be replaced or
                ' shadowed. The user is told, and Nothing is returned so the caller stops.
                If FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment = False AndAlso _
                                    ExistingDataView.IsFixed = True Then
                    FENSALIXMessagePresentation.ShowMessage(String.Format("Cannot import the DataView with the name ""{0}"". A fixed Data View with the same name already exists.", ExistingDataView.DataViewName),
                                                "Cannot Import Data View Definition", ctl.FindForm, ctl)
                    Return Nothing
                End If

                Dim strMessage As String = BuildImportOptionMessage(DataViewDefinition.GetMainDataViewRow.DataViewName,
                                                                      Me.TotalNumberFilesToImport > 1)
                ' Prompts on every duplicate unless the remembered choice ends with "All". For
                ' example, after "Replace" the next duplicate asks again, but after "Replace All"
                ' every later duplicate is replaced without asking.
                If Len(Me.m_strImportAction) = 0 OrElse Me.m_strImportAction.EndsWith("All") = False Then
                    Dim option1 As FENSALIXButtonOption = BuildImportOptions(strMessage, ctl, Me.TotalNumberFilesToImport > 1)
                    Me.m_strImportAction = option1.Caption
                End If
                Select Case Me.m_strImportAction

                    Case "New"
                        Dim strTempName As String = DataViewDefinition.GetMainDataViewRow.DataViewName
                        Dim strToday As String = FENSALIXDateTimeLibrary.Today
                        ' Slashes in the date text are swapped for dashes so the suffix contains
                        ' no slash characters.
                        strToday = strToday.Replace("/", "-")
                        Dim strNewName As String = strTempName & " (Imported " & strToday & ")"
                        ' Keeps the renamed view within the column's MaxLength by cutting the
                        ' original name, not the suffix. For example, if the date text is 10
                        ' characters the suffix is 22, so with MaxLength 50 the original name is
                        ' cut to its first 28 characters.
                        If Len(strNewName) > DataViewDefinition.View.DataViewNameColumn.MaxLength Then
                            Dim strImported As String = " (Imported " & strToday & ")"
                            Dim imp As Integer = Len(strImported)

                            strTempName = strTempName.Substring(0, DataViewDefinition.View.DataViewNameColumn.MaxLength - imp)
                            strNewName = strTempName & " (Imported " & strToday & ")"
                        End If
                        DataViewDefinition.GetMainDataViewRow.DataViewName = strNewName
                        ' A renamed copy still carries the file's keys, so it gets new ones to
                        ' avoid clashing with the existing view.
                        AssignNewDataViewIDToDataView(DataViewDefinition)

                    Case "Replace", "Replace All"

                        ' Removes the existing view inside the caller's transaction before the
                        ' imported one is saved with its original keys.
                        DataViewDefinition.View.TableAdapter.DeleteDataView(ExistingDataView, True)

                    Case "Cancel"
                        ' Returning Nothing makes the caller end the whole import.
                        Return Nothing

                End Select

            ElseIf FENSALIXDataViewDataSet.FindDataView(DataViewDefinition.GetMainDataViewRow.DataViewID.GetValueOrDefault(), Nothing) IsNot Nothing Then
                ' No view has the same name, but one already uses this view's key. New keys are
                ' assigned so the insert does not collide with that unrelated view.
                AssignNewDataViewIDToDataView(DataViewDefinition)
            End If

            ' Validation is switched off for the save.
            DataViewDefinition.IgnoreValidation = True

            DataViewDefinition.Save()

            Return DataViewDefinition.GetMainDataViewRow.DataViewID.Value
        Catch ex As Exception
            ' Any failure, including a cancelled replace's delete error or a save error, is
            ' wrapped by the SQL error formatter using the View table before it reaches the
            ' caller's Catch.
            Throw CCCSQLErrorFormatter.CreateMeaningfulException(ex, DataViewDefinition.View, Nothing, Nothing)
        End Try
    End Function




    ''' <summary>
    ''' Gives every view row in the dataset a new GUID and rewrites the foreign keys in the column,
    ''' criteria, filter, sort order and formatting tables through an old-to-new map. Permission
    ''' object actions and group object actions get the same treatment through a second map.
    ''' </summary>
    Protected Sub AssignNewDataViewIDToDataView(ByVal DataViewToUpdate As FENSALIXDataViewImportExportDataSet)
        Dim Guid_translationTable As New Dictionary(Of Guid, Guid)
        With DataViewToUpdate
            For Each rowDataView As FENSALIX_DataViewRow In DataViewToUpdate.View
                Dim dblNewDataViewID As Guid = Guid.NewGuid
                Dim dblOldDataViewID As Guid = rowDataView.DataViewID.Value
                ' Two view rows with the same key would make the mapping ambiguous, so that case
                ' is rejected.
                If Guid_translationTable.ContainsKey(dblOldDataViewID) = False Then
                    Guid_translationTable.Add(dblOldDataViewID, dblNewDataViewID)
                    rowDataView.DataViewID = dblNewDataViewID
                Else
                    Throw New FENSALIXTechnicalException("Two data views in the same import file have the same primary key value")
                End If
            Next

            For Each rowColumn As FENSALIX_DataView_ColumnRow In DataViewToUpdate.Columns
                If rowColumn.DataViewID.HasValue Then
                    ' A child whose key is already one of the new IDs is left unchanged. Only a
                    ' key matching neither an old nor a new ID raises an error.
                    If Guid_translationTable.ContainsKey(rowColumn.DataViewID.Value) Then
                        Dim dblDataViewID_Parent As Guid = Guid_translationTable(rowColumn.DataViewID.Value)
                        rowColumn.DataViewID = dblDataViewID_Parent
                    ElseIf Guid_translationTable.ContainsValue(rowColumn.DataViewID.Value) = False Then
                        Throw New Exception("Could not find data view with ID, " & rowColumn.DataViewID.Value.ToString)
                    End If
                End If
            Next

            ' Unlike columns and formats, criteria, filter and sort order rows are read with
            ' .Value without a HasValue check, so each of them must carry a view ID.
            For Each rowCriteria As FENSALIX_DataView_CriteriaExpressionRow In DataViewToUpdate.Criteria
                If Guid_translationTable.ContainsKey(rowCriteria.DataViewID.Value) Then
                    Dim dblDataViewID_Parent As Guid = Guid_translationTable(rowCriteria.DataViewID.Value)
                    rowCriteria.DataViewID = dblDataViewID_Parent
                ElseIf Guid_translationTable.ContainsValue(rowCriteria.DataViewID.Value) = False Then
                    Throw New Exception("Could not find data view with ID, " & rowCriteria.DataViewID.Value.ToString)
                End If
            Next

            For Each rowFilters As FENSALIX_DataView_FilterExpressionRow In DataViewToUpdate.Filters
                If Guid_translationTable.ContainsKey(rowFilters.DataViewID.Value) Then
                    Dim dblDataViewID_Parent As Guid = Guid_translationTable(rowFilters.DataViewID.Value)
                    rowFilters.DataViewID = dblDataViewID_Parent
                ElseIf Guid_translationTable.ContainsValue(rowFilters.DataViewID.Value) = False Then
                    Throw New Exception("Could not find data view with ID, " & rowFilters.DataViewID.Value.ToString)
                End If
            Next

            For Each rowSortOrder As FENSALIX_DataView_SortOrderExpressionRow In DataViewToUpdate.SortOrders
                If Guid_translationTable.ContainsKey(rowSortOrder.DataViewID.Value) Then
                    Dim dblDataViewID_Parent As Guid = Guid_translationTable(rowSortOrder.DataViewID.Value)
                    rowSortOrder.DataViewID = dblDataViewID_Parent
                ElseIf Guid_translationTable.ContainsValue(rowSortOrder.DataViewID.Value) = False Then
                    Throw New Exception("Could not find data view with ID, " & rowSortOrder.DataViewID.Value.ToString)
                End If
            Next

            For Each rowConditionalFormatting As FENSALIX_DataView_ConditionalFormattingExpressionRow In DataViewToUpdate.Formats
                ' Formatting rows with no view ID are skipped, as with column rows.
                If rowConditionalFormatting.DataViewID.HasValue Then
                    If Guid_translationTable.ContainsKey(rowConditionalFormatting.DataViewID.Value) Then
                        Dim dblDataViewID_Parent As Guid = Guid_translationTable(rowConditionalFormatting.DataViewID.Value)
                        rowConditionalFormatting.DataViewID = dblDataViewID_Parent
                    ElseIf Guid_translationTable.ContainsValue(rowConditionalFormatting.DataViewID.Value) = False Then
                        Throw New Exception("Could not find data view with ID, " & rowConditionalFormatting.DataViewID.Value.ToString)
                    End If
                End If
            Next

            Dim Guid_translationTableForPOAId As New Dictionary(Of Guid, Guid)
            ' Each permission object action gets a fresh key. Its ObjectName is then set to the
            ' dataset's view permission name so the permission matches the view being imported.
            For Each rowDataView_ObjectAction As FENSALIX_Permission_ObjectActionRow In DataViewToUpdate.PermissionObjectAction
                Dim dblNewPermissionObjectActionID As Guid = Guid.NewGuid
                Dim dblOldPermissionObjectActionID As Guid = rowDataView_ObjectAction.PermissionObjectActionID.Value
                If Guid_translationTableForPOAId.ContainsKey(dblOldPermissionObjectActionID) = False Then
                    Guid_translationTableForPOAId.Add(dblOldPermissionObjectActionID, dblNewPermissionObjectActionID)
                    rowDataView_ObjectAction.PermissionObjectActionID = dblNewPermissionObjectActionID
                Else
                    Throw New FENSALIXTechnicalException("Two permission object actions in the same import file have the same primary key value")
                End If

                Dim strDataViewPermissionName As String = DataViewToUpdate.DataViewPermissionName
                ' Checked for every object action row. When there are no such rows, an empty
                ' permission name does not stop the import.
                If Len(strDataViewPermissionName) = 0 Then
                    Throw New FENSALIXTechnicalException("Could not import data view - Could not determine its permission name")
                End If

                rowDataView_ObjectAction.ObjectName = strDataViewPermissionName
            Next

            For Each rowDataView_GroupObjectAction As FENSALIX_Permission_GroupObjectActionRow In DataViewToUpdate.PermissionGroupObjectAction
                ' Group object actions follow their parent object action to its new key, then also
                ' receive a fresh key of their own.
                If Guid_translationTableForPOAId.ContainsKey(rowDataView_GroupObjectAction.PermissionObjectActionID.Value) Then
                    Dim dblDataViewPermissionObjectActionID_Parent As Guid = Guid_translationTableForPOAId(rowDataView_GroupObjectAction.PermissionObjectActionID.Value)
                    rowDataView_GroupObjectAction.PermissionObjectActionID = dblDataViewPermissionObjectActionID_Parent
                ElseIf Guid_translationTableForPOAId.ContainsValue(rowDataView_GroupObjectAction.PermissionObjectActionID.Value) = False Then
                    Throw New Exception("Could not find permission object action with ID, " & rowDataView_GroupObjectAction.PermissionObjectActionID.Value.ToString)
                End If
                rowDataView_GroupObjectAction.PermissionGroupObjectActionID = Guid.NewGuid
            Next
        End With
    End Sub

    ''' <summary>
    ''' Shows the duplicate prompt and returns the clicked button. Its Caption becomes the import
    ''' action, so the captions here must match the Case labels in SaveDataViewDefinitionFile.
    ''' </summary>
    Private Function BuildImportOptions(ByVal strMessage As String, ctl As Control,
                                        ShowReplaceAllOption As Boolean) As FENSALIXButtonOption
        Dim option1 As FENSALIXButtonOption = Nothing

        ' "Replace All" is offered only when several files are being imported. The unused button
        ' slots are passed as Nothing.
        If ShowReplaceAllOption = True Then
            option1 = FENSALIXMessagePresentation.ShowAskCustomQuestion(strMessage, "Data View Exists", ctl.FindForm, ctl,
                        New FENSALIXButtonOption("Replace", "Replace the Data View"),
                        New FENSALIXButtonOption("Replace All", "For all duplicates, Replace the Data View"),
                        New FENSALIXButtonOption("New", "Import as a new Data View with text 'imported' added to the name"),
                        New FENSALIXButtonOption("Cancel", "Abort the import process"),
                        Nothing)
        Else
            option1 = FENSALIXMessagePresentation.ShowAskCustomQuestion(strMessage, "Data View Exists", ctl.FindForm, ctl,
                        New FENSALIXButtonOption("Replace", "Replace the Data View"),
                        New FENSALIXButtonOption("New", "Import as a new Data View with text 'imported' added to the name"),
                        New FENSALIXButtonOption("Cancel", "Abort the import process"),
                        Nothing,
                        Nothing)
        End If

        Return option1
    End Function

    ''' <summary>
    ''' Builds the prompt text with one line per button. The "Replace All" line is included under
    ''' the same condition as its button in BuildImportOptions.
    ''' </summary>
    Private Function BuildImportOptionMessage(DataViewName As String,
                                              ShouldShowReplaceAll As Boolean) As String
        Dim strReplace As String = " - Replace: Replace the existing Data View (Delete the existing Data View)"

        If ShouldShowReplaceAll Then
            Dim strReplaceAll As String = String.Format("{0} - Replace All: Replace all duplicates Data View  (Delete the existing Data View)", vbNewLine)
            strReplace = strReplace & strReplaceAll
        End If

        Dim strNew As String = String.Format("{0} - New: Import the Data View as a New Data View", vbNewLine)
        Dim strCancel As String = String.Format("{0} - Cancel: Abort the import process", vbNewLine)


        Dim strMessage As String = String.Format("A Data View with the name ""{0}"" already exists.{1}{1}Please select an option:{1}", DataViewName, vbNewLine)
        ' Joins the heading and the option lines in button order: Replace, Replace All when shown,
        ' New, then Cancel.
        strMessage = String.Format("{0}{1}{2}{3}", strMessage, strReplace, strNew, strCancel)

        Return strMessage
    End Function

End Class
