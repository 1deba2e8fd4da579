Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' Adapter for action logs; a delete can take the child log rows along with it.
''' </summary>
Public Class FENSALIX_ActionLogDataTableAdapter : Inherits FENSALIXDataTableAdapter
	''' <summary>
	''' Deletes the DataRows of the specified filter.
	''' </summary>
	''' <param name="data">The FENSALIXDataTable with the data</param>
	''' <param name="filter">The FENSALIXDataViewDataSet object with the appropriate filters to delete the data</param>
	Public Overrides Sub Delete(data As FENSALIXDataTable, filter As FENSALIXDataViewDataSet, IncludeChildData As Boolean)
		
		' Child rows are deleted before MyBase.Delete removes the parent rows, and the flag is
		' passed down so their own children go too.
		If IncludeChildData Then
			' Setup a Child Data View object with the filters that would be applied.
			Dim dtChildData As FENSALIX_ActionLogRowDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_ActionLogRowDataTable)(Me)
			Dim viewChildData As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dtChildData) 
			viewChildData.Filters.AddLinkedFilter(filter)
			dtChildData.TableAdapter.Delete(dtChildData, viewChildData, IncludeChildData)
		End If
		
		MyBase.Delete(data, filter, IncludeChildData)
	End Sub
	
End Class
