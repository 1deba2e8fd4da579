' Dialog that either attaches new files to a record or edits the details of an existing
' attachment, depending on whether Initialise receives a row to edit. Initialise stores the linked
' row, the row to edit and the permission flag, fills the Add To combo and loads the edited row's
' values. The option buttons, the file grid and the file name box then keep the caption and the
' enabled controls in step through UpdateDefaultCaption and SetControls. On OK, new attachments
' are created from local paths, the clipboard or the document library, and the resulting file rows
' are gathered into SelectedFiles for the caller, while edits are saved straight to the
' attachment's table. Confidential attachments get a permissions page whose dataset
' InitialisePermissions builds on first need, and its group rows supply the group IDs passed to
' each add.
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXRoutines
Imports System.Text

Public Class FENSALIXNewAttachmentForm : Inherits CCCbaseForm
	''' <summary>
	''' Record the new attachment is added to by default, and the first entry of the Add To combo;
	''' Nothing hides the Add To panel.
	''' </summary>
	Private m_LinkedDataRow As FENSALIXDataRow = Nothing
    ''' <summary>
    ''' Attachment being edited; when set, the form runs in edit mode (see IsEditingAttachment) and
    ''' OK saves this row instead of adding files.
    ''' </summary>
    Private m_RowToEdit As FENSALIX_RecordAttachmentRow = Nothing
    ''' <summary>
    ''' Copied from Initialise so that btnOK_Click only overwrites the stored confidential flag when
    ''' the user was allowed to change it.
    ''' </summary>
    Private m_AllowSetPermissions As Boolean = False

    Private ReadOnly Property IsEditingAttachment() As Boolean
        Get
            Return (m_RowToEdit IsNot Nothing)
        End Get
    End Property


    ''' <summary>
    ''' Setup the add to combo box with the supplied linked row and any related rows. If none can be added to then make that clear to the user.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetupAddToCombo()
        ' Clears entries left by an earlier call, so calling Initialise again does not duplicate
        ' items.
        DirectCast(cboAddTo.Items, System.Collections.CollectionBase).Clear()
        If m_LinkedDataRow Is Nothing Then
            ' Don't show the panel
            pnlAddTo.Visible = False
            Return
        End If
        pnlAddTo.Visible = True
        ' The linked row always goes in first, which is why SelectedIndex is set to 0 at the end.
        cboAddTo.Items.Add(New FENSALIXAddToItem(m_LinkedDataRow, True))

        Dim FoundLinkableRecords As Boolean = False
        Dim RelatedItems() As FENSALIXDataRow = FENSALIXApplicationContext.GetCurrentContext.GetRelatedItems

        Dim RelatedRowInfo As FENSALIX_DataSourceRow
        ' Only related rows whose table has a data source definition are offered. If none qualify,
        ' the combo stays locked to the linked row.
        If Not RelatedItems Is Nothing AndAlso RelatedItems.Length > 0 Then
            For Each ri As FENSALIXDataRow In RelatedItems
                RelatedRowInfo = Nothing
                If ri.Table IsNot Nothing Then
                    RelatedRowInfo = ri.Table.DataSourceDefinitionRow
                End If
                If RelatedRowInfo IsNot Nothing Then
                    cboAddTo.Items.Add(New FENSALIXAddToItem(ri, False))
                    FoundLinkableRecords = True
                End If
            Next
        End If

        If FoundLinkableRecords = False Then
            cboAddTo.Enabled = False
            lblAddTo.Enabled = False
        Else
            ' Once an attachment exists, the record it belongs to cannot be changed here, so the
            ' combo is locked in edit mode.
            Dim EditingAttachment As Boolean = IsEditingAttachment
            cboAddTo.Enabled = Not EditingAttachment
            lblAddTo.Enabled = Not EditingAttachment
        End If

        ' Selects the linked row. LoadValuesFromAttachmentToEditIfNecessary may then move the
        ' selection to the record the edited attachment belongs to.
        cboAddTo.SelectedIndex = 0
    End Sub


    ''' <summary>
    ''' Returns the value of the chosen combo entry as a FENSALIXAddToItem, or Nothing when nothing
    ''' is selected or the value is some other type.
    ''' </summary>
    Private ReadOnly Property AddToSelectedItem() As FENSALIXAddToItem
        Get
            If cboAddTo.SelectedIndex < 0 OrElse cboAddTo.SelectedItem Is Nothing Then
                Return Nothing
            Else
                Return TryCast(cboAddTo.SelectedValue, FENSALIXAddToItem)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Selects the combo entry whose row belongs to the given data source and whose single primary
    ''' key, as text, matches the given value ignoring case. For example, a key of "ab12" matches
    ''' "AB12". If several entries match, the last one in the list stays selected. If none match,
    ''' the selection is left as it was.
    ''' </summary>
    Private Sub SetAddTo(ByVal DataSourceID As Guid, ByVal RowPrimaryKeyValue As String)
        For Each aItem As Janus.Windows.EditControls.UIComboBoxItem In cboAddTo.Items
            Dim ai As FENSALIXAddToItem = TryCast(aItem.Value, FENSALIXAddToItem)
            ' Only works if single primary key datasource
            If ai IsNot Nothing AndAlso ai.Row.Table.DataSourceID = DataSourceID AndAlso ai.Row.Table.PrimaryKey.Count() = 1 Then
                ' Only single-column keys are compared, so rows with composite keys are never
                ' matched.
                Dim v As Object = ai.Row.Item(ai.Row.Table.PrimaryKey(0))
                Dim sv As String = Nothing
                If v IsNot Nothing Then
                    sv = v.ToString
                End If
                If String.Equals(sv, RowPrimaryKeyValue, StringComparison.OrdinalIgnoreCase) Then
                    cboAddTo.SelectedValue = aItem.Value
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Load values if linked datarow not just newly added record
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadValuesFromAttachmentToEditIfNecessary(ByVal AllowSetPermissions As Boolean)
        ' With no row to edit, only the audit label is cleared, and the fields keep whatever the
        ' designer or the user left in them.
        If m_RowToEdit Is Nothing Then
            lblAuditDetails.Text = ""
        Else
            ' Just setup the captions etc that they are used to wish to enter
            txtCaption.Text = m_RowToEdit.Caption
            txtCategories.Text = m_RowToEdit.Categories
            txtNotes.Text = m_RowToEdit.Notes
            ' When permissions may not be set, the box shows unchecked even for a confidential
            ' attachment. btnOK_Click then leaves the stored flag alone because
            ' m_AllowSetPermissions is False. Changing Checked here raises
            ' chkIsConfidential_CheckedChanged, which relies on m_RowToEdit already being set.
            chkIsConfidential.Checked = If(AllowSetPermissions, m_RowToEdit.IsConfidential.Value, False)
            lblAuditDetails.Text = "Created: " & m_RowToEdit.CreatedBy & ", " & m_RowToEdit.CreatedDate
            ' Must run after SetupAddToCombo, because it searches the combo's items to select the
            ' record the attachment is stored against.
            SetAddTo(m_RowToEdit.DataSourceID.Value, m_RowToEdit.RowPrimaryKeyValue)
        End If
    End Sub

#Region " Initialise "
    ''' <summary>
    ''' Simplest form: add mode, with categories, notes and permissions hidden.
    ''' </summary>
    Public Overloads Sub Initialise(ByVal LinkedDataRow As FENSALIXDataRow)
        Initialise(LinkedDataRow, False, False, False, Nothing)
    End Sub

    Public Overloads Sub Initialise(ByVal LinkedDataRow As FENSALIXDataRow, ByVal AllowSetCategories As Boolean)
        Initialise(LinkedDataRow, AllowSetCategories, False, False, Nothing)
    End Sub

    ''' <summary>
    ''' Sets the form up before it is shown. The fields must be assigned before SetupAddToCombo and
    ''' LoadValuesFromAttachmentToEditIfNecessary run, because both read them through
    ''' IsEditingAttachment and m_RowToEdit.
    ''' </summary>
    Public Overloads Sub Initialise(ByVal LinkedDataRow As FENSALIXDataRow, ByVal AllowSetCategories As Boolean, ByVal AllowSetNotes As Boolean, ByVal AllowSetPermissions As Boolean, ByVal RowToEdit As FENSALIX_RecordAttachmentRow)
        If LinkedDataRow IsNot Nothing Then
            ' SetAddTo and the attachment keys work with a single primary key value, so linked
            ' rows with composite keys are refused here.
            FENSALIXCheck.CheckCondition(LinkedDataRow.Table.PrimaryKey.Length = 1, "This class only supports 1 primary key")
        End If

        ' setting based off user config for default value. If not set show database.
        Dim stored As Integer = CInt(FENSALIXConfigLibrary.GetValue(Of String)("FileStoredDefaultValue"))
        ' Picks the default storage option from the user's configuration. A value matching none of
        ' the three leaves the designer's choice in place.
        If stored = FileStorageType.Database Then
            optDatabase.Checked = True
        ElseIf stored = FileStorageType.LinkOnly Then
            optLinkOnly.Checked = True
        ElseIf stored = FileStorageType.AWSBucket Then
            optAWSBucket.Checked = True
        End If


        ' Clears any permissions dataset from an earlier Initialise call, so InitialisePermissions
        ' builds one for the new row.
        m_Permissions = Nothing
        m_LinkedDataRow = LinkedDataRow
        m_RowToEdit = RowToEdit
        m_AllowSetPermissions = AllowSetPermissions
        If RowToEdit IsNot Nothing Then

            btnOpenFile.Image = BrivaBexResourcesLibrary.OpenFile

            Me.Text = "Edit Attachment (" & RowToEdit.Caption & ")"
            ' In edit mode the storage type cannot be changed. It is only shown through the
            ' read-only option set, while pnlMain with the editable options is hidden further
            ' down.
            Select Case RowToEdit.FileStorageType
                Case FileStorageType.Database
                    optDatabaseReadOnly.Checked = True
                Case FileStorageType.LinkOnly
                    optLinkOnlyReadOnly.Checked = True
                Case FileStorageType.AWSBucket
                    optAWSBucketReadOnly.Checked = True
            End Select
        Else
            Me.Text = "Add New Attachment"
        End If


        SetupAddToCombo()
        InitialiseCategories()

        If AllowSetCategories = False Then
            pnlCategories.Visible = False
        Else
            pnlCategories.Visible = True
        End If

        If AllowSetNotes = False Then
            pnlNotesAndIsConfidential.Visible = False
        Else
            pnlNotesAndIsConfidential.Visible = True
        End If

        If AllowSetPermissions = False Then
            chkIsConfidential.Visible = False
            ' Cleared when hidden so that btnOK_Click never makes a new attachment confidential
            ' when permissions are not allowed. An edited one keeps its stored flag.
            chkIsConfidential.Checked = False
        Else
            chkIsConfidential.Visible = True
        End If

        ' Row 2 of the layout holds the file source controls. Setting it to zero absolute height
        ' in edit mode collapses it, while add mode gives it the full percentage share.
        If IsEditingAttachment Then
            ' Make sure the controls aren't visible and don't take up space (while not hiding the add or doc panel and grid)
            TableLayoutPanel1.RowStyles.Item(2).SizeType = SizeType.Absolute
            TableLayoutPanel1.RowStyles.Item(2).Height = 0

            pnlMain.Visible = False
            pnlFileTypeReadOnly.Visible = True
        Else
            TableLayoutPanel1.RowStyles.Item(2).SizeType = SizeType.Percent
            TableLayoutPanel1.RowStyles.Item(2).Height = 100

            pnlMain.Visible = True
            pnlFileTypeReadOnly.Visible = False
        End If

        ' Runs after the panels and checkbox are configured, so loaded values land in controls
        ' that are already in their final visible state.
        LoadValuesFromAttachmentToEditIfNecessary(AllowSetPermissions)

        ' Set directly as well, because the CheckedChanged handler does not fire when Checked did
        ' not change.
        pagPermissions.TabVisible = chkIsConfidential.Checked
    End Sub
#End Region

    ''' <summary>
    ''' Clears the result on load so SelectedFiles reads Nothing until an OK succeeds, then sets
    ''' control states and loads the document library grid.
    ''' </summary>
    Protected Overrides Sub OnLoadSafe(ByVal e As System.EventArgs)
        MyBase.OnLoadSafe(e)
        m_SelectedFiles = Nothing
        SetControls()
        LoadDocLib()
        ' Categories are initialised again here as well as in Initialise, so the categories box is
        ' set up even when only the load path runs.
        InitialiseCategories()
    End Sub

    ''' <summary>
    ''' The grid's selection as file rows, used for the document library source and for the caption
    ''' default.
    ''' </summary>
    Private ReadOnly Property SelectedDocumentRows() As FENSALIX_FileRow()
        Get
            If grdFiles.SelectedRows IsNot Nothing Then
                ' Sized to the selection. An empty selection gives an empty array, and any row
                ' that is not a FENSALIX_FileRow makes the whole result Nothing.
                Dim sr(grdFiles.SelectedRows.Length - 1) As FENSALIX_FileRow
                For i As Integer = 0 To grdFiles.SelectedRows.Length - 1
                    sr(i) = TryCast(grdFiles.SelectedRows(i), FENSALIX_FileRow)
                    If sr(i) Is Nothing Then Return Nothing
                Next
                Return sr
            Else
                Return Nothing
            End If
        End Get
    End Property


    Private Sub InitialiseCategories()
        ' The attachment table is created only to supply the DataSourceID that scopes the category
        ' suggestions.
        Dim DT As FENSALIX_RecordAttachmentDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_RecordAttachmentDataTable)(Me)
        txtCategories.Initialise(DT.DataSourceID)
    End Sub

    ''' <summary>
    ''' Sets the caption to suit the current source. The caption box is shown only when a single
    ''' item is being attached, because with several items each attachment is named from its own
    ''' file name in btnOK_Click. For example, a text of two quoted paths splits into two entries,
    ''' so the caption is cleared and hidden.
    ''' </summary>
    Private Sub UpdateDefaultCaption()
        If IsEditingAttachment Then
            txtCaption.Visible = True
            lblCaption.Visible = True

            ' In edit mode the storage option shown follows the type of the first selected grid
            ' row.
            Select Case SelectedDocumentRows(0).FileStorageType
                Case FileStorageType.Database
                    optDatabase.Checked = True
                Case FileStorageType.LinkOnly
                    optLinkOnly.Checked = True
                Case FileStorageType.AWSBucket
                    optAWSBucket.Checked = True
            End Select

        ElseIf optLocal.Checked Then
            ' An empty path text gives no entries, so the caption box stays visible but blank for
            ' the user to fill in.
            Dim PathList() As String = FENSALIXFileLibrary.SplitPath(txtLocalFilename.Text)
            If PathList.Length = 0 Then
                txtCaption.Text = ""
                txtCaption.Visible = True
                lblCaption.Visible = True
            ElseIf PathList.Length = 1 Then
                txtCaption.Text = System.IO.Path.GetFileName(PathList(0))
                txtCaption.Visible = True
                lblCaption.Visible = True
            Else
                txtCaption.Text = ""
                txtCaption.Visible = False
                lblCaption.Visible = False
            End If
        ElseIf optFromClipBoard.Checked Then
            ' Clipboard files are always named from their own file names in btnOK_Click, so there
            ' is no caption to enter.
            txtCaption.Text = ""
            txtCaption.Visible = False
            lblCaption.Visible = False
        Else
            ' Copy from document library
            ' Get selected item
            Dim SelectedRows() As FENSALIX_FileRow = SelectedDocumentRows
            ' No usable selection, so the caption is left visible and blank.
            If SelectedRows Is Nothing Then
                txtCaption.Text = ""
                txtCaption.Visible = True
                lblCaption.Visible = True
            ElseIf SelectedRows.Length = 1 Then
                txtCaption.Text = System.IO.Path.GetFileName(SelectedRows(0).OriginalFileName)
                txtCaption.Visible = True
                lblCaption.Visible = True
            Else
                txtCaption.Text = ""
                txtCaption.Visible = False
                lblCaption.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enables the local file controls only in add mode with the local source chosen, and shows the
    ''' library grid only in add mode with the library source chosen.
    ''' </summary>
    Private Sub SetControls()
        Dim EditingAttachment As Boolean = IsEditingAttachment
        txtLocalFilename.Enabled = (Not EditingAttachment) AndAlso optLocal.Checked
        btnBrowse.Enabled = (Not EditingAttachment) AndAlso optLocal.Checked

        grdFiles.Visible = (Not EditingAttachment) AndAlso optDocLib.Checked
        chkAddAsLinked.Enabled = (Not EditingAttachment) AndAlso optLocal.Checked

        grpShow.Enabled = (Not EditingAttachment) AndAlso optLocal.Checked

        ' tooltips - set here since cannot set in designer because localization of project properties.
        FensalixTooltipAWS.Tooltip = "Store a copy of the file In an AWS S3 bucket."
        FensalixTooltipDatabase.Tooltip = "Store a copy of the file in the Database. (Holds the zipped file in the _FENSALIX_File.File field)"
        FensalixTooltipLinkOnly.Tooltip = "Just store a Link (the full path) to the file."
        FensalixTooltipAWSReadOnly.Tooltip = FensalixTooltipAWS.Tooltip
        FensalixTooltipDatabaseReadOnly.Tooltip = FensalixTooltipDatabase.Tooltip
        FensalixTooltipLinkOnlyReadOnly.Tooltip = FensalixTooltipLinkOnly.Tooltip

    End Sub

    ''' <summary>
    ''' Shows library files only, listing file name, size and linked flag, sorted ascending by file
    ''' name.
    ''' </summary>
    Private Sub LoadDocLib()

        Dim ViewDT As FENSALIX_FileDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_FileDataTable)(Me)

        Dim DVDS As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(ViewDT)

        DVDS.Columns.EnsureColumnsAreSelected(
            True, False,
            ViewDT.OriginalFileNameColumn, ViewDT.SizeColumn, ViewDT.IsLinkedFileColumn)

        DVDS.SortOrders.SetColumnSortOrder(SortDirection.Ascending, ViewDT.OriginalFileNameColumn)

        ' Restricts the grid to rows flagged as library files, so files attached only to records
        ' are not offered.
        DVDS.Filters.SetColumnFilter(ViewDT.IsLibraryFileColumn, True)

        grdFiles.SetDataSource(ViewDT, DVDS)

    End Sub

    ''' <summary>
    ''' Writes every chosen file into the path box, each in double quotes and separated by
    ''' semicolons. For example, two files a.txt and b.txt become "a.txt";"b.txt". This is the text
    ''' that FENSALIXFileLibrary.SplitPath later splits.
    ''' </summary>
    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            Dim FullPath As New StringBuilder
            For Each aPath As String In OpenFileDialog1.FileNames
                If FullPath.Length > 0 Then FullPath.Append(";")
                FullPath.Append("""")
                FullPath.Append(aPath)
                FullPath.Append("""")
            Next
            txtLocalFilename.Text = FullPath.ToString
            UpdateDefaultCaption()
        End If
    End Sub

#Region " Private Data "
    ''' <summary>
    ''' Files produced by successful OK clicks; exposed through SelectedFiles and set back to
    ''' Nothing on load, on cancel and after an edit is saved.
    ''' </summary>
    Private m_SelectedFiles() As FENSALIX_FileRow = Nothing
    ''' <summary>
    ''' Paths already attached while this dialog has been open, so a later OK after a partial
    ''' failure does not attach them twice.
    ''' </summary>
    Private m_AttachedPaths As New List(Of String)
    ''' <summary>
    ''' Permissions dataset for the attachment, created on first need by InitialisePermissions and
    ''' cleared by Initialise.
    ''' </summary>
    Private m_Permissions As FENSALIXPermissionObjectDataSet = Nothing

#End Region


    ''' <summary>
    ''' Raised on every close, including cancel and the close after a failed edit, so listeners
    ''' refresh whatever the outcome.
    ''' </summary>
    Private Sub FENSALIXNewAttachmentForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        RaiseEvent RefreshAttachmentList(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' Saves the edited attachment, or creates new attachments from the chosen source. The dialog
    ''' closes only when everything succeeded; otherwise the errors are shown and it stays open for
    ''' another try.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim GroupIDs As New List(Of Guid)
        ' The groups listed on the permissions page are passed with each new confidential
        ' attachment; a non-confidential one gets an empty list.
        Dim IsConfidentialAttachment As Boolean = chkIsConfidential.Checked
        ' must take it off groups that cannot see if set confidential
        If IsConfidentialAttachment AndAlso m_Permissions IsNot Nothing Then
            For Each aRow As FENSALIX_Permission_GroupObjectActionRow In m_Permissions.GroupObjectAction
                GroupIDs.Add(aRow.PermissionGroupID.Value)
            Next
        End If

        Dim FileStorageTypeSelected As FileStorageType
        If IsEditingAttachment Then

            ' In edit mode only the descriptive fields change. The file, the storage type and the
            ' record it belongs to stay as they were.
            m_RowToEdit.Categories = txtCategories.Text
            m_RowToEdit.Caption = txtCaption.Text
            m_RowToEdit.Notes = txtNotes.Text
            If m_AllowSetPermissions Then m_RowToEdit.IsConfidential = chkIsConfidential.Checked
            Try
                m_RowToEdit.Table.TableAdapter.Save(m_RowToEdit.Table)

                ' Then updates Permission Tables
                If m_Permissions IsNot Nothing Then

                    ' if NOT confidential then delete any permission
                    ' Delete any group permissions on this record
                    If Not m_RowToEdit.IsConfidential Then
                        ' Select() returns an array of the rows, so deleting rows while looping
                        ' does not change the collection being enumerated.
                        For Each gor As FENSALIX_Permission_GroupObjectActionRow In m_Permissions.GroupObjectAction.Select()
                            gor.Delete()
                        Next

                        ' Delete all record level permissions on this record
                        For Each gor As FENSALIX_Permission_ObjectActionRow In m_Permissions.ObjectAction.Select()
                            gor.Delete()
                        Next
                    End If
                    ' Saves any group edits made on the permissions page, or the deletions made
                    ' above when the attachment is no longer confidential.
                    m_Permissions.Save()
                End If
                m_SelectedFiles = Nothing
                Me.DialogResult = DialogResult.OK
                Me.Close()
            Catch ex As Exception
                ' On failure the dialog stays open with the user's edits intact.
                FENSALIXMessagePresentation.ShowMessage(ex.Message, "Could Not Save Attachment", Me, btnOK, MessageIconType.ErrorMessage, MessageType.DialogMessage)
            End Try
        Else
            Dim SelectedFileList As New List(Of FENSALIX_FileRow)
            ' Files from earlier successful OK clicks are kept, so a retry after a partial failure
            ' still reports them to the caller.
            If m_SelectedFiles IsNot Nothing Then
                For Each sf As FENSALIX_FileRow In m_SelectedFiles
                    SelectedFileList.Add(sf)
                Next
            End If

            Dim BrokenRules As New FENSALIXBrokenRulesList
            ' If attaching to another item find the row to attach to
            Dim AddToRow As FENSALIXDataRow = Nothing
            ' Add To is only required when the form was given a linked row. Without one, AddToRow
            ' stays Nothing and files are added without a record.
            If m_LinkedDataRow IsNot Nothing Then
                If cboAddTo.SelectedIndex >= 0 AndAlso cboAddTo.SelectedItem IsNot Nothing Then
                    Dim AddToItemValue As FENSALIXAddToItem = AddToSelectedItem
                    If AddToItemValue IsNot Nothing Then AddToRow = AddToItemValue.Row
                End If
                If AddToRow Is Nothing Then
                    BrokenRules.Add("Add To cannot be blank", EnforcementLevel.StrictEnforcement)
                End If
            End If

            If BrokenRules.IsAllValid = True Then
                Dim Caption As String = txtCaption.Text
                If optLocal.Checked Then
                    Dim PathList() As String = FENSALIXFileLibrary.SplitPath(txtLocalFilename.Text)
                    If PathList IsNot Nothing AndAlso PathList.Length >= 1 Then
                        ' With several paths, the caption is cleared so each attachment is named
                        ' from its own file name.
                        If PathList.Length > 1 Then
                            Caption = Nothing
                        End If
                        For Each aPath As String In PathList
                            ' Linked paths refused by IsOkToAddLinkedFile are skipped without
                            ' adding a broken rule.
                            ' A path attached by an earlier OK in this dialog is not attached again.
                            If Not m_AttachedPaths.Contains(aPath) AndAlso (chkAddAsLinked.Checked = False OrElse FENSALIXFileLibrary.IsOkToAddLinkedFile(aPath, btnOK)) Then
                                ' If none of the three options is checked, FileStorageTypeSelected
                                ' keeps its default value.
                                If optAWSBucket.Checked Then
                                    FileStorageTypeSelected = FileStorageType.AWSBucket
                                ElseIf optDatabase.Checked Then
                                    FileStorageTypeSelected = FileStorageType.Database
                                ElseIf optLinkOnly.Checked Then
                                    FileStorageTypeSelected = FileStorageType.LinkOnly
                                End If
                                ' A caption the user typed is used only with a single path.
                                ' Otherwise the file name is used; for example, a path ending in
                                ' report.pdf gives the caption report.pdf.
                                If Len(Caption) > 0 Then
                                    BrokenRules.AddRange(FENSALIXAttachmentLibrary.AddAttachmentFromLocalFile(Caption, aPath, AddToRow, FileStorageTypeSelected, txtCategories.Text, txtNotes.Text, IsConfidentialAttachment, GroupIDs.ToArray))
                                Else
                                    BrokenRules.AddRange(FENSALIXAttachmentLibrary.AddAttachmentFromLocalFile(System.IO.Path.GetFileName(aPath), aPath, AddToRow, FileStorageTypeSelected, txtCategories.Text, txtNotes.Text, IsConfidentialAttachment, GroupIDs.ToArray))
                                End If

                                ' BrokenRules accumulates over every path, so this path's own result
                                ' is read from LastAddedFileID, which the add sets only on success: a
                                ' path attached after another failed is kept too.
                                If FENSALIXAttachmentLibrary.LastAddedFileID.HasValue Then
                                    m_AttachedPaths.Add(aPath)
                                    ' Load file just added
                                    ' LastAddedFileID is read straight after each add so that it
                                    ' refers to the file just attached in this pass of the loop.
                                    Dim NewFileRow As FENSALIX_FileRow = FENSALIX_FileDataTable.FindFileByFileID(FENSALIXAttachmentLibrary.LastAddedFileID.Value)
                                    If NewFileRow Is Nothing Then
                                        BrokenRules.Add("Could not locate the file that was just added", EnforcementLevel.StrictEnforcement)
                                    Else
                                        SelectedFileList.Add(NewFileRow)
                                    End If
                                End If
                            End If
                        Next
                    Else
                        BrokenRules.Add("No files selected to attach", EnforcementLevel.StrictEnforcement)
                    End If

                ElseIf optFromClipBoard.Checked Then

                    Dim FilesFromClipboard() As String = FENSALIXAttachmentLibrary.GetPathsToImportFromClipboard()
                    If Not FilesFromClipboard Is Nothing AndAlso FilesFromClipboard.Length > 0 Then

                        For Each sourceFile As String In FilesFromClipboard
                            ' Clipboard files are added through the overload that takes no storage
                            ' type, each named from its own file name.
                            BrokenRules.AddRange(FENSALIXAttachmentLibrary.AddAttachmentFromLocalFile(System.IO.Path.GetFileName(sourceFile), sourceFile, AddToRow, txtCategories.Text, txtNotes.Text, IsConfidentialAttachment, GroupIDs.ToArray))

                            ' Load file just added
                            Dim NewFileRow As FENSALIX_FileRow = Nothing
                            ' The file row is looked up by the ID the add has just set. When no ID
                            ' is set or no row is found, a strict rule is added, which stops the
                            ' dialog from closing.
                            If FENSALIXAttachmentLibrary.LastAddedFileID.HasValue Then
                                NewFileRow = FENSALIX_FileDataTable.FindFileByFileID(FENSALIXAttachmentLibrary.LastAddedFileID.Value)
                            End If
                            If NewFileRow Is Nothing Then
                                BrokenRules.Add("Could not locate the file that was just added", EnforcementLevel.StrictEnforcement)
                            Else
                                SelectedFileList.Add(NewFileRow)
                            End If

                        Next

                    Else
                        BrokenRules.Add("No clipboard data was available that could be added as an attachment", EnforcementLevel.WarningEnforcement)
                    End If
                Else

                    Dim SelectedFiles() As FENSALIX_FileRow = SelectedDocumentRows

                    ' Here the error is shown and the method returns before m_SelectedFiles is
                    ' updated, so earlier results are kept.
                    If SelectedFiles Is Nothing OrElse SelectedFiles.Length = 0 Then
                        FENSALIXMessagePresentation.ShowMessage("Please select a file from the document library before clicking OK", "Could Not Add File", Me, btnOK, MessageIconType.ErrorMessage)
                        Return
                    Else
                        ' Without an Add To row nothing is attached. The selected library files
                        ' are still passed back to the caller through SelectedFiles.
                        If Not AddToRow Is Nothing Then
                            For Each sourceFile As FENSALIX_FileRow In SelectedFiles
                                ' A typed caption is applied to every selected library file.
                                ' Otherwise each attachment takes its file's original name.
                                If Len(Caption) > 0 Then
                                    BrokenRules.AddRange(FENSALIXAttachmentLibrary.AddAttachmentFromDocumentLibrary(Caption, sourceFile.FileID.Value, AddToRow, txtCategories.Text, txtNotes.Text, IsConfidentialAttachment, GroupIDs.ToArray))
                                Else
                                    BrokenRules.AddRange(FENSALIXAttachmentLibrary.AddAttachmentFromDocumentLibrary(sourceFile.OriginalFileName, sourceFile.FileID.Value, AddToRow, txtCategories.Text, txtNotes.Text, IsConfidentialAttachment, GroupIDs.ToArray))
                                End If
                            Next
                        End If
                        If (BrokenRules Is Nothing OrElse BrokenRules.IsAllValid = True) Then
                            ' Now add each selected file from the document library to the add to table
                            ' By doing this last then we can ensure that we don't get errors half way through 
                            ' in which case some files have been added to the add to table whereas others have not.
                            SelectedFileList.AddRange(SelectedFiles)
                        End If
                    End If
                End If

                ' Stored even when some adds failed, so files that were attached successfully are
                ' still reported if the user later cancels or retries.
                m_SelectedFiles = SelectedFileList.ToArray()



                If BrokenRules Is Nothing OrElse BrokenRules.IsAllValid = True Then
                    Me.DialogResult = DialogResult.OK
                    Me.Close()
                Else
                    FENSALIXMessagePresentation.ShowMessage(BrokenRules.GetBrokenRulesText(), "Could Not Add File", Me, btnOK, MessageIconType.ErrorMessage)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Clears the result so the caller's SelectedFiles reads Nothing after a cancel.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_SelectedFiles = Nothing
        Me.DialogResult = DialogResult.Cancel
        Me.Close()

    End Sub
	Private Sub txtLocalFilename_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLocalFilename.Leave
        UpdateDefaultCaption()
	End Sub

	Private Sub grdFiles_SelectedRowChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdFiles.SelectedRowChanged
        UpdateDefaultCaption()
	End Sub
	''' <summary>
	''' Shared by the three source options. Only the newly checked option acts, because the option
	''' being unchecked also raises CheckedChanged.
	''' </summary>
	Private Sub optAny_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optLocal.CheckedChanged, optDocLib.CheckedChanged, optFromClipBoard.CheckedChanged
		If CType(sender, FENSALIXRadioButton).Checked Then
			UpdateDefaultCaption()
			SetControls()

		End If
	End Sub

    ''' <summary>
    ''' Opens the dialog modally, through FENSALIXFormOpener when the caller is a CCCbaseForm and
    ''' through ShowDialog otherwise.
    ''' </summary>
    Public Sub ShowForm(ByVal Caller As System.Windows.Forms.Form)
        Dim CallerForm As CCCbaseForm = TryCast(Caller, CCCbaseForm)
        If CallerForm IsNot Nothing Then
            FENSALIXFormOpener.OpenFormModal(Me, CallerForm)
        Else
            Me.ShowDialog()
        End If
    End Sub

    Public Event RefreshAttachmentList(ByVal sender As Object, ByVal e As EventArgs)

    Public ReadOnly Property SelectedFiles() As FENSALIX_FileRow()
        Get
            Return m_SelectedFiles
        End Get
    End Property

    ''' <summary>
    ''' Builds m_Permissions once and reuses it on later calls. For an existing attachment it loads,
    ''' or creates and saves, the single "Open" object-action row named by the attachment ID and
    ''' loads that row's groups into the grid. With no attachment, a placeholder object-action row
    ''' is added only once the confidential box is checked.
    ''' </summary>
    Private Sub InitialisePermissions(ByVal Attachment As FENSALIX_RecordAttachmentRow)
        If m_Permissions Is Nothing Then
            Try
                ' A failure anywhere in this block sets the field back to Nothing and rethrows the
                ' exception, so the next call starts over.
                m_Permissions = FENSALIXObjectFactory.CreateObject(Of FENSALIXPermissionObjectDataSet)()

                'When dealing with linked row add to we must filter for the appropriate "type" 
                Dim ViewObjects As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(m_Permissions.ObjectAction)
                ViewObjects.Columns.AddPKColumns()
                ViewObjects.Columns.AddAllColumns(False, False)

                If Attachment IsNot Nothing Then
                    ' Filter
                    ViewObjects.Filters.SetColumnFilter(m_Permissions.ObjectAction.ObjectNameColumn, Attachment.AttachmentID.Value.ToString)
                    ViewObjects.Filters.SetColumnFilter(m_Permissions.ObjectAction.ObjectTypeColumn, PermissionObjectType.Attachment.ToString)
                    ViewObjects.Filters.SetColumnFilter(m_Permissions.ObjectAction.ActionNameColumn, "Open")
                    ViewObjects.Filters.SetColumnFilter(m_Permissions.ObjectAction.DataSourceIDColumn, Guid.Empty)
                    ViewObjects.Filters.SetColumnFilter(m_Permissions.ObjectAction.ScreenIDColumn, Guid.Empty)

                    ' Load
                    m_Permissions.ObjectAction.TableAdapter.Load(m_Permissions.ObjectAction, ViewObjects)

                    ' No stored "Open" row exists for this attachment yet, so one is created and
                    ' saved at once so that group rows have a parent to reference.
                    If m_Permissions.ObjectAction.Count = 0 Then
                        'Create new record
                        Dim NewRecord As FENSALIX_Permission_ObjectActionRow = CType(m_Permissions.ObjectAction.NewRowWithDefaults, FENSALIX_Permission_ObjectActionRow)
                        NewRecord.PermissionObjectActionID = Guid.NewGuid
                        NewRecord.ObjectName = Attachment.AttachmentID.Value.ToString
                        NewRecord.ObjectType = PermissionObjectType.Attachment.ToString
                        NewRecord.ActionName = "Open"
                        NewRecord.IsFixed = False
                        NewRecord.IsCAF = False
                        NewRecord.DataSourceID = Guid.Empty
                        NewRecord.ScreenID = Guid.Empty
                        m_Permissions.ObjectAction.Rows.Add(NewRecord)
                        m_Permissions.ObjectAction.TableAdapter.Save(m_Permissions.ObjectAction)
                        m_Permissions.ObjectAction.AcceptChanges()
                    End If

                    'Load Groups
                    m_Permissions.LoadRelatedChildData(m_Permissions.ObjectAction)
                End If

                ' Things we can't rely on because of how they are editing
                m_Permissions.ObjectAction.HasLoadedData = True
                ' Marked as loaded with reloading turned off, so the grid works on the rows held
                ' in memory and unsaved group edits are not replaced from the database.
                m_Permissions.GroupObjectAction.HasLoadedData = True
                m_Permissions.AllowReloadData = False

                Dim ViewGroups As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(m_Permissions.GroupObjectAction)
                ViewGroups.Columns.AddAllColumns()
                ViewGroups.Columns.EnsureColumnIsSelected(
                    True, False, m_Permissions.GroupObjectAction.GroupNameColumn)

                ' Sort Order
                ViewGroups.SortOrders.SetColumnSortOrder(SortDirection.Ascending, m_Permissions.GroupObjectAction.GroupNameColumn)

                ' Load Grids
                grdObjectGroups.SetDataSource(m_Permissions.GroupObjectAction, ViewGroups)

            Catch ex As Exception
                ' Annul out the new object
                m_Permissions = Nothing
                Throw
            End Try
        End If
        ' A new attachment has no ID yet, so the placeholder row is named with a fresh GUID. Its
        ' PermissionObjectActionID is what grdObjectGroups_CustomDefaultValues gives to new group
        ' rows.
        If chkIsConfidential.Checked AndAlso m_Permissions.ObjectAction.Rows.Count = 0 Then
            'Create new record
            Dim NewRecord As FENSALIX_Permission_ObjectActionRow = CType(m_Permissions.ObjectAction.NewRowWithDefaults, FENSALIX_Permission_ObjectActionRow)
            NewRecord.PermissionObjectActionID = Guid.NewGuid
            NewRecord.ObjectName = Guid.NewGuid.ToString
            NewRecord.ObjectType = PermissionObjectType.Attachment.ToString
            NewRecord.ActionName = "Open"
            NewRecord.IsFixed = False
            NewRecord.IsCAF = False
            NewRecord.DataSourceID = Guid.Empty
            NewRecord.ScreenID = Guid.Empty
            m_Permissions.ObjectAction.Rows.Add(NewRecord)
        End If
    End Sub

    ''' <summary>
    ''' Shows the permissions page only while the box is checked. Building the dataset here means a
    ''' group row added on the page always has an object-action row to point at.
    ''' </summary>
    Private Sub chkIsConfidential_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIsConfidential.CheckedChanged
        pagPermissions.TabVisible = chkIsConfidential.Checked
        InitialisePermissions(m_RowToEdit)
    End Sub

    ''' <summary>
    ''' Builds the permissions dataset when the user opens the permissions page. Later calls reuse
    ''' the dataset already built.
    ''' </summary>
    Private Sub tabMain_SelectedTabChanged(ByVal sender As Object, ByVal e As Janus.Windows.UI.Tab.TabEventArgs) Handles tabMain.SelectedTabChanged
        If e.Page Is pagPermissions Then
            InitialisePermissions(m_RowToEdit)
        End If
    End Sub

    ''' <summary>
    ''' The local m_Permissions hides the field and is taken from the new row's own dataset. Each
    ''' new group row is linked to the first object-action row; if there is none, the row keeps its
    ''' defaults.
    ''' </summary>
    Private Sub grdObjectGroups_CustomDefaultValues(ByVal sender As Object, ByVal e As FENSALIXDataRowEventArgs) Handles grdObjectGroups.CustomDefaultValues
        Dim m_Permissions As FENSALIXPermissionObjectDataSet = DirectCast(e.Row.Table.DataSet, FENSALIXPermissionObjectDataSet)
        Dim NewRow As FENSALIX_Permission_GroupObjectActionRow = DirectCast(e.Row, FENSALIX_Permission_GroupObjectActionRow)
        If m_Permissions.ObjectAction.Count > 0 Then
            NewRow.IsFixed = False
            NewRow.PermissionObjectActionID = m_Permissions.ObjectAction(0).PermissionObjectActionID.Value
        End If
    End Sub

    ''' <summary>
    ''' Opens the edited attachment's file. A confidential file opens only if the user has the
    ''' general view-confidential permission, created the attachment (name compared ignoring case),
    ''' or holds the "Open" permission on this attachment. Otherwise a FENSALIXPermissionException
    ''' is thrown.
    ''' </summary>
    Private Sub btnOpenFile_Click(sender As Object, e As EventArgs) Handles btnOpenFile.Click
        Dim Attachment As FENSALIX_RecordAttachmentRow = Me.m_RowToEdit
        If Attachment IsNot Nothing Then
            Dim AllowedToViewConfidential As Boolean = True
            If Attachment.IsConfidential.Value Then
                Dim Me_ID As String = FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing)
                If FENSALIXPermissionsLibrary.DoesUserHavePermission(Me_ID, "AllowViewConfidentialAttachments", "Allow", "Action", True) = False Then
                    ' The creator check runs only after the general permission is refused, and the
                    ' per-attachment permission is checked only after both have failed.
                    If String.Equals(Attachment.CreatedBy, Me_ID, StringComparison.OrdinalIgnoreCase) = False Then
                        If FENSALIXPermissionsLibrary.DoesUserHavePermission(Me_ID, Attachment.AttachmentID.Value.ToString, "Open", PermissionObjectType.Attachment, True) = False Then
                            AllowedToViewConfidential = False
                        End If
                    End If
                End If
            End If
            If AllowedToViewConfidential = True Then
                FENSALIXFileLibrary.OpenFile(Attachment.FileID.Value, True)
            Else
                Throw New FENSALIXPermissionException("You do not have permission to open the selected attachment", Nothing)
            End If
        Else
            ' Reached in add mode, where there is no stored attachment to open.
            FENSALIXMessagePresentation.ShowMessage("Please select a file before trying to open it", "No File Selected", Me.btnOpenFile.FindForm, Me.btnOpenFile, MessageIconType.ErrorMessage)
        End If
    End Sub
End Class
