''' <summary>
''' Hand-written layer over the base table. It adds lookup by name and turns off auditing.
''' </summary>
Public Class FENSALIX_DataSource_UpdatesDataTable
	Inherits baseFENSALIX_DataSource_UpdatesDataTable
	Private m_DataSourceNameIndex As FENSALIXDataTableIndex(Of FENSALIX_DataSource_UpdatesRow, String)

	''' <summary>
	''' Callers are directed to FENSALIXObjectFactory instead of this constructor.
	''' </summary>
	<System.Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
	Public Sub New()
	End Sub

	''' <summary>
	''' The Boolean is ignored. This overload lets derived code construct without the Obsolete
	''' warning.
	''' </summary>
	Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
	End Sub

	Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
		MyBase.JustBuiltSelectCommandText(CommandText)
	End Sub

	'[Insert additional code here, '[Insert Shared Properties Here]' is an XML comment so that you can write code anywhere above, but it will always be placed here. DO NOT ADD LEADING WHITESPACE]
#Region "FENSALIX_DataSource_Updates Public Methods"
       Public Overrides ReadOnly Property ShouldRecordAuditTrail() As Boolean
           Get
               Return False
           End Get
       End Property

       Public Function FindByDataSourceName(DataSourceName As String) As FENSALIX_DataSource_UpdatesRow
           ' In VB, Len(Nothing) is 0, so both Nothing and "" return Nothing without building the
           ' index.
           If Len(DataSourceName) = 0 Then
               Return Nothing
           Else
               ' The index is built on the first lookup by name and then reused.
               If m_DataSourceNameIndex Is Nothing Then m_DataSourceNameIndex = New FENSALIXDataTableIndex(Of FENSALIX_DataSource_UpdatesRow, String)(Me, DataSourceNameColumn, False)
               ' The name is normalised for enclosing single quotes before the lookup.
               DataSourceName = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(DataSourceName, "'")
               Return m_DataSourceNameIndex.Find(DataSourceName)
           End If
       End Function
       Protected Overrides Function GetDataTableAdapter() As DataAccess.FENSALIXDataTableAdapter
           Dim Adapter As DataAccess.FENSALIXDataTableAdapter = MyBase.GetDataTableAdapter
           ' Writes through this table are recorded at AuditTrailLevel.NoData.
           Adapter.AuditTrailLevel = AuditTrailLevel.NoData
           Return Adapter
       End Function
       ''' <summary>
       ''' Left empty, so new rows get no default values from metadata.
       ''' </summary>
       Public Overrides Sub DefaultValuesFromMetaData(Row As FENSALIXDataRow)
       End Sub
#End Region
End Class
