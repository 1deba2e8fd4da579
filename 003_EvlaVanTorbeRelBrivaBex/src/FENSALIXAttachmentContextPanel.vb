' Shows the attachments linked to the record selected in the current context in a list view, in
' details, list or tile mode, and lets the user open, save, rename, copy, paste, categorise and
' filter them. A load runs LoadContextItemsIfRequired, then ClearContextItems,
' SetupCategoriseMenuAndCombo, LoadTableData and UpdatePanelWithTableData, and each row is stored
' in its item's Tag so that FindSelectedAttachmentRecord can map a selection back to the row. The
' loaded table is cached in m_tAttachments and is rebuilt only after ClearContextItems resets it.
' The add, paste, remove and open commands are created lazily by their properties and gathered
' into m_cmds by SetupPanelCommands. Their executed events, the category combo and the refresh
' events of the add, paste and details forms all lead back to a reload.
Imports System.ComponentModel
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Partial Public Class FENSALIXAttachmentContextPanel

    Inherits CCCbaseContextPanel
    Implements ICCCCommandOwner

    ''' <summary>
    ''' Drag-drop support for the list view; ShouldClearContext turns it off with Clear or back on
    ''' with Initialise as the context changes.
    ''' </summary>
    Private m_DragDropHandler As FENSALIXAttachmentDragDropHandler
    ''' <summary>
    ''' Cache of the last loaded attachment table; Nothing means nothing is loaded yet, and both the
    ''' Resize handler and LoadTableData test for that.
    ''' </summary>
    Private m_tAttachments As FENSALIX_RecordAttachmentDataTable
    ''' <summary>
    ''' ImageList key of the generic file image, set by InitImageList and used whenever no thumbnail
    ''' or file icon can be produced.
    ''' </summary>
    Private m_strUnknownFileIconImageKey As String = ""

    ''' <summary>
    ''' The drag-drop handler is created after InitializeComponent because it needs the
    ''' designer-built ListViewAttachments to attach to.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        SetProperties("Attachments", BrivaBexResourcesLibrary.AttachmentSmall, BrivaBexResourcesLibrary.Attachment)

        m_DragDropHandler = FENSALIXObjectFactory.CreateObject(Of FENSALIXAttachmentDragDropHandler)(Me)
        m_DragDropHandler.Initialise(ListViewAttachments)
        SaveAsToolStripMenuItem.Image = BrivaBexResourcesLibrary.Save
        OpenToolStripMenuItem.Image = BrivaBexResourcesLibrary.OpenFile

        BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(Me)
    End Sub

    ''' <summary>
    ''' Returns the panel to its empty state, and is the first step of every reload. ListView.Clear
    ''' drops columns as well as items, so details columns are rebuilt on each load. Clearing
    ''' m_tAttachments is what forces LoadTableData to query again.
    ''' </summary>
    Protected Overrides Sub ClearContextItems()
        ListViewAttachments.Clear()
        ListViewAttachments.ContextMenuStrip = Nothing
        ' Re-running command setup here lets command visibility follow the new context even when
        ' nothing is loaded afterwards.
        SetupPanelCommands()
        cboCategory.Enabled = False
        m_blnHasLoadedItems = False
        m_tAttachments = Nothing

    End Sub

    ''' <summary>
    ''' Returns the cached table if there is one, otherwise builds a view and loads a new table
    ''' through its adapter. LoadMinimal and FilterForCategory only take effect on the call that
    ''' fills the cache; later calls return that table unchanged until ClearContextItems sets the
    ''' cache back to Nothing.
    ''' </summary>
    Protected Overridable Function LoadTableData(ByVal LoadMinimal As Boolean, ByVal FilterForCategory As String) As FENSALIX_RecordAttachmentDataTable
        If m_tAttachments Is Nothing Then
            Dim tAttachments As FENSALIX_RecordAttachmentDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_RecordAttachmentDataTable)(Me)
            Dim dsView As FENSALIXDataViewDataSet = LoadTableData_CreateView(LoadMinimal, tAttachments, FilterForCategory)

            ' The permission flag is set before Load so that the adapter applies it to this load.
            tAttachments.OnlyLoadRowsUserHasPermissionsFor = True
            tAttachments.TableAdapter.Load(tAttachments, dsView)
            m_tAttachments = tAttachments
        End If
        Return m_tAttachments

    End Function

    ''' <summary>
    ''' Builds the column, sort and filter set for the load. Minimal mode selects only key columns
    ''' plus Categories, enough for CountOfAttachments; full mode selects all columns sorted by
    ''' caption, ascending.
    ''' </summary>
    Protected Overridable Function LoadTableData_CreateView(ByVal LoadMinimal As Boolean, ByVal t As FENSALIX_RecordAttachmentDataTable, ByVal FilterForCategory As String) As FENSALIXDataViewDataSet
        Dim dsView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(t)
        If LoadMinimal Then
            dsView.Columns.AddPKColumns()
            dsView.Columns.EnsureColumnIsSelected(False, False, t.CategoriesColumn)
        Else
            dsView.Columns.AddAllColumns(False, False)
            dsView.SortOrders.SetColumnSortOrder(SortDirection.Ascending, t.CaptionColumn, False)
        End If

        ' The selected item and its related items decide which records' attachments are included.
        Dim rowLikeFormParent As FENSALIXDataRow = MyContext.GetSelectedItem
        Dim arrRowsLikeFormRelated() As FENSALIXDataRow = MyContext.GetRelatedItems

        'determine filters we have put on so that we always only load rows we have permissions for
        t.AddFilterForDataRows(dsView, rowLikeFormParent, arrRowsLikeFormRelated)
        ' A Nothing or empty filter loads every category; the combo's "All Categories" entry has
        ' the value "", so it reaches this test with length 0 and adds no filter.
        If Len(FilterForCategory) > 0 Then
            dsView.Filters.SetColumnFilter(t.CategoriesColumn, FilterForCategory)
        End If

        Return dsView
    End Function

    ''' <summary>
    ''' Shared target for the RefreshAttachmentList events of the add and paste commands and of the
    ''' details form, and for the paste and copy menu items; the caption is refreshed after the
    ''' reload so it reflects the new count.
    ''' </summary>
    Protected Sub RefreshAttachmentListHandler(ByVal sender As Object, ByVal e As System.EventArgs)
        ReloadAttachments()
        ForceRefreshContextPanelCaption()

    End Sub

    ''' <summary>
    ''' Public entry for a full reload; the base method it calls always clears first, so this never
    ''' appends to an existing list.
    ''' </summary>
    Public Sub ReloadAttachments()
        LoadContextItemsIfRequired()
    End Sub


    ''' <summary>
    ''' Always clears, then loads only when the context panels are open and this panel is the
    ''' selected one, so a hidden panel does no data access. The image list is reset before any
    ''' thumbnail is added, which keeps the unknown-file key at "1".
    ''' </summary>
    Protected Overrides Sub LoadContextItemsIfRequired()
        'clear any existing attachments
        ClearContextItems()

        If GetAreContextPanelsOpenAndIsThisOneSelected() Then
            'init the imagelist
            InitImageList()

            If MyContext IsNot Nothing Then
                ' The categories are set up before the main load so that CategoryToFilterFor
                ' reflects the combo's restored selection; that call also fills the cache, so the
                ' LoadTableData call below returns the same table.
                SetupCategoriseMenuAndCombo()

                Dim tblAttachments As FENSALIX_RecordAttachmentDataTable = LoadTableData(False, CategoryToFilterFor)
                UpdatePanelWithTableData(tblAttachments)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the list view from the given table in the current view mode; a Nothing table fails the
    ''' check instead of showing an empty list.
    ''' </summary>
    Protected Overridable Sub UpdatePanelWithTableData(ByVal tblAttachments As FENSALIX_RecordAttachmentDataTable)
        FENSALIXCheck.CheckNotNothing(tblAttachments, "tblAttachments")

        ' The context menu is attached only on the first fill after ClearContextItems removed it,
        ' so an empty panel shows no menu.
        If ListViewAttachments.ContextMenuStrip Is Nothing Then
            ListViewAttachments.ContextMenuStrip = ContextMenuStrip1
            BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(ContextMenuStrip1)
        End If

        SetupListPanelBasedOnViewMode()

        For Each Row As FENSALIX_RecordAttachmentRow In tblAttachments
            AddFileToListBasedOnViewMode(Row)
        Next

    End Sub

    ''' <summary>
    ''' Switches the ListView display to match the view-mode control; any mode other than Details or
    ''' List falls back to Tile, which AddFileToListForThumbNailView pairs with images.
    ''' </summary>
    Protected Sub SetupListPanelBasedOnViewMode()
        Select Case FensalixFileViewMode1.SelectedFileViewMode
            Case VallaDor.FileViewMode.Details
                ListViewAttachments.View = View.Details
                SetupListViewColumnsForDetailsView()
            Case VallaDor.FileViewMode.List
                ListViewAttachments.View = View.List
            Case Else
                ListViewAttachments.View = View.Tile


        End Select

    End Sub


    ''' <summary>
    ''' Routes a row to the adder for the current mode. In Details mode a row with no FileSize is
    ''' shown with size 0 instead of failing on the missing value.
    ''' </summary>
    Protected Sub AddFileToListBasedOnViewMode(ByVal row As FENSALIX_RecordAttachmentRow)
        FENSALIXCheck.CheckNotNothing(row, "row")

        If FensalixFileViewMode1.SelectedFileViewMode = VallaDor.FileViewMode.Details Then
            If row.FileSize.HasValue Then
                AddFileToListForDetailsView(row.Caption, row.FileSize.Value, row)
            Else
                AddFileToListForDetailsView(row.Caption, 0, row)

            End If
        ElseIf FensalixFileViewMode1.SelectedFileViewMode = VallaDor.FileViewMode.List Then
            AddFileToListForListView(row.Caption, row)
        Else
            AddFileToListForThumbNailView(row.Caption, row.ImageThumb, row.OriginalFileName, row)

        End If

    End Sub

    ''' <summary>
    ''' Adds the item and stores the row in Tag. The tooltip is the caption, plus a "Notes:" line
    ''' cut to 50 characters by TruncateText when the row has notes; an empty or Nothing Notes value
    ''' gives a caption-only tooltip.
    ''' </summary>
    Private Function AddListItem(ByVal Caption As String, ByVal RecordAttachmentRow As FENSALIX_RecordAttachmentRow) As ListViewItem

        FENSALIXCheck.CheckNotNothing(RecordAttachmentRow, "RecordAttachmentRow")

        Dim lvi As ListViewItem = ListViewAttachments.Items.Add(Caption)
        lvi.Tag = RecordAttachmentRow

        Dim strTooltip As String = RecordAttachmentRow.Caption
        If Len(RecordAttachmentRow.Notes) > 0 Then
            strTooltip = strTooltip & vbNewLine & "Notes: " & FENSALIXStringLibrary.TruncateText(50, RecordAttachmentRow.Notes, True)
        End If
        lvi.ToolTipText = strTooltip
        Return lvi

    End Function

    ''' <summary>
    ''' List mode shows the caption only.
    ''' </summary>
    Protected Sub AddFileToListForListView(ByVal Caption As String, ByVal RecordAttachmentRow As FENSALIX_RecordAttachmentRow)
        FENSALIXCheck.CheckNotNothing(RecordAttachmentRow, "RecordAttachmentRow")

        AddListItem(Caption, RecordAttachmentRow)
    End Sub

    ''' <summary>
    ''' Replaces any existing columns so that repeated switches into Details mode do not add
    ''' duplicate Caption and Size columns.
    ''' </summary>
    Protected Sub SetupListViewColumnsForDetailsView()
        ListViewAttachments.Columns.Clear()
        ListViewAttachments.Columns.Add("Caption", 100, HorizontalAlignment.Left)
        ListViewAttachments.Columns.Add("Size", 50, HorizontalAlignment.Left)
    End Sub

    ''' <summary>
    ''' The size is shown as a second column through GetFileSizeAsText; the column exists only
    ''' because SetupListPanelBasedOnViewMode ran SetupListViewColumnsForDetailsView first.
    ''' </summary>
    Protected Overridable Sub AddFileToListForDetailsView(ByVal Caption As String, ByVal lngFileSize As Long, ByVal RecordAttachmentRow As FENSALIX_RecordAttachmentRow)
        FENSALIXCheck.CheckNotNothing(RecordAttachmentRow, "RecordAttachmentRow")

        AddListItem(Caption, RecordAttachmentRow).SubItems.Add(FENSALIXStringLibrary.GetFileSizeAsText(lngFileSize))
    End Sub

    ''' <summary>
    ''' Picks the item image in order of preference: the stored thumbnail bytes, then the icon for
    ''' the original file name's type, then the unknown-file image. Each item adds its own image, so
    ''' two files of the same type add two images.
    ''' </summary>
    Protected Overridable Sub AddFileToListForThumbNailView(ByVal Caption As String, ByVal FileData() As Byte, ByVal strOriginalFileName As String, ByVal RecordAttachmentRow As FENSALIX_RecordAttachmentRow)
        FENSALIXCheck.CheckNotNothing(RecordAttachmentRow, "RecordAttachmentRow")

        Dim lvi As ListViewItem = AddListItem(Caption, RecordAttachmentRow)

        ' A Nothing or zero-length thumbnail counts as no thumbnail.
        If FileData IsNot Nothing AndAlso FileData.Length > 0 Then
            Dim img As Image = Image.FromStream(ConvertFileDataArrayToStream(FileData))
            Dim strKey As String = AddImageToImageList(img)
            lvi.ImageKey = strKey

        ElseIf Len(strOriginalFileName) > 0 Then
            Dim strKey As String = AddImageIconToImageList(strOriginalFileName)
            lvi.ImageKey = strKey
        Else
            lvi.ImageKey = m_strUnknownFileIconImageKey
        End If


    End Sub


    Protected Overrides Function ShouldClearContext() As Boolean
        Dim AppContextType As ContextType
        If MyContext IsNot Nothing Then
            AppContextType = FENSALIXApplicationContext.GetContextType(MyContext)

        End If
        ' The panel is cleared unless the context is a FENSALIX_FORM that is not a grid. OrElse
        ' stops AppContextType being read when MyContext is Nothing. Drag-drop is switched off or
        ' on to match.
        If MyContext Is Nothing OrElse AppContextType <> ContextType.HasContext OrElse MyContext.IsGrid Then
            m_DragDropHandler.Clear()
            Return True
        Else
            m_DragDropHandler.Initialise(ListViewAttachments)
            Return False
        End If


    End Function

    ''' <summary>
    ''' Empties the image list and puts the unknown-file image back first; after the clear the count
    ''' is 0, so that image gets key "1".
    ''' </summary>
    Protected Overridable Sub InitImageList()
        ImageList1.Images.Clear()

        m_strUnknownFileIconImageKey = AddImageToImageList(My.Resources.Resources.UnknownFileIconImage)

    End Sub


    ''' <summary>
    ''' Keys are the image count plus one, as a string. After InitImageList the list holds one
    ''' image, so the next image gets key "2", then "3", and so on; this depends on images only
    ''' being added, never removed one by one, between clears.
    ''' </summary>
    Protected Overridable Function AddImageToImageList(ByVal img As Image) As String
        'add the thumbnail to the imagelist
        Dim iCurrentMaxImage As Integer = ImageList1.Images.Count + 1

        ImageList1.Images.Add(CStr(iCurrentMaxImage), img)
        Return CStr(iCurrentMaxImage)
    End Function

    ''' <summary>
    ''' Draws the file-type icon centred on a new 96 by 96 bitmap so icons match the tile height. If
    ''' no icon is found, or any step throws, the unknown-file key is returned instead.
    ''' </summary>
    Protected Overridable Function AddImageIconToImageList(ByVal strFilePath As String) As String
        Dim objFileIcon As FENSALIXFileIcon = FENSALIXFileIconLibrary.FindFileIcon(strFilePath)
        Try

            If objFileIcon Is Nothing Then
                Return m_strUnknownFileIconImageKey
            End If


            Dim bmp As New Bitmap(96, 96)

            'Get a graphics object from the image so we can draw on it
            Using bmpIcon As Bitmap = objFileIcon.Icon.ToBitmap, objImage As New Bitmap(bmpIcon), g As Graphics = Graphics.FromImage(bmp)

            ' Centring example: for a 32 by 32 icon, xPos = 96 / 2 - 32 / 2 = 32 and yPos = 32.
            Dim xPos As Integer = CInt((bmp.Width / 2) - (objFileIcon.Icon.Width / 2))
            Dim yPos As Integer = CInt((bmp.Height / 2) - (objFileIcon.Icon.Height / 2))
            g.DrawImage(objImage, xPos, yPos)
            End Using

            'add the icon image to the imagelist
            Dim iCurrentMaxImage As Integer = ImageList1.Images.Count + 1
            ImageList1.Images.Add(CStr(iCurrentMaxImage), bmp)
            Return CStr(iCurrentMaxImage)

        Catch ex As Exception
            Return m_strUnknownFileIconImageKey
        End Try
    End Function

    ''' <summary>
    ''' Copies the byte array into a new MemoryStream for Image.FromStream in the thumbnail adder.
    ''' </summary>
    Protected Function ConvertFileDataArrayToStream(ByVal FileData() As Byte) As System.IO.Stream
        Dim memFileStream As New System.IO.MemoryStream
        memFileStream.Write(FileData, 0, FileData.Length)
        memFileStream.Flush()
        Return memFileStream
    End Function

    ''' <summary>
    ''' Uses the list view count once items are loaded. Otherwise it runs a minimal load with only
    ''' keys and categories, which also fills the m_tAttachments cache. Any exception gives 0.
    ''' </summary>
    Public Overridable ReadOnly Property CountOfAttachments() As Integer
        Get
            Try
                If HasLoadedItems Then
                    Return ListViewAttachments.Items.Count
                Else
                    Return LoadTableData(True, CategoryToFilterFor).Count
                End If

            Catch ex As Exception
                Return 0
            End Try
        End Get
    End Property


    ''' <summary>
    ''' Tile width follows the client width so each tile takes a full row; 200 is used while the
    ''' control has no width yet. The Resize event also starts the first load when nothing is
    ''' cached.
    ''' </summary>
    Private Sub ListViewAttachments_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListViewAttachments.Resize
        If ListViewAttachments.ClientSize.Width <= 0 Then
            ListViewAttachments.TileSize = New Size(200, 96)
        Else
            ListViewAttachments.TileSize = New Size(ListViewAttachments.ClientSize.Width, 96)
        End If

        If m_tAttachments Is Nothing Then
            LoadContextItemsIfRequired()
        End If

    End Sub


    ''' <summary>
    ''' The menu item and the double-click both hand the list view to the open command, which works
    ''' on its selection.
    ''' </summary>
    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click
        m_cmdOpen.Execute(ListViewAttachments)
    End Sub


    Private Sub ListViewAttachments_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListViewAttachments.DoubleClick
        m_cmdOpen.Execute(ListViewAttachments)

    End Sub
    ''' <summary>
    ''' Hidden from the designer's property grid; the Nothing check covers calls made before
    ''' InitializeComponent has created the list view.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property IsSingleAttachmentSelected() As Boolean
        Get
            If ListViewAttachments Is Nothing Then
                Return False
            Else
                Return ListViewAttachments.SelectedItems.Count = 1
            End If
        End Get
    End Property

    ''' <summary>
    ''' Commands are refreshed on selection change so they can enable or disable themselves to match
    ''' the new selection.
    ''' </summary>
    Private Sub ListViewAttachments_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListViewAttachments.SelectedIndexChanged
        m_cmds.RefreshAllCommands()
    End Sub


#Region "ICCCCommandOwner"

    ''' <summary>
    ''' Passing True rebuilds visibility and membership of the commands before returning the list.
    ''' </summary>
    Public Function GetCommands(ByVal EnsureCommandsAreSetup As Boolean) As FENSALIXCommandList Implements ICCCCommandOwner.GetCommands

        If EnsureCommandsAreSetup Then SetupPanelCommands()
        Return m_cmds

    End Function

    Public Event CommandExecuted As FENSALIXCommandEventHandler
    ''' <summary>
    ''' The general event is raised before the command-specific one.
    ''' </summary>
    Public Overridable Sub OnCommandExecuted(ByVal e As FENSALIXCommandEventArgs)
        RaiseEvent CommandExecuted(Me, e)
        OnSpecificCommandExecuted(e)
    End Sub

    Public Event CommandExecuting As FENSALIXCommandCancelEventHandler
    Public Overridable Sub OnCommandExecuting(ByVal e As FENSALIXCommandCancelEventArgs)
        RaiseEvent CommandExecuting(Me, e)
        OnSpecificCommandExecuting(e)

    End Sub

    ''' <summary>
    ''' The list raises executing and executed for each of its commands; these handlers pass them on
    ''' through the overridable On methods.
    ''' </summary>
    Private Sub m_cmds_CommandExecuted(ByVal sender As System.Object, ByVal e As FENSALIXCommandEventArgs) Handles m_cmds.CommandExecuted
        OnCommandExecuted(e)

    End Sub

    Private Sub m_cmds_CommandExecuting(ByVal sender As Object, ByVal e As FENSALIXCommandCancelEventArgs) Handles m_cmds.CommandExecuting
        OnCommandExecuting(e)

    End Sub

#End Region

#Region "Events for ValueChanged of individual commands on Command OWner"
    Public Event RemoveCommandExecuted As FENSALIXCommandEventHandler
    Public Event RemoveCommandExecuting As FENSALIXCommandCancelEventHandler

    'Specific Events for View Owner
    Public Event AddCommandExecuted As FENSALIXCommandEventHandler  'a new attachment has been created
    Public Event AddCommandExecuting As FENSALIXCommandCancelEventHandler
    Public Event OpenCommandExecuted As FENSALIXCommandEventHandler
    Public Event OpenCommandExecuting As FENSALIXCommandCancelEventHandler

    ''' <summary>
    ''' Created with the field so the WithEvents handlers above are wired before any command is
    ''' added.
    ''' </summary>
    Private WithEvents m_cmds As New FENSALIXCommandList
    Private m_AddCommand As FENSALIXAddAttachmentCommand = Nothing
    Private m_PasteCommand As FENSALIXPasteAttachmentCommand = Nothing
    ''' <summary>
    ''' Lock object taken by SetupCategoriseMenuAndCombo.
    ''' </summary>
    Private m_Lock As Object = New Object

    ''' <summary>
    ''' Matches the command by reference against the current property values. Remove and Add reload
    ''' the list because they change which attachments exist; Open changes nothing shown and does
    ''' not reload.
    ''' </summary>
    Private Sub OnSpecificCommandExecuted(ByVal e As FENSALIXCommandEventArgs)
        If e.Command Is RemoveCommand Then
            RaiseEvent RemoveCommandExecuted(Me, e)
            LoadContextItemsIfRequired()

        ElseIf e.Command Is AddCommand Then
            RaiseEvent AddCommandExecuted(Me, e)
            LoadContextItemsIfRequired()

        ElseIf e.Command Is OpenAttachmentCommand Then
            RaiseEvent OpenCommandExecuted(Me, e)


        End If
    End Sub


    ''' <summary>
    ''' Same reference matching as OnSpecificCommandExecuted, so handlers of the specific executing
    ''' events see the cancel arguments of the event being raised.
    ''' </summary>
    Private Sub OnSpecificCommandExecuting(ByVal e As FENSALIXCommandCancelEventArgs)
        If e.Command Is RemoveCommand Then
            RaiseEvent RemoveCommandExecuting(Me, e)

        ElseIf e.Command Is AddCommand Then
            RaiseEvent AddCommandExecuting(Me, e)

        ElseIf e.Command Is OpenAttachmentCommand Then
            RaiseEvent OpenCommandExecuting(Me, e)

        End If
    End Sub

    ''' <summary>
    ''' Exposes m_cmds to derived panels without going through GetCommands.
    ''' </summary>
    Protected ReadOnly Property Commands() As FENSALIXCommandList
        Get
            Return m_cmds
        End Get
    End Property

    ''' <summary>
    ''' Events are suspended while the list is changed and resumed after Initialise. The four
    ''' commands are shown only for a HasContext details form whose key already exists in the
    ''' database, because attachments need a saved record to link to.
    ''' </summary>
    Protected Overridable Sub SetupPanelCommands()
        m_cmds.SuspendEvents = True

        Dim blnVisibleDuringAdd As Boolean
        If MyContext IsNot Nothing AndAlso FENSALIXApplicationContext.GetContextType(MyContext) = ContextType.HasContext AndAlso MyContext.IsDetailsForm AndAlso MyContext.KeyExistsInDatabase Then
            blnVisibleDuringAdd = True

        Else
            blnVisibleDuringAdd = False

        End If

        AddCommand.IsVisible = blnVisibleDuringAdd
        PasteCommand.IsVisible = blnVisibleDuringAdd
        RemoveCommand.IsVisible = blnVisibleDuringAdd
        OpenAttachmentCommand.IsVisible = blnVisibleDuringAdd

        'this code ensures that the commands are added to the commandlist in the correct order BECAUSE the CommandAddOnCreate
        'parameter has to be passed BEFORE this class is Initialise()d
        m_cmds.EnsureCommandIsAdded(AddCommand)
        ' Each call adds its command only if it is not already in the list, so repeated setup
        ' calls do not add duplicates.
        m_cmds.EnsureCommandIsAdded(PasteCommand)
        m_cmds.EnsureCommandIsAdded(RemoveCommand)
        m_cmds.EnsureCommandIsAdded(OpenAttachmentCommand)

        m_cmds.Initialise(Nothing, Me)

        m_cmds.SuspendEvents = False

    End Sub

    ''' <summary>
    ''' The remove command lives on btnRemoveCmd; the getter creates one through the object factory
    ''' on first access and marks it as a system command.
    ''' </summary>
    <Category("Commands")> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        Public Property RemoveCommand() As FENSALIXRemoveAttachmentCommand
        Get
            If Me.btnRemoveCmd.Command Is Nothing Then
                Dim cmd As FENSALIXRemoveAttachmentCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXRemoveAttachmentCommand)(Me)
                cmd.IsSystemCommand = True
                Me.btnRemoveCmd.Command = cmd
            End If

            Return DirectCast(Me.btnRemoveCmd.Command, FENSALIXRemoveAttachmentCommand)
        End Get
        Set(ByVal value As FENSALIXRemoveAttachmentCommand)
            ' Assigning replaces the button's command and re-runs SetupPanelCommands so the new
            ' command joins m_cmds.
            Me.btnRemoveCmd.Command = value
            SetupPanelCommands()

        End Set
    End Property

    ''' <summary>
    ''' Rebuilds both add-style commands if the button has lost its commands or either field is
    ''' unset. Both get the refresh handler so that a completed add or paste reloads the list. The
    ''' add command is the button's default, with paste offered as the alternative.
    ''' </summary>
    Protected Overridable Sub EnsureAddCommandsAreSetup()
        If btnAddCmd.GetCommands(True).Count = 0 OrElse m_AddCommand Is Nothing OrElse m_PasteCommand Is Nothing Then
            m_AddCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXAddAttachmentCommand)(Me)
            AddHandler m_AddCommand.RefreshAttachmentList, AddressOf RefreshAttachmentListHandler
            m_AddCommand.IsSystemCommand = True

            m_PasteCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXPasteAttachmentCommand)(Me)
            AddHandler m_PasteCommand.RefreshAttachmentList, AddressOf RefreshAttachmentListHandler
            m_PasteCommand.IsSystemCommand = True

            Dim list As New List(Of ICCCCommand)
            list.Add(m_AddCommand)
            list.Add(m_PasteCommand)
            btnAddCmd.DefaultCommand = m_AddCommand
            btnAddCmd.SetCommands(Me, list)
        End If
    End Sub

    ''' <summary>
    ''' Reading the property ensures the add and paste pair exists first, so it never returns a
    ''' command that is missing from the button.
    ''' </summary>
    <Category("Commands")> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property AddCommand() As FENSALIXAddAttachmentCommand
        Get
            EnsureAddCommandsAreSetup()
            Return m_AddCommand
        End Get
        Set(ByVal value As FENSALIXAddAttachmentCommand)
            ' The setter swaps the command in the button's list, moves the refresh handler from
            ' the old command to the new one, makes it the default and re-runs panel command
            ' setup.
            Me.btnAddCmd.GetCommands(True).ReplaceCommand(m_AddCommand, value)

            RemoveHandler m_AddCommand.RefreshAttachmentList, AddressOf RefreshAttachmentListHandler
            AddHandler value.RefreshAttachmentList, AddressOf RefreshAttachmentListHandler

            m_AddCommand = value
            btnAddCmd.DefaultCommand = m_AddCommand
            SetupPanelCommands()

        End Set
    End Property

    ''' <summary>
    ''' Same lazy creation as AddCommand; the paste command shares the add button.
    ''' </summary>
    <Category("Commands")> _
            <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property PasteCommand() As FENSALIXPasteAttachmentCommand
        Get
            EnsureAddCommandsAreSetup()
            Return m_PasteCommand
        End Get
        Set(ByVal value As FENSALIXPasteAttachmentCommand)
            ' As in the AddCommand setter, except that the button's default command stays the add
            ' command.
            Me.btnAddCmd.GetCommands(True).ReplaceCommand(m_PasteCommand, value)

            RemoveHandler m_PasteCommand.RefreshAttachmentList, AddressOf RefreshAttachmentListHandler
            AddHandler value.RefreshAttachmentList, AddressOf RefreshAttachmentListHandler

            m_PasteCommand = value
            SetupPanelCommands()

        End Set
    End Property

    ''' <summary>
    ''' Open command field; the menu item and double-click handlers call m_cmdOpen directly, so they
    ''' use whatever the property last created or received.
    ''' </summary>
    Private WithEvents m_cmdOpen As FENSALIXOpenAttachmentCommand
    <Category("Commands")> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property OpenAttachmentCommand() As FENSALIXOpenAttachmentCommand
        Get
            If m_cmdOpen Is Nothing Then
                m_cmdOpen = FENSALIXObjectFactory.CreateObject(Of FENSALIXOpenAttachmentCommand)(Me)
                ' Permissions are applied when opening.
                m_cmdOpen.IgnorePermissionsWhenOpening = False
                m_cmdOpen.IsSystemCommand = True
            End If
            Return m_cmdOpen
        End Get
        Set(ByVal value As FENSALIXOpenAttachmentCommand)
            m_cmdOpen = value
            SetupPanelCommands()
        End Set
    End Property

    ''' <summary>
    ''' Commands are refreshed when the panel is shown or hidden so their state matches the panel's
    ''' visibility.
    ''' </summary>
    Protected Overrides Sub OnVisibleChanged(ByVal e As System.EventArgs)
        MyBase.OnVisibleChanged(e)
        m_cmds.RefreshAllCommands()

    End Sub
#End Region

    ''' <summary>
    ''' Only a single selection can be renamed; BeginEdit starts in-place editing, which the
    ''' BeforeLabelEdit and AfterLabelEdit handlers below control.
    ''' </summary>
    Private Sub RenameToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameToolStripMenuItem.Click
        If ListViewAttachments.SelectedItems.Count = 1 Then
            ListViewAttachments.SelectedItems.Item(0).BeginEdit()
        End If
    End Sub

    ''' <summary>
    ''' A Nothing label means the edit ended without a new value, so there is nothing to save. If
    ''' the rename throws, the edit is cancelled so the old caption comes back and the error is
    ''' shown.
    ''' </summary>
    Private Sub ListViewAttachments_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.LabelEditEventArgs) Handles ListViewAttachments.AfterLabelEdit
        If e.Label IsNot Nothing Then
            Dim RowAttachment As FENSALIX_RecordAttachmentRow = FindSelectedAttachmentRecord()
            If RowAttachment IsNot Nothing Then
                Try
                    FENSALIX_RecordAttachmentDataTable.RenameAttachment(RowAttachment.AttachmentID.Value, e.Label)
                Catch ex As Exception
                    e.CancelEdit = True
                    FENSALIXMessagePresentation.ShowMessage(ex.Message(), "Could Not Rename Attachment", MyBase.FindForm(), ListViewAttachments, MessageIconType.ErrorMessage, MessageType.DialogMessage)
                End Try
            Else
                FENSALIXMessagePresentation.ShowMessage("Please select an attachment before trying to rename it", "No Attachment Selected", MyBase.FindForm(), ListViewAttachments, MessageIconType.ErrorMessage, MessageType.DialogMessage)
            End If
        End If

    End Sub

    ''' <summary>
    ''' An index inside the item range returns that item's row. Any other index, including the
    ''' default -1, falls back to the single selected item; zero or several selected items give
    ''' Nothing.
    ''' </summary>
    Protected Friend Function FindSelectedAttachmentRecord(Optional ByVal SelectedIndex As Integer = -1) As FENSALIX_RecordAttachmentRow
        If SelectedIndex < 0 OrElse SelectedIndex > ListViewAttachments.Items.Count - 1 Then
            If IsSingleAttachmentSelected Then
                Return TryCast(ListViewAttachments.SelectedItems().Item(0).Tag, FENSALIX_RecordAttachmentRow)
            Else
                Return Nothing
            End If
        Else
            Return TryCast(ListViewAttachments.Items(SelectedIndex).Tag, FENSALIX_RecordAttachmentRow)
        End If

    End Function

    ''' <summary>
    ''' Open and Save As need a selection; Rename also needs edit permission. Category checkmarks
    ''' are refreshed from the selected row each time the menu opens, which CategoryItemClicked
    ''' relies on.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        Dim blnHasSelectedAttachment As Boolean
        blnHasSelectedAttachment = ListViewAttachments.SelectedIndices.Count > 0
        OpenToolStripMenuItem.Enabled = blnHasSelectedAttachment
        SaveAsToolStripMenuItem.Enabled = blnHasSelectedAttachment

        RenameToolStripMenuItem.Enabled = blnHasSelectedAttachment AndAlso FENSALIX_RecordAttachmentDataTable.HasEditPermission()
        SelectCurrentCategoriesInContextMenu()

    End Sub

    ''' <summary>
    ''' Permission is checked again when an edit actually begins, so edits started other than from
    ''' the menu are blocked as well.
    ''' </summary>
    Private Sub ListViewAttachments_BeforeLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.LabelEditEventArgs) Handles ListViewAttachments.BeforeLabelEdit
        e.CancelEdit = Not FENSALIX_RecordAttachmentDataTable.HasEditPermission
    End Sub

    ''' <summary>
    ''' Offers a save dialog named after the original file. GetExtension returns the extension with
    ''' its dot, so "report.pdf" gives ".pdf", which becomes DefaultExt "pdf" and filter "PDF
    ''' Files|*.pdf|All Files|*.*". A name with no extension, or only a dot, gets the All Files
    ''' filter. Cancelling returns "".
    ''' </summary>
    Protected Overridable Function FindPathToSaveFileTo(ByVal rowAttachment As FENSALIX_RecordAttachmentRow) As String
        Using dlg As New SaveFileDialog
        dlg.Title = "Save Attachment"
        dlg.SupportMultiDottedExtensions = True

        Dim strExtension As String = IO.Path.GetExtension(rowAttachment.OriginalFileName)
        ' Length at least 2 means at least one character after the dot.
        If Len(strExtension) >= 2 Then
            'remove initial dot
            strExtension = strExtension.Remove(0, 1)
            dlg.DefaultExt = strExtension
            dlg.Filter = String.Format("{0} Files|*.{1}|All Files|*.*", UCase(strExtension), strExtension)
        Else
            dlg.DefaultExt = ""
            dlg.Filter = "All Files|*.*"

        End If

        dlg.FileName = IO.Path.GetFileNameWithoutExtension(rowAttachment.OriginalFileName)

        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Return dlg.FileName
        Else
            Return ""
        End If
        End Using
    End Function

    ''' <summary>
    ''' Saves the selected attachment to a path the user picks; an empty path means the dialog was
    ''' cancelled and nothing happens. Errors from lookup, copy or write are shown as a message
    ''' instead of being thrown.
    ''' </summary>
    Protected Overridable Sub SaveSelectedFileAs()
        Dim rowAttachment As FENSALIX_RecordAttachmentRow = FindSelectedAttachmentRecord()
        If rowAttachment IsNot Nothing Then
            Try
                Dim strSavePath As String = FindPathToSaveFileTo(rowAttachment)
                If Len(strSavePath) > 0 Then
                    Dim rowFile As FENSALIX_FileRow = FENSALIX_FileDataTable.FindFileByFileID(rowAttachment.FileID.Value)

                    ' A linked file is copied from its URL path, overwriting the target; any other
                    ' file is written from the bytes stored in the row.
                    If FENSALIXFileLibrary.IsLinkedFile(rowFile) Then
                        If IO.File.Exists(rowFile.URL) Then
                            IO.File.Copy(rowFile.URL, strSavePath, True)
                            FENSALIXMessagePresentation.ShowMessage("The attachment has been saved to '" & strSavePath & "'", "Attachment Saved", MyBase.FindForm(), ListViewAttachments, MessageIconType.InfoMessage, MessageType.FadingMessage)
                        Else
                            FENSALIXMessagePresentation.ShowMessage("The Attachment is a linked file but the original file could not be located", "Could Not Save Attachment", MyBase.FindForm(), ListViewAttachments, MessageIconType.ErrorMessage, MessageType.DialogMessage)
                        End If
                    Else
                        IO.File.WriteAllBytes(strSavePath, rowFile.File)
                        FENSALIXMessagePresentation.ShowMessage("The attachment has been saved to '" & strSavePath & "'", "Attachment Saved", MyBase.FindForm(), ListViewAttachments, MessageIconType.InfoMessage, MessageType.FadingMessage)
                    End If
                End If
            Catch ex As Exception
                FENSALIXMessagePresentation.ShowMessage(ex.Message(), "Could Not Save Attachment", MyBase.FindForm(), ListViewAttachments, MessageIconType.ErrorMessage, MessageType.DialogMessage)
            End Try
        Else
            FENSALIXMessagePresentation.ShowMessage("Please select an attachment before trying to save it", "No Attachment Selected", MyBase.FindForm(), ListViewAttachments, MessageIconType.ErrorMessage, MessageType.DialogMessage)
        End If
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsToolStripMenuItem.Click
        SaveSelectedFileAs()

    End Sub

    ''' <summary>
    ''' A change of view mode in the control rebuilds the list in the new mode.
    ''' </summary>
    Private Sub FensalixFileViewMode1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FensalixFileViewMode1.ValueChanged
        UpdateListViewMode()
    End Sub

#Region "View Mode"

    ''' <summary>
    ''' Setting the mode also rebuilds the list, the same as when the user changes the control.
    ''' </summary>
    Public Property SelectedFileViewMode() As VallaDor.FileViewMode
        Get
            Return Me.FensalixFileViewMode1.SelectedFileViewMode
        End Get

        Set(ByVal value As VallaDor.FileViewMode)
            Me.FensalixFileViewMode1.SelectedFileViewMode = value
            UpdateListViewMode()
        End Set
    End Property

    ''' <summary>
    ''' With a valid context the items are reloaded so each one gets the mode's columns or images;
    ''' otherwise only the ListView display is switched, since no items are loaded.
    ''' </summary>
    Protected Sub UpdateListViewMode()
        If ShouldClearContext() = False Then
            LoadContextItemsIfRequired()
        Else
            SetupListPanelBasedOnViewMode()
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Returns Nothing when the hosting form is not a CCCbaseForm; other code in this class calls
    ''' MyBase.FindForm when any form will do.
    ''' </summary>
    Public Shadows Function FindForm() As CCCbaseForm Implements ICCCCommandOwner.FindForm
        Return TryCast(MyBase.FindForm(), CCCbaseForm)
    End Function

    ''' <summary>
    ''' Pastes clipboard attachments onto the selected item, which must exist and have exactly one
    ''' key column. Validation problems are shown, and the list is refreshed either way so any
    ''' attachments that were added appear.
    ''' </summary>
    Private Sub PasteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteToolStripMenuItem.Click
        Dim LinkedDataRow As FENSALIXDataRow = MyContext.GetSelectedItem()
        FENSALIXCheck.CheckNotNothing(LinkedDataRow, "LinkedDataRow")
        FENSALIXCheck.CheckCondition(LinkedDataRow.Table.PrimaryKey.Length = 1, "This class only supports 1 primary key")
        Dim Brokenrules As FENSALIXBrokenRulesList = FENSALIXAttachmentLibrary.AddAttachmentsFromClipboard(LinkedDataRow)
        If Brokenrules.IsAllValid = False Then
            FENSALIXMessagePresentation.ShowValidationMessage(Brokenrules, MyBase.FindForm(), Me)
        End If

        RefreshAttachmentListHandler(sender, e)


    End Sub

    ''' <summary>
    ''' Copies the selected attachment to the clipboard and reports the outcome as a validation list
    ''' or a fading message, then refreshes the list.
    ''' </summary>
    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        Dim CurrentRowAttachment As FENSALIX_RecordAttachmentRow = FindSelectedAttachmentRecord()
        Dim brokenrules As FENSALIXBrokenRulesList = FENSALIXAttachmentLibrary.ExportAttachmentsToClipboard(New FENSALIX_RecordAttachmentRow() {CurrentRowAttachment})
        If Not brokenrules.IsAllValid Then
            FENSALIXMessagePresentation.ShowValidationMessage(brokenrules, MyBase.FindForm(), Me)
        Else
            FENSALIXMessagePresentation.ShowMessage("The selected attachment has been copied to the clipboard", "Copy to Clipboard", MyBase.FindForm(), Me, MessageIconType.InfoMessage, MessageType.FadingMessage)

        End If

        RefreshAttachmentListHandler(sender, e)
    End Sub

#Region "Categories"
    ''' <summary>
    ''' Category menu items keyed by lower-case name, so SelectCurrentCategoriesInContextMenu can
    ''' match a row's categories whatever their case.
    ''' </summary>
    Private m_clnCategoryMenuItems As New Dictionary(Of String, ToolStripMenuItem)

    ''' <summary>
    ''' Rebuilds the Categorise menu and the filter combo from the categories in the current table.
    ''' The combo's change handler is detached during the rebuild so that setting its selection does
    ''' not start a nested ReloadAttachments. The previous filter is read first and restored if it
    ''' still appears in the list.
    ''' </summary>
    Private Sub SetupCategoriseMenuAndCombo()
        SyncLock m_Lock
            'Load current table
            Dim strSelectedCategory As String = CategoryToFilterFor

            ' The table comes from the filtered load, so while a category filter is on only
            ' categories found on the filtered rows are listed.
            Dim CurrentTable As FENSALIX_RecordAttachmentDataTable = LoadTableData(False, CategoryToFilterFor)

            'clear items
            m_clnCategoryMenuItems.Clear()
            CategoriseToolStripMenuItem.DropDownItems.Clear()
            RemoveHandler cboCategory.SelectedIndexChanged, AddressOf cboCategory_SelectedIndexChanged
            cboCategory.Enabled = True
            cboCategory.Items.Clear()
            ' The first entry's value "" means no filter; the category entries below use
            ' lower-case values.
            cboCategory.Items.Add("All Categories", "")


            Dim objAllCatMenuItem As New ToolStripMenuItem("Set categories...")
            CategoriseToolStripMenuItem.DropDownItems.Add(objAllCatMenuItem)
            AddHandler objAllCatMenuItem.Click, AddressOf SetCategoriesItemClicked

            ' add a menu item to clear all categories
            Dim objClearCatMenuItem As New ToolStripMenuItem("Clear all categories")
            CategoriseToolStripMenuItem.DropDownItems.Add(objClearCatMenuItem)
            AddHandler objClearCatMenuItem.Click, AddressOf ClearAllCategoriesItemClicked

            'add all categories
            Dim clnCategories() As String = CurrentTable.GetAllUniqueCategories
            ' The separator and category items are added only when there is at least one category;
            ' with none, the combo keeps just "All Categories".
            If clnCategories IsNot Nothing AndAlso clnCategories.Length > 0 Then
                CategoriseToolStripMenuItem.DropDownItems.Add("-")
                Dim blnSelectedFound As Boolean = False
                For Each strCategory As String In clnCategories
                    ' create a new menu item for the category
                    Dim tsiCategoryMenuItem As New ToolStripMenuItem(strCategory)
                    CategoriseToolStripMenuItem.DropDownItems.Add(tsiCategoryMenuItem)
                    cboCategory.Items.Add(strCategory, LCase(strCategory))
                    ' The comparison ignores case, because the saved filter is the lower-case
                    ' combo value while strCategory keeps its stored case.
                    If String.Equals(strSelectedCategory, strCategory, StringComparison.OrdinalIgnoreCase) Then blnSelectedFound = True

                    ' set the check state of the menu item to reflect the input
                    tsiCategoryMenuItem.Checked = False

                    ' add an event for the menu item
                    AddHandler tsiCategoryMenuItem.Click, AddressOf CategoryItemClicked

                    ' add the menu item to the top menu
                    Try
                        ' If two categories differ only in case, both get menu items but only the
                        ' first is kept in the dictionary; the duplicate-key exception is
                        ' swallowed.
                        m_clnCategoryMenuItems.Add(LCase(strCategory), tsiCategoryMenuItem)
                    Catch ex As Exception
                        'category already exists
                    End Try
                Next

                ' Example: with filter "invoice" and categories "Invoice" and "Receipt", the match
                ' sets blnSelectedFound and the combo reselects "invoice"; if no category matches,
                ' it resets to "All Categories".
                If blnSelectedFound AndAlso Len(strSelectedCategory) > 0 Then
                    cboCategory.SelectedValue = strSelectedCategory
                Else
                    cboCategory.SelectedIndex = 0
                End If
            Else
                cboCategory.SelectedIndex = 0
            End If
            AddHandler cboCategory.SelectedIndexChanged, AddressOf cboCategory_SelectedIndexChanged

        End SyncLock
    End Sub

    ''' <summary>
    ''' Toggles the clicked category on the selected attachment. The checkmark was set when the menu
    ''' opened, so a checked item removes the category and an unchecked one adds it. The change is
    ''' saved at once and the list is not reloaded.
    ''' </summary>
    Private Sub CategoryItemClicked(ByVal sender As Object, ByVal e As EventArgs)

        Dim tsiItem As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
        If tsiItem IsNot Nothing Then
            Dim strCategory As String = tsiItem.Text
            If Len(strCategory) > 0 Then
                Dim rowAttachment As FENSALIX_RecordAttachmentRow = FindSelectedAttachmentRecord()

                If rowAttachment IsNot Nothing Then
                    Dim objFormatter As FENSALIXCategoryFormatter = FENSALIXObjectFactory.CreateObject(Of FENSALIXCategoryFormatter)(Me)

                    objFormatter.Initialise(rowAttachment, FENSALIXDataTable.CategoryColumnName)
                    If Not tsiItem.Checked Then
                        objFormatter.AddCategory(strCategory)
                    Else
                        objFormatter.RemoveCategory(strCategory)
                    End If

                    ' save the changes to the database
                    FENSALIXCategoryLibrary.SaveCategoriesToDatabase(rowAttachment.Table, New FENSALIXDataRow() {rowAttachment})
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Sets the selected attachment's categories to Nothing and saves that row only.
    ''' </summary>
    Private Sub ClearAllCategoriesItemClicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim rowAttachment As FENSALIX_RecordAttachmentRow = FindSelectedAttachmentRecord()

        If rowAttachment IsNot Nothing Then
            rowAttachment.Categories = Nothing
            ' save the changes to the database
            FENSALIXCategoryLibrary.SaveCategoriesToDatabase(rowAttachment.Table, New FENSALIXDataRow() {rowAttachment})
        End If
    End Sub
    ''' <summary>
    ''' Opens the category list form modally for the selected attachment; the save happens in the
    ''' FormClosed handler, not here.
    ''' </summary>
    Private Sub SetCategoriesItemClicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim rowAttachment As FENSALIX_RecordAttachmentRow = FindSelectedAttachmentRecord()
        If rowAttachment IsNot Nothing Then

            ' create the argument form
            Dim objCategoryForm As FENSALIXCategoryListForm
            objCategoryForm = FENSALIXObjectFactory.CreateObject(Of FENSALIXCategoryListForm)(Me)

            AddHandler objCategoryForm.FormClosed, AddressOf FENSALIXCategoryListForm_Closed

            ' initialise and show the category list form
            objCategoryForm.InitialiseWithRows(New FENSALIXDataRow() {rowAttachment}, rowAttachment.Table.DataSourceID)
            FENSALIXFormOpener.OpenFormModal(objCategoryForm, MyBase.FindForm())
        End If
    End Sub

    ''' <summary>
    ''' The selection is read again on close; a cancelled form saves nothing, otherwise the
    ''' categories are saved and the list reloaded so the filter combo picks up new categories.
    ''' </summary>
    Private Sub FENSALIXCategoryListForm_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        ' get the row attachment
        Dim rowAttachment As FENSALIX_RecordAttachmentRow = FindSelectedAttachmentRecord()

        If rowAttachment IsNot Nothing Then
            ' if the form was cancelled then return
            If DirectCast(sender, FENSALIXCategoryListForm).FormCancelled Then Return

            ' save the changes to the database
            FENSALIXCategoryLibrary.SaveCategoriesToDatabase(rowAttachment.Table, New FENSALIXDataRow() {rowAttachment})
            ReloadAttachments()

        End If
    End Sub

    ''' <summary>
    ''' Attached and detached by SetupCategoriseMenuAndCombo rather than with Handles, so the
    ''' combo's own rebuild does not trigger reloads.
    ''' </summary>
    Private Sub cboCategory_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        ReloadAttachments()

    End Sub

    ''' <summary>
    ''' Nothing when the combo is empty or has no selected value; both Nothing and "" load every
    ''' category.
    ''' </summary>
    Private ReadOnly Property CategoryToFilterFor() As String
        Get
            If cboCategory.Items.Count > 0 Then
                If cboCategory.SelectedValue IsNot Nothing Then
                    Return CStr(cboCategory.SelectedValue)
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Clears every checkmark, then checks those whose lower-case name is among the selected
    ''' attachment's categories. With no single selection all items stay unchecked, so a click would
    ''' add its category.
    ''' </summary>
    Private Sub SelectCurrentCategoriesInContextMenu()
        For Each tsiCategoryMenuItem As ToolStripMenuItem In m_clnCategoryMenuItems.Values
            tsiCategoryMenuItem.Checked = False
        Next

        Dim rowAttachment As FENSALIX_RecordAttachmentRow = FindSelectedAttachmentRecord()
        If rowAttachment IsNot Nothing Then
            'select current selected attachment and check all associated categories
            Dim strCategories() As String = FENSALIXCategoryFormatter.SplitCategories(rowAttachment.Categories)
            If strCategories IsNot Nothing AndAlso strCategories.Length > 0 Then
                For Each strCategory As String In strCategories
                    strCategory = LCase(strCategory)
                    If m_clnCategoryMenuItems.ContainsKey(strCategory) Then m_clnCategoryMenuItems.Item(strCategory).Checked = True
                Next
            End If
        End If

    End Sub


#End Region

    ''' <summary>
    ''' Opens the attachment form on the existing row, in the mode set by the three True flags, with
    ''' the refresh handler wired so edits show in the list. Without exactly one selected item a
    ''' warning is shown instead.
    ''' </summary>
    Private Sub ViewDetailsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewDetailsToolStripMenuItem.Click
        Dim CurrentRowAttachment As FENSALIX_RecordAttachmentRow = FindSelectedAttachmentRecord()
        If CurrentRowAttachment IsNot Nothing Then
            Dim Attachmentform As FENSALIXNewAttachmentForm
            Attachmentform = FENSALIXObjectFactory.CreateObject(Of FENSALIXNewAttachmentForm)(Me)
            Attachmentform.Initialise(MyContext.GetSelectedItem(), True, True, True, CurrentRowAttachment)
            AddHandler Attachmentform.RefreshAttachmentList, AddressOf RefreshAttachmentListHandler
            FENSALIXFormOpener.OpenFormModal(Attachmentform, MyBase.FindForm())
            FENSALIXTrace.TraceMessage("Opened form '{0}' (Is Existing)", Attachmentform.Name)
        Else
            FENSALIXMessagePresentation.ShowMessage("Can only view attachment details when a single attachment is selected", "Multiple or No Attachments Selected", MyBase.FindForm(), ListViewAttachments, MessageIconType.WarningMessage, MessageType.FadingMessage)

        End If

    End Sub
End Class
