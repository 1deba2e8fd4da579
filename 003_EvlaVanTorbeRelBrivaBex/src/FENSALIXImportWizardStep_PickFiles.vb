' Lets the user choose what to import in a wizard step, either by picking files directly or by
' first choosing an import type from a grouped grid. Two option buttons decide which page of a tab
' control with hidden tabs is shown. On arrival the step restores the last chosen mode from user
' settings, records it in the wizard's import session, hands the shared import list and session to
' the two picker controls, and loads the type grid once. Selecting a grid row pushes the chosen
' type into the session and sets the type picker's buttons and file-selection mode. On validation
' the list must be non-empty and its connections must validate before the files are added to the
' session, which then validates itself.
Imports EvlaVan.TorbeRel.VallaDor
Imports Janus.Windows.GridEX

Public Class FENSALIXImportWizardStep_PickFiles
    Inherits FENSALIXBaseWizardStep

    ''' <summary>
    ''' One list is shared by both picker controls through SetupStep. Validation reads it and hands
    ''' it to the import session, and the same instance is reused on every arrival at this step.
    ''' </summary>
    Private m_ImportList As FENSALIXImportList = FENSALIXObjectFactory.CreateObject(Of FENSALIXImportList)(Me)

#Region "Inherited Interface"

    ''' <summary>
    ''' Shadows the base MyWizard with the import-wizard type, so ImportSession, the filter settings
    ''' and ShowNonFixedImportOnly can be used without casts.
    ''' </summary>
    Public Overloads ReadOnly Property MyWizard() As FENSALIXImportWizard
        Get
            ' Throws if the hosting wizard is not a FENSALIXImportWizard.
            Return CType(MyBase.MyWizard, FENSALIXImportWizard)
        End Get
    End Property


    ''' <summary>
    ''' return the ImportSession object that is stored in MyWizard.ImportSession
    ''' </summary>
    Public ReadOnly Property MyImportSession() As FENSALIXImportSession
        Get
            ' Can be Nothing, which OnWizardArriveAtStep checks before closing the session; the
            ' other members here use it without a check.
            Return MyWizard.ImportSession
        End Get
    End Property


    Public ReadOnly Property ImportList() As FENSALIXImportList
        Get
            Return m_ImportList
        End Get
    End Property

    Private ReadOnly Property SelectedImportTypeID() As Object
        Get
            If grdImportType.SelectedRow Is Nothing Then Return Nothing
            ' Grid rows are assumed to be FENSALIX_FileImportTypeRow, as bound in
            ' LoadImportTypeGrid.
            Return DirectCast(grdImportType.SelectedRow, FENSALIX_FileImportTypeRow).FileImportTypeID
        End Get
    End Property

    ''' <summary>
    ''' When the step arrives, setup the Option button and make sure that the correct tab is selected.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As WizardArgs)
        MyBase.OnWizardArriveAtStep(sender, e)

        ' Only a backward arrival closes the session; a forward arrival keeps it open.
        If e.Direction = NavigationDirection.Backward Then
            If Me.MyImportSession IsNot Nothing Then
                Me.MyImportSession.CloseSession()
            End If
        End If

        ' The shared handler is detached while the stored default is applied, so setting Checked
        ' does not run SetupTabControl early. optPickFiles_CheckedChanged is wired with Handles
        ' and still fires here.
        RemoveHandler optPickImportType.CheckedChanged, AddressOf AnyOption_CheckedChanged
        RemoveHandler optPickFiles.CheckedChanged, AddressOf AnyOption_CheckedChanged

        ' The setting is written back in OnWizardValidateStep, so the mode in use when the step
        ' was last validated becomes the default next time.
        If My.Settings.ImportingPickFilesToImportIsDefault Then
            optPickFiles.Checked = True
        Else
            optPickImportType.Checked = True
        End If

        SetupTabControl()

        ' Stored again after the tabs are set, so the session matches the option actually checked,
        ' whichever CheckedChanged events fired above.
        MyImportSession.IsPickImportTypeFirstSelected = optPickImportType.Checked

        ' Runs on every arrival, so both picker controls are re-initialised with the current
        ' session and the same import list each time.
        SetupStep()

        ' The type grid is built only on a forward arrival while it has no data yet. Later
        ' arrivals reuse the existing grid and its selection.
        If e.Direction = NavigationDirection.Forward AndAlso grdImportType.DataGrid Is Nothing Then
            LoadImportTypeGrid()
        End If

        ' Reattached last, so user clicks from now on re-run SetupTabControl.
        AddHandler optPickImportType.CheckedChanged, AddressOf AnyOption_CheckedChanged
        AddHandler optPickFiles.CheckedChanged, AddressOf AnyOption_CheckedChanged

    End Sub

    Protected Overrides Sub OnWizardValidateStep(ByVal sender As Object, ByVal e As WizardArgs)
        ' The chosen mode is saved even when validation fails below.
        My.Settings.ImportingPickFilesToImportIsDefault = optPickFiles.Checked

        Dim dbRules As FENSALIXBrokenRulesList = New FENSALIXBrokenRulesList

        ' An empty list skips the connection checks. Otherwise each item's connection is
        ' validated.
        If ImportList.Count = 0 Then
            dbRules.Add("You must select at least one file to import")
        Else
            dbRules.AddRange(ValidateOLEDBFiles(ImportList))
        End If

        ' Files are handed to the session only when the rules collected so far are all valid. The
        ' session's own rules are added to the same list.
        If dbRules.IsAllValid Then
            dbRules.AddRange(MyWizard.ImportSession.AddFilesToImportSession(ImportList))
        End If

        ' When no option step follows, the whole session is validated here with
        ' ValidateImportSession. Otherwise only the file selection is checked.
        If MyWizard.ShouldOptionStepOccur = False Then
            dbRules.AppendRules(Me.MyImportSession.ValidateImportSession)
        Else
            dbRules.AppendRules(Me.MyImportSession.ValidateFileSelection)
        End If

        e.BrokenRules = dbRules

    End Sub
#End Region

#Region "Event Handlers"

    ''' <summary>
    ''' When either of the Option button changes, we want to reconfigure the tab
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub AnyOption_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Shared by both option buttons. It is detached and reattached in OnWizardArriveAtStep.
        SetupTabControl()
    End Sub

    ''' <summary>
    ''' Allows sub grouping to work by overriding GroupCaption when the row is being loaded
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub grdImportType_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles grdImportType.FormattingRow

        ' Only custom group headers are changed; ordinary rows and plain group headers keep their
        ' default captions.
        If e.Row.RowType <> RowType.GroupHeader Then Exit Sub
        If e.Row.Group.CustomGroup Is Nothing Then Exit Sub

        ' A custom group value must be an Object array, and any other type makes DirectCast throw.
        ' The second element becomes the caption, so {key, "Payroll"} gives the header "Payroll".
        ' A one-element array keeps the default caption.
        Dim [of]() As Object = DirectCast(e.Row.GroupValue, Object())
        If [of] IsNot Nothing AndAlso [of].Length > 1 Then
            e.Row.GroupCaption = [of](1).ToString
        End If

    End Sub


    Private Sub grdImportType_SelectedRowChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdImportType.SelectedRowChanged

        ' The session's filter flag is refreshed from the wizard on every selection change, and
        ' the selected type is cleared before it is set again.
        MyImportSession.ShowNonFixedImportOnly = MyWizard.ShowNonFixedImportOnly
        MyImportSession.SelectedImportType = CType(Nothing, FENSALIX_FileImportTypeRow)
        ' With no selection the type picker's select button is disabled and its example button
        ' hidden.
        If grdImportType.SelectedRow Is Nothing Then
            FensalixImportWizard_PickMultipleFiles_Type.ShouldDisableSelectButton = True
            FensalixImportWizard_PickMultipleFiles_Type.ShouldHideOpenExampleButton = True
            MyImportSession.SelectedImportType = CType(Nothing, FENSALIX_FileImportTypeRow)
        Else
            MyImportSession.SelectedImportType = DirectCast(grdImportType.SelectedRow, FENSALIX_FileImportTypeRow)
            FensalixImportWizard_PickMultipleFiles_Type.ShouldDisableSelectButton = False

            ' The example button shows only in type-first mode and only for Custom, SQLServer or
            ' XML sources. Every other case hides it.
            If MyImportSession.IsPickImportTypeFirstSelected Then
                If MyImportSession.SelectedImportType.ImportSourceType = ImportSourceType.Custom OrElse
                    MyImportSession.SelectedImportType.ImportSourceType = ImportSourceType.SQLServer OrElse
                    MyImportSession.SelectedImportType.ImportSourceType = ImportSourceType.XML Then
                    FensalixImportWizard_PickMultipleFiles_Type.ShouldHideOpenExampleButton = False
                Else
                    FensalixImportWizard_PickMultipleFiles_Type.ShouldHideOpenExampleButton = True
                End If
            Else
                FensalixImportWizard_PickMultipleFiles_Type.ShouldHideOpenExampleButton = True
            End If

            ' The mode from CurrentImportSelectFileType tells the type picker how files may be
            ' chosen for this type.
            FensalixImportWizard_PickMultipleFiles_Type.CurrentImportSelectFileType = CurrentImportSelectFileType()

        End If

    End Sub

    ''' <summary>
    ''' When either of the Option button changes, we want to reconfigure the tab
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub optPickFiles_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optPickFiles.CheckedChanged
        ' Wired with Handles, so this also runs when OnWizardArriveAtStep applies the saved
        ' default. It keeps the session's mode flag in step and refreshes the grid of whichever
        ' picker becomes active.
        If optPickFiles.Checked Then
            MyImportSession.IsPickImportTypeFirstSelected = False
            FensalixImportWizard_PickMultipleFiles_Files.RefreshGrid()
            FensalixImportWizard_PickMultipleFiles_Files.ShouldHideOpenExampleButton = True
        Else
            MyImportSession.IsPickImportTypeFirstSelected = True
            FensalixImportWizard_PickMultipleFiles_Type.RefreshGrid()
        End If

    End Sub
#End Region

#Region "Methods"
    Private Sub LoadImportTypeGrid()

        grdImportType.DisableSettingOfCategories = True

        Dim dtFileImportType As FENSALIX_FileImportTypeDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_FileImportTypeDataTable)()
        Dim dv As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dtFileImportType)

        With dv

            ' Name, Description and Categories are made visible, with Name 100 wide. Categories
            ' becomes the grouping column and is hidden as a column, so types appear under
            ' category headers.
            Dim dcName As FENSALIX_DataView_ColumnRow = .Columns.EnsureColumnIsSelected(True, False, dtFileImportType.NameColumn)
            dcName.ColumnWidth = 100
            .Columns.EnsureColumnIsSelected(True, False, dtFileImportType.DescriptionColumn)

            Dim dcCategories As FENSALIX_DataView_ColumnRow = .Columns.EnsureColumnIsSelected(True, False, dtFileImportType.CategoriesColumn)
            dcCategories.IsGroupingColumn = True
            .View.Item(0).ShouldHideGroupedColumns = True

            .Columns.AddAllColumns(False, False)

            ' Types with no definitions are always filtered out.
            .Filters.SetColumnFilter(dtFileImportType.CountOfDefinitionColumn, 0, FilterOperator.OperatorNotEquals)

            ' The optional non-fixed filter and the wizard's category, type and operator filters
            ' sit inside one bracket, so they combine as a group with the filters outside it.
            .Filters.StartBracketBlock()
            If MyWizard.ShowNonFixedImportOnly Then
                .Filters.AddRow(LogicAndOr.And, dtFileImportType.CountOfNonFixedDefinitionColumn, FilterOperator.OperatorNotEquals, 0, False)
            End If
            dtFileImportType.AddFiltersToViewForFilteredOutImportDefinitions(dv, MyWizard.FilteredFileImportCategoryName, MyWizard.FilteredFileImportTypeID, MyWizard.FilteredFileImportOperator)

            .Filters.EndBracketBlock()

            ' When the session already carries available definitions, the grid is limited to their
            ' types.
            If MyImportSession.AvailableImportDefinitions.Count > 0 Then
                Dim sTypes As String = FENSALIX_FileImportTypeDataTable.FindImportTypes(MyImportSession.AvailableImportDefinitions)
                ' If FindImportTypes yields type IDs, only those types are listed, and definition
                ' sets whose first row has a blank type ID are kept as untyped. Each set must have
                ' at least one row here. If it yields none, the grid is filtered to
                ' uidDEFAULTSYSTEM and every available definition counts as untyped.
                If FENSALIXBlankLibrary.IsBlank(sTypes) = False Then
                    .Filters.SetColumnFilter(dtFileImportType.FileImportTypeIDColumn, sTypes, FilterOperator.OperatorInList)

                    Dim ol As New List(Of FENSALIXFileImportDefinitionDataSet)
                    For Each dsdef As FENSALIXFileImportDefinitionDataSet In MyImportSession.AvailableImportDefinitions
                        If FENSALIXBlankLibrary.IsBlank(dsdef.ImportDefinition(0).FileImportTypeID) Then ol.Add(dsdef)
                    Next
                    dtFileImportType.UntypedImportDefinitionList = ol
                Else
                    .Filters.SetColumnFilter(dtFileImportType.FileImportTypeIDColumn, FENSALIXDataViewDataSet.uidDEFAULTSYSTEM)
                    dtFileImportType.UntypedImportDefinitionList = MyImportSession.AvailableImportDefinitions
                End If
            End If

            ' Sorted by category, then by full sort order and name, so groups and the rows inside
            ' them keep a stable order.
            .SortOrders.SetColumnsSortOrder(SortDirection.Ascending, dtFileImportType.CategoriesColumn)
            .SortOrders.SetColumnsSortOrder(SortDirection.Ascending, dtFileImportType.FullSortOrderColumn, dtFileImportType.NameColumn)

        End With

        ' Untyped definitions are added only when the session brings no definitions and the wizard
        ' sets no type-ID or category filter. For example, a single category filter makes this
        ' False.
        dtFileImportType.ShouldAddUntypedImportDefinitions = MyImportSession.AvailableImportDefinitions.Count = 0 AndAlso
                                                                MyWizard.FilteredFileImportTypeID.Count = 0 AndAlso
                                                                MyWizard.FilteredFileImportCategoryName.Count = 0

        grdImportType.SetDataSource(dtFileImportType, dv)
        grdImportType.WaitForDataToLoad()

    End Sub

    ''' <summary>
    ''' Allows the step to setup whatever is required, related to the ImportList.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetupStep()
        ' Both pickers receive the same session and import list, so files picked in either mode
        ' land in the list validated later. Only the files picker receives the wizard's filters.
        FensalixImportWizard_PickMultipleFiles_Files.Initialise(MyWizard.ImportSession, ImportList)
        FensalixImportWizard_PickMultipleFiles_Files.FilteredFileImportCategoryName = MyWizard.FilteredFileImportCategoryName
        FensalixImportWizard_PickMultipleFiles_Files.FilteredFileImportTypeID = MyWizard.FilteredFileImportTypeID
        FensalixImportWizard_PickMultipleFiles_Files.FilteredFileImportOperator = MyWizard.FilteredFileImportOperator
        FensalixImportWizard_PickMultipleFiles_Files.Visible = True

        FensalixImportWizard_PickMultipleFiles_Type.Initialise(MyWizard.ImportSession, ImportList)
        FensalixImportWizard_PickMultipleFiles_Type.Visible = True

    End Sub

    ''' <summary>
    ''' Builds broken rules from each import item that has a connection type, and items without one
    ''' are skipped. An invalid item adds a header line naming its Source, followed by the
    ''' connection's own rules.
    ''' </summary>
    Overridable Function ValidateOLEDBFiles(ByVal filesToImport As FENSALIXImportList) As FENSALIXBrokenRulesList
        Dim dbRules As FENSALIXBrokenRulesList = FENSALIXObjectFactory.CreateObject(Of FENSALIXBrokenRulesList)(Me)
        Dim connType As CCCOLEDBBaseConnectionType
        Dim dbrs As FENSALIXBrokenRulesList
        For Each lst As FENSALIXImportListItem In filesToImport

            If lst.ConnectionType IsNot Nothing Then

                connType = lst.ConnectionType
                If connType Is Nothing Then connType = CCCOLEDBConnectionTypeFactory.CreateConnectionType(lst.ImportDefinition)

                dbrs = connType.Validate(False)
                If dbrs IsNot Nothing Then
                    If dbrs.IsAllValid = False Then
                        ' Both header lines use WarningEnforcement, so only the wording tells
                        ' warnings from errors. The detail rules are added as returned by
                        ' Validate.
                        If dbrs.IsAllValidAllowWarnings Then
                            dbRules.Add(String.Format("The item '{0}' produced the following warning(s)", lst.Source), EnforcementLevel.WarningEnforcement)
                        Else
                            dbRules.Add(String.Format("The item '{0}' produced the following error(s)", lst.Source), EnforcementLevel.WarningEnforcement)
                        End If
                        dbRules.AddRange(dbrs)
                    End If

                End If
            End If

        Next

        Return dbRules

    End Function

    Private Sub SetupTabControl()

        ' Does nothing until the tab control has pages.
        If tabType.TabPages.Count = 0 Then Exit Sub

        ' Tab headers are hidden, so the option buttons alone decide which page is visible and
        ' selected.
        tabType.ShowTabs = False
        If optPickImportType.Checked Then
            pgFile.TabVisible = False
            pgType.TabVisible = True
            tabType.SelectedTab = pgType
        Else
            pgFile.TabVisible = True
            pgType.TabVisible = False
            tabType.SelectedTab = pgFile
        End If

    End Sub

    ''' <summary>
    ''' Returns SelectFiles unless type-first mode has a row selected whose CountOfDefinition is 1
    ''' and whose lookup returns exactly one definition.
    ''' </summary>
    Overridable Function CurrentImportSelectFileType() As ImportSelectFileType
        If grdImportType.SelectedRow Is Nothing OrElse optPickFiles.Checked Then Return ImportSelectFileType.SelectFiles

        If DirectCast(grdImportType.SelectedRow, FENSALIX_FileImportTypeRow).CountOfDefinition = 1 Then
            Dim dt As FENSALIX_FileImportDefinitionDataTable = FindFileImportDefinitions()
            If dt IsNot Nothing Then
                If dt.Rows.Count = 1 Then
                    ' For that single definition, SQLServer, XML or Custom sources give
                    ' SelectFiles. A connection that cannot be modified gives AddItemReadonly, and
                    ' any other source gives SelectFilesAddItem.
                    If dt(0).ImportSourceType = ImportSourceType.SQLServer OrElse dt(0).ImportSourceType = ImportSourceType.XML OrElse dt(0).ImportSourceType = ImportSourceType.Custom Then
                        Return ImportSelectFileType.SelectFiles
                    ElseIf dt(0).FileNameOrConnectionMode = ImportFileNameOrConnectionMode.CannotModifyConnection Then
                        Return ImportSelectFileType.AddItemReadonly
                    ElseIf dt(0).ImportSourceType = ImportSourceType.Custom OrElse dt(0).ImportSourceType = ImportSourceType.Custom Then
                        Return ImportSelectFileType.AddItem
                    Else
                        Return ImportSelectFileType.SelectFilesAddItem
                    End If
                Else
                    Return ImportSelectFileType.SelectFiles
                End If
            Else
                Return ImportSelectFileType.SelectFiles
            End If
        End If

        Return ImportSelectFileType.SelectFiles

    End Function

    ''' <summary>
    ''' True only when the selected type resolves to exactly one definition whose connection cannot
    ''' be modified. No selection, no table or several definitions give False.
    ''' </summary>
    Overridable Function IsImportDefinitionReadonly() As Boolean
        If grdImportType.SelectedRow Is Nothing Then Return False

        ' A null type ID is looked up as its default value.
        Dim dt As FENSALIX_FileImportDefinitionDataTable = FENSALIX_FileImportDefinitionDataTable.FindImportDefinitions(CType(grdImportType.SelectedRow, FENSALIX_FileImportTypeRow).FileImportTypeID.GetValueOrDefault, MyWizard.ShowNonFixedImportOnly)
        If dt IsNot Nothing Then
            If dt.Rows.Count = 1 Then
                If dt(0).FileNameOrConnectionMode = ImportFileNameOrConnectionMode.CannotModifyConnection Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Expects a selected row; with none, Nothing is passed to the lookup.
    ''' CurrentImportSelectFileType checks the selection before calling.
    ''' </summary>
    Friend Function FindFileImportDefinitions() As FENSALIX_FileImportDefinitionDataTable

        Return FENSALIX_FileImportTypeDataTable.FindFileImportDefinitionsFromImportType(CType(grdImportType.SelectedRow, FENSALIX_FileImportTypeRow), MyWizard.ShowNonFixedImportOnly)

    End Function


#End Region

End Class
