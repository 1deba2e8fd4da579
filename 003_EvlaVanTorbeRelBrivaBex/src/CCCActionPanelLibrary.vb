' Shared helpers for action configuration panels. They gather criteria values from a data-source
' view and a report view into one list, and fill a combo with the data sources flagged as
' available for triggering. They also build a default filter data view for a data source and
' return a label's text without its trailing colon. The methods are independent and share no
' state.
Imports EvlaVan.TorbeRel.VallaDor


Public Class CCCActionPanelLibrary

    Public Shared Sub SaveCriteria(ByRef CriteriaList As List(Of CCCCriteriaValue), ByVal CriteriaDataSource As CCCDataViewDataSet, ByVal CriteriaReport As CCCDataViewDataSet)
        ' When both views are Nothing, the caller's list is left exactly as it was: it is neither
        ' created nor cleared.
        If (CriteriaDataSource Is Nothing) AndAlso (CriteriaReport Is Nothing) Then Return
        ' CriteriaList is ByRef, so a new list made here reaches the caller. An existing list is
        ' emptied instead. Data-source criteria go in first and report criteria are appended after
        ' them.
        If CriteriaList Is Nothing Then
            CriteriaList = CCCObjectFactory.CreateObject(Of List(Of CCCCriteriaValue))()
        Else
            CriteriaList.Clear()
        End If
        If CriteriaDataSource IsNot Nothing Then CCCCriteriaValue.GetValuesFromCriteria(CriteriaDataSource.Criteria, CriteriaList)
        If CriteriaReport IsNot Nothing Then CCCCriteriaValue.GetValuesFromCriteria(CriteriaReport.Criteria, CriteriaList)
    End Sub

    Public Shared Sub LoadDataSourceCombo(ByVal ComboBox As CCCMultiColumnCombo)
        Dim DST As CCC_DataSourceDataTable = CCCObjectFactory.CreateObject(Of CCC_DataSourceDataTable)()
        Dim DSL As New CCCLookup(DST, CCCDataViewDataSet.CreateDataViewDefault(DST), DST.DataSourceIDColumn)
        With DSL.DataView
            .Columns.EnsureColumnsAreSelected(True, False, DST.DataSourceNameColumn)
            ' The lookup keeps only data sources whose IsAvailableForTriggering column equals
            ' True.
            .Filters.SetColumnFilter(DST.IsAvailableForTriggeringColumn, True, FilterOperator.OperatorEquals)
        End With
        CCCLookupFieldLibrary.LoadComboBox(ComboBox, DSL)
    End Sub

    Public Shared Function CreateFilterDataViewDataSet(ByVal DatasourceID As Guid, ByVal ShouldImportFilterDataView As Boolean, ByVal FilterValueList As List(Of CCCFilterValue)) As CCCDataViewDataSet
        Dim FilterDataView As CCCDataViewDataSet = Nothing
        FilterDataView = CCCActiveDirectoryLibrary.CreateDefaultDataViewDataSet(CCCDataTableFactory.CreateDataTable(CCCMetaData.GetDataSource(DatasourceID), True))
        ' When the flag is False, FilterValueList is ignored and the default view is returned
        ' without imported filters.
        If ShouldImportFilterDataView Then
            CCCFilterValue.ImportFilterToDataViewDataSet(FilterDataView.Filters, FilterValueList)
        End If
        Return FilterDataView
    End Function

    Public Shared Function GetLabelText(ByVal Label As Windows.Forms.Label) As String
        Return GetLabelText(Label, False)
    End Function

    Public Shared Function GetLabelText(ByVal Label As Windows.Forms.Label, ByVal IncludeColon As Boolean) As String
        If IncludeColon Then
            Return Label.Text
        ElseIf Label.Text.EndsWith(":") Then
            Return Left(Label.Text, Label.Text.Length - 1)
        Else
            Return Label.Text
        End If
    End Function

End Class
