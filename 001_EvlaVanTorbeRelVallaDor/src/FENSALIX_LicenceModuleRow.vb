' Typed row for the licence-module table: each property getter converts the raw cell through
' FENSALIXDataTypeConverter, and each setter writes through FENSALIXDataSetLibrary.SetRowItemData,
' using the columns from the owning table's accessors.
Option Infer Off
Imports EvlaVan.TorbeRel.VallaDor.DataAccess
<DebuggerStepThrough()>
Public Class FENSALIX_LicenceModuleRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_LicenceModuleDataTable)

    ''' <summary>
    ''' Called by the table's NewRowFromBuilder with its DataRowBuilder.
    ''' </summary>
    Protected Friend Sub New(ByVal rb As DataRowBuilder)
        MyBase.New(rb)
    End Sub

    ''' <summary>
    ''' Nullable because LastModifiedDate is the only column here that the table marks DBIsRequired
    ''' = False.
    ''' </summary>
    Public Property LastModifiedDate As System.Nullable(Of Date)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Date))(GetItemData(Table.LastModifiedDateColumn))
        End Get
        Set(value As System.Nullable(Of Date))

            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastModifiedDateColumn, value)
        End Set
    End Property

    Public Property ModuleCode As System.String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.String)(GetItemData(Table.ModuleCodeColumn))
        End Get
        Set(value As System.String)

            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ModuleCodeColumn, value)
        End Set
    End Property

    Public Property ModuleDescription As System.String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.String)(GetItemData(Table.ModuleDescriptionColumn))
        End Get
        Set(value As System.String)

            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ModuleDescriptionColumn, value)
        End Set
    End Property


End Class
