Imports EvlaVan.TorbeRel.VallaDor
<System.ComponentModel.ToolboxItem(True)> _
Public Class FENSALIXRecentRecordContextPanel
   Inherits CCCbaseContextGridPanel

   ''' <summary>
   ''' WithEvents so the command's RecentRecordOpening can be raised again from this panel.
   ''' </summary>
   Private WithEvents m_RecentRecordCommand As FENSALIXOpenRecentRecordCommand
   Public Event RecentRecordOpening As EventHandler

   Sub New()
      MyBase.new()

      'This call is required by the Windows Form Designer.
      InitializeComponent()

      SetProperties("Recent Records", BrivaBexResourcesLibrary.RecentRecord, BrivaBexResourcesLibrary.RecentRecord)

      ' Double-clicking a row runs the same open command as btnOpenCmd.
      AddHandler grdContextItem.DoubleClickColumn, AddressOf grdContextItem_DoubleClickColumn
   End Sub
   ''' <summary>
   ''' Only records of the current data source and the current system user are shown, newest access
   ''' first.
   ''' </summary>
   Protected Overrides Function GetContextDataView(Table As FENSALIXDataTable) As FENSALIXDataViewDataSet
      'instantiate the data table 
      Dim dt As FENSALIX_RecentRecordDataTable
      dt = CType(Table, FENSALIX_RecentRecordDataTable)

      'create a data view on the datatable and sort it
      Dim dv As FENSALIXDataViewDataSet
      dv = FENSALIXDataViewDataSet.CreateDataView(dt)
      dv.Filters.SetColumnFilter(dt.DataSourceIDColumn, MyContext.DataSourceID, FilterOperator.OperatorEquals)
      dv.Filters.SetColumnFilter(dt.SystemUserIDColumn, FENSALIX_SystemUserDataTable.CurrentSystemUserID, FilterOperator.OperatorEquals)

      dv.SortOrders.SetColumnSortOrder(SortDirection.Descending, dt.LastAccessedColumn, False)

      dv.Columns.EnsureColumnIsSelected(True, False, dt.RowDescriptionColumn)

      Return dv
   End Function

   Protected Overrides Sub SetupCommands()
      m_RecentRecordCommand = New FENSALIXOpenRecentRecordCommand
      btnOpenCmd.Command = m_RecentRecordCommand
      ' Also registered with the grid so the command is available from it, not only from the
      ' button.
      grdContextItem.GetCommands(True).EnsureCommandIsAdded(btnOpenCmd.Command)

   End Sub

   ''' <summary>
   ''' The panel is cleared unless the context is a data source context shown as a grid. OrElse
   ''' stops before ctxtType is read when there is no context.
   ''' </summary>
   Protected Overrides Function ShouldClearContext() As Boolean
      Dim ctxtType As ContextType
      If MyContext IsNot Nothing Then
         ctxtType = FENSALIXApplicationContext.GetContextType(MyContext)
      End If

      'tempory code, but hopefully will work
      If MyContext Is Nothing OrElse ctxtType <> ContextType.HasContext OrElse Not MyContext.IsGrid Then
         Return True
      Else
         Return False
      End If
   End Function

   Protected Overrides Function GetContextDataTable() As FENSALIXDataTable
      Return FENSALIXRecentRecordLibrary.GetRecentRecordTableForGrid(MyContext.DataSourceID)
   End Function

   Public Overridable Sub OnRecentRecordOpening()
      RaiseEvent RecentRecordOpening(Me, New EventArgs)
   End Sub
   Private Sub m_RecentRecordCommand_RecentRecordOpening(sender As Object, e As EventArgs) Handles m_RecentRecordCommand.RecentRecordOpening
      OnRecentRecordOpening()
   End Sub
   ''' <summary>
   ''' Does nothing without a context. It reuses GetContextDataView so the filters match the normal
   ''' load.
   ''' </summary>
   Public Sub RefreshRecentRecords()
      'reload the context panel list
      If MyContext IsNot Nothing Then
         Try
            Dim dt As FENSALIX_RecentRecordDataTable = FENSALIXRecentRecordLibrary.GetRecentRecordTableForGrid(MyContext.DataSourceID)
            Dim dv As FENSALIXDataViewDataSet
            dv = GetContextDataView(dt)
            DataGrid.SetDataSource(dt, dv)
         Catch ex As Exception
            'temporarily ignore (concurrency exception) as will load if have permission at another level
         End Try
      End If
   End Sub

   Private Sub grdContextItem_DoubleClickColumn(sender As Object, e As FENSALIXColumnClickedEventArgs)
      btnOpenCmd.Command.Execute(Nothing)
   End Sub

   Protected Overrides Sub OnResize(e As EventArgs)
      ' Invalidating after the base resize repaints the grid at its final width.
      MyBase.OnResize(e)
      'to try to get rid of flicker on init - don't bother to repaint until we know how wide we are.
      If grdContextItem IsNot Nothing Then
         grdContextItem.Invalidate()
      End If
   End Sub
End Class
