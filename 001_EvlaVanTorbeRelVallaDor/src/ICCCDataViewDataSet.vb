Option Strict On
Option Explicit On
''' <summary>
''' Filters move in and out as a FENSALIXDataViewDataSet. ImportFilter returns the row created
''' for the filter.
''' </summary>
Public Interface ICCCDataViewDataSet

       Function ExportFilter(ByVal DataViewID As Guid) As FENSALIXDataViewDataSet
       Function ImportFilter(ByVal FilterDataView As FENSALIXDataViewDataSet, ByVal IsUserEditable As Boolean) As FENSALIX_DataViewRow
       Sub RemoveFilter(ByVal DataViewID As Guid)

End Interface
