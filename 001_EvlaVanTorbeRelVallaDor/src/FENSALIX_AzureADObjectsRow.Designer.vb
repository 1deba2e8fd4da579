Option Explicit On
Option Strict On

Imports FENSALIXEncryption
Imports VallaDor

' <summary>
' Represents strongly named DataRow class.
' </summary>
<DebuggerStepThrough()>
Public Class FENSALIX_AzureADObjectsRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_AzureADObjectsDataTable)

    Protected Friend Sub New(rb As DataRowBuilder)
        MyBase.New(rb)
    End Sub


    Public Property AzureADDataSourceID As Nullable(Of Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(GetItemData(Table.AzureADDataSourceIDColumn))
        End Get
        Set
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.AzureADDataSourceIDColumn, Value)
        End Set
    End Property

    Public Property AzureADDataSourceObjectID As Nullable(Of Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(GetItemData(Table.AzureADDataSourceObjectIDColumn))
        End Get
        Set
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.AzureADDataSourceObjectIDColumn, Value)
        End Set
    End Property

    Public Property AzureADObjectsID As Nullable(Of Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(GetItemData(Table.AzureADObjectsIDColumn))
        End Get
        Set
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.AzureADObjectsIDColumn, Value)
        End Set
    End Property

    Public Property AzureADObjectTypeID As Nullable(Of AzureADObjectType)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of AzureADObjectType))(GetItemData(Table.AzureADObjectTypeIDColumn))
        End Get
        Set
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.AzureADObjectTypeIDColumn, Value)
        End Set
    End Property

    Public Property AzureADProcessingStatusID As Nullable(Of AzureADProcessingStatus)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of AzureADProcessingStatus))(GetItemData(Table.AzureADProcessingStatusIDColumn))
        End Get
        Set
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.AzureADProcessingStatusIDColumn, Value)
        End Set
    End Property

    Public Property DataSourceID As Nullable(Of Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(GetItemData(Table.DataSourceIDColumn))
        End Get
        Set
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataSourceIDColumn, Value)
        End Set
    End Property

    Public Property ObjectName As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ObjectNameColumn))
        End Get
        Set
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ObjectNameColumn, Value)
        End Set
    End Property

    Public Property ObjectRowPrimaryKeyValue As Nullable(Of Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(GetItemData(Table.ObjectRowPrimaryKeyValueColumn))
        End Get
        Set
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ObjectRowPrimaryKeyValueColumn, Value)
        End Set
    End Property

    Public Property ParentDataSourceID As Nullable(Of Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(GetItemData(Table.ParentDataSourceIDColumn))
        End Get
        Set
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ParentDataSourceIDColumn, Value)
        End Set
    End Property

    Public Property ParentRowPrimaryKeyValue As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ParentRowPrimaryKeyValueColumn))
        End Get
        Set
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ParentRowPrimaryKeyValueColumn, Value)
        End Set
    End Property

    Public Property RowPrimaryKeyValue As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.RowPrimaryKeyValueColumn))
        End Get
        Set
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.RowPrimaryKeyValueColumn, Value)
        End Set
    End Property
End Class
