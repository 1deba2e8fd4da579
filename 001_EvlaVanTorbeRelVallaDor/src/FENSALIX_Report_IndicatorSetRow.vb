' Typed view of one indicator set row, with its caption, icon set name, modification time and key.
' The properties reach their columns through the owning table's typed column properties rather
' than by column name.
Imports Newtonsoft.Json
Imports EvlaVan.TorbeRel.VallaDor.Types
Imports EvlaVan.TorbeRel.VallaDor.DataSet
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' Typed row for FENSALIX_Report_IndicatorSetDataTable. Getters convert the stored value to the
''' property type, and setters write through FENSALIXDataSetLibrary.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_Report_IndicatorSetRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_Report_IndicatorSetDataTable)

    ''' <summary>
    ''' The table's NewRowFromBuilder calls this with the DataRowBuilder it receives.
    ''' </summary>
    Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
        MyBase.New(rb)
    End Sub

#Region "Column Access"

    Public Property Caption() As String
        Get
            ' The table's InitClass gives this column a MaxLength of 255 and sets DBIsRequired on
            ' it.
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.CaptionColumn))
        End Get
        Set(ByVal Value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CaptionColumn, Value)
        End Set
    End Property

    Public Property LastModifiedDate() As Nullable(Of DateTime)
        Get
            ' The table resolves LastModifiedDateColumn lazily by name, unlike the other three
            ' columns here.
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of DateTime))(GetItemData(Table.LastModifiedDateColumn))
        End Get
        Set(ByVal Value As Nullable(Of DateTime))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastModifiedDateColumn, Value)
        End Set
    End Property

    Public Property RDLIconSetName() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.RDLIconSetNameColumn))
        End Get
        Set(ByVal Value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.RDLIconSetNameColumn, Value)
        End Set
    End Property

    Public Property ReportIndicatorSetID() As Nullable(Of Guid)
        Get
            ' Primary key of the table. The column refuses DBNull, and new rows get their Guid
            ' from CustomDefaultValues.
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(GetItemData(Table.ReportIndicatorSetIDColumn))
        End Get
        Set(ByVal Value As Nullable(Of Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ReportIndicatorSetIDColumn, Value)
        End Set
    End Property

#End Region


End Class
