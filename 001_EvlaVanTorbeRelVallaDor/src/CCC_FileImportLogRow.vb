''' <summary>
''' Typed row for one file import log entry. It reads and writes its six columns with the same
''' convert-on-read, helper-on-write pattern, against the column properties of
''' CCC_FileImportLogDataTable.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()>
  Public Class CCC_FileImportLogRow
    Inherits FENSALIXTypedDataRowBase(Of CCC_FileImportLogDataTable)

    ''' <summary>
    ''' Rows come from the table's NewRowFromBuilder, which returns this type for every row it
    ''' creates.
    ''' </summary>
    Protected Friend Sub New(ByVal rb As DataRowBuilder)
      MyBase.New(rb)
    End Sub

#Region "Properties"

    Public Property FileImportDefinitionID As System.Guid?
      Get
        Return CCCDataTypeConverter.Convert(Of System.Guid?)(GetItemData(Table.FileImportDefinitionIDColumn))
      End Get
      Set(value As System.Guid?)
        CCCDataSetLibrary.SetRowItemData(Me, Table.FileImportDefinitionIDColumn, value)
      End Set
    End Property

    Public Property FileImportDefinitionName As String
      Get
        Return CCCDataTypeConverter.Convert(Of System.String)(GetItemData(Table.FileImportDefinitionNameColumn))
      End Get
      Set(value As String)
        CCCDataSetLibrary.SetRowItemData(Me, Table.FileImportDefinitionNameColumn, value)
      End Set
    End Property

    ''' <summary>
    ''' Primary key of the log table and the column FindByFileImportLogID searches; the table
    ''' forbids null here even though the property type is Guid?.
    ''' </summary>
    Public Property FileImportLogID As System.Guid?
      Get
        Return CCCDataTypeConverter.Convert(Of System.Guid?)(GetItemData(Table.FileImportLogIDColumn))
      End Get
      Set(value As System.Guid?)
        CCCDataSetLibrary.SetRowItemData(Me, Table.FileImportLogIDColumn, value)
      End Set
    End Property

    Public Property ImportedBy As String
      Get
        Return CCCDataTypeConverter.Convert(Of System.String)(GetItemData(Table.ImportedByColumn))
      End Get
      Set(value As String)
        CCCDataSetLibrary.SetRowItemData(Me, Table.ImportedByColumn, value)
      End Set
    End Property

    ''' <summary>
    ''' DeleteOlderData compares this date against its cutoff with less-than, so rows dated on or
    ''' after the cutoff survive a purge.
    ''' </summary>
    Public Property ImportedDate As System.DateTime?
      Get
        Return CCCDataTypeConverter.Convert(Of System.DateTime?)(GetItemData(Table.ImportedDateColumn))
      End Get
      Set(value As System.DateTime?)
        CCCDataSetLibrary.SetRowItemData(Me, Table.ImportedDateColumn, value)
      End Set
    End Property

    ''' <summary>
    ''' Limited to 8000 characters by the column's MaxLength, against 50 for ImportedBy and
    ''' FileImportDefinitionName.
    ''' </summary>
    Public Property OriginalSource As String
      Get
        Return CCCDataTypeConverter.Convert(Of System.String)(GetItemData(Table.OriginalSourceColumn))
      End Get
      Set(value As String)
        CCCDataSetLibrary.SetRowItemData(Me, Table.OriginalSourceColumn, value)
      End Set
    End Property

#End Region

  End Class
