Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' Adapter for action log rows; a delete can take the child value rows along with it.
''' </summary>
Public Class FENSALIX_ActionLogRowDataTableAdapter : Inherits FENSALIXDataTableAdapter
	''' <summary>
	''' Deletes the DataRows of the specified filter.
	''' </summary>
	''' <param name="data">The FENSALIXDataTable with the data</param>
	''' <param name="filter">The FENSALIXDataViewDataSet object with the appropriate filters to delete the data</param>
	Public Overrides Sub Delete(data As FENSALIXDataTable, filter As FENSALIXDataViewDataSet, IncludeChildData As Boolean)
		
		' Value rows are deleted first, then MyBase.Delete removes the log rows under the same
		' filter.
		If IncludeChildData Then
			' Setup a Child Data View object with the filters that would be applied.
			Dim dtChildData As FENSALIX_ActionLogRowValueDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_ActionLogRowValueDataTable)(Me)
			Dim viewChildData As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dtChildData) 
			viewChildData.Filters.AddLinkedFilter(filter)
			dtChildData.TableAdapter.Delete(dtChildData, viewChildData)
		End If
		
		MyBase.Delete(data, filter, IncludeChildData)
	End Sub
	
End Class
