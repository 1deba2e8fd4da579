' Looks up the signing-status ID for a given status text and provider number by loading matching
' rows through a filtered data view, and returns an empty Guid when no row matches.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Partial Public Class CCC_EnvelopeRecipient_SigningStatusDataTable

    Public Shared Function GetSigningStatusIDByStatus(ByVal Status As String, ByVal ProviderID As Integer) As System.guid
        Dim dt As CCC_EnvelopeRecipient_SigningStatusDataTable = CCCObjectFactory.CreateObject(Of CCC_EnvelopeRecipient_SigningStatusDataTable)()
        Dim dv As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(dt)
        dv.Columns.AddAllColumns(False, False)
        dv.Filters.SetColumnFilter(dt.StatusColumn, Status)
        dv.Filters.SetColumnFilter(dt.ProviderIDColumn, ProviderID)
        dt.TableAdapter.Load(dt, dv)
        ' When several rows match, only the first loaded row's ID is returned.
        If dt.Count > 0 Then
            Return dt(0).EnvelopeRecipientSigningStatusID.Value
        Else
            Return New Guid
        End If
    End Function



End Class
