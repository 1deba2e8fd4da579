''' <summary>
''' Wraps one row of a validation-rule table in strongly typed properties, one per column. Each
''' getter fetches the raw cell through GetItemData, using the column object held by the owning
''' table, and passes it to FENSALIXDataTypeConverter.Convert for the property's type. Each setter
''' hands the row, column and value to FENSALIXDataSetLibrary.SetRowItemData instead of writing the
''' cell itself. The only state is the row's own cells, reached through Table, whose column
''' properties are typed by the base class's generic argument, and DebuggerStepThrough makes the
''' debugger step over these accessors.
''' </summary>
<Global.System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_DataValidationRuleRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_DataValidationRuleDataTable)


    ''' <summary>
    ''' Callers do not build rows directly: the DataRowBuilder is supplied when the table creates a
    ''' row. Protected Friend limits construction to this assembly and to derived types.
    ''' </summary>
    Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
        MyBase.New(rb)
    End Sub


    ''' <summary>
    ''' Value types such as Boolean are exposed as Nullable so the property can carry an unset
    ''' value. String properties stay plain because a String can already be Nothing.
    ''' </summary>
    Public Property AppliesToModifiedData As System.Nullable(Of Boolean)
        Get
            ' The getter passes the column object from Table rather than a name string, so it
            ' always targets the same column instance that the table defines.
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(Me.GetItemData(Me.Table.AppliesToModifiedDataColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            ' Every setter in this row routes through this one library helper, so whatever it does
            ' with Nothing or with type conversion applies the same way to every column.
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.AppliesToModifiedDataColumn, value)
        End Set
    End Property

    Public Property AppliesToNewData As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(Me.GetItemData(Me.Table.AppliesToNewDataColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.AppliesToNewDataColumn, value)
        End Set
    End Property

    Public Property CreatedBy As String
        Get
            ' The converter is still used for String, so the conversion of the stored cell value
            ' into a String is decided there and not by a plain cast.
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.CreatedByColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.CreatedByColumn, value)
        End Set
    End Property

    Public Property CreatedDate As System.Nullable(Of Date)
        Get
            ' Dates follow the same Nullable pattern as the Boolean columns, so a row can hold no
            ' creation date.
            Return FENSALIXDataTypeConverter.Convert(Of Date?)(Me.GetItemData(Me.Table.CreatedDateColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.CreatedDateColumn, value)
        End Set
    End Property

    Public Property DataSourceCaption As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.DataSourceCaptionColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceCaptionColumn, value)
        End Set
    End Property

    Public Property DataSourceID As System.Nullable(Of Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Guid?)(Me.GetItemData(Me.Table.DataSourceIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceIDColumn, value)
        End Set
    End Property

    Public Property DataValidationRuleID As System.Nullable(Of Guid)
        Get
            ' The rule's own identifier is nullable like every other column, and nothing here
            ' requires it to be set before the row is used.
            Return FENSALIXDataTypeConverter.Convert(Of Guid?)(Me.GetItemData(Me.Table.DataValidationRuleIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataValidationRuleIDColumn, value)
        End Set
    End Property

    Public Property DataviewID As System.Nullable(Of Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Guid?)(Me.GetItemData(Me.Table.DataviewIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataviewIDColumn, value)
        End Set
    End Property

    Public Property IsFixed As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(Me.GetItemData(Me.Table.IsFixedColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsFixedColumn, value)
        End Set
    End Property

    Public Property LastModifiedBy As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.LastModifiedByColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LastModifiedByColumn, value)
        End Set
    End Property

    Public Property LastModifiedDate As System.Nullable(Of Date)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Date?)(Me.GetItemData(Me.Table.LastModifiedDateColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LastModifiedDateColumn, value)
        End Set
    End Property

    Public Property MessageText As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.MessageTextColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.MessageTextColumn, value)
        End Set
    End Property

    Public Property RuleEnforcementLevel As System.Nullable(Of EvlaVan.TorbeRel.VallaDor.EnforcementLevel)
        Get
            ' The enumeration is read through the same generic converter with the nullable enum as
            ' the target type, so the converter decides how a stored value maps onto enum members.
            Return FENSALIXDataTypeConverter.Convert(Of EvlaVan.TorbeRel.VallaDor.EnforcementLevel?)(Me.GetItemData(Me.Table.RuleEnforcementLevelColumn))
        End Get
        Set(ByVal value As System.Nullable(Of EvlaVan.TorbeRel.VallaDor.EnforcementLevel))
            ' The nullable enum is handed over unchanged, and the form in which it is stored in
            ' the cell is decided by SetRowItemData.
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.RuleEnforcementLevelColumn, value)
        End Set
    End Property

    Public Property RuleType As System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ValidationRuleType)
        Get
            ' This getter follows the same conversion path as RuleEnforcementLevel, with
            ' ValidationRuleType as the target.
            Return FENSALIXDataTypeConverter.Convert(Of EvlaVan.TorbeRel.VallaDor.ValidationRuleType?)(Me.GetItemData(Me.Table.RuleTypeColumn))
        End Get
        Set(ByVal value As System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ValidationRuleType))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.RuleTypeColumn, value)
        End Set
    End Property

    Public Property ScreenContext As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ScreenContextColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ScreenContextColumn, value)
        End Set
    End Property

    Public Property TypeOfFilteringToUse As System.Nullable(Of EvlaVan.TorbeRel.VallaDor.DataFilteringType)
        Get
            ' The filtering type is converted the same way as the other enumerations, so all three
            ' enum columns share one read path.
            Return FENSALIXDataTypeConverter.Convert(Of EvlaVan.TorbeRel.VallaDor.DataFilteringType?)(Me.GetItemData(Me.Table.TypeOfFilteringToUseColumn))
        End Get
        Set(ByVal value As System.Nullable(Of EvlaVan.TorbeRel.VallaDor.DataFilteringType))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.TypeOfFilteringToUseColumn, value)
        End Set
    End Property

End Class
