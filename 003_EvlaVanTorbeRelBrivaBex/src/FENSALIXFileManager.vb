' A Windows form that lists stored file records in a grid, filters them by library, system or
' user-added status and by creator, and wires open, paste and add commands into the grid and an
' add button. The constructor calls Initialise to show or hide the OK/Cancel buttons and the
' filter row, and on load the commands are set up before the grid is first filled. Each filter
' change reloads the grid through SetDataView, which acts only once the form has been created.
' Editing a row's library flag goes through UpdateIsLibraryFile, which asks the user before
' unflagging another library file of the same name and saves both records.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Imports EvlaVan.TorbeRel.VallaDor
Imports Janus.Windows.GridEX

Public Class FENSALIXFileManager
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Me.Initialise(False, True)
    End Sub


    ''' <summary>
    ''' The one-argument overload always shows the option filters.
    ''' </summary>
    Public Sub Initialise(ByVal ShowOKCancelButtons As Boolean)
        Me.Initialise(ShowOKCancelButtons, True)
    End Sub
    Public Sub Initialise(ByVal ShowOKCancelButtons As Boolean, ByVal ShowOptionFilters As Boolean)
        Me.SetupOKCancelButtons(ShowOKCancelButtons)
        Me.ShowHideOptionFilters(ShowOptionFilters)
    End Sub

    ''' <summary>
    ''' The open and paste commands go into the grid's own command list so they appear in its
    ''' context menu. The open command is also bound to btnCmdOpen, and the paste and new-record
    ''' commands are offered by btnAddCmd.
    ''' </summary>
    Protected Overridable Sub SetupCommands()

        'get the new record command from the grid
        Dim lNewCmd As FENSALIXGridNewRecordCommand = Me.grdFiles.NewRecordCommand

        'create the paste file command
        Dim lCopyCmd As FENSALIXPasteFileCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXPasteFileCommand)(Me)

        'now add our custom button to the grid
        Me.grdFiles.AddCustomButtons(btnCmdOpen)

        'create the open command
        Dim lOpenCmd As FENSALIXOpenFileCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXOpenFileCommand)(Me)

        'add the open and paste commands to the grid as we need them in the context menu.
        Dim lGridCmds As FENSALIXCommandList = Me.grdFiles.GetCommands(False)
        lGridCmds.EnsureCommandIsAdded(lOpenCmd)
        lGridCmds.EnsureCommandIsAdded(lCopyCmd)

        'setup the button
        Me.btnCmdOpen.Command = lOpenCmd

        ' Clicking the add button runs the new-record command by default, while its list offers
        ' paste first and then new record.
        btnAddCmd.DefaultCommand = lNewCmd
        Dim lCommandList As New List(Of ICCCCommand)
        lCommandList.Add(lCopyCmd)
        lCommandList.Add(lNewCmd)
        btnAddCmd.SetCommands(Me.grdFiles, lCommandList)
    End Sub


    Protected Overrides Sub OnLoadSafe(e As EventArgs)

        'fire event as we always must
        MyBase.OnLoadSafe(e)


        ' Commands are set up before the first LoadGrid call, after the base load has run.
        SetupCommands()

        LoadGrid()

    End Sub

    ''' <summary>
    ''' Showing the buttons also binds Enter and Escape to OK and Cancel through AcceptButton and
    ''' CancelButton. Hiding them clears those bindings, so the keys no longer trigger the hidden
    ''' buttons.
    ''' </summary>
    Protected Overridable Sub SetupOKCancelButtons(ByVal ShowOKCancelButtons As Boolean)
        If (ShowOKCancelButtons = True) Then
            Me.btnOK.Visible = True
            Me.btnCancel.Visible = True
            Me.AcceptButton = Me.btnOK
            Me.CancelButton = Me.btnCancel
        Else
            Me.btnOK.Visible = False
            Me.btnCancel.Visible = False
            Me.AcceptButton = Nothing
            Me.CancelButton = Nothing
        End If
    End Sub
    Protected Overridable Sub ShowHideOptionFilters(ByVal ShowOptionFilters As Boolean)
        If (ShowOptionFilters = True) Then
            ' AutoSize lets the filter row take its content height, while Absolute with a height
            ' of 0 collapses it.
            Me.pnlFiles.RowStyles(0).SizeType = SizeType.AutoSize
        Else
            Me.pnlFiles.RowStyles(0).SizeType = SizeType.Absolute
            Me.pnlFiles.RowStyles(0).Height = 0
        End If
    End Sub
    ''' <summary>
    ''' OK and Cancel both only close the form, so an override is needed to tell them apart.
    ''' </summary>
    Protected Overridable Sub OnOkOrCancelButtonClicked()

        Me.Close()

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        OnOkOrCancelButtonClicked()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        OnOkOrCancelButtonClicked()

    End Sub
    ''' <summary>
    ''' If either size column exists, both cells are tried. Each has its own Try, so a missing
    ''' column or a value that CInt cannot convert leaves that cell's text unchanged without
    ''' stopping the other.
    ''' </summary>
    Protected Overridable Sub OnGridFormattingRow(e As RowLoadEventArgs)
        'a size column may be present without data for it, so ignore any failure formatting the sizes here
        If e.Row.Table.Columns.Contains("Size") OrElse e.Row.Table.Columns.Contains("OriginalSize") Then
            Try
                e.Row.Cells("OriginalSize").Text = FENSALIXCompressionLibrary.GetFileSizeDescription(CInt(e.Row.Cells("OriginalSize").Value))
            Catch ex As Exception

            End Try
            Try
                e.Row.Cells("Size").Text = FENSALIXCompressionLibrary.GetFileSizeDescription(CInt(e.Row.Cells("Size").Value))
            Catch ex As Exception

            End Try
        End If

    End Sub

    Private Sub grdFiles_FormattingRow(sender As Object, e As RowLoadEventArgs) Handles grdFiles.FormattingRow
        Me.OnGridFormattingRow(e)
    End Sub

    Protected Overridable Sub OnGridFilesCommandExecuting(sender As Object, e As FENSALIXCommandCancelEventArgs)
        ' TryCast gives Nothing for any other command type, so only add-file commands are changed.
        ' They are marked as library files exactly when the Library Files option is selected.
        Dim lAddCmd As FENSALIXAddFileCommand = TryCast(e.Command, FENSALIXAddFileCommand)

        If Not lAddCmd Is Nothing Then
            lAddCmd.IsLibraryFile = Me.optShowLibraryFiles.Checked
        End If

    End Sub

    Private Sub grdFiles_CommandExecuting(sender As Object, e As FENSALIXCommandCancelEventArgs) Handles grdFiles.CommandExecuting
        Me.OnGridFilesCommandExecuting(sender, e)
    End Sub

    Private Sub chkMyAddedFiles_CheckedChanged(sender As Object, e As EventArgs) Handles chkMyAddedFiles.CheckedChanged
        SetDataView()
    End Sub

    Private Sub optShow_CheckedChanged(sender As Object, e As EventArgs) Handles optShowLibraryFiles.CheckedChanged, optShowAllFiles.CheckedChanged, optShowSystemFiles.CheckedChanged, optShowUserAddedFiles.CheckedChanged
        ' CheckedChanged fires on the radio button being unchecked as well as on the one being
        ' checked. Reloading only for the checked one avoids loading the grid twice per switch.
        Dim lRbo As FENSALIXRadioButton = DirectCast(sender, FENSALIXRadioButton)
        If (lRbo.Checked) Then
            SetDataView()
        End If
    End Sub

    Protected Overridable Sub SetDataView()
        ' Before the form is created, changes such as designer initialisation do not load data;
        ' OnLoadSafe does the first load instead.
        If (Me.Created) Then
            LoadGrid()
        End If

    End Sub

    Protected Overridable Sub LoadGrid()
        Dim lFENSALIXFile As FENSALIX_FileDataTable = Me.grdFiles.GetTable(Of FENSALIX_FileDataTable)()
        Dim lView As FENSALIXDataViewDataSet = grdFiles.GetView(lFENSALIXFile)

        ' Column selection, captions, widths and sort order are applied only when the grid reports
        ' it needs initialising, so later reloads keep any layout the user has changed.
        If grdFiles.GetNeedsToBeInitialised() Then

            'remove default list of columns
            lView.Columns.EnsureColumnsAreSelected(False, False, lFENSALIXFile.FileIDColumn, lFENSALIXFile.FileStorageTypeColumn, lFENSALIXFile.IsSystemFileColumn, lFENSALIXFile.AWSBucketColumn)

            'select the columns we want by default
            lView.Columns.EnsureColumnsAreSelected(True, False, lFENSALIXFile.OriginalFileNameColumn, lFENSALIXFile.OriginalSizeColumn, lFENSALIXFile.CreatedByColumn, lFENSALIXFile.CreatedDateColumn)


            'now format the columns correctly
            lView.Columns.EnsureColumnIsSelected(True, False, lFENSALIXFile.CreatedByColumn).AutoAdjustFieldWidth = False
            Dim lCol As FENSALIX_DataView_ColumnRow = lView.Columns.EnsureColumnIsSelected(True, False, lFENSALIXFile.FileTypeDescriptionColumn)
            lCol.Caption = "File Type"
            lCol.ColumnWidth = 80
            lCol.AutoAdjustFieldWidth = False
            lView.Columns.EnsureColumnIsSelected(True, True, lFENSALIXFile.IsLibraryFileColumn)
            lView.SortOrders.SetColumnsSortOrder(SortDirection.Ascending, lFENSALIXFile.CreatedDateColumn)
        End If


        ' Earlier option filters are removed first so switching options does not stack conditions,
        ' while filters the user entered remain.
        lView.Filters.RemoveAllNonUserExpressions()
        If Me.optShowLibraryFiles.Checked Then
            lView.Filters.SetColumnFilter(lFENSALIXFile.IsLibraryFileColumn, True)
        End If

        ' System Files and User Added Files filter the same column with True and False, and All
        ' Files adds no filter at all.
        If Me.optShowSystemFiles.Checked Then
            lView.Filters.SetColumnFilter(lFENSALIXFile.IsSystemFileColumn, True)
        End If

        If Me.optShowUserAddedFiles.Checked Then
            lView.Filters.SetColumnFilter(lFENSALIXFile.IsSystemFileColumn, False)
        End If

        ' This creator filter combines with whichever option filter is set above.
        If Me.chkMyAddedFiles.Checked Then
            lView.Filters.SetColumnFilter(lFENSALIXFile.CreatedByColumn, FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing))
        End If
        Me.grdFiles.SetDataSource(lFENSALIXFile, lView)

    End Sub


    Private Sub grdFiles_ValueUpdated(ByVal sender As Object, ByVal e As FENSALIXDataRowDataColumnChangeEventArgs) Handles grdFiles.ValueUpdated

        Me.UpdateIsLibraryFile(e)


    End Sub

    Protected Overridable Sub UpdateIsLibraryFile(e As FENSALIXDataRowDataColumnChangeEventArgs)
        ' Only edits to the IsLibraryFile column are handled; other column updates are ignored.
        If e.Column.ColumnName = CType(e.Row.Table, FENSALIX_FileDataTable).IsLibraryFileColumn.ColumnName Then

            ' A separate table is loaded with the edited row's filter, and its first row is used,
            ' so the filter must match at least one stored record.
            Dim lFENSALIXFile As FENSALIX_FileDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_FileDataTable)(Me)
            lFENSALIXFile.TableAdapter.Load(lFENSALIXFile, e.Row.GetRowFilter(True, False))

            Dim lFENSALIXFileName As String = lFENSALIXFile(0).OriginalFileName

            Dim lOldFENSALIXFile As FENSALIX_FileRow = FENSALIX_FileDataTable.FindLibraryFileByOriginalFileName(lFENSALIXFileName)

            ' A null flag is treated as False.
            Dim lNewValue As Nullable(Of Boolean) = FENSALIXDataTypeConverter.Convert(Of Nullable(Of Boolean))(e.Row(e.Column))
            If Not lNewValue.HasValue Then
                lNewValue = False
            End If

            Dim lLibraryFilesAlreadySet As Boolean = False

            'set main files flag appropriately
            If lNewValue.Value AndAlso Not lOldFENSALIXFile Is Nothing Then

                Dim lBuilder As New Text.StringBuilder

                lBuilder.AppendLine(String.Format("A library file of the same name '{0}' already exists.", lFENSALIXFileName))
                lBuilder.AppendLine("No two files flagged as a 'library file' can have the same name.")


                If FENSALIXMessagePresentation.ShowAskCustomQuestion(lBuilder.ToString, "Library File Already Exists", Me, Me.grdFiles, New FENSALIXButtonOption("Continue", "Set this file and set it as the 'Library File'" & vbCrLf & "Note: the existing file of the same name will still remain and be available from the All Files view."), New FENSALIXButtonOption("Cancel", "Abort the change to this file and leave the other file as the library file."), Nothing, Nothing, Nothing).Caption = "Cancel" Then

                    ' Choosing Cancel puts the cell back to False and returns before anything is
                    ' saved.
                    e.Row(e.Column) = False
                    Return

                End If

                ' The other file is unflagged and saved before this file's new value is saved.
                lOldFENSALIXFile.IsLibraryFile = False
                Dim lTable As FENSALIX_FileDataTable = lOldFENSALIXFile.Table
                lTable.TableAdapter.Save(lTable)

                lLibraryFilesAlreadySet = True

            End If


            'set new value
            lFENSALIXFile(0).IsLibraryFile = lNewValue
            lFENSALIXFile.TableAdapter.Save(lFENSALIXFile)

            ' A reload is needed when viewing library files, because the row may now enter or
            ' leave the filtered set, or when another file's flag was also changed.
            If Me.optShowLibraryFiles.Checked OrElse lLibraryFilesAlreadySet Then
                Me.grdFiles.ReloadListToShowChangedData()
            End If


        End If
    End Sub
End Class
