' Typed access to a usage row that holds a report ID and a description. Both columns are resolved
' lazily on the table, and both values are read through the shared converter.
Imports Newtonsoft.Json
Imports EvlaVan.TorbeRel.VallaDor.Types
Imports EvlaVan.TorbeRel.VallaDor.DataSet
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' Typed row for FENSALIX_Report_UsageDataTable. Both of its values are optional.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_Report_UsageRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_Report_UsageDataTable)

    Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
        MyBase.New(rb)
    End Sub

#Region "Column Access"

    ''' <summary>
    ''' In the table, DBIsRequired is False for this column, as it is for UsageDescription.
    ''' </summary>
    Public Property ReportID() As Nullable(Of Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(GetItemData(Table.ReportIDColumn))
        End Get
        Set(ByVal Value As Nullable(Of Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ReportIDColumn, Value)
        End Set
    End Property

    Public Property UsageDescription() As String
        Get
            ' The column's MaxLength caps descriptions at 181 characters.
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.UsageDescriptionColumn))
        End Get
        Set(ByVal Value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.UsageDescriptionColumn, Value)
        End Set
    End Property

#End Region


End Class
