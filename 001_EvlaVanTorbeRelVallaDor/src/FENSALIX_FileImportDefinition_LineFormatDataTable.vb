''' <summary>
''' Holds the line formats of a file import definition as typed rows, and adds ordering, defaulting,
''' lookup and validation on top of the generated base table. Rows keep a 1-based sequence in
''' LineFormatOrder. CustomDefaultValues places each new row after the current maximum through
''' GetNextLineFormatOrder, SelectOrdered reads rows in that sequence, and Sort closes any gaps.
''' CustomValidateRow goes through the owning dataset to the Fields table and to the data source
''' metadata, to check that a line has a destination and fields that exist in it. CreateLookup
''' narrows the data source picker outside the development environment.
''' </summary>
Public Class FENSALIX_FileImportDefinition_LineFormatDataTable
  Inherits baseFENSALIX_FileImportDefinition_LineFormatDataTable
  ''' <summary>
  ''' Public construction is marked obsolete, so callers go through the factory; the Boolean
  ''' overload below builds the same table without the warning.
  ''' </summary>
  <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
  Public Sub New()
    MyBase.New()
  End Sub
  ''' <summary>
  ''' The parameter is never read; it only gives a separate signature that carries no Obsolete
  ''' attribute.
  ''' </summary>
  Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
    MyBase.New()
  End Sub
  Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
    MyBase.JustBuiltSelectCommandText(CommandText)
  End Sub
  ''' <summary>
  ''' Returns the rows matching Filter, sorted ascending by LineFormatOrder. An empty filter matches
  ''' every row, and deleted rows are left out because Select works on current rows.
  ''' </summary>
  Public Function SelectOrdered(Filter As String) As FENSALIX_FileImportDefinition_LineFormatRow()
    Return DirectCast(Me.Select(Filter, LineFormatOrderColumn.ColumnName), FENSALIX_FileImportDefinition_LineFormatRow())
  End Function
  Public Function SelectOrdered() As FENSALIX_FileImportDefinition_LineFormatRow()
    Return SelectOrdered("")
  End Function

  ''' <summary>
  ''' Renumbers the rows to 1, 2, 3 and so on in their present order, so orders 2, 5, 9 become 1, 2,
  ''' 3. A value is written only when it differs, so rows already in place are not marked modified.
  ''' </summary>
  Public Sub Sort()
    Dim sortOrderCount As Short = 1
    For Each row In SelectOrdered()
      If row.LineFormatOrder <> sortOrderCount Then
        row.LineFormatOrder = sortOrderCount
      End If
      sortOrderCount += 1S
    Next
  End Sub
  Public Function GetNextLineFormatOrder() As Short
    Return GetNextLineFormatOrder("")
  End Function
  Public Function GetNextLineFormatOrder(Filter As String) As Short
    ' MAX over the rows matching Filter comes back as DBNull when no row matches, so an empty
    ' table starts at 1; with a maximum of 4 the result is 5. CShort throws OverflowException when
    ' the maximum is already 32767.
    Dim maxOrder As Object = Compute("MAX(" & LineFormatOrderColumn.ColumnName & ")", Filter)
    If maxOrder Is DBNull.Value Then
      Return 1
    Else
      Return CShort(CShort(maxOrder) + 1)
    End If
  End Function
  ''' <summary>
  ''' Narrows the inherited DataSet to the typed dataset. DirectCast gives Nothing when the table
  ''' has no dataset and throws InvalidCastException for any other dataset type.
  ''' </summary>
  Public ReadOnly Property [DataSet] As FENSALIXFileImportDefinitionDataSet
    Get
      Return DirectCast(MyBase.DataSet, FENSALIXFileImportDefinitionDataSet)
    End Get
  End Property
  ''' <summary>
  ''' Adds a row with no DataSourceID set; the overload below fills DataSourceID before the row is
  ''' added.
  ''' </summary>
  Public Function AddFENSALIX_FileImportDefinition_LineFormatRow() As FENSALIX_FileImportDefinition_LineFormatRow
    Dim row As FENSALIX_FileImportDefinition_LineFormatRow = NewRow()
    Rows.Add(row)
    Return row
  End Function

  Public Function AddFENSALIX_FileImportDefinition_LineFormatRow(DataSourceID As System.Guid) As FENSALIX_FileImportDefinition_LineFormatRow
    FENSALIXCheck.CheckNotNothing(DataSourceID, "DataSourceID")

    Dim row As FENSALIX_FileImportDefinition_LineFormatRow = NewFENSALIX_FileImportDefinition_LineFormatRow(DataSourceID)
    Rows.Add(row)

      Return row
  End Function

  Public Function NewFENSALIX_FileImportDefinition_LineFormatRow(DataSourceID As System.Guid) As FENSALIX_FileImportDefinition_LineFormatRow
    FENSALIXCheck.CheckNotNothing(DataSourceID, "DataSourceID")

    ' The row comes back detached. The caller must add it to Rows before GetNextLineFormatOrder,
    ' SelectOrdered or validation can see it.
    Dim row As FENSALIX_FileImportDefinition_LineFormatRow = NewRow()
    row.DataSourceID = DataSourceID
    Return row
  End Function

  Public Overrides Sub CustomDefaultValues(ByVal Row As FENSALIX_FileImportDefinition_LineFormatRow)
    FENSALIXCheck.CheckNotNothing(Row, "Row")

    Row.Description = ""
 
    'HAND ADDED to default the ID field
    Row.FileImportDefinitionLineFormatID = System.Guid.NewGuid()

    Row.LineFormat = ""
    Row.IgnoreLine = False

    'HAND ADDED to default the FileImportDefinitionLineFormatOrder 
    Row.LineFormatOrder = GetNextLineFormatOrder()
  End Sub

  Public Overrides Function CreateLookup(Column As FENSALIXDataColumn, Row As FENSALIX_FileImportDefinition_LineFormatRow, ViewFromGrid As FENSALIXDataViewDataSet, LookupDatabaseLogicalName As String) As FENSALIXLookup
    Dim lu = MyBase.CreateLookup(Column, Row, ViewFromGrid, LookupDatabaseLogicalName)
    ' Only the DataSourceID lookup is changed; lookups for other columns come back from the base
    ' unchanged.
    If Column Is DataSourceIDColumn Then

      Dim dsDataSource = TryCast(lu.DataTable, FENSALIX_DataSourceDataTable)

      ' Makes sure the descriptive text column is part of the lookup's view, so the picker can
      ' show it.
      lu.DataView.Columns.EnsureColumnsAreSelected(False, False, dsDataSource.OverriddenDescriptiveTextColumn)


      ' Outside the development environment the picker lists only data sources flagged as
      ' available for imports. When the row or the grid already has a DataSourceID, it is limited
      ' to that one source.
      If Not FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment() Then
        lu.DataView.Filters.AddRow(LogicAndOr.[And], dsDataSource.IsAvailableForImportsColumn, FilterOperator.OperatorEquals, True, False)
        'Add Filter based on System ID
        Dim sysId = FENSALIXDataSetLibrary.GetValueFromRowOrView(Of Guid?)(DataSourceIDColumn, Row, ViewFromGrid)
        ' When neither the row nor the grid supplies an ID, no source filter is added.
        If sysId.HasValue Then
          lu.DataView.Filters.AddRow(LogicAndOr.And, dsDataSource.DataSourceIDColumn, FilterOperator.OperatorEquals, sysId, False)
        End If

      End If


    End If
    Return lu
  End Function
  Public Overrides Sub CustomValidateRow(ByVal Row As FENSALIX_FileImportDefinition_LineFormatRow)
    ' The line checks run only when the owning dataset has at least one import definition;
    ' otherwise the base validation is used.
    If DataSet IsNot Nothing AndAlso DataSet.ImportDefinition.Count > 0 Then

      If Row.RowState <> DataRowState.Deleted AndAlso Row.DataSourceID IsNot Nothing Then
        Dim dsFields As FENSALIX_FileImportDefinition_FieldDataTable = DataSet.Fields
        ' Collects the fields that belong to this line format, looked up by its ID.
        Dim fields As FENSALIX_FileImportDefinition_FieldRow() = dsFields.SelectOrderedForLineFormat(Row.FileImportDefinitionLineFormatID.Value)

        If fields.Length = 0 Then

          If Row.Description.Length > 0 Then
            Row.BrokenRules.Add(String.Format("At least one Field must be specified for the import (Import Destination '{0}').", Row.Description), EnforcementLevel.StrictEnforcement)
          Else
            Row.BrokenRules.Add("At least one Field must be specified for the import.", EnforcementLevel.StrictEnforcement)
          End If
        Else
          ' Adds the broken rules from validating the whole Fields table, not only this line's
          ' fields. After that, each field's column name is checked against the data source
          ' metadata.
          Row.BrokenRules.AddRange(DataSet.Fields.Validate())
          'validate that the dataSourceColummn names are found in the specified data source.
          Dim ds As FENSALIXDataSourceDataSet = FENSALIXMetaData.GetDataSource(Row.DataSourceID.Value, UserProps, Nothing)
          ' The caption is read only to name the data source in the messages below.
          Dim dataSourceName = ds.DataSourceRow.Caption
          For Each field In fields
            ' Len returns 0 for Nothing as well as for an empty string, so fields without a column
            ' name pass this check.
            If Len(field.DataSourceColumnName) > 0 AndAlso
               ds.Columns.FindByDataSourceColumnName(field.DataSourceColumnName) Is Nothing Then
              Row.BrokenRules.Add(String.Format("The Data Source Column '{0}' specified for Import Destination '{1}' was not found in the data source '{2}'.", field.DataSourceColumnName, Row.Description, dataSourceName), EnforcementLevel.StrictEnforcement)
            End If
          Next
        End If
      ElseIf Not Row.IgnoreLine Then

        ' This branch is reached when the row is deleted or has no DataSourceID. A line marked
        ' IgnoreLine may leave the destination empty.
        If Row.Description.Length > 0 Then
          Row.BrokenRules.Add(String.Format("No 'Destination' data source is specified for the import (Import Destination '{0}').", Row.Description), EnforcementLevel.StrictEnforcement)
        Else
          Row.BrokenRules.Add("No 'Destination' data source is specified.", EnforcementLevel.StrictEnforcement)
        End If
      End If
    Else
      MyBase.CustomValidateRow(Row)
    End If

  End Sub
  Public Overrides Function GetRowCountForDataTableChanges(recordStates As DataViewRowState) As Integer
    Return FENSALIXDataSetLibrary.GetRowCountForDataTableChangesBasedOnValueChanged(Me, recordStates)
  End Function
  ''' <summary>
  ''' The body is empty, so nothing is defaulted from metadata for this table; the initial values
  ''' come from CustomDefaultValues.
  ''' </summary>
  Public Overrides Sub DefaultValuesFromMetaData(ByVal Row As FENSALIXDataRow)
  End Sub
  ''' <summary>
  ''' Gives a chance to set values on columns that are tied to a lookup table where the Row has a value that cannot be converted
  ''' to display values (such as an old or disallowed value).
  ''' </summary>
  Public Overrides Sub SetLinkedColumns(ByVal Row As FENSALIXDataRow, ByVal ColumnsAlreadyLoaded As FENSALIXDataColumn(), ByVal LinkedColumnsNeeded As FENSALIXDataColumn())
  End Sub
End Class
