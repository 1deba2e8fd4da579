''' <summary>
''' Table for the GSM modem status that skips auditing, default values and linked-column filling,
''' and offers a lookup for its single row.
''' </summary>
Public Class FENSALIX_GSMModemStatusDataTable
   Inherits baseFENSALIX_GSMModemStatusDataTable

   <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
   Public Sub New()
   End Sub

   Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
   End Sub

   Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
      MyBase.JustBuiltSelectCommandText(CommandText)
   End Sub

   Public Overrides ReadOnly Property ShouldRecordAuditTrail As Boolean
      Get
         Return False
      End Get
   End Property

   ''' <summary>
   ''' Loads every row without filters and returns it only when exactly one exists; zero rows or
   ''' more than one both give Nothing.
   ''' </summary>
   Public Shared Function FindGSMModemStatusRow() As FENSALIX_GSMModemStatusRow
      ' Check if already exists
      Dim DT As FENSALIX_GSMModemStatusDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_GSMModemStatusDataTable)()
      Dim DV As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(DT)
      DT.AllowReloadData = False
      DV.Columns.AddAllColumns(False, False)
      DT.TableAdapter.Load(DT, DV)
      If DT.Count = 1 Then
         Return DT(0)
      Else
         Return Nothing
      End If
   End Function

   ''' <summary>
   ''' Left empty so no metadata defaults are applied to new rows; SetLinkedColumns below is
   ''' likewise a no-op.
   ''' </summary>
   Public Overrides Sub DefaultValuesFromMetaData(Row As FENSALIXDataRow)
   End Sub

   Public Overrides Sub SetLinkedColumns(Row As FENSALIXDataRow, ColumnsAlreadyLoaded As FENSALIXDataColumn(), LinkedColumnsNeeded As FENSALIXDataColumn())
   End Sub

End Class
