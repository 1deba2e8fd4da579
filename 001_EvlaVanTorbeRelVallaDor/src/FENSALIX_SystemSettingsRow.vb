Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Imports Microsoft.VisualBasic

''' <summary>
''' Typed row over the system settings columns. Every getter reads through
''' FENSALIXDataTypeConverter and every setter goes through
''' FENSALIXDataSetLibrary.SetRowItemData, always against the column object of the owning table.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()>
Public Class FENSALIX_SystemSettingsRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_SystemSettingsDataTable)

    ''' <summary>
    ''' ADO.NET's DataRowBuilder has no public constructor, so rows of this type come only from
    ''' a table. They are not built free-standing.
    ''' </summary>
    Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
        ' Every property below reads Table, the owning table, so a row must come through this
        ' constructor with the builder that its table supplies.
        MyBase.New(rb)
    End Sub

    ''' <summary>
    ''' Nullable(Of Boolean) gives a third, unset state besides True and False. Callers must
    ''' handle Nothing as well as the two flags.
    ''' </summary>
    Public Property CanBeBlank() As Nullable(Of Boolean)
        Get
            ' The item is looked up by the table's column object and only then converted. The
            ' converter, not this getter, decides what a stored null becomes, so no DBNull test is
            ' made here.
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Boolean))(GetItemData(Table.CanBeBlankColumn))
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            ' Me is passed so the library writes into this row's CanBeBlankColumn. Nothing is an
            ' accepted value here and is handed on unchanged.
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CanBeBlankColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' String is a reference type, so unlike the Boolean, DateTime and Guid properties it needs no
    ''' Nullable wrapper. Nothing already stands for no value.
    ''' </summary>
    Public Property Code() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.CodeColumn))
        End Get
        Set(ByVal value As String)
            ' This setter makes no check for empty, duplicate or overlong codes. Whatever the
            ' value, it goes straight to SetRowItemData for CodeColumn.
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CodeColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Nothing in this class fills this in by itself. It holds only what a caller or a load puts
    ''' into the column.
    ''' </summary>
    Public Property CreatedBy() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.CreatedByColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CreatedByColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' DateTime is a value type, so Nullable(Of DateTime) is what lets this column be unset.
    ''' Callers should test HasValue before reading .Value.
    ''' </summary>
    Public Property CreatedDate() As Nullable(Of System.DateTime)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of System.DateTime))(GetItemData(Table.CreatedDateColumn))
        End Get
        Set(ByVal value As Nullable(Of System.DateTime))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CreatedDateColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Description, DetailedDescription and DetailedDescriptionOptions are three separate columns.
    ''' Setting one of them never changes the others in this class.
    ''' </summary>
    Public Property Description() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.DescriptionColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DescriptionColumn, value)
        End Set
    End Property

    Public Property DetailedDescription() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.DetailedDescriptionColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DetailedDescriptionColumn, value)
        End Set
    End Property

    Public Property DetailedDescriptionOptions() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.DetailedDescriptionOptionsColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DetailedDescriptionOptionsColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' The bytes are passed through as they are. This property does no encryption or decryption
    ''' itself.
    ''' </summary>
    Public Property EncryptedSetting() As Byte()
        Get
            ' This getter adds no check of its own. For an unset column, callers get whatever the
            ' converter yields for Byte().
            Return FENSALIXDataTypeConverter.Convert(Of Byte())(GetItemData(Table.EncryptedSettingColumn))
        End Get
        Set(ByVal value As Byte())
            ' The array is handed to SetRowItemData as given. This setter neither inspects its
            ' length nor fills it from another property such as Value.
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.EncryptedSettingColumn, value)
        End Set
    End Property

    Public Property Info() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.InfoColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.InfoColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Like CanBeBlank, this has three states: Nothing, True and False are three distinct results.
    ''' </summary>
    Public Property IsCAF() As Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Boolean))(GetItemData(Table.IsCAFColumn))
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsCAFColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' IsInUse is only stored here. No other property in this class reads it before accepting a
    ''' write.
    ''' </summary>
    Public Property IsInUse() As Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Boolean))(GetItemData(Table.IsInUseColumn))
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsInUseColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Neither this property nor LastModifiedDate is updated when other properties change. The
    ''' adapter's OnSaved below does not set them either.
    ''' </summary>
    Public Property LastModifiedBy() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.LastModifiedByColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastModifiedByColumn, value)
        End Set
    End Property

    Public Property LastModifiedDate() As Nullable(Of System.DateTime)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of System.DateTime))(GetItemData(Table.LastModifiedDateColumn))
        End Get
        Set(ByVal value As Nullable(Of System.DateTime))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastModifiedDateColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' LookupColumnsDataSourceID and LookupDataSourceID are separate Guid columns, set
    ''' independently. Guid is a value type, hence the Nullable wrapper for an unset value.
    ''' </summary>
    Public Property LookupColumnsDataSourceID() As Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of System.Guid))(GetItemData(Table.LookupColumnsDataSourceIDColumn))
        End Get
        Set(ByVal value As Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LookupColumnsDataSourceIDColumn, value)
        End Set
    End Property

    Public Property LookupDataSourceID() As Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of System.Guid))(GetItemData(Table.LookupDataSourceIDColumn))
        End Get
        Set(ByVal value As Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LookupDataSourceIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' The doubled suffix in LookupDescriptionColumnColumn comes from the property name ending in
    ''' Column plus the accessor's own Column suffix. A rename on either side must keep the getter
    ''' and setter paired with the same accessor.
    ''' </summary>
    Public Property LookupDescriptionColumn() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.LookupDescriptionColumnColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LookupDescriptionColumnColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' This column is stored apart from SettingToDisplay, and writing one leaves the other as it
    ''' was.
    ''' </summary>
    Public Property LookupSettingToDisplay() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.LookupSettingToDisplayColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LookupSettingToDisplayColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' As with LookupDescriptionColumn, the accessor LookupValueColumnColumn carries the doubled
    ''' suffix.
    ''' </summary>
    Public Property LookupValueColumn() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.LookupValueColumnColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LookupValueColumnColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' OriginalSetting is its own column. Writing Value below does not copy into it or compare
    ''' against it in this class.
    ''' </summary>
    Public Property OriginalSetting() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.OriginalSettingColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.OriginalSettingColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' SettingToDisplay is stored independently of Value, so the two can differ unless a caller
    ''' keeps them in step.
    ''' </summary>
    Public Property SettingToDisplay() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.SettingToDisplayColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.SettingToDisplayColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' The area name here and SystemSettingAreaID below are set independently. A caller changing
    ''' one must change the other itself if they need to match.
    ''' </summary>
    Public Property SystemSettingArea() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.SystemSettingAreaColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.SystemSettingAreaColumn, value)
        End Set
    End Property

    Public Property SystemSettingAreaID() As Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of System.Guid))(GetItemData(Table.SystemSettingAreaIDColumn))
        End Get
        Set(ByVal value As Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.SystemSettingAreaIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Reads can return Nothing, because nothing in this class generates or assigns an ID.
    ''' </summary>
    Public Property SystemSettingID() As Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of System.Guid))(GetItemData(Table.SystemSettingIDColumn))
        End Get
        Set(ByVal value As Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.SystemSettingIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' SystemSettingType, SystemSettingTypeCode and SystemSettingTypeID are three columns that this
    ''' class never synchronizes. Each setter touches only its own column.
    ''' </summary>
    Public Property SystemSettingType() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.SystemSettingTypeColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.SystemSettingTypeColumn, value)
        End Set
    End Property

    Public Property SystemSettingTypeCode() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.SystemSettingTypeCodeColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.SystemSettingTypeCodeColumn, value)
        End Set
    End Property

    Public Property SystemSettingTypeID() As Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of System.Guid))(GetItemData(Table.SystemSettingTypeIDColumn))
        End Get
        Set(ByVal value As Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.SystemSettingTypeIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' UserCanChange is only stored. No setter in this class checks it before accepting writes to
    ''' Value or to any other property.
    ''' </summary>
    Public Property UserCanChange() As Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Nullable(Of Boolean))(GetItemData(Table.UserCanChangeColumn))
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.UserCanChangeColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' The setter's parameter has the same name as the property. VB is case-insensitive, so
    ''' inside Set the name means the incoming argument, not the property.
    ''' </summary>
    Public Property Value() As String
        Get
            ' The getter uses Table.ValueColumn, a member of the table, so the name clash noted
            ' above does not reach it. Only the Set block sees the parameter.
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ValueColumn))
        End Get
        Set(ByVal value As String)
            ' For row.Value = "42", value is "42" and goes with ValueColumn to the library. A
            ' later read passes the stored item back through Convert(Of String).
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ValueColumn, value)
        End Set
    End Property

End Class

''' <summary>
''' Table adapter for system settings. Beyond the base save it refreshes the running
''' configuration once a save completes.
''' </summary>
Public Class FENSALIX_SystemSettingsDataTableAdapter
    Inherits FENSALIXDataTableAdapter
    ''' <summary>
    ''' MyBase.OnSaved runs first, so the configuration push starts only after the base save
    ''' handling has returned. If the base throws, no push happens.
    ''' </summary>
    Protected Overrides Sub OnSaved(ByVal e As FENSALIXDataTableAdapterEventArgs)

        ' e goes to the base unchanged. This override reads nothing from e, so the refresh below
        ' runs the same way whatever rows were saved, and the feature flag is checked on every
        ' save.
        MyBase.OnSaved(e)

        ' With this feature off, saving only stores the rows. This adapter then leaves the
        ' running configuration unchanged.
        If FENSALIXFeatures.UseTorbeRelSettings Then

            ' The adapter's own UserProps are passed on, so the settings refresh uses the same
            ' user properties object this adapter holds.
            FENSALIXConfigLibrary.SetFENSALIXSettingsValues(Me.UserProps)

        End If



    End Sub
End Class
