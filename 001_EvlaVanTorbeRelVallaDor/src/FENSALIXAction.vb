''' <summary>
''' Base for table actions: subclasses report broken rules in ValidateAction and do the work in
''' ExecuteAction, using either the row filter or the selected rows.
''' </summary>
Public MustInherit Class FENSALIXAction

    Public MustOverride Function ValidateAction(ByVal table As FENSALIXDataTable, ByVal rowfilter As FENSALIXDataViewDataSet, ByVal SelectedRows() As FENSALIXDataRow, ByVal UseSelectedRows As Boolean) As FENSALIXBrokenRulesList

    Public MustOverride Sub ExecuteAction(ByVal table As FENSALIXDataTable, ByVal rowfilter As FENSALIXDataViewDataSet, ByVal SelectedRows() As FENSALIXDataRow, ByVal UseSelectedRows As Boolean)

End Class
