Option Strict Off
Option Explicit On

<DebuggerStepThrough>
Public Class FENSALIX_SystemUserRow
  Inherits FENSALIXTypedDataRowBase(Of FENSALIX_SystemUserDataTable)

  #Region "Private Fields"
  
  #End Region

  Protected Friend Sub New(rb As DataRowBuilder)
      MyBase.new(rb)
  End Sub
  
  #Region "Public Properties"
  
  Public Property CountOfPermissionGroups() As System.Nullable(of Integer)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Table.CountOfPermissionGroupsColumn))
    End Get
    Set
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CountOfPermissionGroupsColumn, Value)
    End Set
  End Property

  Public Property CreatedBy() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.CreatedByColumn))
    End Get
    Set
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CreatedByColumn, Value)
    End Set
  End Property

  Public Property CreatedDate() As System.Nullable(of Date)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Date))(Me.GetItemData(Table.CreatedDateColumn))
    End Get
    Set
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CreatedDateColumn, Value)
    End Set
  End Property

  Public Property DBSuffix() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.DBSuffixColumn))
    End Get
    Set
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DBSuffixColumn, Value)
    End Set
  End Property

  ''' <summary>
  ''' User used by the Microsoft Authentication Library (MSAl) when authenticating Generic Email Function
  ''' This must be unique because we may refer to the logged in user to find the TenantID & Client ID - e.g. when sending Email/Teams/File
  ''' </summary>
  Public Property EmailAddress() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.EmailAddressColumn))
    End Get
    Set
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.EmailAddressColumn, Value)
    End Set
  End Property

  Public Property FailedLoginAttempts() As System.Nullable(of Integer)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Table.FailedLoginAttemptsColumn))
    End Get
    Set
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.FailedLoginAttemptsColumn, Value)
    End Set
  End Property

  Public Property FirstNames() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.FirstNamesColumn))
    End Get
    Set
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.FirstNamesColumn, Value)
    End Set
  End Property

  Public Property ForceChangePassword() As System.Nullable(of Boolean)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Table.ForceChangePasswordColumn))
    End Get
    Set
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ForceChangePasswordColumn, Value)
    End Set
  End Property

  Public Property HasDashboard() As System.Nullable(of Boolean)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Table.HasDashboardColumn))
    End Get
    Set
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.HasDashboardColumn, Value)
    End Set
  End Property

  ''' <summary>
  ''' An HTML version of the Signature for use in Email Messages
  ''' </summary>
  Public Property HTMLSignature() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.HTMLSignatureColumn))
    End Get
    Set
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.HTMLSignatureColumn, Value)
    End Set
  End Property

  ''' <summary>
  ''' User checked in Definition prog so cannot be deleted
  ''' </summary>
  Public Property IsFixed() As System.Nullable(of Boolean)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Table.IsFixedColumn))
    End Get
    Set
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsFixedColumn, Value)
    End Set
  End Property

  Public Property IsLockedOut() As System.Nullable(of Boolean)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Table.IsLockedOutColumn))
    End Get
    Set
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsLockedOutColumn, Value)
    End Set
  End Property

  Public Property LastLogOnTime() As System.Nullable(of Date)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Date))(Me.GetItemData(Table.LastLogOnTimeColumn))
    End Get
    Set
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastLogOnTimeColumn, Value)
    End Set
  End Property

  Public Property LastModifiedBy() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.LastModifiedByColumn))
    End Get
    Set
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastModifiedByColumn, Value)
    End Set
  End Property

  Public Property LastModifiedDate() As System.Nullable(of Date)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Date))(Me.GetItemData(Table.LastModifiedDateColumn))
    End Get
    Set
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastModifiedDateColumn, Value)
    End Set
  End Property

  Public Property Password() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.PasswordColumn))
    End Get
    Set
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.PasswordColumn, Value)
    End Set
  End Property

  Public Property PasswordEncryptionFormat() As System.Nullable(of Integer)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Table.PasswordEncryptionFormatColumn))
    End Get
    Set
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.PasswordEncryptionFormatColumn, Value)
    End Set
  End Property

  Public Property PasswordModifiedDate() As System.Nullable(of Date)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Date))(Me.GetItemData(Table.PasswordModifiedDateColumn))
    End Get
    Set
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.PasswordModifiedDateColumn, Value)
    End Set
  End Property

  ''' <summary>
  ''' A Plain Text version of the Signature for use in Email Messages if HTMLSignature in not compatible with the email client
  ''' </summary>
  Public Property PlainTextSignature() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.PlainTextSignatureColumn))
    End Get
    Set
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.PlainTextSignatureColumn, Value)
    End Set
  End Property

  ''' <summary>
  ''' May not be required since we have the HTMLSIg - but there could be some older email clients that do not handle that format very well
  ''' </summary>
  Public Property RTFSignature() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.RTFSignatureColumn))
    End Get
    Set
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.RTFSignatureColumn, Value)
    End Set
  End Property

  Public Property ShowCheckBoxesOnCriteriaListPickersInWeb() As System.Nullable(of Boolean)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(Table.ShowCheckBoxesOnCriteriaListPickersInWebColumn))
    End Get
    Set
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ShowCheckBoxesOnCriteriaListPickersInWebColumn, Value)
    End Set
  End Property

  Public Property Surname() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.SurnameColumn))
    End Get
    Set
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.SurnameColumn, Value)
    End Set
  End Property

  Public Property SystemUserID() As System.Nullable(of System.Guid)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(Me.GetItemData(Table.SystemUserIDColumn))
    End Get
    Set
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.SystemUserIDColumn, Value)
    End Set
  End Property

  Public Property UserDefined1() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.UserDefined1Column))
    End Get
    Set
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.UserDefined1Column, Value)
    End Set
  End Property

  Public Property UserDefined10() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.UserDefined10Column))
    End Get
    Set
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.UserDefined10Column, Value)
    End Set
  End Property

  Public Property UserDefined2() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.UserDefined2Column))
    End Get
    Set
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.UserDefined2Column, Value)
    End Set
  End Property

  Public Property UserDefined3() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.UserDefined3Column))
    End Get
    Set
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.UserDefined3Column, Value)
    End Set
  End Property

  Public Property UserDefined4() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.UserDefined4Column))
    End Get
    Set
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.UserDefined4Column, Value)
    End Set
  End Property

  Public Property UserDefined5() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.UserDefined5Column))
    End Get
    Set
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.UserDefined5Column, Value)
    End Set
  End Property

  Public Property UserDefined6() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.UserDefined6Column))
    End Get
    Set
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.UserDefined6Column, Value)
    End Set
  End Property

  Public Property UserDefined7() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.UserDefined7Column))
    End Get
    Set
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.UserDefined7Column, Value)
    End Set
  End Property

  Public Property UserDefined8() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.UserDefined8Column))
    End Get
    Set
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.UserDefined8Column, Value)
    End Set
  End Property

  Public Property UserDefined9() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.UserDefined9Column))
    End Get
    Set
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.UserDefined9Column, Value)
    End Set
  End Property

  Public Property UserName() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Table.UserNameColumn))
    End Get
    Set
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.UserNameColumn, Value)
    End Set
  End Property

  ''' <summary>
  ''' If you use Single Tenancy safely, leave this field NULL and your system will ignore it.
  ''' To Use it, it needs populating when adding or editing a user with a reference to the Tenant(s) they are allowed to see.
  ''' </summary>
  Public Property UserTenantID() As System.Nullable(of Integer)
    Get
      Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Table.UserTenantIDColumn))
    End Get
    Set
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.UserTenantIDColumn, Value)
    End Set
  End Property

  #End Region
  
End Class
