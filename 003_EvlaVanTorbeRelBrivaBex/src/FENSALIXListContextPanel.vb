' Shows the lists defined for the current context's data source in grdList, with commands to show
' list rows, show rows not in a list, add to, remove from and delete lists.
' LoadContextItemsIfRequired reloads only when the context's DataSourceID differs from
' m_uidCurrentDatasource. It then either loads and enables the grid when the data source
' definition supports lists, or clears and disables it. SetupCommands shares its command objects
' between the grid and btnOtherCmd, and changes to panel selection switch those grid commands off
' while the panel is not selected.
Imports EvlaVan.TorbeRel.VallaDor
<System.ComponentModel.ToolboxItem(True)> _
Public Class FENSALIXListContextPanel
   Inherits CCCbaseContextPanel

   Private m_uidCurrentDatasource As Guid
   Private m_CmdAddToList As FENSALIXAddToListCommand
   ''' <summary>
   ''' Returns False when there is no context, no data table or no data source definition row; a
   ''' Nothing SupportsLists value also gives False through GetValueOrDefault.
   ''' </summary>
   Protected Overridable ReadOnly Property CurrentDataSourceSupportsList() As Boolean
      Get

         If MyContext IsNot Nothing Then
            Dim dtDatasource As FENSALIXDataTable
            Dim drDatasource As FENSALIX_DataSourceRow = Nothing
            dtDatasource = MyContext.GetDataTable
            If dtDatasource IsNot Nothing Then
               drDatasource = dtDatasource.DataSourceDefinitionRow
            End If

            If drDatasource IsNot Nothing Then
               Return drDatasource.SupportsLists.GetValueOrDefault
            End If
         End If

         Return False
      End Get
   End Property
   ''' <summary>
   ''' Only SetupCommands assigns the backing field, so this returns Nothing until SetupCommands has
   ''' run.
   ''' </summary>
   Friend ReadOnly Property CmdAddToList() As FENSALIXAddToListCommand
      Get
         Return m_CmdAddToList
      End Get
   End Property

   Sub New()
      MyBase.New()

      'This call is required by the Windows Form Designer.
      InitializeComponent()

      SetProperties("Lists", BrivaBexResourcesLibrary.ListSmall, BrivaBexResourcesLibrary.ListLarge)

      ' The button stays hidden until LoadListGrid completes for a data source that supports
      ' lists.
      btnOtherCmd.Visible = False
      SetupControls()
   End Sub

   ''' <summary>
   ''' Resetting m_uidCurrentDatasource means the next LoadContextItemsIfRequired call sees the data
   ''' source as changed and checks it again, even if it is the same one that was just cleared.
   ''' </summary>
   Protected Overrides Sub ClearContextItems()
      If grdList.DataTable IsNot Nothing Then
         Dim dtList As FENSALIX_ListDataTable
         dtList = grdList.GetTable(Of FENSALIX_ListDataTable)
         dtList.Clear()
         dtList.HasLoadedData = True
         grdList.DataGrid.SetDataBinding(Nothing, "")
      End If
      grdList.Enabled = False
      grdList.DataViewPickerControl.Enabled = False
      grdList.NewRecordButton.Enabled = False
      m_uidCurrentDatasource = Nothing
      btnOtherCmd.Visible = False
   End Sub

   Protected Overrides Sub SetupCommands()
      Dim CmdShowList As New FENSALIXShowListCommand
      Dim CmdShowNotInList As New FENSALIXShowNotInListCommand
      m_CmdAddToList = New FENSALIXAddToListCommand
      Dim CmdRemoveFromList As New FENSALIXRemoveItemsFromListCommand
      Dim grdCmd As FENSALIXGridNewRecordCommand = grdList.NewRecordCommand

      Dim CmdDeleteList As New FENSALIXDeleteListCommand
      grdList.DeleteCommand = CmdDeleteList

      Dim cmds As FENSALIXCommandList
      cmds = grdList.GetCommands(True)
      cmds.EnsureCommandIsAdded(CmdShowList)
      cmds.EnsureCommandIsAdded(CmdShowNotInList)
      cmds.EnsureCommandIsAdded(m_CmdAddToList)
      cmds.EnsureCommandIsAdded(CmdRemoveFromList)

      'set up commands that look after listview commands
      Dim lstCommands As New List(Of ICCCCommand)
      lstCommands.Add(CmdShowList)
      lstCommands.Add(CmdShowNotInList)
      lstCommands.Add(m_CmdAddToList)
      lstCommands.Add(CmdRemoveFromList)
      btnOtherCmd.SetCommands(grdList, lstCommands, False)
   End Sub

   ''' <summary>
   ''' Unlike LoadContextItemsIfRequired, this reloads or clears whether or not the data source has
   ''' changed.
   ''' </summary>
   Public Sub RefreshLists()
      If CurrentDataSourceSupportsList Then
         LoadListGrid()
      Else
         ClearContextItems()
      End If
   End Sub

   ''' <summary>
   ''' Setting Parent to Nothing detaches the grid's new and delete buttons so AddRange can re-host
   ''' them in FlowLayoutPanel1, in the order given, next to btnOtherCmd and the view picker.
   ''' </summary>
   Private Sub SetupControls()
      Dim btn As FENSALIXCommandButton = TryCast(grdList.NewRecordButton, FENSALIXCommandButton)
      btn.StandardButtonSize = StandardButtonSize.RegularCustomWidth
      btn.Width = 72
      btn.Margin = New Padding(0, 0, 3, 3)
      btn.Parent = Nothing
      Dim btnDel As FENSALIXCommandButton = TryCast(grdList.DeleteButton, FENSALIXCommandButton)
      btnDel.StandardButtonSize = StandardButtonSize.RegularNarrow
      btnDel.TextIsHidden = True
      btnDel.Margin = New Padding(0, 0, 3, 3)
      btnDel.Parent = Nothing
      FlowLayoutPanel1.Controls.AddRange(New Control() {grdList.NewRecordButton, grdList.DeleteButton, btnOtherCmd, grdList.DataViewPickerControl, grdList.btnBulkUpdates})

   End Sub

   Private Sub LoadListGrid()
      Try
         'initially show all, but filter on what already exists for individual transaction
         Dim dtList As FENSALIX_ListDataTable = grdList.GetTable(Of FENSALIX_ListDataTable)
         dtList.OnlyLoadRowsUserHasPermissionsFor = True

         Dim dv As FENSALIXDataViewDataSet
         dv = grdList.GetView(dtList)
         ' Columns, captions and sort order are set up only on the first load; later loads reuse
         ' the view and just pass the current data source id to UpdateDataViewForContextPanel.
         If Not grdList.GetHasBeenInitialised Then
            With dtList
               'add any other column you want as well
               dv.Columns.AddPKColumns()
               dv.Columns.EnsureColumnsAreSelected(False, False, dtList.ListIDColumn, dtList.CreatedByColumn,
                                            dtList.OwnerSystemUserIDColumn, dtList.OwnerUserNameColumn, dtList.ListTypeColumn)
               dv.Columns.EnsureColumnsAreSelected(True, False, dtList.ListNameColumn)
               ' FENSALIXAddToListCommand reads this Number value before and after adding items to
               ' work out how many were actually added.
               dv.Columns.EnsureColumnIsSelected(True, False, dtList.NumberColumn).Caption = "No."
               'make description smaller - make just an icon and hope they hover over it
               With dv.Columns.EnsureColumnIsSelected(True, False, dtList.DescriptionColumn)
                  .Caption = "Info"
                  .UseIndicatorIcon = True
                  .ColumnWidth = 30
               End With
               dv.SortOrders.SetColumnSortOrder(SortDirection.Ascending, dtList.ListNameColumn)
            End With
         End If

         dtList.UpdateDataViewForContextPanel(dv, m_uidCurrentDatasource)
         grdList.SetDataSource(dtList, dv)
         grdList.Enabled = True
         grdList.DataViewPickerControl.Enabled = True
         grdList.NewRecordButton.Enabled = True
         grdList.DataViewPickerControl.Initialise(dtList, dv, grdList)
         btnOtherCmd.Visible = True
         grdList.ShowButtonsPanel = True
         ' The picker's count is copied after SetDataSource so it matches the rows just bound.
         grdList.DataViewPickerControl.RecordCount = grdList.RecordCount

      Catch ex As Exception
         'record the error and clear the stored data source so the next check loads again
         FENSALIXTrace.TraceMessage("List load failed: {0} on Context Panel: {1}", ex.Message, Me.Name)
         m_uidCurrentDatasource = Guid.Empty
      End Try
   End Sub

   ''' <summary>
   ''' Example: when switching from data source A to B, the field is set to B before the check. If B
   ''' does not support lists, ClearContextItems resets the field to empty, so a later call for B
   ''' checks it again.
   ''' </summary>
   Protected Overrides Sub LoadContextItemsIfRequired()
      If Not MyContext.DataSourceID = m_uidCurrentDatasource Then
         m_uidCurrentDatasource = MyContext.DataSourceID
         If CurrentDataSourceSupportsList Then
            LoadListGrid()
         Else
            ClearContextItems()
         End If
      End If
   End Sub

   Private Sub FENSALIXListContextPanel_IsSelectedChanged(sender As Object, e As EventArgs) Handles Me.IsSelectedChanged
      'as don't want list commands to execute to effectively reroute to line-listType grid, we should deactivate if not selected
      'this should only be an issue for list context panel though
      Dim cmds As FENSALIXCommandList = grdList.GetCommands(False)
      ' The flag is only written and traced when it differs from Not IsSelected, so repeated
      ' events in the same state do nothing.
      If cmds.TemporarilyDisableAllCommands <> (Not Me.IsSelected) Then
         FENSALIXTrace.TraceMessage("{0} grid commands on Context Panel: {1}",
                               IIf(Me.IsSelected, "Enabling", "Disabling"), Me.Name)
         cmds.TemporarilyDisableAllCommands = Not Me.IsSelected
      End If

   End Sub
   ''' <summary>
   ''' New list rows take their data source from the current context and their creator and owner
   ''' from the current user.
   ''' </summary>
   Private Sub grdList_CustomDefaultValues(ByVal sender As System.Object, ByVal e As FENSALIXDataRowEventArgs) Handles grdList.CustomDefaultValues
      Dim row As FENSALIX_ListRow = CType(e.Row, FENSALIX_ListRow)
      row.DataSourceID = MyContext.DataSourceID
      row.CreatedBy = FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing)
      row.OwnerSystemUserID = FENSALIX_SystemUserDataTable.CurrentSystemUserID
      row.OwnerUserName = FENSALIX_SystemUserDataTable.GetCurrentUserRecord.UserName
   End Sub

   Private Sub grdList_CreateDragDropHandler(ByVal sender As Object, ByVal e As DragDropHandlerEventArgs) Handles grdList.CreateDragDropHandler
      e.DragDropHandler = FENSALIXObjectFactory.CreateObject(Of FENSALIXListDragDropHandler)(Me)
   End Sub

   Private m_PreviousSize As Size
   ''' <summary>
   ''' The grid's SizeChanged event drives this, but it compares the panel width. Example: at a
   ''' width of 300 the grid takes Height-6 and the button overlays it at left 205, 35 pixels above
   ''' its bottom. At a width of 200 the grid loses 42 pixels and the button sits just below it at
   ''' left 4. Height-only changes skip the layout because m_PreviousSize is updated on every call.
   ''' </summary>
   Private Sub grdList_SizeChanged(sender As Object, e As EventArgs) Handles grdList.SizeChanged

      'when in tablet mode button turns from round flat type buttons to pill type buttons
      If m_PreviousSize.Width <> Me.Size.Width Then
         If Me.Width > 250 Then
            grdList.Height = Me.Height - 6
            btnOtherCmd.Left = 205
            btnOtherCmd.Top = grdList.Bottom - 35
         Else
            grdList.Height = Me.Height - 42
            btnOtherCmd.Left = 4
            btnOtherCmd.Top = grdList.Bottom + 1
         End If
      End If
      m_PreviousSize = Me.Size
   End Sub
End Class
