Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class FENSALIX_FieldLayoutFieldDataTable
  Inherits baseFENSALIX_FieldLayoutFieldDataTable

  <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' The Boolean only tells this overload apart from the obsolete one, so derived classes can
  ''' call it without the warning. Its value is ignored.
  ''' </summary>
  Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
    MyBase.New()
  End Sub

  Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
    MyBase.JustBuiltSelectCommandText(CommandText)

  End Sub

  ''' <summary>
  ''' Builds a field row from a data source column row. The row is returned without being added to
  ''' this table, so the caller must add it.
  ''' </summary>
  Public Overloads Function NewRowFromDsc(ByVal dsc As FENSALIX_DataSource_ColumnRow) As FENSALIX_FieldLayoutFieldRow
    Dim retval As FENSALIX_FieldLayoutFieldRow = NewRow()
    retval.DataSourceID = dsc.DataSourceID
    retval.DataSourceColumnName = dsc.DataSourceColumnName
    ' The caption is chosen by NoBlank from AlternativeCaption and Caption.
    retval.DataSourceColumnCaption = FENSALIXBlankLibrary.NoBlank(dsc.AlternativeCaption, dsc.Caption)
    ' The check is case-sensitive, so "userDefined..." does not get the "User Defined" tab. A
    ' Nothing column name throws here.
    If dsc.DataSourceColumnName.StartsWith("UserDefined") Then
      retval.TabName = "User Defined"
    End If
    Return retval
  End Function

  ''' <summary>
  ''' Override this method when needed to give the row customized default values that are appropriate for the given row
  ''' </summary>
  ''' <param name="Row"></param>
  ''' <remarks></remarks>
  Public Overrides Sub CustomDefaultValues(ByVal Row As FENSALIX_FieldLayoutFieldRow)
    ' The override flags start as explicit False rather than Nothing. CustomValidateRow treats
    ' Nothing and False differently.
    Row.KeepOnPreviousLine = False
    Row.OverrideAutoWidth = False
    Row.OverrideIsRequiredField = False
    Row.OverrideIsReadOnlyField = False
    If Me.DataSet IsNot Nothing Then
      Dim fds As FENSALIXFieldLayoutDataSet = TryCast(Me.DataSet, FENSALIXFieldLayoutDataSet)
      If fds IsNot Nothing Then
        Dim enumerable As IEnumerable(Of Guid) = fds.GetAvilableDataSourceIDs()
        ' Only runs when the table sits in a FENSALIXFieldLayoutDataSet. If no data source IDs
        ' are available, FirstOrDefault gives Guid.Empty.
        Row.DataSourceID = enumerable.FirstOrDefault
      End If
    End If
  End Sub

  ''' <summary>
  ''' This function creates a customized lookup control based on the column passed in. If the passed-in value is Nothing, then the Lookup is created for the Lookup Column.
  ''' A basic Lookup is created based the underlying data in the Column and then modifications customized to the column/row are made to the Lookup. You may override this
  ''' function in your code to make the customizations you want for your field-layout object. This function is also the basis for automatically customizing some Lookup between
  ''' the Grid/View-maintenance Control and a given field-layout control. If the LookupDatabaseLogicalName is set to non-empty, then that LogicalName datasource will be selected.
  ''' Once a Lookup is created for the given row and return, it optionally can be overridden in the inherited field layout layer and modified.
  ''' </summary>
  Public Overrides Function CreateLookup(ByVal Column As FENSALIXDataColumn, ByVal Row As FENSALIX_FieldLayoutFieldRow, ByVal ViewFromGrid As FENSALIXDataViewDataSet, ByVal LookupDatabaseLogicalName As String) As FENSALIXLookup
    Dim result As FENSALIXLookup = MyBase.CreateLookup(Column, Row, ViewFromGrid, LookupDatabaseLogicalName)
    If Column Is DataSourceIDColumn Then
      Dim dataSourcesList As String = ""
      Dim FieldLayoutID As System.Nullable(Of Guid) = FENSALIXDataSetLibrary.GetValueFromRowOrView(Of System.Nullable(Of Guid))("FieldLayoutID", Row, ViewFromGrid)
      If FieldLayoutID.HasValue Then
        Dim DT_FENSALIX_FieldLayout As FENSALIX_FieldLayoutDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_FieldLayoutDataTable)(Me)
        Dim DV As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewForSinglePrimaryKey(DT_FENSALIX_FieldLayout, FieldLayoutID)
        DV.Columns.AddAllColumns()
        DT_FENSALIX_FieldLayout.Load(DV)
        ' The area's data source list is used only when exactly one layout row loads. Zero rows
        ' leave the lookup unfiltered.
        If DT_FENSALIX_FieldLayout.Rows.Count = 1 Then
          dataSourcesList = DT_FENSALIX_FieldLayout.Select.FirstOrDefault.FieldLayoutAreaDataSources
        End If
      End If

      Dim DT_FENSALIX_DataSource As FENSALIX_DataSourceDataTable = TryCast(result.DataTable, FENSALIX_DataSourceDataTable)
      Dim LookupDataView As FENSALIXDataViewDataSet = result.DataView
      ' With an empty list no filter is set, so the lookup shows every data source. Otherwise it
      ' is limited to names in the list and to IsFixed = True.
      If Len(dataSourcesList) > 0 Then
        LookupDataView.Filters.SetColumnFilter(DT_FENSALIX_DataSource.DataSourceNameColumn, dataSourcesList, FilterOperator.OperatorInList)
        LookupDataView.Filters.SetColumnFilter(DT_FENSALIX_DataSource.IsFixedColumn, True)
      End If
    ElseIf Column Is DataSourceColumnNameColumn Then
      Dim DataSourceID As System.Nullable(Of Guid) = FENSALIXDataSetLibrary.GetValueFromRowOrView(Of System.Nullable(Of Guid))("DataSourceID", Row, ViewFromGrid)
      ' The filter below is always applied, even when no data source is chosen. This stops the
      ' column lookup from spanning every data source.
      If Not DataSourceID.HasValue Then DataSourceID = Guid.Empty
      Dim DT_FENSALIX_DataSource_Column As FENSALIX_DataSource_ColumnDataTable = TryCast(result.DataTable, FENSALIX_DataSource_ColumnDataTable)
      result.DataView.Columns.Clear()
      result.DataView.Columns.EnsureColumnsAreSelected(True, False, DT_FENSALIX_DataSource_Column.CaptionColumn)
      result.DataView.Columns.EnsureColumnsAreSelected(False, False, DT_FENSALIX_DataSource_Column.DataSourceColumnIDColumn, DT_FENSALIX_DataSource_Column.DataSourceColumnNameColumn)
      result.DataView.Filters.SetColumnFilter(DT_FENSALIX_DataSource_Column.DataSourceIDColumn, DataSourceID.Value)
    End If
    Return result
  End Function
  ''' <summary>
  ''' This function validates the current row and populates the BrokenRules collection with any rule that is broken.
  ''' </summary>
  Public Overrides Sub CustomValidateRow(Row As FENSALIX_FieldLayoutFieldRow)
    Dim OverrideIsReadOnlyField As System.Nullable(Of Boolean) = Row.OverrideIsReadOnlyField
    ' In effect, the error is raised only when both flags are explicitly True. For example,
    ' Required=True with ReadOnly=Nothing or ReadOnly=False passes.
    If Not OverrideIsReadOnlyField.HasValue OrElse OverrideIsReadOnlyField.GetValueOrDefault Then
      If Row.OverrideIsRequiredField.GetValueOrDefault AndAlso OverrideIsReadOnlyField.HasValue Then
        Row.BrokenRules.Add("Both 'Override Is Required' and 'Override Is Read Only' fields are not allowed to be true at the same time!", EnforcementLevel.StrictEnforcement)
      End If
    End If
    ' In VB, a Nothing TabName also equals "", so both end up stored as Nothing. A
    ' whitespace-only name is kept.
    If Row.TabName = "" Then Row.TabName = Nothing
  End Sub

End Class
