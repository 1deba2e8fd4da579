''' <summary>
''' Validation rule table; create it through FENSALIXObjectFactory.
''' </summary>
Public Class FENSALIX_DataValidationRuleDataTable
	Inherits baseFENSALIX_DataValidationRuleDataTable

  ''' <summary>
  ''' To create this DataTable, use <see cref="FENSALIXObjectFactory.CreateObject(Of T As New)"/>.
  ''' </summary>
  ''' <remarks></remarks>
  <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
  Public Sub New()

  End Sub

  Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)

  End Sub

  Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
    MyBase.JustBuiltSelectCommandText(CommandText)

  End Sub

  Public Overrides Sub CustomDefaultValues(ByVal Row As FENSALIX_DataValidationRuleRow)
    Row.RuleType = ValidationRuleType.FindInvalidData

    Row.RuleEnforcementLevel = EnforcementLevel.WarningEnforcement

    Row.CreatedBy = Me.GetCurrentUserName
    Row.CreatedDate = FENSALIXDateTimeLibrary.Now

    With Row
      'This option is only supported on a large scale when using SQL queries against
      '  field(s) included in a filter - so it is not supported in the UI as of yet
      .DataviewID = Nothing

      .AppliesToModifiedData = True
      .AppliesToNewData = True
      .IsFixed = False
      .TypeOfFilteringToUse = DataFilteringType.ADO_NET_InMemory
    End With


  End Sub

  Public Overrides Sub CustomValidateRow(ByVal Row As FENSALIX_DataValidationRuleRow)
    ValidateDataOptions(Row, Row.BrokenRules)
  End Sub

  Public Shared Sub ValidateDataOptions(ByVal Row As FENSALIX_DataValidationRuleRow, ByVal BrokenRules As FENSALIXBrokenRulesList)
    ' A rule is broken only when both flags are explicitly False; a null on either side passes.
    ' New rows start with both set to True.
    If Row.AppliesToModifiedData IsNot Nothing AndAlso Row.AppliesToModifiedData = False AndAlso
       Row.AppliesToNewData IsNot Nothing AndAlso Row.AppliesToNewData = False Then
      BrokenRules.Add("A Validation rule should be set to apply to at least one of the Modified and New data options", EnforcementLevel.StrictEnforcement)
    End If
  End Sub

  Public Sub ImportFilterForValidationRuleRow(Row As FENSALIX_DataValidationRuleRow, ByVal FilterDataView As FENSALIXDataViewDataSet)
    Dim SourceDataView As ICCCDataViewDataSet = TryCast(MyBase.DataSet, ICCCDataViewDataSet)
    ' Stops before the row is changed when the owning dataset cannot import filters.
    FENSALIXCheck.CheckCondition(SourceDataView IsNot Nothing, "Cannot import filter, validation rule is not part of a dataset that supports importing of filters")

    If Row.DataviewID IsNot Nothing Then
      Dim DataViewID As Guid = Row.DataviewID.Value
      ' The link is cleared before the old filter is removed, so the row never holds the ID of a
      ' view that has been removed.
      Row.DataviewID = Nothing
      SourceDataView.RemoveFilter(DataViewID)
    End If

    Dim importedView As FENSALIX_DataViewRow = SourceDataView.ImportFilter(FilterDataView, False)
    FENSALIX_DataViewDataTable.SetSystemDataViewName(importedView, True)

    Row.DataviewID = importedView.DataViewID
  End Sub

  Protected Overrides Sub OnRowDeleting(e As DataRowChangeEventArgs)
    Dim filterId As Guid = CType(FENSALIXDataSetLibrary.GetRowItemData(e.Row, DataviewIDColumn), Guid)

    Dim Dataview As ICCCDataViewDataSet = TryCast(DataSet, ICCCDataViewDataSet)
    If Dataview IsNot Nothing Then
      ' The rule's filter is removed before the base deletion handling runs. When the owning
      ' dataset is not an ICCCDataViewDataSet, no filter is removed.
      Dataview.RemoveFilter(filterId)
    End If
    MyBase.OnRowDeleting(e)
  End Sub

  ''' <summary>
  ''' Returns truncated version of row.MessageText 
  ''' , to the extent needed given it's datatable's length constraint
  ''' </summary>
  ''' <param name="row"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Shared Function GetRuleDescriptionForMessageFromRow(ByVal row As FENSALIX_DataValidationRuleRow) As String
    FENSALIXCheck.CheckNotNothing(row, "row")
    ' MessageText allows 255 characters, but the description keeps at most 50 of them.
    Return FENSALIXStringLibrary.TruncateText(50, row.MessageText, True)
  End Function

  ''' <summary>
  ''' Returns the name of the view for the rule
  ''' , truncated to fit the data view name column
  ''' </summary>
  ''' <param name="tblDataView"></param>
  ''' <param name="row"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Shared Function GetViewNameForRule(ByVal tblDataView As FENSALIX_DataViewDataTable, ByVal row As FENSALIX_DataValidationRuleRow) As String
    FENSALIXCheck.CheckNotNothing(row, "row")
    ' The 15 equals the length of "View For Rule: ". With a 100-character name column, the limit
    ' is 85; the prefix plus a 36-character Guid string is 51 characters, so the name is kept
    ' whole.
    Return FENSALIXStringLibrary.TruncateText(tblDataView.DataViewNameColumn.MaxLength - 15,
                                         "View For Rule: " & row.DataValidationRuleID.GetValueOrDefault().ToString, True)
  End Function

  Public Shared Function DoesValidationRuleExist(ByVal ValidationRuleID As Guid) As Boolean
    ' Loads into a new, empty table, so only rows returned by this load are counted.
    Dim tbl = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataValidationRuleDataTable)()
    Dim dv = FENSALIXDataViewDataSet.CreateDataView(tbl)
    dv.Columns.AddPKColumns()
    dv.Filters.SetColumnFilter(tbl.DataValidationRuleIDColumn, ValidationRuleID)
    tbl.TableAdapter.Load(tbl, dv)

    Return tbl.Count > 0
  End Function

  Public Overrides Sub SetLinkedColumns(ByVal Row As FENSALIXDataRow, ByVal ColumnsAlreadyLoaded As FENSALIXDataColumn(), ByVal LinkedColumnsNeeded As FENSALIXDataColumn())

  End Sub

End Class
