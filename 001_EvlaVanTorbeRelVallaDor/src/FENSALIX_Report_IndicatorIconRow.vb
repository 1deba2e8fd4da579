' Gives typed access to one indicator icon row. Each property reads the raw cell for its column
' with GetItemData and converts it to the property type with FENSALIXDataTypeConverter. Each
' setter passes this row, the column and the new value to FENSALIXDataSetLibrary.SetRowItemData.
' The column objects come from the owning table's typed column properties, reached through Table.
Imports EvlaVan.TorbeRel.VallaDor.Types
Imports EvlaVan.TorbeRel.VallaDor.DataSet
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' Typed row over FENSALIX_Report_IndicatorIconDataTable. DebuggerStepThrough makes the debugger
''' step over these accessors instead of into them.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_Report_IndicatorIconRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_Report_IndicatorIconDataTable)

    ''' <summary>
    ''' Protected Friend, so rows are built inside the assembly from a DataRowBuilder by the table,
    ''' not by outside callers.
    ''' </summary>
    Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
        MyBase.New(rb)
    End Sub

#Region "Column Access"

    Public Property Caption() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.CaptionColumn))
        End Get
        Set(ByVal Value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CaptionColumn, Value)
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

    Public Property RDLIndicatorStyleName() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.RDLIndicatorStyleNameColumn))
        End Get
        Set(ByVal Value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.RDLIndicatorStyleNameColumn, Value)
        End Set
    End Property

    Public Property ReportIndicatorIconID() As Nullable(Of Guid)
        Get
            ' The key comes back as Nullable(Of Guid), so callers check HasValue before using it.
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(GetItemData(Table.ReportIndicatorIconIDColumn))
        End Get
        Set(ByVal Value As Nullable(Of Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ReportIndicatorIconIDColumn, Value)
        End Set
    End Property

#End Region


End Class
