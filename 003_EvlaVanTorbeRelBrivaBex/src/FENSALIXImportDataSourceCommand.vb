' Imports data source definitions from one or more ".cccds.xml" files chosen in an open dialog,
' and then reloads the grid. Each file is read into an editable data set. Fixed (system)
' definitions are refused and collected as broken rules, and the others are saved through
' SaveDataSourceDefinitionFile. That method resolves name clashes by asking the user to replace
' the existing source, import it as a renamed copy, or cancel. The answer is kept in
' m_strImportAction for the whole run, so "Replace All" carries over to later files and "Cancel"
' stops the remaining files. A summary message, or an error naming the file being processed, ends
' the run.
Imports System.Windows.Forms
Imports System.Collections.Generic
Imports Janus.Windows.GridEX
Imports System.IO
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXImportDataSourceCommand
    Inherits CCCbaseGridCommand

    Private m_strFileExtension As String = ".cccds.xml"
    ''' <summary>
    ''' The user's last answer to a name clash ("New", "Replace", "Replace All" or "Cancel"). It is
    ''' cleared at the start of each import run and read by later files in the same run.
    ''' </summary>
    Private m_strImportAction As String = ""
    Public Sub New()
        MyBase.New()
        Me.SetProperties("Import...", "Import one or more Data Source Definitions from a file", BrivaBexResourcesLibrary.Import, Keys.Control Or Keys.Alt Or Keys.I)
    End Sub
    Protected Overrides Sub ExecuteCore(ctl As Control)
        ImportDataSourceDefinition(ctl)
        ' Runs after the import even when it was cancelled part way, so rows already saved still
        ' show.
        Grid.ReloadListToShowChangedData()
    End Sub

    Protected Overridable Sub ImportDataSourceDefinition(ctl As Control)
        'Import business rules DefinitionS from a file after choosing a file path
        m_strImportAction = ""

        Dim dlgFile As New OpenFileDialog With {.AddExtension = True, .DefaultExt = "xml",
            .Filter = "Data Source Definition (*" & m_strFileExtension & ")|*" & m_strFileExtension, .Title = "Import Data Source Definition...", .Multiselect = True}
        ' IDs of the definitions saved so far, used to tell whether anything was imported.
        Dim lstImportedDataSources As New List(Of Guid)
        ' Created only when the first fixed definition is met, so it stays Nothing when every file
        ' was importable.
        Dim brokenRules As FENSALIXBrokenRulesList = Nothing

        If dlgFile.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim strDataSourceName As String = ""
            Try
                For Each strFileName In dlgFile.FileNames
                    ' Holds the current file path so the error message in the general Catch can
                    ' name the file that failed.
                    strDataSourceName = strFileName
                    Dim objDSDef As FENSALIXDataSourceDataSetEditable = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataSourceDataSetEditable)(Me)
                    ' The file is opened read-only with read sharing and closed before any saving
                    ' starts.
                    Using fs As New FileStream(strFileName, FileMode.Open, FileAccess.Read, FileShare.Read)
                        FENSALIXMetaDataLibrary.DataSourceReadXML(objDSDef, fs)
                    End Using

                    ' A missing IsFixed value counts as not fixed, so such a definition is
                    ' imported.
                    If Not objDSDef.DataSource(0).IsFixed.GetValueOrDefault Then
                        Dim ImportID As Guid? = SaveDataSourceDefinitionFile(objDSDef)

                        ' Nothing comes back only when the user chose Cancel. Leaving here skips
                        ' the rest of the files and the summary message.
                        If Not ImportID.HasValue Then
                            'SaveDataSourceDefinitionFile cancelled due to duplicate names, cancel overall import process 
                            Exit Sub
                        End If

                        'Successful import - build collections to set form property to the imported item later
                        lstImportedDataSources.Add(ImportID.Value)
                        Me.Grid.FindRow(objDSDef.DataSource(0).DataSourceID, True, True)
                    Else
                        'Do not allow importing of "Fixed" system data sources as this could cause problems.
                        If brokenRules Is Nothing Then
                            brokenRules = New FENSALIXBrokenRulesList
                        End If
                        Dim brokenRuleMessage = String.Format("A data source with the name ""{0}"" is 'flagged' as a system data source and cannot be imported.", objDSDef.DataSource(0).DataSourceName)
                        brokenRules.Add(brokenRuleMessage, EnforcementLevel.StrictEnforcement)
                    End If
                Next

                ' The first branch covers the case where nothing was imported and the rules pass
                ' only when warnings are allowed. The second branch covers some imports with such
                ' warnings. Otherwise, broken rules become a business exception for the Catch
                ' clauses below, and a clean run reports success.
                If lstImportedDataSources.Count = 0 AndAlso Not FENSALIXBrokenRulesList.GetRulesAreAllValid(brokenRules) AndAlso FENSALIXBrokenRulesList.GetRulesAreAllValidAllowWarnings(brokenRules) Then
                    FENSALIXMessagePresentation.ShowMessage(dlgFile.FileNames.Length & " data source(s) were not imported. At least one warning was produced; " & vbCrLf & brokenRules.GetBrokenRulesText(), "Nothing Imported - Warnings", ctl.FindForm, ctl, MessageIconType.WarningMessage, MessageType.FadingMessage)
                ElseIf Not FENSALIXBrokenRulesList.GetRulesAreAllValid(brokenRules) AndAlso FENSALIXBrokenRulesList.GetRulesAreAllValidAllowWarnings(brokenRules) Then
                    FENSALIXMessagePresentation.ShowMessage(lstImportedDataSources.Count & " data source(s) successfully imported. However at least one warning was produced; " & vbCrLf & brokenRules.GetBrokenRulesText(), "Successfully Imported with Warnings", ctl.FindForm, ctl, MessageIconType.WarningMessage, MessageType.FadingMessage)
                Else
                    If Not FENSALIXBrokenRulesList.GetRulesAreAllValid(brokenRules) Then
                        Throw New FENSALIXBusinessException(brokenRules.GetBrokenRulesText)
                    Else
                        ' The count shown is the number of files chosen in the dialog.
                        FENSALIXMessagePresentation.ShowMessage(dlgFile.FileNames.Length & " data source(s) successfully imported.", "Successfully Imported", ctl.FindForm, ctl, MessageIconType.InfoMessage, MessageType.FadingMessage)
                    End If
                End If

            Catch ex As IOException
                ' IOExceptions are rethrown unchanged so the catch-all below does not turn them
                ' into an import message.
                Throw
            Catch ex As Exception
                Dim strExtraInfo As String = ""
                ' A held Replace answer means the failure may have come from deleting the existing
                ' source, so the message says so.
                Select Case ImportAction
                    Case "Replace", "Replace All"
                        strExtraInfo = " because the existing data source could not be replaced/deleted"
                    Case Else
                        strExtraInfo = ""
                End Select
                FENSALIXMessagePresentation.ShowMessage(String.Format("The {0} '{1}' could not be imported{2}:" & vbCrLf & vbCrLf & "{3}",
                                        "Data Source", strDataSourceName, strExtraInfo, ex.Message), "Import Error", ctl.FindForm, ctl, MessageIconType.ErrorMessage)
            End Try
        End If
    End Sub


    Protected Overridable Function SaveDataSourceDefinitionFile(DataSourceDefinition As FENSALIXDataSourceDataSetEditable) As Guid?
        'Return the newly created master object
        Try
            ' Required fields are filled before the name lookup, so the lookup and the save both
            ' see a complete definition.
            DataSourceDefinition.EnsureRequiredFieldsAreFilledIn()
            ' Looks for an existing data source with the same name. When there is none, the
            ' definition is saved with no question asked.
            Dim strDataSourceLock As FENSALIXDataSourceDataSet = FENSALIXMetaData.FindDataSource(DataSourceDefinition.DataSource(0).DataSourceName)
            If strDataSourceLock IsNot Nothing Then
                'Ask if user wants to replace existing 
                Dim strQuestion As String = ""
                Dim IsSystemDataSource As Boolean = False
                ' A system source can't be replaced, so its clash offers only New or Cancel. Other
                ' clashes offer Replace, Replace All or Cancel.
                If strDataSourceLock.DataSourceRow.IsFixed Then
                    IsSystemDataSource = True
                    strQuestion = String.Format("A System data source with the name ""{0}"" already exists." & vbCrLf _
                        & vbCrLf & "Please select an option:" & vbCrLf _
                        & vbCrLf & " - New: Import the data source as a new data source", DataSourceDefinition.DataSource(0).DataSourceName)
                Else
                    strQuestion = String.Format("A data source with the name ""{0}"" already exists." & vbCrLf _
                    & vbCrLf & "Please select an option:" & vbCrLf _
                    & " - Replace: Replace the existing data source (Delete the existing data source)", DataSourceDefinition.DataSource(0).DataSourceName)
                End If

                ' The user is asked unless the held answer ends in "All" and the existing source is
                ' not a system source; after "Replace All" later non-system clashes are replaced
                ' without a prompt.
                If Len(m_strImportAction) = 0 OrElse Not m_strImportAction.EndsWith("All") OrElse IsSystemDataSource Then
                    Dim response As FENSALIXButtonOption

                    If IsSystemDataSource Then
                        response = FENSALIXMessagePresentation.ShowAskCustomQuestion(strQuestion, "Data Source Exists", Nothing, Nothing,
                                                                             New FENSALIXButtonOption("New", "Import as a new data source with text 'imported' added to the name"),
                                                                             New FENSALIXButtonOption("Cancel", "Abort the import process"), Nothing, Nothing, Nothing)
                    Else
                        response = FENSALIXMessagePresentation.ShowAskCustomQuestion(strQuestion, "Data Source Exists", Nothing, Nothing,
                                                                             New FENSALIXButtonOption("Replace", "Replace the data source"),
                                                                             New FENSALIXButtonOption("Replace All", "For all duplicates, Replace the data source"),
                                                                             New FENSALIXButtonOption("Cancel", "Abort the import process"), Nothing, Nothing)
                    End If

                    ' The caption of the chosen button becomes the held action that the Select
                    ' below acts on.
                    m_strImportAction = response.Caption
                End If

                Select Case m_strImportAction
                    Case "New"
                        'Change Name because a business rule will be broken otherwise
                        Dim dataSourceName As String = DataSourceDefinition.DataSource(0).DataSourceName
                        ' The suffix keeps the renamed copy from clashing with the existing name.
                        ' If the result is longer than the column allows, the original name is cut
                        ' so that name plus suffix fits. For example, with a maximum of 50 and a
                        ' 22-character suffix, the name is cut to 28 characters.
                        Dim importedDataSourceName As String = dataSourceName & " (Imported " & FENSALIXDateTimeLibrary.Today & ")"

                        If Len(importedDataSourceName) > DataSourceDefinition.DataSource.DataSourceNameColumn.MaxLength Then
                            Dim intColLength As Integer = Len(" (Imported " & FENSALIXDateTimeLibrary.Today & ")")
                            dataSourceName = dataSourceName.Substring(0, DataSourceDefinition.DataSource.DataSourceNameColumn.MaxLength - intColLength)
                            importedDataSourceName = dataSourceName & " (Imported " & FENSALIXDateTimeLibrary.Today & ")"
                        End If

                        DataSourceDefinition.DataSource(0).DataSourceName = importedDataSourceName
                    Case "Replace", "Replace All"
                        'delete lock rows in order to allow insert of replacementstring
                        Dim DataSourceID As Guid? = strDataSourceLock.DataSourceRow.DataSourceID
                        ' The existing source is deleted before the save so the imported
                        ' definition can take its name.
                        FENSALIXMetaDataLibrary.DeleteDataSource(DataSourceID.Value, True)
                    Case "Cancel"
                        ' Returning Nothing is how the caller knows to stop the whole import.
                        Return Nothing
                    Case Else
                        'No action needs to be taken
                End Select
            End If

            ' This runs whenever the held answer is "New", even if this file had no name clash.
            ' Keys change only when the definition's ID already exists in the metadata.
            If m_strImportAction = "New" Then
                'Set  a new primary key so that there is no chance of a primary Key 
                'clash with the replaced column definition.
                Dim dataSourceID = DataSourceDefinition.DataSource(0).DataSourceID
                If FENSALIXMetaData.FindDataSource(dataSourceID.Value) IsNot Nothing Then
                    Dim oldDataSourceID = DataSourceDefinition.DataSource(0).DataSourceID.Value
                    ' The ID is read before and after the key change so that links pointing at the
                    ' old ID can be moved to the new one.
                    FENSALIXDataSetLibrary.ChangeRowsGUIDPrimaryKey(DataSourceDefinition)
                    Dim newDataSourceID = DataSourceDefinition.DataSource(0).DataSourceID.Value
                    'Run through links and ammend any links to the old codeset id 
                    For Each rowLink In DataSourceDefinition.Links
                        ' Both ends of each link are checked, because the data source may be
                        ' either the parent or the child.
                        If rowLink.ParentDataSourceID.HasValue AndAlso rowLink.ParentDataSourceID = oldDataSourceID Then
                            rowLink.ParentDataSourceID = newDataSourceID
                        End If
                        If rowLink.ChildDataSourceID.HasValue AndAlso rowLink.ChildDataSourceID = oldDataSourceID Then
                            rowLink.ChildDataSourceID = newDataSourceID
                        End If
                    Next
                End If
            End If
            'Else save without replace
            DataSourceDefinition.Save()

            'else save without replace as codealready exists
            Return DataSourceDefinition.DataSource(0).DataSourceID.Value
        Catch ex As Exception
            ' Every failure, including a failed delete or save, is rethrown as an exception built
            ' from the data source table.
            Throw CCCSQLErrorFormatter.CreateMeaningfulException(ex, DataSourceDefinition.DataSource, Nothing, Nothing)
        End Try
    End Function

    Private ReadOnly Property ImportAction As String
        Get
            Return m_strImportAction
        End Get
    End Property
End Class
