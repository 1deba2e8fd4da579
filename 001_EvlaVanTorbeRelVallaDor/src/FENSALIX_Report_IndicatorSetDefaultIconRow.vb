' Gives row-level access to one default icon of an indicator set. Each property pairs with a
' column property on the owning table, so reading ReportIndicatorSetID, ReportIndicatorIconID,
' Order or Colour goes through Table to the column object and then through the shared converter.
' LastModifiedDate has its column resolved lazily on the table side, while the other columns come
' from fields set when the table was built.
Imports Newtonsoft.Json
Imports EvlaVan.TorbeRel.VallaDor.Types
Imports EvlaVan.TorbeRel.VallaDor.DataSet
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' Typed row for FENSALIX_Report_IndicatorSetDefaultIconDataTable. Each getter converts the stored
''' value to a nullable type, and each setter writes through FENSALIXDataSetLibrary.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_Report_IndicatorSetDefaultIconRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_Report_IndicatorSetDefaultIconDataTable)

    ''' <summary>
    ''' Protected Friend, so this is reachable from the table's NewRowFromBuilder in the same
    ''' assembly but not from outside code.
    ''' </summary>
    Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
        MyBase.New(rb)
    End Sub

#Region "Column Access"

    Public Property Colour() As Nullable(Of Integer)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Integer))(GetItemData(Table.ColourColumn))
        End Get
        Set(ByVal Value As Nullable(Of Integer))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ColourColumn, Value)
        End Set
    End Property

    Public Property IndicatorSetDefaultIconID() As Nullable(Of Guid)
        Get
            ' Key of the row. For new rows the table's CustomDefaultValues fills it with
            ' Guid.NewGuid, and FindByIndicatorSetDefaultIconID looks rows up by it.
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(GetItemData(Table.IndicatorSetDefaultIconIDColumn))
        End Get
        Set(ByVal Value As Nullable(Of Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IndicatorSetDefaultIconIDColumn, Value)
        End Set
    End Property

    Public Property LastModifiedDate() As Nullable(Of DateTime)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of DateTime))(GetItemData(Table.LastModifiedDateColumn))
        End Get
        Set(ByVal Value As Nullable(Of DateTime))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastModifiedDateColumn, Value)
        End Set
    End Property

    ''' <summary>
    ''' GetDefaultIcons sorts a set's icons ascending by this value. The table puts no unique
    ''' constraint on it, so two icons may share an Order.
    ''' </summary>
    Public Property Order() As Nullable(Of Integer)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Integer))(GetItemData(Table.OrderColumn))
        End Get
        Set(ByVal Value As Nullable(Of Integer))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.OrderColumn, Value)
        End Set
    End Property

    Public Property ReportIndicatorIconID() As Nullable(Of Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(GetItemData(Table.ReportIndicatorIconIDColumn))
        End Get
        Set(ByVal Value As Nullable(Of Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ReportIndicatorIconIDColumn, Value)
        End Set
    End Property

    ''' <summary>
    ''' Links the icon to its indicator set, and GetDefaultIcons filters on this column. Many rows
    ''' may hold the same value, since only IndicatorSetDefaultIconID is unique.
    ''' </summary>
    Public Property ReportIndicatorSetID() As Nullable(Of Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(GetItemData(Table.ReportIndicatorSetIDColumn))
        End Get
        Set(ByVal Value As Nullable(Of Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ReportIndicatorSetIDColumn, Value)
        End Set
    End Property

#End Region


End Class
