''' <summary>
''' Represents strongly named DataRow class.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()>
Public Class FENSALIX_NotificationRow
  Inherits FENSALIXTypedDataRowBase(Of FENSALIX_NotificationDataTable)
  Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
    MyBase.New(rb)
  End Sub

  Public Property CreatedBy() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.CreatedByColumn))
    End Get
    Set(ByVal Value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.CreatedByColumn, Value)
    End Set
  End Property

  Public Property CreatedDate() As Nullable(Of Date)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Date))(GetItemData(Me.Table.CreatedDateColumn))
    End Get
    Set(ByVal Value As Nullable(Of Date))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.CreatedDateColumn, Value)
    End Set
  End Property

  Public Property DataSourceID() As Nullable(Of Guid)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(GetItemData(Me.Table.DataSourceIDColumn))
    End Get
    Set(ByVal Value As Nullable(Of Guid))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceIDColumn, Value)
    End Set
  End Property

  Public Property FirstNames() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.FirstNamesColumn))
    End Get
    Set(ByVal Value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.FirstNamesColumn, Value)
    End Set
  End Property

  Public Property HasBeenRead() As System.Nullable(Of Boolean)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Me.Table.HasBeenReadColumn))
    End Get
    Set(ByVal Value As System.Nullable(Of Boolean))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.HasBeenReadColumn, Value)
    End Set
  End Property

  Public Property IsPrivate() As System.Nullable(Of Boolean)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Me.Table.IsPrivateColumn))
    End Get
    Set(ByVal Value As System.Nullable(Of Boolean))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsPrivateColumn, Value)
    End Set
  End Property

  Public Property Link() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.LinkColumn))
    End Get
    Set(ByVal Value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LinkColumn, Value)
    End Set
  End Property

  Public Property Message() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.MessageColumn))
    End Get
    Set(ByVal Value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.MessageColumn, Value)
    End Set
  End Property

  Public Property Notification() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.NotificationColumn))
    End Get
    Set(ByVal Value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.NotificationColumn, Value)
    End Set
  End Property

  Public Property NotificationID() As Nullable(Of Guid)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(GetItemData(Me.Table.NotificationIDColumn))
    End Get
    Set(ByVal Value As Nullable(Of Guid))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.NotificationIDColumn, Value)
    End Set
  End Property

  Public Property NotificationIsFor() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.NotificationIsForColumn))
    End Get
    Set(ByVal Value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.NotificationIsForColumn, Value)
    End Set
  End Property

  Public Property ReportID() As Nullable(Of Guid)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(GetItemData(Me.Table.ReportIDColumn))
    End Get
    Set(ByVal Value As Nullable(Of Guid))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ReportIDColumn, Value)
    End Set
  End Property

  Public Property RowDescription() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.RowDescriptionColumn))
    End Get
    Set(ByVal Value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.RowDescriptionColumn, Value)
    End Set
  End Property

  Public Property RowPrimaryKeyValue() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.RowPrimaryKeyValueColumn))
    End Get
    Set(ByVal Value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.RowPrimaryKeyValueColumn, Value)
    End Set
  End Property

  Public Property Surname() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.SurnameColumn))
    End Get
    Set(ByVal Value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.SurnameColumn, Value)
    End Set
  End Property

  Public Property SystemUserID() As Nullable(Of Guid)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Guid))(GetItemData(Me.Table.SystemUserIDColumn))
    End Get
    Set(ByVal Value As Nullable(Of Guid))
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.SystemUserIDColumn, Value)
    End Set
  End Property

  Public Property TableName() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.TableNameColumn))
    End Get
    Set(ByVal Value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.TableNameColumn, Value)
    End Set
  End Property

  Public Property Title() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.TitleColumn))
    End Get
    Set(ByVal Value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.TitleColumn, Value)
    End Set
  End Property

  Public Property UserName() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.UserNameColumn))
    End Get
    Set(ByVal Value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.UserNameColumn, Value)
    End Set
  End Property

End Class
