Option Infer On

Imports System.Drawing

Public Class FENSALIX_DataView_ConditionalFormattingExpressionDataTable

  Inherits baseFENSALIX_DataView_ConditionalFormattingExpressionDataTable

  'Used to determine the next expression order when adding a new expression
  Private m_intNextExpressionOrder As Byte = 0
#Region "Constructor"

  <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Lets derived classes construct the table without the obsolete warning.
  ''' </summary>
  Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
    MyBase.New()
  End Sub

#End Region

#Region "JustBuiltSelectCommandText"
  ''' <summary>
  ''' This event is called after this DataTable is filled with records
  ''' </summary>
  ''' <param name="CommandText"></param>
  ''' <remarks></remarks>
  Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
    MyBase.JustBuiltSelectCommandText(CommandText)
  End Sub

#End Region

#Region "Properties"

  ''' <summary>
  ''' Returns the dataset that owns this table - returns Nothing if not added to a dataset
  ''' </summary>
  Public Shadows ReadOnly Property DataSet() As FENSALIXDataViewDataSet
    Get
      Return TryCast(MyBase.DataSet, FENSALIXDataViewDataSet)
    End Get
  End Property

  ''' <summary>
  ''' Handy method to get a reference to the DataView DataTable (Returns Nothing if not available)
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public ReadOnly Property DataViewTable() As FENSALIX_DataViewDataTable
    Get
      Dim ViewTable As FENSALIX_DataViewDataTable = Nothing

      If MyBase.DataSet IsNot Nothing AndAlso MyBase.DataSet.Tables.Contains("FENSALIX_DataView") Then
        ViewTable = TryCast(MyBase.DataSet.Tables("FENSALIX_DataView"), FENSALIX_DataViewDataTable)
      End If

      Return ViewTable
    End Get
  End Property

#End Region

  ''' <summary>
  ''' This method is called after the default values have been set via the DefaultValuesFromMetaData method.
  ''' </summary>
  ''' <param name="Row"></param>
  ''' <remarks></remarks>
  Public Overrides Sub CustomDefaultValues(ByVal Row As FENSALIX_DataView_ConditionalFormattingExpressionRow)
    'Add any default values assignments for columns that do not have a column default value
    Row.TextIsBold = False
    Row.TextIsItalic = False
    Row.TextIsUnderline = False
    ' Falls back to not user editable when the table has no owning dataset.
    Row.IsUserEditable = (Me.DataSet IsNot Nothing AndAlso Me.DataSet.IsUserEditableDefaultValue)
    Row.FormatID = Guid.NewGuid

    SetNextExpressionOrder(Row)

    'Set the DataView ID
    If Me.DataViewTable IsNot Nothing AndAlso Me.DataViewTable.Count > 0 AndAlso Me.DataViewTable.GetMainDataViewRow() IsNot Nothing Then
      Row.DataViewID = Me.DataViewTable.GetMainDataViewRow.DataViewID
    End If

  End Sub

  ''' <summary>
  ''' Add any column dependent validation here
  ''' </summary>
  ''' <param name="Row"></param>
  ''' <remarks>For report queries this is not called</remarks>
  Public Overrides Sub CustomValidateRow(ByVal Row As FENSALIX_DataView_ConditionalFormattingExpressionRow)
    'Validate the presence of something to format
    If Not Row.TextBackColour.HasValue AndAlso _
     Not Row.TextFontColour.HasValue AndAlso _
     Not Row.TextIsBold.Value AndAlso _
     Not Row.TextIsItalic.Value AndAlso _
     Not Row.TextIsUnderline.Value Then
      Row.BrokenRules.Add("There is no formatting selected (You must specify at least one of the following: Back Colour, Font Colour, Bold, Italic, Underline)")
    End If

    'Validate the filter
    If FENSALIXBlankLibrary.IsBlank(Row.FilterDisplayText) Then
      Row.BrokenRules.Add("There is no filter (i.e. Condition) specified for the conditional format.")
    End If
  End Sub

  Public Sub RemoveAllUserExpressions()

    ' Rows are removed outright, unlike DeleteAllUserExpressions, which marks them for deletion.
    Me.RemoveRows(Me.SelectOrderedUserEditable())

  End Sub

  ''' <summary>
  ''' This will delete all user expressions without the use of RemoveAt (i.e. the rows are marked for deletion)
  ''' </summary>
  ''' <remarks></remarks>
  Public Sub DeleteAllUserExpressions()

    Me.DeleteRows(Me.SelectOrderedUserEditable())

  End Sub

  Public Sub RemoveAllNonUserExpressions()

    Dim NonUserExpressions = From Expression In Me _
                         Where Not Expression.IsUserEditable
                         Select Expression

    Me.RemoveRows(NonUserExpressions)

  End Sub

  ''' <summary>
  ''' Orders are Byte values, so they stay within 1 to 255. The counter is seeded only once, from
  ''' the highest order in the table, and is never reset when rows are removed. For example,
  ''' existing orders 2 and 5 give the next row 6, then 7.
  ''' </summary>
  Public Sub SetNextExpressionOrder(ByVal row As FENSALIX_DataView_ConditionalFormattingExpressionRow)

    ' Zero means the counter has not been seeded yet. Rows loaded after the first call are not
    ' taken into account.
    If m_intNextExpressionOrder = 0 Then
      If Count = 0 Then
        m_intNextExpressionOrder = 1
      Else
        ' Rows with no order count as 0, so a table where no row has an order starts at 1.
        Dim MaxExpressionOrder As Byte = Aggregate r In Me Into Max(r.ExpressionOrder.GetValueOrDefault)
        If MaxExpressionOrder = 0 Then
          m_intNextExpressionOrder = 1
        Else
          m_intNextExpressionOrder = CByte(Math.Min(MaxExpressionOrder + 1, Byte.MaxValue))
        End If
      End If
    End If

    row.ExpressionOrder = m_intNextExpressionOrder
    If m_intNextExpressionOrder < Byte.MaxValue Then m_intNextExpressionOrder += 1

  End Sub

  <FENSALIXSpellCheckerIgnore(True)>
  Public Overloads Function AddRow(ByVal TextBackColour As Color, ByVal TextFontColour As Color, ByVal TextIsBold As Boolean, ByVal TextIsItalic As Boolean, ByVal TextIsUnderline As Boolean, ByVal FilterDataView As FENSALIXDataViewDataSet, ByVal ColumnList As String) As FENSALIX_DataView_ConditionalFormattingExpressionRow

    Dim Row As FENSALIX_DataView_ConditionalFormattingExpressionRow = NewRow()

    If FilterDataView IsNot Nothing Then
      ' Reads Row.IsUserEditable.Value, so the defaults set by NewRow must already be in place.
      ImportFilterForConditionalFormatRow(Row, FilterDataView)
    End If

    Row.ColumnList = ColumnList
    Row.TextIsBold = TextIsBold
    Row.TextIsItalic = TextIsItalic
    Row.TextIsUnderline = TextIsUnderline
    ' Empty, Transparent and White back colours and Empty and Black font colours are left unset.
    ' They therefore count as no formatting in CustomValidateRow.
    If TextBackColour <> Color.Empty AndAlso TextBackColour <> Color.Transparent AndAlso TextBackColour <> Color.White Then Row.TextBackColour = TextBackColour.ToArgb
    If TextFontColour <> Color.Empty AndAlso TextFontColour <> Color.Black Then Row.TextFontColour = TextFontColour.ToArgb
    If FilterDataView IsNot Nothing Then Row.FilterDisplayText = FilterDataView.GetFilterDescription(True)

    Me.AddRow(Row)

    Return Row

  End Function

  Public Sub ImportFilterForConditionalFormatRow(ByVal Row As FENSALIX_DataView_ConditionalFormattingExpressionRow, ByVal FilterDataView As FENSALIXDataViewDataSet)

    Dim DataViewDataSet As ICCCDataViewDataSet = TryCast(MyBase.DataSet, ICCCDataViewDataSet)
    ' Throws when this table is not part of a dataset that can import filters.
    FENSALIXCheck.CheckCondition(DataViewDataSet IsNot Nothing, "Cannot import filter, conditional format is not part of a dataset that supports importing of filters")

    'Get the old filter, if any and remove it from the data view
    If Row.FilterDataViewID.HasValue Then
      ' Each row holds at most one imported filter, so any previous one is detached and removed
      ' from the data view first.
      Dim OldFilterDataViewID As Guid = Row.FilterDataViewID.Value
      Row.FilterDataViewID = Nothing
      DataViewDataSet.RemoveFilter(OldFilterDataViewID)
    End If

    'Merge the new filter data view into the main dataview table - returns the DataView row for the filter
    Dim FilterDataViewRow As FENSALIX_DataViewRow = DataViewDataSet.ImportFilter(FilterDataView, Row.IsUserEditable.Value)
    ' Marks the imported view as a conditional formatting filter and gives it a system name, so it
    ' is not treated as an ordinary view.
    FilterDataViewRow.ViewType = ViewType.ConditionalFormattingFilter.ToString
    FENSALIX_DataViewDataTable.SetSystemDataViewName(FilterDataViewRow, True)

    'Set the underlying DataSet for the filter
    Row.FilterDataViewID = FilterDataViewRow.DataViewID
    Row.FilterDisplayText = FilterDataView.GetFilterDescription(True)

  End Sub

  <FENSALIXSpellCheckerIgnore(True)>
  Public Overloads Function AddRow(ByVal TextBackColour As Color, ByVal TextFontColour As Color, ByVal TextIsBold As Boolean, ByVal TextIsItalic As Boolean, ByVal TextIsUnderline As Boolean, ByVal FilterDataView As FENSALIXDataViewDataSet, ByVal ParamArray ColumnList() As DataColumn) As FENSALIX_DataView_ConditionalFormattingExpressionRow
    ' Builds a comma-separated list such as "Name,Amount". No columns gives an empty string.
    Dim ColumnListString As String = ""
    If ColumnList IsNot Nothing AndAlso ColumnList.Length > 0 Then

      Dim iColumn As DataColumn
      For Each iColumn In ColumnList
        If Len(ColumnListString) > 0 Then
          ColumnListString &= ","
        End If
        ColumnListString &= iColumn.ColumnName
      Next
    End If

    'Chaining
    Return AddRow(TextBackColour, TextFontColour, TextIsBold, TextIsItalic, TextIsUnderline, FilterDataView, ColumnListString)

  End Function

  <FENSALIXSpellCheckerIgnore(True)>
  Public Overloads Function AddRow(ByVal TextBackColour As Color, ByVal TextFontColour As Color, ByVal TextIsBold As Boolean, ByVal TextIsItalic As Boolean, ByVal TextIsUnderline As Boolean, ByVal Column As Data.DataColumn, ByVal CSVValueList As String) As FENSALIX_DataView_ConditionalFormattingExpressionRow

    'Determine the column list
    Dim ColumnList As String = Column.ColumnName

    'Create a filtered dataview object
    Dim FilterDataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(DirectCast(Column.Table, FENSALIXDataTable))
    ' Matches rows whose column value is one of the comma-separated values.
    FilterDataView.Filters.SetColumnFilter(Column, CSVValueList, FilterOperator.OperatorInList)

    'Chaining
    Return AddRow(TextBackColour, TextFontColour, TextIsBold, TextIsItalic, TextIsUnderline, FilterDataView, ColumnList)

  End Function

  Public Function SelectOrdered() As IEnumerable(Of FENSALIX_DataView_ConditionalFormattingExpressionRow)
    Return From Expression In Me Order By Expression.ExpressionOrder
  End Function

  Public Function SelectOrderedUserEditable() As IEnumerable(Of FENSALIX_DataView_ConditionalFormattingExpressionRow)
    Return From Expression In Me _
                         Where Expression.IsUserEditable _
                         Order By Expression.ExpressionOrder
  End Function

  Public Function SelectOrdered(ByVal DataViewID As Guid) As IEnumerable(Of FENSALIX_DataView_ConditionalFormattingExpressionRow)
    Return From Expression In Me _
                         Where Expression.DataViewID = DataViewID _
                         Order By Expression.ExpressionOrder
  End Function

  Public Function SelectOrdered(ByVal DataViewRow As FENSALIX_DataViewRow) As IEnumerable(Of FENSALIX_DataView_ConditionalFormattingExpressionRow)
    FENSALIXCheck.CheckNotNothing(DataViewRow, "DataViewRow")
    ' A row with no DataViewID is looked up as Guid.Empty.
    Return SelectOrdered(DataViewRow.DataViewID.GetValueOrDefault)
  End Function

  ''' <summary>
  ''' Deleting a rule also removes its filter data view. This is done before the base deletion runs.
  ''' </summary>
  Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)

    'Get the DataView ID for the filter child table (if any)
    Dim FilterDataViewID As Guid = FENSALIXDataSetLibrary.GetRowItemData(e.Row, Me.FilterDataViewIDColumn)

    'Get the DataView for this DataView -  
    Dim DataViewDataSet As ICCCDataViewDataSet = TryCast(MyBase.DataSet, ICCCDataViewDataSet)

    If DataViewDataSet IsNot Nothing Then
      DataViewDataSet.RemoveFilter(FilterDataViewID)
    End If

    MyBase.OnRowDeleting(e)

  End Sub

  Protected Overrides Sub OnRowChanged(e As DataRowChangeEventArgs)

    MyBase.OnRowChanged(e)

  End Sub

#Region "Import Conditional Format from another data view"
  ''' <summary>
  ''' Imports conditional format rows from a source dataset (the source dataset must support filters)
  ''' </summary>
  ''' <param name="rows"></param>
  ''' <param name="SourceDataView"></param>
  ''' <param name="GenerateNewPKValues"></param>
  ''' <param name="DataViewID">Use is changing the DataViewID of the output rows</param>
  ''' <remarks></remarks>
  Public Sub ImportConditionalFormatRows(ByVal rows As IEnumerable(Of FENSALIX_DataView_ConditionalFormattingExpressionRow), ByVal SourceDataView As ICCCDataViewDataSet, ByVal GenerateNewPKValues As Boolean, ByVal DataViewID As Guid?)

    FENSALIXCheck.CheckNotNothing(rows, "rows")

    Me.BeginLoadData()

    If rows IsNot Nothing Then
      For Each ConditionalFormatRow As FENSALIX_DataView_ConditionalFormattingExpressionRow In rows
        'Copy the non link column values
        Dim ImportedRow As FENSALIX_DataView_ConditionalFormattingExpressionRow = Me.NewRow(ConditionalFormatRow, GenerateNewPKValues)
        'Assign the new data view ID
        If DataViewID.HasValue Then ImportedRow.DataViewID = DataViewID.Value
        'Handle filters
        If ConditionalFormatRow.FilterDataViewID.HasValue Then
          ' A filter ID that the source cannot export yields Nothing, which is handled below.
          Dim FilterDataView As FENSALIXDataViewDataSet = SourceDataView.ExportFilter(CType(ConditionalFormatRow.FilterDataViewID, Guid))
          If FilterDataView IsNot Nothing Then
            ImportFilterForConditionalFormatRow(ImportedRow, FilterDataView)
          Else
            ' Don't break other conditional format rules just cos there's a dangling filter id.
            ImportedRow.FilterDataViewID = Nothing
            ' The rule is kept with a non-blank filter text, so the blank filter check in
            ' CustomValidateRow does not flag it.
            ImportedRow.FilterDisplayText = "Error: Could not locate filter expressions"
          End If
        End If

        Me.AddRow(ImportedRow)
      Next
    End If
    Me.EndLoadData()

  End Sub
#End Region

#Region "NewRow"

  ''' <summary>
  ''' Use this method to create new conditional format rows based on existing conditional format rows
  ''' </summary>
  ''' <param name="rowToCopyFrom">The conditional format to base the new row on</param>
  ''' <param name="GenerateNewPKValues">If true then the value assigned to column ConditionalFormattingExpressionID will be set to a new random Guid</param>
  ''' <returns>The newly created row</returns>
  ''' <remarks></remarks>
  Public Overloads Function NewRow(ByVal rowToCopyFrom As FENSALIX_DataView_ConditionalFormattingExpressionRow, ByVal GenerateNewPKValues As Boolean) As FENSALIX_DataView_ConditionalFormattingExpressionRow

    FENSALIXCheck.CheckNotNothing(rowToCopyFrom, "rowToCopyFrom")

    'Create the new row 
    Dim CopiedRow As FENSALIX_DataView_ConditionalFormattingExpressionRow = Me.NewRowWithoutDefaults()

    'Copy all the values except for the ChildTableForeignKey
    For Each OldColumn As FENSALIXDataColumn In rowToCopyFrom.Table.GetCCCColumns(False)
      ' Source columns with no matching column in this table are skipped.
      Dim NewColumn As FENSALIXDataColumn = Me.FindColumn(OldColumn.ColumnName, True)
      If NewColumn IsNot Nothing Then
        CopiedRow(NewColumn) = rowToCopyFrom(OldColumn)
      End If
    Next

    ' Without a new key the copy keeps the source row's ConditionalFormattingExpressionID.
    If GenerateNewPKValues Then
      CopiedRow.ConditionalFormattingExpressionID = Guid.NewGuid
    End If

    If Me.DataViewTable IsNot Nothing Then
      'Use the program set value of Data View ID for a Data View (Do not use the values stored in the child table in the passed row)
      CopiedRow.DataViewID = Me.DataViewTable.GetDataViewIDForChildRow(CopiedRow.DataViewID)
    End If

    Return CopiedRow

  End Function

#End Region

  ''' <summary>
  ''' Do not return extra rows caused by a report query  
  ''' </summary>
  ''' <param name="recordStates"></param>
  ''' <returns></returns>
  Public Overrides Function GetRowCountForDataTableChanges(ByVal recordStates As DataViewRowState) As Integer
    ' Report datasets report no pending changes for this table.
    If TypeOf MyBase.DataSet Is FENSALIXReportDataSet Then
      Return 0
    Else
      Return MyBase.GetRowCountForDataTableChanges(recordStates)
    End If

  End Function

  ''' <summary>
  ''' All defaults come from CustomDefaultValues instead.
  ''' </summary>
  Public Overrides Sub DefaultValuesFromMetaData(ByVal Row As FENSALIXDataRow)
    'Intentionally does not call the base implementation
  End Sub

  Public Overrides Function PerformTableDataDrivenValidation() As FENSALIXBrokenRulesList
    'Place code here if there is any data validation required
    Return Nothing
  End Function

End Class
