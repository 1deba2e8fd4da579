Option Explicit On
Option Strict On
Option Infer Off

#Region "Imports"

Imports System
Imports System.Data
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

#End Region

<Global.System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_LoginAuditRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_LoginAuditDataTable)

    Protected Friend Sub New(ByVal rb As DataRowBuilder)
        MyBase.New(rb)

    End Sub

    Public Property DateTime() As Global.System.Nullable(Of Date)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Global.System.Nullable(Of Date))(GetItemData(Table.DateTimeColumn))
        End Get
        Set(ByVal value As Global.System.Nullable(Of Date))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DateTimeColumn, value)
        End Set
    End Property

    Public Property EmailAddress() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.EmailAddressColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.EmailAddressColumn, value)
        End Set
    End Property

    Public Property ErrorMessage() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ErrorMessageColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ErrorMessageColumn, value)
        End Set
    End Property

    Public Property FirstNames() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.FirstNamesColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.FirstNamesColumn, value)
        End Set
    End Property

    Public Property IsLogin() As Global.System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Global.System.Nullable(Of Boolean))(GetItemData(Table.IsLoginColumn))
        End Get
        Set(ByVal value As Global.System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsLoginColumn, value)
        End Set
    End Property

    Public Property IsSuccess() As Global.System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Global.System.Nullable(Of Boolean))(GetItemData(Table.IsSuccessColumn))
        End Get
        Set(ByVal value As Global.System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsSuccessColumn, value)
        End Set
    End Property

    Public Property IsWeb() As Global.System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Global.System.Nullable(Of Boolean))(GetItemData(Table.IsWebColumn))
        End Get
        Set(ByVal value As Global.System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsWebColumn, value)
        End Set
    End Property

    Public Property LoginAuditID() As Global.System.Nullable(Of Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Global.System.Nullable(Of Guid))(GetItemData(Table.LoginAuditIDColumn))
        End Get
        Set(ByVal value As Global.System.Nullable(Of Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LoginAuditIDColumn, value)
        End Set
    End Property

    Public Property Name() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.NameColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.NameColumn, value)
        End Set
    End Property

    Public Property Source() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.SourceColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.SourceColumn, value)
        End Set
    End Property

    Public Property Surname() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.SurnameColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.SurnameColumn, value)
        End Set
    End Property

    Public Property SystemType() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.SystemTypeColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.SystemTypeColumn, value)
        End Set
    End Property

    Public Property Type() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.TypeColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.TypeColumn, value)
        End Set
    End Property

    Public Property UserName() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.UserNameColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.UserNameColumn, value)
        End Set
    End Property

End Class
