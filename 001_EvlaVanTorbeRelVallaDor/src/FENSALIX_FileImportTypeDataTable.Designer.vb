Option Explicit On
Option Strict On

Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class FENSALIX_FileImportTypeDataTableAdapter
    Inherits EvlaVan.TorbeRel.VallaDor.DataAccess.FENSALIXDataTableAdapter

    Public Overridable Sub DeleteImportType(ByVal ImportTypeID As System.Guid)

        Using OverallTransaction As FENSALIXTransactionScope = New FENSALIXTransactionScope

            Dim cCommand As FENSALIXDataCommandParameters = New FENSALIXDataCommandParameters("_FENSALIX_ImportTypeDelete", System.Data.CommandType.StoredProcedure, "_FENSALIX_FileImportType", Me.UserProps)

            Call cCommand.AddParameter("@FileImportTypeID", ImportTypeID)

            Call DataCommandLibrary.CommandExecute(cCommand)

            OverallTransaction.Complete()
        End Using
    End Sub

End Class
<System.Diagnostics.DebuggerStepThrough()>
Public Class FENSALIX_FileImportTypeRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_FileImportTypeDataTable)

    Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
        MyBase.New(rb)

    End Sub

    Public Property Categories As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.CategoriesColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.CategoriesColumn, value)
        End Set
    End Property

    Public Property CountOfDefinition As System.Nullable(Of Integer)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Integer))(GetItemData(Me.Table.CountOfDefinitionColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.CountOfDefinitionColumn, value)
        End Set
    End Property

    Public Property CountOfNonFixedDefinition As System.Nullable(Of Integer)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Integer))(GetItemData(Me.Table.CountOfNonFixedDefinitionColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.CountOfNonFixedDefinitionColumn, value)
        End Set
    End Property

    Public Property Description As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.DescriptionColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DescriptionColumn, value)
        End Set
    End Property

    Public Property FileImportTypeID As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Me.Table.FileImportTypeIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.FileImportTypeIDColumn, value)
        End Set
    End Property

    Public Property FullSortOrder As System.Nullable(Of Integer)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Integer))(GetItemData(Me.Table.FullSortOrderColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.FullSortOrderColumn, value)
        End Set
    End Property

    Public Property ImportSourceType As System.Nullable(Of Integer)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Integer))(GetItemData(Me.Table.ImportSourceTypeColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ImportSourceTypeColumn, value)
        End Set
    End Property

    Public Property IsFixed As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Me.Table.IsFixedColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsFixedColumn, value)
        End Set
    End Property

    Public Property LastModifiedDate As System.Nullable(Of Date)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Date))(GetItemData(Me.Table.LastModifiedDateColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LastModifiedDateColumn, value)
        End Set
    End Property

    Public Property Name As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.NameColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.NameColumn, value)
        End Set
    End Property

    Public Property SortOrder As System.Nullable(Of Integer)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Integer))(GetItemData(Me.Table.SortOrderColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.SortOrderColumn, value)
        End Set
    End Property

    Public Property SystemTypeForImportDefinitionID As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Me.Table.SystemTypeForImportDefinitionIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.SystemTypeForImportDefinitionIDColumn, value)
        End Set
    End Property

End Class
