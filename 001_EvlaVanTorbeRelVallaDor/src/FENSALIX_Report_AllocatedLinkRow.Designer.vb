Option Explicit On
Option Infer Off
Option Strict On

Imports System.Runtime.CompilerServices

'''<summary>
'''Represents strongly named DataRow class.
'''</summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_Report_AllocatedLinkRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_Report_AllocatedLinkDataTable)

    Protected Friend Sub New(ByVal rb As DataRowBuilder)
        MyBase.New(rb)
    End Sub

    Public Property ChildCaption As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ChildCaptionColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ChildCaptionColumn, value)
        End Set
    End Property

    Public Property ChildDataSourceID As Guid?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Guid?)(Me.GetItemData(Me.Table.ChildDataSourceIDColumn))
        End Get
        Set(value As Guid?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ChildDataSourceIDColumn, value)
        End Set
    End Property

    Public Property ChildKeyFields As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ChildKeyFieldsColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ChildKeyFieldsColumn, value)
        End Set
    End Property

    Public Property DataSourceLinkID As Guid?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Guid?)(Me.GetItemData(Me.Table.DataSourceLinkIDColumn))
        End Get
        Set(value As Guid?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceLinkIDColumn, value)
        End Set
    End Property

    Public Property LastModifiedDate As Date?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Date?)(Me.GetItemData(Me.Table.LastModifiedDateColumn))
        End Get
        Set(value As Date?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LastModifiedDateColumn, value)
        End Set
    End Property

    Public Property ParentCaption As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ParentCaptionColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ParentCaptionColumn, value)
        End Set
    End Property

    Public Property ParentDataSourceID As Guid?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Guid?)(Me.GetItemData(Me.Table.ParentDataSourceIDColumn))
        End Get
        Set(value As Guid?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ParentDataSourceIDColumn, value)
        End Set
    End Property

    Public Property ParentKeyFields As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ParentKeyFieldsColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ParentKeyFieldsColumn, value)
        End Set
    End Property

    Public Property ReportAllocatedLinkID As Guid?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Guid?)(Me.GetItemData(Me.Table.ReportAllocatedLinkIDColumn))
        End Get
        Set(value As Guid?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ReportAllocatedLinkIDColumn, value)
        End Set
    End Property

    Public Property ReportID As Guid?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Guid?)(Me.GetItemData(Me.Table.ReportIDColumn))
        End Get
        Set(value As Guid?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ReportIDColumn, value)
        End Set
    End Property

    Public Property ReportName As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ReportNameColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ReportNameColumn, value)
        End Set
    End Property

End Class
