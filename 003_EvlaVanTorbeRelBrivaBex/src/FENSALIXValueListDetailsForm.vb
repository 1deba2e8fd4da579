' Details form for a value-list row that, once the base form is initialised, binds its grid to
' that list's values.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXValueListDetailsForm
    Inherits CCCbaseDetailsForm(Of FENSALIX_ValueListRow, FENSALIXValueListDataSet)

    Public Overrides Sub InitialiseFormForDataRow(ByVal Row As FENSALIX_ValueListRow, ByVal MakeFieldsReadOnly As Boolean)
        MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)

        Dim DataViewSettings As FENSALIXDataViewDataSet

        DataViewSettings = FENSALIXDataViewDataSet.CreateDataViewDefault(DataSet.ValueListValue)
        ' Without this filter the grid shows values from every list; if ValueListID is 5, only
        ' values with ValueListID 5 appear.
        DataViewSettings.Filters.SetColumnFilter(DataSet.ValueListValue.ValueListIDColumn, DataRow.ValueListID)
        grdValues.SetDataSource(DataSet.ValueListValue, DataViewSettings)

    End Sub

End Class
