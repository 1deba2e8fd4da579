' Shows dictionary entries in a grid, using a table handed in beforehand if there is one, or else
' a new one from the object factory.
Imports EvlaVan.TorbeRel.VallaDor
Public Class FENSALIXDictionaryListForm

    Private m_t As FENSALIX_DictionaryDataTable

    ''' <summary>
    ''' This must be called before the form loads, because OnLoadSafe is where the stored table is
    ''' read.
    ''' </summary>
    Sub InitialiseWithPreLoadedList(ByVal t As FENSALIX_DictionaryDataTable)
        m_t = t
    End Sub

    Protected Overrides Sub OnLoadSafe(ByVal e As System.EventArgs)
        MyBase.OnLoadSafe(e)

        grdDictionary.DeleteCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXGridDeleteNoneFixedDataCommand)(Me)
        Dim t As FENSALIX_DictionaryDataTable
        If (m_t IsNot Nothing) Then
            t = m_t
        Else
            t = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DictionaryDataTable)(Me)
        End If
        Dim TestDV As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(t)
        ' Passes the IsFixed column to the default view's column selection before the grid binds
        ' to it.
        TestDV.Columns.EnsureColumnsAreSelected(False, False, New System.Data.DataColumn() {t.IsFixedColumn})
        grdDictionary.SizeColumnstoFitGrid = True
        grdDictionary.SetDataSource(t, TestDV)
    End Sub

End Class
