''' <summary>
''' Typed row over one line-format record of a file import definition. Each property reads its
''' column through GetItemData, converts the raw value with CCCDataTypeConverter.Convert to the
''' declared .NET type, and writes back through CCCDataSetLibrary.SetRowItemData. Column objects
''' come from the owning table's typed column properties on every access, and the class declares no
''' fields of its own. The DebuggerStepThrough attribute makes the debugger step over these
''' accessors. Value-typed columns are exposed as nullable types, so callers must check HasValue
''' before using .Value.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()>
  Public Class CCC_FileImportDefinition_LineFormatRow
    Inherits FENSALIXTypedDataRowBase(Of CCC_FileImportDefinition_LineFormatDataTable)

    ''' <summary>
    ''' Only reachable from the data table's row factory, since DataTable supplies the
    ''' DataRowBuilder when it creates a row; calling code gets rows through the table rather than
    ''' with New.
    ''' </summary>
    Protected Friend Sub New(ByVal rb As DataRowBuilder)
      MyBase.New(rb)
    End Sub

#Region "Properties"

    Public Property CodeImportParserName As String
      Get
        ' Every string getter follows this pattern: the raw item from GetItemData, then a
        ' conversion to String, so the stored object is never handed out as is.
        Return CCCDataTypeConverter.Convert(Of System.String)(GetItemData(Table.CodeImportParserNameColumn))
      End Get
      Set(value As String)
        ' Writes pass the row itself and the column object to the shared helper instead of using
        ' the row indexer, so any conversion or checks that helper applies happen on every
        ' property set in this class.
        CCCDataSetLibrary.SetRowItemData(Me, Table.CodeImportParserNameColumn, value)
      End Set
    End Property

    Public Property DataSourceCaption As String
      Get
        Return CCCDataTypeConverter.Convert(Of System.String)(GetItemData(Table.DataSourceCaptionColumn))
      End Get
      Set(value As String)
        CCCDataSetLibrary.SetRowItemData(Me, Table.DataSourceCaptionColumn, value)
      End Set
    End Property

    ''' <summary>
    ''' Declared as Guid?, so a caller must test HasValue; reading .Value while it holds Nothing
    ''' throws InvalidOperationException.
    ''' </summary>
    Public Property DataSourceID As System.Guid?
      Get
        Return CCCDataTypeConverter.Convert(Of System.Guid?)(GetItemData(Table.DataSourceIDColumn))
      End Get
      Set(value As System.Guid?)
        CCCDataSetLibrary.SetRowItemData(Me, Table.DataSourceIDColumn, value)
      End Set
    End Property

    Public Property DataSourceName As String
      Get
        Return CCCDataTypeConverter.Convert(Of System.String)(GetItemData(Table.DataSourceNameColumn))
      End Get
      Set(value As String)
        CCCDataSetLibrary.SetRowItemData(Me, Table.DataSourceNameColumn, value)
      End Set
    End Property

    Public Property Description As String
      Get
        Return CCCDataTypeConverter.Convert(Of System.String)(GetItemData(Table.DescriptionColumn))
      End Get
      Set(value As String)
        CCCDataSetLibrary.SetRowItemData(Me, Table.DescriptionColumn, value)
      End Set
    End Property

    Public Property FileImportDefinitionID As System.Guid?
      Get
        Return CCCDataTypeConverter.Convert(Of System.Guid?)(GetItemData(Table.FileImportDefinitionIDColumn))
      End Get
      Set(value As System.Guid?)
        CCCDataSetLibrary.SetRowItemData(Me, Table.FileImportDefinitionIDColumn, value)
      End Set
    End Property

    Public Property FileImportDefinitionLineFormatID As System.Guid?
      Get
        Return CCCDataTypeConverter.Convert(Of System.Guid?)(GetItemData(Table.FileImportDefinitionLineFormatIDColumn))
      End Get
      Set(value As System.Guid?)
        CCCDataSetLibrary.SetRowItemData(Me, Table.FileImportDefinitionLineFormatIDColumn, value)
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
    ''' Three-state flag: True, False or Nothing. In a VB If test a Nothing value counts as False,
    ''' so If row.IgnoreLine Then enters the branch only when the value is explicitly True.
    ''' </summary>
    Public Property IgnoreLine As System.Nullable(Of Boolean)
      Get
        Return CCCDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Table.IgnoreLineColumn))
      End Get
      Set(value As System.Nullable(Of Boolean))
        CCCDataSetLibrary.SetRowItemData(Me, Table.IgnoreLineColumn, value)
      End Set
    End Property

    Public Property LastModifiedDate As System.DateTime?
      Get
        Return CCCDataTypeConverter.Convert(Of System.DateTime?)(GetItemData(Table.LastModifiedDateColumn))
      End Get
      Set(value As System.DateTime?)
        CCCDataSetLibrary.SetRowItemData(Me, Table.LastModifiedDateColumn, value)
      End Set
    End Property

    Public Property LineFormat As String
      Get
        Return CCCDataTypeConverter.Convert(Of System.String)(GetItemData(Table.LineFormatColumn))
      End Get
      Set(value As String)
        CCCDataSetLibrary.SetRowItemData(Me, Table.LineFormatColumn, value)
      End Set
    End Property

    ''' <summary>
    ''' Held as Short?, so an order must lie between -32768 and 32767; a value such as 40000 does
    ''' not fit and cannot be stored here.
    ''' </summary>
    Public Property LineFormatOrder As Short?
      Get
        Return CCCDataTypeConverter.Convert(Of Short?)(GetItemData(Table.LineFormatOrderColumn))
      End Get
      Set(value As Short?)
        CCCDataSetLibrary.SetRowItemData(Me, Table.LineFormatOrderColumn, value)
      End Set
    End Property

    Public Property OLEDBMethod As String
      Get
        Return CCCDataTypeConverter.Convert(Of System.String)(GetItemData(Table.OLEDBMethodColumn))
      End Get
      Set(value As String)
        CCCDataSetLibrary.SetRowItemData(Me, Table.OLEDBMethodColumn, value)
      End Set
    End Property

    Public Property OLEDBSource As String
      Get
        Return CCCDataTypeConverter.Convert(Of System.String)(GetItemData(Table.OLEDBSourceColumn))
      End Get
      Set(value As String)
        CCCDataSetLibrary.SetRowItemData(Me, Table.OLEDBSourceColumn, value)
      End Set
    End Property

    Public Property XmlTopParentElement As String
      Get
        Return CCCDataTypeConverter.Convert(Of System.String)(GetItemData(Table.XmlTopParentElementColumn))
      End Get
      Set(value As String)
        CCCDataSetLibrary.SetRowItemData(Me, Table.XmlTopParentElementColumn, value)
      End Set
    End Property

    Public Property XmlXpathForRecord As String
      Get
        Return CCCDataTypeConverter.Convert(Of System.String)(GetItemData(Table.XmlXpathForRecordColumn))
      End Get
      Set(value As String)
        CCCDataSetLibrary.SetRowItemData(Me, Table.XmlXpathForRecordColumn, value)
      End Set
    End Property

#End Region

  End Class
