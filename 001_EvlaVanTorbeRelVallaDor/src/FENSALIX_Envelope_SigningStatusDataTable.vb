''' <summary>
''' Concrete signing-status table whose shared lookup turns a status text and a provider number into
''' the matching row's Guid key. It does this by loading a filtered view through the table adapter.
''' </summary>
Public Class FENSALIX_Envelope_SigningStatusDataTable
   Inherits baseFENSALIX_Envelope_SigningStatusDataTable

   <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
   Public Sub New()
   End Sub

   Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
   End Sub

   Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
      MyBase.JustBuiltSelectCommandText(CommandText)
   End Sub

   Public Shared Function GetSigningStatusIDByStatus(ByVal Status As String, ByVal ProviderID As Integer) As Guid
      Dim FENSALIX_Envelope_SigningStatusDT As FENSALIX_Envelope_SigningStatusDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Envelope_SigningStatusDataTable)()
      Dim FENSALIX_Envelope_SigningStatusDataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(FENSALIX_Envelope_SigningStatusDT)
      FENSALIX_Envelope_SigningStatusDataView.Columns.AddAllColumns(False, False)
      FENSALIX_Envelope_SigningStatusDataView.Filters.SetColumnFilter(FENSALIX_Envelope_SigningStatusDT.StatusColumn, Status)
      FENSALIX_Envelope_SigningStatusDataView.Filters.SetColumnFilter(FENSALIX_Envelope_SigningStatusDT.ProviderIDColumn, ProviderID)
      ' The filters must be set on the view before Load, because the view is what the adapter
      ' receives.
      FENSALIX_Envelope_SigningStatusDT.TableAdapter.Load(FENSALIX_Envelope_SigningStatusDT, FENSALIX_Envelope_SigningStatusDataView)

      If FENSALIX_Envelope_SigningStatusDT.Count > 0 Then
         ' When several rows match, the first loaded row is used.
         Return FENSALIX_Envelope_SigningStatusDT(0).EnvelopeSigningStatusID.Value
      Else
         ' Nothing becomes the default Guid value here, because the return type is a non-nullable
         ' structure.
         Return Nothing
      End If

   End Function
End Class
