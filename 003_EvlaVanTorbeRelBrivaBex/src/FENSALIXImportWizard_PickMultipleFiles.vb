' Provides a wizard page where the user gathers files into a shared import list, shown in a Janus
' GridEX, and gives each file an import definition. Initialise must run first: it stores the
' session and the list, prepares the FileImportType column and binds the grid to the list.
' SelectMultipleFiles asks the session which definitions match each chosen file and assigns one
' when the choice is clear. AddItem instead opens a modal form for the single definition offered
' by the enclosing PickFiles step. Editing the FileImportType cell goes through InitCustomEdit and
' EndCustomEdit, which offer a picker combo of suggested definitions and write the choice back to
' the item together with its connection.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXImportWizard_PickMultipleFiles
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Starts as SelectFiles. Assigning this field directly skips the property setter, so the
    ''' button's caption, image and menu would not be updated.
    ''' </summary>
    Protected m_CurrentImportSelectFileType As ImportSelectFileType = ImportSelectFileType.SelectFiles

    ''' <summary>
    ''' OnSelectFilesClick reads this value to choose between browsing for files and AddItem.
    ''' Setting it redraws the select button through SetSelectFilesButtonCaption.
    ''' </summary>
    Public Property CurrentImportSelectFileType() As ImportSelectFileType
        Get
            Return m_CurrentImportSelectFileType
        End Get
        Set(ByVal Value As ImportSelectFileType)
            m_CurrentImportSelectFileType = Value
            SetSelectFilesButtonCaption()
        End Set
    End Property


    ''' <summary>
    ''' Assigned only in Initialise. Until then ImportList returns Nothing, so Remove, RefreshGrid
    ''' and the file selection need Initialise to have run.
    ''' </summary>
    Protected m_ImportList As FENSALIXImportList = Nothing

    ''' <summary>
    ''' Also assigned only in Initialise. It supplies the dialog filter and the definition
    ''' suggestions used by SelectMultipleFiles and CreateEditControl.
    ''' </summary>
    Protected m_ImportSession As FENSALIXImportSession = Nothing

    Public Overridable Overloads Sub Initialise(ByVal ImportSession As FENSALIXImportSession, _
                                                ByVal ImportList As FENSALIXImportList)
        ' Both arguments are checked before any field is assigned.
        FENSALIXCheck.CheckNotNothing(ImportSession, "ImportSession")
        FENSALIXCheck.CheckNotNothing(ImportList, "ImportList")

        ' The setter call below puts a new empty dropdown menu on the button for SelectFiles.
        ' SelectFilesContextMenu therefore appears only once the mode is set to
        ' SelectFilesAddItem.
        btnSelectFiles.DropDownContextMenu = SelectFilesContextMenu
        SetStandardMenuAppearance(btnSelectFiles.DropDownContextMenu)

        CurrentImportSelectFileType = ImportSelectFileType.SelectFiles
        m_ImportSession = ImportSession
        m_ImportList = ImportList

        ' SetupGrid runs before binding so the FileImportType column exists and uses custom
        ' editing when the rows arrive.
        SetupGrid()

        GridImportFileList.SetDataBinding(ImportList, "")
        ' After binding, Remove is enabled only if the grid has a current row that is an import
        ' item.
        SetupControls()

    End Sub

    ''' <summary>
    ''' Runs SetupControls again so the Remove button follows whichever row is current.
    ''' </summary>
    Private Sub GridImportFileList_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridImportFileList.SelectionChanged
        SetupControls()
    End Sub

    ''' <summary>
    ''' AddItem attaches this to the modal definition form, which received the shared list. On close
    ''' the grid is rebound so any change that form made to the list shows up.
    ''' </summary>
    Private Sub FENSALIXImportWizardStep_PickImportDefinition_ChildFormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        RefreshGrid()
    End Sub

    Protected ReadOnly Property ImportList() As FENSALIXImportList
        Get
            Return m_ImportList
        End Get
    End Property


    Protected ReadOnly Property MyImportSession() As FENSALIXImportSession
        Get
            Return m_ImportSession
        End Get
    End Property


    Protected m_ShouldDisableSelectButton As Boolean = False
    ''' <summary>
    ''' This setter is the only code here that changes btnSelectFiles.Enabled, so a later change of
    ''' mode keeps the disabled state.
    ''' </summary>
    Public Overridable Property ShouldDisableSelectButton() As Boolean
        Get
            Return m_ShouldDisableSelectButton
        End Get
        Set(ByVal Value As Boolean)
            m_ShouldDisableSelectButton = Value
            btnSelectFiles.Enabled = Not Value
        End Set
    End Property

    Protected m_ShouldHideOpenExampleButton As Boolean = False
    ''' <summary>
    ''' Visible and Enabled both take the inverse of the flag.
    ''' </summary>
    Public Overridable Property ShouldHideOpenExampleButton() As Boolean
        Get
            Return m_ShouldHideOpenExampleButton
        End Get
        Set(ByVal Value As Boolean)
            m_ShouldHideOpenExampleButton = Value
            btnOpenExample.Enabled = Not Value
            btnOpenExample.Visible = Not Value
        End Set
    End Property

    ''' <summary>
    ''' These three filters are passed unchanged to the session when it builds the dialog filter and
    ''' when it looks up suggestions, in SelectMultipleFiles and CreateEditControl alike. Changing
    ''' them changes which definitions are offered.
    ''' </summary>
    Public Property FilteredFileImportCategoryName As List(Of String)

    Public Property FilteredFileImportTypeID As List(Of Guid)

    Public Property FilteredFileImportOperator As LogicAndOr

    Private Sub btnSelectFiles_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelectFiles.Click
        OnSelectFilesClick()
    End Sub

    ''' <summary>
    ''' SelectFiles and SelectFilesAddItem both browse for files. AddItem and any other mode go to
    ''' AddItem. In SelectFilesAddItem the dropdown menu also offers AddItem.
    ''' </summary>
    Protected Overridable Sub OnSelectFilesClick()

        If CurrentImportSelectFileType = ImportSelectFileType.SelectFiles OrElse _
            CurrentImportSelectFileType = ImportSelectFileType.SelectFilesAddItem Then
            SelectMultipleFiles()
        Else
            AddItem()
        End If

    End Sub

    Public Overridable ReadOnly Property SelectedItem() As FENSALIXImportListItem
        Get
            ' GridImportFileList.Row is below zero when there is no current row, for example while
            ' the list is empty.
            If (GridImportFileList.Row < 0) Then Return Nothing
            Dim row As Janus.Windows.GridEX.GridEXRow = GridImportFileList.GetRow(GridImportFileList.Row)
            ' TryCast returns Nothing when the row's data is not an import list item, so callers
            ' only need to test for Nothing.
            Return TryCast(row.DataRow, FENSALIXImportListItem)
        End Get
    End Property

    Private Sub btnRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        OnRemoveClick()
    End Sub

    Protected Overridable Sub OnRemoveClick()

        Dim ImportItem As FENSALIXImportListItem = SelectedItem

        If ImportItem Is Nothing Then
            Return
        End If

        ' Confirmation is asked for exactly one item, using its short description and source. A
        ' refusal returns before the list is touched.
        If Not FENSALIXMessagePresentation.ShowAskConfirmDelete(ImportItem.ShortDescription, "", _
                                                        1, _
                                                        ImportItem.Source, Me.FindForm, Me.btnRemove) Then
            Return
        End If


        ' The item is removed from the shared list itself. The grid is rebound afterwards so the
        ' row disappears and Remove is checked again.
        ImportList.Remove(ImportItem)
        RefreshGrid()

    End Sub

    Public Overridable Sub RefreshGrid()
        ' Rebinds the grid to the current list with an empty data member, the same binding
        ' Initialise makes. SetupControls then re-evaluates Remove.
        SetDataBindingKeepRowPosition(Me.GridImportFileList, ImportList, "")
        SetupControls()
    End Sub

    Protected Overridable Sub SetupControls()

        btnRemove.Enabled = (Me.SelectedItem IsNot Nothing)

    End Sub

    ''' <summary>
    ''' The formatting and editing handlers look this column up by the key FileImportType, so an
    ''' override must keep that key.
    ''' </summary>
    Protected Overridable Sub SetupGrid()

        ' With Custom edit the grid raises InitCustomEdit and EndCustomEdit for this column. The
        ' combo from CreateEditControl and the conversion in OnImportFileListEndCustomEdit depend
        ' on that. The column is added when the design-time layout (lost with the .resx) gave none.
        If GridImportFileList.RootTable.Columns.Count = 0 Then GridImportFileList.RootTable.Columns.Add("FileImportType").DataMember = "ImportDefinition"
        GridImportFileList.RootTable.Columns("FileImportType").EditType = Janus.Windows.GridEX.EditType.Custom

    End Sub


    ''' <summary>
    ''' Every branch sets the button's dropdown menu. Only SelectFilesAddItem attaches
    ''' SelectFilesContextMenu with its two commands, uses the DropDownButton style and clears the
    ''' image. The other branches attach a new empty menu.
    ''' </summary>
    Protected Overridable Sub SetSelectFilesButtonCaption()

        Select Case CurrentImportSelectFileType
            Case ImportSelectFileType.SelectFiles
                btnSelectFiles.Text = "Select &Files..."
                btnSelectFiles.ToolTipText = "Pick a new file to be imported"
                btnSelectFiles.ButtonStyle = Janus.Windows.EditControls.ButtonStyle.DropDown
                btnSelectFiles.DropDownContextMenu = New Janus.Windows.UI.CommandBars.UIContextMenu
                btnSelectFiles.Image = BrivaBexResourcesLibrary.FolderExplore
            Case ImportSelectFileType.[AddItem]
                btnSelectFiles.Text = "Add &Item..."
                btnSelectFiles.ToolTipText = "Add an Import to the selected import type"
                btnSelectFiles.ButtonStyle = Janus.Windows.EditControls.ButtonStyle.DropDown
                btnSelectFiles.DropDownContextMenu = New Janus.Windows.UI.CommandBars.UIContextMenu
                btnSelectFiles.Image = BrivaBexResourcesLibrary.NewRecord
            Case ImportSelectFileType.SelectFilesAddItem
                btnSelectFiles.Text = "Select &Files..."
                btnSelectFiles.ToolTipText = "Pick a new file to be imported"
                btnSelectFiles.ButtonStyle = Janus.Windows.EditControls.ButtonStyle.DropDownButton
                Me.cmdAddItem1.Image = BrivaBexResourcesLibrary.NewRecord
                Me.cmdSelectFiles1.Image = BrivaBexResourcesLibrary.FolderExplore
                btnSelectFiles.DropDownContextMenu = Me.SelectFilesContextMenu
                btnSelectFiles.Image = Nothing
            Case Else
                btnSelectFiles.Text = "Add &Item..."
                btnSelectFiles.ToolTipText = "Add an Import to the selected import type"
                btnSelectFiles.DropDownContextMenu = New Janus.Windows.UI.CommandBars.UIContextMenu
                btnSelectFiles.ButtonStyle = Janus.Windows.EditControls.ButtonStyle.DropDown
                btnSelectFiles.Image = BrivaBexResourcesLibrary.NewRecord
        End Select

        If btnSelectFiles.DropDownContextMenu IsNot Nothing Then
            ' The test is made on the button's menu, but the styling is applied to
            ' SelectFilesContextMenu whichever menu the branch attached.
            SetStandardMenuAppearance(Me.SelectFilesContextMenu)
        End If

        btnSelectFiles.Refresh()

    End Sub

    ''' <summary>
    ''' Each chosen file is handled on its own. A duplicate gets its own error message. Otherwise
    ''' the session's suggestions decide the outcome: with no match the file is listed as failed;
    ''' with one match, or a default, an item is added with that definition; with several matches
    ''' and no default, an item is added without a definition. Rule breaches from all files gather
    ''' in one BrokenRules list. At the end the grid is refreshed and a single summary message is
    ''' shown.
    ''' </summary>
    Protected Overridable Sub SelectMultipleFiles()

        FENSALIXMessagePresentation.RemoveAnyMessages()
        ' The filters limit the dialog to file types of the definitions that pass the current
        ' filters.
        BrowseFiles.Filter = MyImportSession.GetFileNameFilter(FilteredFileImportCategoryName, _
                                                               FilteredFileImportTypeID, FilteredFileImportOperator)

        Dim FailedFilesNames As New System.Text.StringBuilder
        Dim BrokenRules As FENSALIXBrokenRulesList = New FENSALIXBrokenRulesList

        ' A cancelled dialog still rebinds the grid before returning.
        If BrowseFiles.ShowDialog <> System.Windows.Forms.DialogResult.OK Then
            RefreshGrid()
            Return
        End If

        Dim FileName As String

        ' Example: a.csv has one match, b.xls has three with IndexOfDefaultImport 1, c.txt has
        ' none. a.csv gets match 0 and b.xls gets match 1. c.txt is named in the unsupported-files
        ' message.
        For Each FileName In BrowseFiles.FileNames
            ' Duplicates are checked against the whole list, including items added earlier in this
            ' same loop.
            If m_ImportList.IsSourceAlreadyAddedToList(FileName) Then
                FENSALIXMessagePresentation.ShowMessage("The selected file has has already been added to the list of files", _
                                                    "Duplicate File Selection", Me.FindForm, Me.btnSelectFiles, MessageIconType.ErrorMessage)
            Else

                Try

                    ' The same BrokenRules instance is passed for every file, so breaches from
                    ' several files add up.
                    Dim MatchingImports As MatchingImportDefinitionCollection = _
                                            MyImportSession.GetSuggestionsForMatchingImportDefinition( _
                                                FileName, BrokenRules, FilteredFileImportCategoryName, _
                                                FilteredFileImportTypeID, FilteredFileImportOperator)

                    ' aww, shucks
                    If MatchingImports Is Nothing OrElse MatchingImports.Count = 0 Then
                        FailedFilesNames.AppendLine(FileName)
                    ElseIf MatchingImports.Count = 1 OrElse MatchingImports.IndexOfDefaultImport IsNot Nothing Then

                        Dim ImportItem As FENSALIXImportListItem = FENSALIXObjectFactory.CreateObject(Of FENSALIXImportListItem)(Me)
                        ImportItem.Source = FileName
                        If MatchingImports.IndexOfDefaultImport IsNot Nothing Then
                            ImportItem.ImportDefinition = _
                                MatchingImports(MatchingImports.IndexOfDefaultImport.Value)
                        Else
                            ImportItem.ImportDefinition = MatchingImports(0)
                        End If

                        ' pick up all import source information
                        Dim ImportSourceType As ImportSourceType? = _
                                    ImportItem.ImportDefinition.ImportDefinition(0).ImportSourceType

                        ' are we dealing with an OLEDB style import
                        If FENSALIXImportSession.CheckIsImportSourceTypeOLEDBType(ImportSourceType.GetValueOrDefault()) = True Then

                            ' An OLEDB definition must resolve to a file-based data source. The
                            ' {0} in the message takes the button's current caption.
                            ImportItem.ConnectionType = CCCOLEDBConnectionTypeFactory.CreateConnectionType(ImportItem.ImportDefinition)
                            FENSALIXCheck.CheckCondition(ImportItem.ConnectionType.IsDataSourceAFile, _
                                                    "Cannot add a Database import type that is not of type file (e.g. Excel or Access) from the ""{0}"" option", btnSelectFiles.Text)
                            ' assign a datasource - make it the file the user selected
                            ImportItem.ConnectionType.DataSource = ImportItem.Source

                        Else
                            ' we're dealing with a non-OLEDB import
                            ImportItem.ConnectionType = Nothing

                        End If

                        ' The item is added only after its connection is set up. An exception
                        ' earlier in this block leaves the list without this file.
                        ImportList.Add(ImportItem)
                    Else

                        ' With several candidates and no default, the item gets no definition. Its
                        ' blank cell shows "(Please select)" and the user picks a definition from
                        ' the grid combo.
                        Dim ImportItem As FENSALIXImportListItem = FENSALIXObjectFactory.CreateObject(Of FENSALIXImportListItem)(Me)
                        ImportItem.Source = FileName
                        ImportItem.ConnectionType = Nothing
                        ImportItem.ImportDefinition = Nothing

                        ImportList.Add(ImportItem)
                    End If


                Catch ex As Exception
                    FailedFilesNames.AppendLine(FileName). _
                        AppendLine("(Error: " & ex.Message & ")")

                End Try
            End If
        Next

        ' always refresh the grid
        RefreshGrid()

        ' Rule breaches take priority: when any exist, the unsupported-files summary is not shown
        ' even if some files failed.
        If Not BrokenRules.IsAllValid Then
            FENSALIXMessagePresentation.ShowValidationMessage(BrokenRules, Me.FindForm, _
                                btnSelectFiles)
        ElseIf FailedFilesNames.Length > 0 Then
            FENSALIXMessagePresentation.ShowMessage( _
                "The following files do not appear to be supported import file types:" & vbCrLf & vbCrLf & FailedFilesNames.ToString, _
                "Invalid File Types", Me.FindForm, Me.btnSelectFiles, MessageIconType.ErrorMessage)
        End If


    End Sub

    ''' <summary>
    ''' Finds the enclosing PickFiles step and asks it for its definitions. A result is loaded only
    ''' when that table has exactly one row. No parent step, a Nothing table, zero rows and two or
    ''' more rows all give Nothing.
    ''' </summary>
    Protected Overridable ReadOnly Property SelectedImportDefinition() As FENSALIXFileImportDefinitionDataSet
        Get

            Dim UserControl As FENSALIXImportWizardStep_PickFiles = _
                        FindParent(Of FENSALIXImportWizardStep_PickFiles)(Me)

            If UserControl IsNot Nothing Then

                ' now - we'll use the UserControl rather than the ParentForm
                ' easiest way of retreiving the import definition...
                Dim FileImportDefinitions As FENSALIX_FileImportDefinitionDataTable = _
                        UserControl.FindFileImportDefinitions()

                ' see if we can find an import definition - either by user selection
                ' or by virtue of there only being a single one for a particular
                ' filtered list...
                If FileImportDefinitions IsNot Nothing AndAlso _
                        FileImportDefinitions.Rows.Count = 1 Then
                    ' The ID in the single row is loaded by GetImport.
                    Dim CurrentFileImportDefinitionID As Guid = _
                        CType(FileImportDefinitions(0).FileImportDefinitionID, Guid)
                    ' Load failures are passed on to the caller rather than being treated as
                    ' nothing selected.
                    Return FENSALIXMetaData.GetImport(CurrentFileImportDefinitionID, Nothing)
                Else
                    Return Nothing
                End If


            Else
                Return Nothing
            End If

        End Get
    End Property

    ''' <summary>
    ''' Needs exactly one definition from SelectedImportDefinition. Otherwise the user sees a dialog
    ''' message and no form opens.
    ''' </summary>
    Protected Overridable Sub AddItem()

        Dim MyImportDefinition As FENSALIXFileImportDefinitionDataSet = Me.SelectedImportDefinition

        If MyImportDefinition IsNot Nothing Then
            Dim MySelectImportDefinitionForm As FENSALIXSelectImportDefinitionForm = _
                    FENSALIXObjectFactory.CreateObject(Of FENSALIXSelectImportDefinitionForm)(Me)

            MySelectImportDefinitionForm.Initialise(MyImportSession, ImportList, MyImportDefinition)
            ' Removing before adding keeps the close handler attached only once on this form.
            RemoveHandler MySelectImportDefinitionForm.FormClosed, AddressOf FENSALIXImportWizardStep_PickImportDefinition_ChildFormClosed
            AddHandler MySelectImportDefinitionForm.FormClosed, AddressOf FENSALIXImportWizardStep_PickImportDefinition_ChildFormClosed

            ' The owner is the containing form, or MainForm when the control is not hosted on a
            ' form.
            If Me.FindForm IsNot Nothing Then
                FENSALIXFormOpener.OpenFormModal(MySelectImportDefinitionForm, Me.FindForm)
            Else
                FENSALIXFormOpener.OpenFormModal(MySelectImportDefinitionForm, MainForm)
            End If

        Else
            FENSALIXMessagePresentation.ShowMessage("You must select an import before you can add an item", _
                "No Import Selected", Me.FindForm, btnSelectFiles, MessageIconType.ErrorMessage, _
                MessageType.DialogMessage)

        End If

    End Sub

    ''' <summary>
    ''' Returns Nothing both for a Nothing row and for a row whose data is not an import list item.
    ''' </summary>
    Protected Overridable Function FindImportListItemGridExRow(ByVal row As Janus.Windows.GridEX.GridEXRow) As FENSALIXImportListItem
        If row Is Nothing Then
            Return Nothing
        Else
            Return TryCast(row.DataRow, FENSALIXImportListItem)
        End If
    End Function

    Private Sub GridImportFileList_CellEdited(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridImportFileList.CellEdited
        ' Pushes the finished edit into the bound item at once and redraws, so the formatting
        ' handler shows the new definition name.
        GridImportFileList.UpdateData()
        GridImportFileList.Refresh()
    End Sub

    Private Sub GridImportFileList_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridImportFileList.FormattingRow
        OnImportFileListFormattingRow(e)
    End Sub

    ''' <summary>
    ''' The cell shows the item's definition name instead of its raw value, or "(Please select)"
    ''' when the value is blank. Rows with no import item or no FileImportType cell are left
    ''' unchanged.
    ''' </summary>
    Protected Overridable Sub OnImportFileListFormattingRow(ByVal e As Janus.Windows.GridEX.RowLoadEventArgs)

        Dim row As FENSALIXImportListItem = FindImportListItemGridExRow(e.Row)
        Dim cell As Janus.Windows.GridEX.GridEXCell = e.Row.Cells("FileImportType")

        If (row IsNot Nothing AndAlso cell IsNot Nothing) Then
            If FENSALIXBlankLibrary.IsBlank(cell.Value) Then
                cell.Text = "(Please select)"
            Else
                cell.Text = row.FileImportDefinitionName
            End If
        End If

    End Sub

    ''' <summary>
    ''' Asks the session again for suggestions for the item's source under the current filters,
    ''' without a BrokenRules list. It returns a combo holding those definitions, or Nothing when
    ''' there are none.
    ''' </summary>
    Public Overridable Function CreateEditControl(ByVal row As FENSALIXImportListItem, ByVal AvailableWidth As Integer) As System.Windows.Forms.Control
        Dim SourceURI As String = row.Source
        Dim MatchingImports As MatchingImportDefinitionCollection = _
                                    MyImportSession.GetSuggestionsForMatchingImportDefinition(SourceURI, _
                                            Nothing, FilteredFileImportCategoryName, _
                                            FilteredFileImportTypeID, FilteredFileImportOperator)

        If MatchingImports IsNot Nothing AndAlso MatchingImports.Count > 0 Then
            Dim Combo As New FENSALIXImportTypePickerCombo
            Combo.Initialise(MatchingImports.ToArray())
            Return Combo
        Else
            Return Nothing
        End If
    End Function

    Private Sub GridImportFileList_InitCustomEdit(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.InitCustomEditEventArgs) Handles GridImportFileList.InitCustomEdit
        OnImportFileListInitCustomEdit(e)
    End Sub

    ''' <summary>
    ''' Only the FileImportType column gets a custom editor, and fixed items get none. When
    ''' CreateEditControl returns Nothing, no EditControl is set.
    ''' </summary>
    Protected Overridable Sub OnImportFileListInitCustomEdit(ByVal e As Janus.Windows.GridEX.InitCustomEditEventArgs)

        If String.Equals(e.Column.Key, "FileImportType", StringComparison.OrdinalIgnoreCase) Then
            Dim row As FENSALIXImportListItem = FindImportListItemGridExRow(e.Row)
            If row IsNot Nothing AndAlso row.IsFixed Then Exit Sub
            If row IsNot Nothing Then
                Dim ctl As Control = CreateEditControl(row, e.Column.Width)
                If ctl IsNot Nothing Then

                    Dim InitialValue As Object = e.Value
                    Dim sEditChar As String = CStr(e.EditChar)
                    ' An edit started by a keystroke tries to turn that character into a starting
                    ' value. Example: a space trims to length 0, so the cell's current value is
                    ' kept. If conversion fails, the current value is kept as well.
                    If e.EditChar <> vbNullChar And Len(Trim(sEditChar)) > 0 Then
                        Try
                            InitialValue = FENSALIXDataTypeConverter.Convert(sEditChar, GetType(FENSALIXImportTypePickerCombo))
                        Catch ex As Exception
                            InitialValue = e.Value
                        End Try
                    End If
                    SetEditControlValue(InitialValue, ctl)
                    e.EditControl = ctl

                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' The combo takes the value as its SelectedValue. Any other control is cast to EditBox, and
    ''' Nothing or DBNull becomes empty text. The type test is an exact match, so a subclass of the
    ''' combo takes the EditBox path.
    ''' </summary>
    Protected Overridable Sub SetEditControlValue(ByVal InitialValue As Object, ByVal ctl As Windows.Forms.Control)

        If ctl.GetType Is GetType(FENSALIXImportTypePickerCombo) Then
            Dim MyCombo As FENSALIXImportTypePickerCombo = CType(ctl, FENSALIXImportTypePickerCombo)
            MyCombo.SelectedValue = InitialValue
        Else
            If InitialValue Is Nothing OrElse InitialValue Is DBNull.Value Then
                CType(ctl, Janus.Windows.GridEX.EditControls.EditBox).Text = ""
            Else
                CType(ctl, Janus.Windows.GridEX.EditControls.EditBox).Text = CStr(InitialValue)
            End If
        End If

    End Sub

    Private Sub GridImportFileList_EndCustomEdit(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.EndCustomEditEventArgs) Handles GridImportFileList.EndCustomEdit
        OnImportFileListEndCustomEdit(e)
    End Sub

    ''' <summary>
    ''' The outcome depends on whether the old cell value and the new control value are blank. Blank
    ''' to set assigns the definition. Set to blank clears it when the new value is Nothing. Both
    ''' blank changes nothing. Both set converts the value and compares it with the current
    ''' definition. Unlike InitCustomEdit, the row is used here without a Nothing check.
    ''' </summary>
    Protected Overridable Sub OnImportFileListEndCustomEdit(ByVal e As Janus.Windows.GridEX.EndCustomEditEventArgs)


        If String.Equals(e.Column.Key, "FileImportType", StringComparison.OrdinalIgnoreCase) Then
            Dim row As FENSALIXImportListItem = FindImportListItemGridExRow(e.Row)

            ' A fixed item keeps its definition, and the event arguments are left untouched.
            If row.IsFixed Then Exit Sub

            Dim NewValue As Object = GetEditControlValue(e.EditControl)

            If FENSALIXBlankLibrary.IsBlank(e.Value) And Not FENSALIXBlankLibrary.IsBlank(NewValue) Then

                e.DataChanged = True

                ' The cell value becomes the definition's display name, while the definition
                ' itself is stored on the item.
                row.ImportDefinition = CType(NewValue, FENSALIXFileImportDefinitionDataSet)

                e.Value = row.FileImportDefinitionName

                ' pick up all import source information
                Dim ImportSourceType As ImportSourceType? = _
                                row.ImportDefinition.ImportDefinition(0).ImportSourceType

                ' are we dealing with an OLEDB style import
                If FENSALIXImportSession.CheckIsImportSourceTypeOLEDBType(ImportSourceType.GetValueOrDefault()) Then

                    ' Same connection rule as in SelectMultipleFiles: an OLEDB definition needs a
                    ' file data source set to the item's Source, and any other definition has no
                    ' connection.
                    row.ConnectionType = CCCOLEDBConnectionTypeFactory.CreateConnectionType(row.ImportDefinition)
                    FENSALIXCheck.CheckCondition(row.ConnectionType.IsDataSourceAFile, _
                                            "Cannot add a Database import type that is not of type file (e.g. Excel or Access) from the ""{0}"" option", btnSelectFiles.Text)
                    ' assign a datasource - make it the file the user selected
                    row.ConnectionType.DataSource = row.Source

                Else
                    ' we're dealing with a non-OLEDB import
                    row.ConnectionType = Nothing

                End If


            ElseIf (Not FENSALIXBlankLibrary.IsBlank(e.Value)) And FENSALIXBlankLibrary.IsBlank(NewValue) Then

                e.DataChanged = True
                ' When NewValue is Nothing, the cell value is cleared to DBNull and
                ' row.ImportDefinition and row.ConnectionType are cleared as well.
                If NewValue Is Nothing Then
                    row.ImportDefinition = Nothing
                    row.ConnectionType = Nothing
                    e.Value = DBNull.Value
                Else

                    row.ImportDefinition = CType(NewValue, FENSALIXFileImportDefinitionDataSet)
                    e.Value = row.FileImportDefinitionName

                    ' pick up all import source information
                    Dim ImportSourceType As ImportSourceType? = _
                            row.ImportDefinition.ImportDefinition(0).ImportSourceType

                    ' are we dealing with an OLEDB style import
                    If FENSALIXImportSession.CheckIsImportSourceTypeOLEDBType(ImportSourceType.GetValueOrDefault()) Then

                        row.ConnectionType = CCCOLEDBConnectionTypeFactory.CreateConnectionType(row.ImportDefinition)
                        FENSALIXCheck.CheckCondition(row.ConnectionType.IsDataSourceAFile, _
                                                "Cannot add a Database import type that is not of type file (e.g. Excel or Access) from the ""{0}"" option", btnSelectFiles.Text)
                        ' assign a datasource - make it the file the user selected
                        row.ConnectionType.DataSource = row.Source

                    Else
                        ' we're dealing with a non-OLEDB import
                        row.ConnectionType = Nothing

                    End If
                End If
            ElseIf FENSALIXBlankLibrary.IsBlank(e.Value) And FENSALIXBlankLibrary.IsBlank(NewValue) Then
                ' Both values blank: nothing is written back.
                e.DataChanged = False
            Else
                Try
                    Dim CurrentValue As FENSALIXFileImportDefinitionDataSet = _
                            CType(FENSALIXDataTypeConverter.Convert(NewValue, GetType(FENSALIXFileImportDefinitionDataSet)),  _
                            FENSALIXFileImportDefinitionDataSet)

                    ' Choosing the definition the item already has leaves DataChanged False and
                    ' changes nothing on the item.
                    If Object.Equals(row.ImportDefinition, CurrentValue) Then
                        e.DataChanged = False
                    Else
                        e.DataChanged = True

                        row.ImportDefinition = CurrentValue
                        e.Value = row.FileImportDefinitionName

                        ' pick up all import source information
                        Dim ImportSourceType As ImportSourceType? = _
                                row.ImportDefinition.ImportDefinition(0).ImportSourceType

                        ' are we dealing with an OLEDB style import
                        If FENSALIXImportSession.CheckIsImportSourceTypeOLEDBType(ImportSourceType.GetValueOrDefault()) Then

                            ' A definition that differs from the current one rebuilds the
                            ' connection by the same OLEDB rule as above.
                            row.ConnectionType = CCCOLEDBConnectionTypeFactory.CreateConnectionType(row.ImportDefinition)
                            FENSALIXCheck.CheckCondition(row.ConnectionType.IsDataSourceAFile, _
                                                    "Cannot add a Database import type that is not of type file (e.g. Excel or Access) from the ""{0}"" option", btnSelectFiles.Text)
                            ' assign a datasource - make it the file the user selected
                            row.ConnectionType.DataSource = row.Source

                        Else
                            ' we're dealing with a non-OLEDB import
                            row.ConnectionType = Nothing

                        End If
                    End If

                Catch ex As Exception
                    ' conversion failed
                    e.DataChanged = False
                End Try
            End If
        End If

    End Sub

    ''' <summary>
    ''' Mirrors SetEditControlValue. A combo with nothing selected yields Nothing, which
    ''' EndCustomEdit takes as clearing the definition. Any other control is read as EditBox text.
    ''' </summary>
    Protected Overridable Function GetEditControlValue(ByVal ctl As Windows.Forms.Control) As Object

        If ctl.GetType Is GetType(FENSALIXImportTypePickerCombo) Then
            Dim MyCombo As FENSALIXImportTypePickerCombo = CType(ctl, FENSALIXImportTypePickerCombo)
            If MyCombo.SelectedItem IsNot Nothing Then
                ' EndCustomEdit casts this Value to FENSALIXFileImportDefinitionDataSet, so combo
                ' items must carry the definition data set as their value.
                Return MyCombo.SelectedItem.Value
            Else
                Return Nothing
            End If

        Else
            Return CType(ctl, Janus.Windows.GridEX.EditControls.EditBox).Text
        End If

    End Function

    Private Sub SelectFilesContextMenu_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles SelectFilesContextMenu.CommandClick
        OnSelectFilesContextMenuCommandClick(e)
    End Sub

    ''' <summary>
    ''' cmdAddItem1 and cmdSelectFiles1 belong to SelectFilesContextMenu, which the button shows in
    ''' SelectFilesAddItem mode. The two are tested separately, and each command runs its own
    ''' action.
    ''' </summary>
    Protected Overridable Sub OnSelectFilesContextMenuCommandClick(ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        If e.Command Is cmdAddItem1 Then
            AddItem()
        End If
        If e.Command Is cmdSelectFiles1 Then
            SelectMultipleFiles()
        End If
    End Sub

    Private Sub btnOpenExample_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOpenExample.Click

        ' Breaches returned by OnOpenExampleClick are shown next to the button. A Nothing result
        ' or an all-valid list shows nothing.
        Dim BrokenRules As FENSALIXBrokenRulesList = OnOpenExampleClick()

        If BrokenRules IsNot Nothing AndAlso Not BrokenRules.IsAllValid Then
            FENSALIXMessagePresentation.ShowValidationMessage(BrokenRules, Me.FindForm, _
                btnOpenExample)
        End If

    End Sub

    ''' <summary>
    ''' With no single selected definition, nothing is exported and an empty rules list is returned.
    ''' Otherwise example files are exported for that definition, breaches are collected in the
    ''' returned list, and each file produced is opened in turn.
    ''' </summary>
    Protected Overridable Function OnOpenExampleClick() As FENSALIXBrokenRulesList

        Dim BrokenRules As FENSALIXBrokenRulesList = _
                New FENSALIXBrokenRulesList

        Dim MyImportDefinition As FENSALIXFileImportDefinitionDataSet = Me.SelectedImportDefinition

        If MyImportDefinition IsNot Nothing Then
            Dim Filenames As List(Of String) = _
                ExportExampleImportFile(MyImportDefinition, BrokenRules)
            If Filenames IsNot Nothing AndAlso _
                    Filenames.Count > 0 Then
                For Each Filename In Filenames
                    OpenFile(Filename)
                Next
            End If
        End If

        Return BrokenRules

    End Function


End Class
