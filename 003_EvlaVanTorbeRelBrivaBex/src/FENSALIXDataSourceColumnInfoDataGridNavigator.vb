Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan

Public Class FENSALIXDataSourceColumnInfoDataGridNavigator
  Inherits FENSALIXDataGridNavigator

  ''' <summary>
  ''' FormDataMode and DataEntryForm are not used; the row edited is the matching column row, not
  ''' the grid row, and Nothing is returned for any other row.
  ''' </summary>
  Public Overrides Function GetEditableRow(ByVal FormDataMode As BrivaBex.FormDataMode, ByVal DataEntryForm As BrivaBex.ICCCDataEntryForm) As FENSALIXDataRow
    Return Me.GetDataSourceColumnDataRowForSelectedColumnOptionsDataRow(Me.SelectedRow)
  End Function

  ''' <summary>
  ''' Deals with the situation where we're showing ColumnOptions information using a datagridNavigator, but
  ''' want to allow the readonly flag and widths in the DataSourceColumn table to be edited.
  ''' If the SelectedRow in the DataGrid is a ColumnOption row, returns the associated
  ''' DataSource_Column row in readwrite mode.  In any other situations, returns Nothing.  
  ''' </summary>
  Protected Function GetDataSourceColumnDataRowForSelectedColumnOptionsDataRow(ByVal SelectedRow As FENSALIXDataRow) As FENSALIXDataRow
    Dim columnOptionsRow As FENSALIX_DataSource_Column_OptionsRow
    Dim dataSourceColumnRow As FENSALIX_DataSource_ColumnRow

    If SelectedRow Is Nothing Then
      ' When no row is passed, the grid's current selection is used.
      SelectedRow = DataGrid.SelectedRow
    End If

    columnOptionsRow = TryCast(SelectedRow, FENSALIX_DataSource_Column_OptionsRow)
    If columnOptionsRow IsNot Nothing Then
      ' DataSourceID must have a value; Value on an empty nullable throws.
      dataSourceColumnRow = FENSALIX_DataSource_ColumnDataTable.LoadForDataSourceColumnName(columnOptionsRow.DataSourceID.Value, columnOptionsRow.DataSourceColumnName)
      If dataSourceColumnRow IsNot Nothing Then
        ' Key and calculated columns are always handed out read-only.
        If columnOptionsRow.ColumnType = ColumnType.Unspecified OrElse columnOptionsRow.ColumnType = ColumnType.ExpressionColumn Then
          If Not dataSourceColumnRow.IsReadOnly.GetValueOrDefault() Then
            dataSourceColumnRow.IsReadOnly = True
            ' Accepting the forced flag makes it part of the row's current values rather than a
            ' pending edit.
            dataSourceColumnRow.AcceptChanges()
          End If
        End If
        Return dataSourceColumnRow
      End If
    End If

    Return Nothing
  End Function

End Class
