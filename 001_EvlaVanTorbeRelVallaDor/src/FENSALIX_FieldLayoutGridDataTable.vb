' A DataTable for field layout grid rows that fills in defaults for new rows and narrows the
' dropdown lookups for three of its columns. CustomDefaultValues reads the containing
' FENSALIXFieldLayoutDataSet, whether that is the original or the table's own data set. It gives a
' new row the next tab order and the IDs of that data set's first FieldLayout row. CreateLookup
' picks a branch by the identity of the column object. Two of its branches resolve a data source
' through GetDataSourceID, which may reload FieldLayoutDataSourceID on the row before reading it.
' The DataSourceLink branch builds its own lookup over the data source's link table.
Imports System.Data

Public Class FENSALIX_FieldLayoutGridDataTable
  Inherits baseFENSALIX_FieldLayoutGridDataTable

  ''' <summary>
  ''' Marked Obsolete so that direct construction raises a compiler warning that points callers to
  ''' the factory.
  ''' </summary>
  <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' The Boolean only selects this overload so that derived types can construct the table without
  ''' the Obsolete warning; its value is never read.
  ''' </summary>
  Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
    MyBase.New()
  End Sub

  Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
    MyBase.JustBuiltSelectCommandText(CommandText)
  End Sub

  Public Overrides Sub CustomDefaultValues(Row As FENSALIX_FieldLayoutGridRow)
    ' Starts at 0, so the first row added to an empty grid gets tab order 1.
    Dim TabOrder As Integer = 0
    If Me.DataSet IsNot Nothing Then
      Dim FieldLayoutDataSet As FENSALIXFieldLayoutDataSet
      ' Prefers OriginalDataSet and falls back to the table's own DataSet. If neither is a
      ' FENSALIXFieldLayoutDataSet, the row gets no tab order and no layout IDs.
      FieldLayoutDataSet = TryCast(Me.DataSet.OriginalDataSet, FENSALIXFieldLayoutDataSet)
      If FieldLayoutDataSet Is Nothing Then
        FieldLayoutDataSet = TryCast(Me.DataSet, FENSALIXFieldLayoutDataSet)
      End If
      If FieldLayoutDataSet IsNot Nothing Then

        'Determine the Next TabOrder from the existing selected items (Note: Only the selected items will be in the grid)
        Dim SelectedRows As FENSALIX_FieldLayoutGridRow() = FieldLayoutDataSet.FieldLayoutGrid.Select
        ' Null tab orders sort as 0. For example, existing orders 3, Nothing and 5 pick the row
        ' with 5, so the new row gets 6. An empty grid gives Nothing here.
        Dim MaxTabOrderRow As FENSALIX_FieldLayoutGridRow = SelectedRows.OrderByDescending(Function(r) r.TabOrder.GetValueOrDefault).FirstOrDefault
        If MaxTabOrderRow IsNot Nothing Then
          ' When every existing tab order is Nothing, the top row has no value and TabOrder stays
          ' 0, giving 1.
          If MaxTabOrderRow.TabOrder.HasValue Then
            TabOrder = MaxTabOrderRow.TabOrder.Value
          End If
        End If
        Row.TabOrder = TabOrder + 1

        Dim FieldLayoutRow As FENSALIX_FieldLayoutRow
        ' Only the first FieldLayout row is used; if there are more, the others are ignored.
        FieldLayoutRow = FieldLayoutDataSet.FieldLayout.Select.FirstOrDefault()
        If FieldLayoutRow IsNot Nothing Then
          Row.FieldLayoutID = FieldLayoutRow.FieldLayoutID
          Row.FieldLayoutDataSourceID = FieldLayoutRow.DataSourceID
        End If

      End If
    End If

  End Sub

  Public Overrides Function CreateLookup(Column As FENSALIXDataColumn, Row As FENSALIX_FieldLayoutGridRow, ViewFromGrid As FENSALIXDataViewDataSet, LookupDatabaseLogicalName As String) As FENSALIXLookup
    Dim Lookup As FENSALIXLookup = MyBase.CreateLookup(Column, Row, ViewFromGrid, LookupDatabaseLogicalName)

    ' Compares column object references, not names, so the column must be this table's own
    ' instance.
    If Column Is DataViewIDColumn Then
      'Set the data view lookup so that only data views that match current data source are shown.
      Dim FieldLayoutViewTable As FENSALIX_DataViewDataTable = TryCast(Lookup.DataTable, FENSALIX_DataViewDataTable)
      ' Assumes the base lookup for this column is over a FENSALIX_DataViewDataTable.
      ' GetDataSourceID never returns Nothing, so a value is always passed here, Guid.Empty when
      ' no link resolves.
      Dim ConnectedDataSourceID As Guid? = GetDataSourceID(Row, ViewFromGrid, FieldLayoutViewTable.DataSourceIDColumn)
      Lookup.DataView.Filters.SetOrRemoveColumnFilter(FieldLayoutViewTable.DataSourceIDColumn, ConnectedDataSourceID)
      ' Together with the next line, this limits the list to data views that are both visible and
      ' saved.
      Lookup.DataView.Filters.SetColumnFilter(FieldLayoutViewTable.IsVisibleColumn, True)
      Lookup.DataView.Filters.SetColumnFilter(FieldLayoutViewTable.IsSavedViewColumn, True)
    ElseIf Column Is Me.DataSourceLinkColumn Then
      '-----------------------------------------------------
      'For Data Source Link (DataSourceLink) 
      'Limit the datasource link dropdown to child datasources of the datasource being displayed 
      '-----------------------------------------------------
      If Row IsNot Nothing Then
        ' Refreshes FieldLayoutDataSourceID on the row from the database before it is read on the
        ' next line.
        Row.Table.SetLinkedColumnValuesFromDatabase(Row, False, ColumnsToLoad.ReloadAllColumns, Nothing, {Row.Table.FieldLayoutDataSourceIDColumn})
      End If
      Dim FieldLayoutDataSourceID As Guid? = FENSALIXDataSetLibrary.GetValueFromRowOrView(Of Guid?)(Me.FieldLayoutDataSourceIDColumn, Row, ViewFromGrid)
      ' This fallback checks only OriginalDataSet, unlike CustomDefaultValues, which also tries
      ' the table's own DataSet.
      If Not FieldLayoutDataSourceID.HasValue AndAlso Me.DataSet IsNot Nothing Then
        Dim FieldLayoutDataSet As FENSALIXFieldLayoutDataSet
        FieldLayoutDataSet = TryCast(Me.DataSet.OriginalDataSet, FENSALIXFieldLayoutDataSet)
        If FieldLayoutDataSet IsNot Nothing Then
          Dim FieldLayoutRow As FENSALIX_FieldLayoutRow = FieldLayoutDataSet.FieldLayout.Select.FirstOrDefault
          If FieldLayoutRow IsNot Nothing Then
            FieldLayoutDataSourceID = FieldLayoutRow.DataSourceID
          End If
        End If
      End If
      Dim DataSource As FENSALIXDataSourceDataSet = Nothing
      If FieldLayoutDataSourceID.HasValue Then
        DataSource = EvlaVan.TorbeRel.VallaDor.CCCMetaData.FindDataSource(FieldLayoutDataSourceID.Value, Me.UserProps, Nothing)
      End If
      Dim Table As FENSALIX_DataSource_LinkDataTable
      If DataSource IsNot Nothing Then
        Table = DataSource.Links
      Else
        ' With no data source found, a factory-made link table is used instead, and the filter
        ' below is keyed to Guid.Empty rather than left off.
        Table = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataSource_LinkDataTable)(Me)
        FieldLayoutDataSourceID = Guid.Empty
      End If
      Dim DataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(Table)
      ' Replaces the lookup built by the base call entirely, so nothing from it carries over in
      ' this branch.
      Lookup = New FENSALIXLookup(Table, DataView)
      Lookup.DataView.Filters.SetColumnFilter(Table.ParentDataSourceIDColumn, FieldLayoutDataSourceID)
      ' Trims the shown columns to the primary key plus the child link name, which is also the
      ' ascending sort key.
      Lookup.DataView.Columns.Clear()
      Lookup.DataView.Columns.AddPKColumns()
      Lookup.DataView.Columns.EnsureColumnsAreSelected(True, False, Table.ChildDataSourceLinkNameColumn)
      Lookup.DataView.SortOrders.SetColumnSortOrder(SortDirection.Ascending, Table.ChildDataSourceLinkNameColumn)
    ElseIf Column Is Me.DetailsFormFieldLayoutIDColumn Then
      Dim FieldLayoutTable As FENSALIX_FieldLayoutDataTable = TryCast(Lookup.DataTable, FENSALIX_FieldLayoutDataTable)
      ' Limits details-form field layouts to the data source that the row's DataSourceLink points
      ' to.
      Dim DataSourceID As Guid? = GetDataSourceID(Row, ViewFromGrid, FieldLayoutTable.DataSourceIDColumn)
      Lookup.DataView.Filters.SetOrRemoveColumnFilter(FieldLayoutTable.DataSourceIDColumn, DataSourceID)
    End If
    Return Lookup
  End Function

  ''' <summary>
  ''' Returns the child data source ID of the link named in Row.DataSourceLink, never the connected
  ''' data source itself. It returns Guid.Empty when Row is Nothing, the link name is blank, or the
  ''' data source or link cannot be found. For example, a blank DataSourceLink always gives
  ''' Guid.Empty.
  ''' </summary>
  Protected Friend Function GetDataSourceID(ByVal Row As FENSALIX_FieldLayoutGridRow, ByVal ViewFromGrid As FENSALIXDataViewDataSet, ByVal DataSourceIDColumn As FENSALIXDataColumn) As Guid?
    ' The column is looked up by name on either the row or the grid's view, so it may be a column
    ' of another table, such as the lookup's DataSourceIDColumn.
    Dim ConnectedDataSourceID As Guid? = FENSALIXDataSetLibrary.GetValueFromRowOrView(Of Guid?)(DataSourceIDColumn.ColumnName, Row, ViewFromGrid)
    If Not ConnectedDataSourceID.HasValue Then
      If Row IsNot Nothing Then
        Row.Table.SetLinkedColumnValuesFromDatabase(Row, False, ColumnsToLoad.ReloadAllColumns, Nothing, {Row.Table.FieldLayoutDataSourceIDColumn})
      End If
      ConnectedDataSourceID = FENSALIXDataSetLibrary.GetValueFromRowOrView(Of Guid?)(Me.FieldLayoutDataSourceIDColumn, Row, ViewFromGrid)
      If Not ConnectedDataSourceID.HasValue Then
        ConnectedDataSourceID = Guid.Empty
      End If
    End If
    Dim DataSourceId As Guid? = Guid.Empty
    Dim DataSource As FENSALIXDataSourceDataSet = Nothing
    ' After the fallback above, this always has a value, so FindDataSource may be called with
    ' Guid.Empty.
    If ConnectedDataSourceID.HasValue Then
      DataSource = FENSALIXMetaData.FindDataSource(ConnectedDataSourceID.Value, Me.UserProps, Nothing)
    End If
    If DataSource IsNot Nothing AndAlso Row IsNot Nothing Then
      Dim LinkName As String = Row.DataSourceLink
      If Not FENSALIXBlankLibrary.IsBlank(LinkName) Then
        Dim DataSourceLinkRow As FENSALIX_DataSource_LinkRow = DataSource.FindDataSourceLink(LinkName, False, True)
        If DataSourceLinkRow IsNot Nothing Then
          DataSourceId = DataSourceLinkRow.ChildDataSourceID
        End If
      End If
    End If
    Return DataSourceId
  End Function

End Class
