' Wraps one row of the column-options table in strongly typed properties, so callers read and
' write nullable Guids, flags, numbers, enums and strings instead of raw cell values. Every
' property follows the same path. The getter fetches the cell through GetItemData, using the
' matching column object from the typed table, and hands the result to FENSALIXDataTypeConverter.
' The setter passes the row, that column object and the new value to SetRowItemData. The row holds
' no fields of its own, so every value lives in the table's columns. Option Strict On forbids
' implicit narrowing, which is why each getter names its target type explicitly in Convert(Of T).
Option Explicit On
Option Strict On

#Region " Table: FENSALIX_DataSource_Column_Options "

''' <summary>
''' DebuggerStepThrough makes the debugger step over the constructor and every accessor in this
''' class. Stepping through code that reads or sets these properties therefore does not descend into
''' the one-line accessors.
''' </summary>
<DebuggerStepThrough()>
Public Class FENSALIX_DataSource_Column_OptionsRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_DataSource_Column_OptionsDataTable)

    ''' <summary>
    ''' Only the data table machinery can produce a DataRowBuilder, so rows of this type come from
    ''' the table's row creation rather than from callers. Protected Friend further limits direct
    ''' construction to derived classes and this assembly.
    ''' </summary>
    Protected Friend Sub New(rb As System.Data.DataRowBuilder)
        ' Passing the builder to the base binds the row to its table before any property uses
        ' Me.Table.
        MyBase.New(rb)
    End Sub

#Region " Property Definitions "

    ''' <summary>
    ''' AlternativeCaption and Caption are separate columns, and nothing here falls back from one to
    ''' the other. An unset AlternativeCaption therefore stays unset rather than showing Caption.
    ''' </summary>
    Public Property AlternativeCaption As String
        Get
            ' Every getter converts the stored value with FENSALIXDataTypeConverter rather
            ' than casting it directly. This puts the mapping from column value to property
            ' type in one place for all columns.
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.AlternativeCaptionColumn))
        End Get
        Set(value As String)
            ' The column is picked by the typed column object from Me.Table, not by a name string.
            ' Renaming a column property on the table breaks compilation here instead of failing
            ' at run time. No setter in this class checks the value itself.
            SetRowItemData(Me, Me.Table.AlternativeCaptionColumn, value)
        End Set
    End Property

    Public Property Caption As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.CaptionColumn))
        End Get
        Set(value As String)
            SetRowItemData(Me, Me.Table.CaptionColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' CodeDataType and UICodeDataType are independent string columns, and the row never keeps them
    ''' in step.
    ''' </summary>
    Public Property CodeDataType As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.CodeDataTypeColumn))
        End Get
        Set(value As String)
            SetRowItemData(Me, Me.Table.CodeDataTypeColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' ColumnType is a nullable enum, so besides the enum members callers must handle Nothing.
    ''' Turning the stored cell into the enum is left entirely to the converter.
    ''' </summary>
    Public Property ColumnType As TorbeRel.VallaDor.ColumnType?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of TorbeRel.VallaDor.ColumnType?)(Me.GetItemData(Me.Table.ColumnTypeColumn))
        End Get
        Set(value As TorbeRel.VallaDor.ColumnType?)
            ' The nullable enum goes to SetRowItemData unchanged, so any mapping back to the
            ' column's storage form happens there.
            SetRowItemData(Me, Me.Table.ColumnTypeColumn, value)
        End Set
    End Property

    Public Property DataSourceCaption As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.DataSourceCaptionColumn))
        End Get
        Set(value As String)
            SetRowItemData(Me, Me.Table.DataSourceCaptionColumn, value)
        End Set
    End Property

    Public Property DataSourceColumnName As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.DataSourceColumnNameColumn))
        End Get
        Set(value As String)
            SetRowItemData(Me, Me.Table.DataSourceColumnNameColumn, value)
        End Set
    End Property

    Public Property DataSourceColumnNameCaption As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.DataSourceColumnNameCaptionColumn))
        End Get
        Set(value As String)
            SetRowItemData(Me, Me.Table.DataSourceColumnNameCaptionColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' DataSourceColumnOptionsID, DataSourceID and the two lookup IDs are all Guid? properties. The
    ''' row does not check that any of them refers to an existing row.
    ''' </summary>
    Public Property DataSourceColumnOptionsID As Guid?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Guid?)(Me.GetItemData(Me.Table.DataSourceColumnOptionsIDColumn))
        End Get
        Set(value As Guid?)
            SetRowItemData(Me, Me.Table.DataSourceColumnOptionsIDColumn, value)
        End Set
    End Property

    Public Property DataSourceID As Guid?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Guid?)(Me.GetItemData(Me.Table.DataSourceIDColumn))
        End Get
        Set(value As Guid?)
            SetRowItemData(Me, Me.Table.DataSourceIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Byte? only holds 0 to 255. A caller with the value 256 fails at CByte(256) with an
    ''' OverflowException before this setter is reached.
    ''' </summary>
    Public Property DateTimeOptions As Byte?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Byte?)(Me.GetItemData(Me.Table.DateTimeOptionsColumn))
        End Get
        Set(value As Byte?)
            SetRowItemData(Me, Me.Table.DateTimeOptionsColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' DefaultValue is stored as a string whatever ColumnType or CodeDataType says. Parsing it into
    ''' the real type is up to the caller.
    ''' </summary>
    Public Property DefaultValue As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.DefaultValueColumn))
        End Get
        Set(value As String)
            SetRowItemData(Me, Me.Table.DefaultValueColumn, value)
        End Set
    End Property

    Public Property DescriptiveText As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.DescriptiveTextColumn))
        End Get
        Set(value As String)
            SetRowItemData(Me, Me.Table.DescriptiveTextColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' FieldWidth is Integer?, while MaxTextLength below is Short?, so the two sizes accept
    ''' different ranges.
    ''' </summary>
    Public Property FieldWidth As Integer?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Integer?)(Me.GetItemData(Me.Table.FieldWidthColumn))
        End Get
        Set(value As Integer?)
            SetRowItemData(Me, Me.Table.FieldWidthColumn, value)
        End Set
    End Property

    Public Property IsCurrent As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(Me.GetItemData(Me.Table.IsCurrentColumn))
        End Get
        Set(value As Boolean?)
            SetRowItemData(Me, Me.Table.IsCurrentColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' IsHiddenField and IsHiddenScreenContext are separate columns, so the flag and the
    ''' screen-context string can be set independently. The row never derives one from the other,
    ''' and the same holds for the read-only and required pairs below.
    ''' </summary>
    Public Property IsHiddenField As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(Me.GetItemData(Me.Table.IsHiddenFieldColumn))
        End Get
        Set(value As Boolean?)
            SetRowItemData(Me, Me.Table.IsHiddenFieldColumn, value)
        End Set
    End Property

    Public Property IsHiddenScreenContext As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.IsHiddenScreenContextColumn))
        End Get
        Set(value As String)
            SetRowItemData(Me, Me.Table.IsHiddenScreenContextColumn, value)
        End Set
    End Property

    Public Property IsListOfVals As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(Me.GetItemData(Me.Table.IsListOfValsColumn))
        End Get
        Set(value As Boolean?)
            SetRowItemData(Me, Me.Table.IsListOfValsColumn, value)
        End Set
    End Property

    Public Property IsReadOnly As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(Me.GetItemData(Me.Table.IsReadOnlyColumn))
        End Get
        Set(value As Boolean?)
            SetRowItemData(Me, Me.Table.IsReadOnlyColumn, value)
        End Set
    End Property

    Public Property IsReadOnlyScreenContext As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.IsReadOnlyScreenContextColumn))
        End Get
        Set(value As String)
            SetRowItemData(Me, Me.Table.IsReadOnlyScreenContextColumn, value)
        End Set
    End Property

    Public Property IsRequiredField As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(Me.GetItemData(Me.Table.IsRequiredFieldColumn))
        End Get
        Set(value As Boolean?)
            SetRowItemData(Me, Me.Table.IsRequiredFieldColumn, value)
        End Set
    End Property

    Public Property IsRequiredScreenContext As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.IsRequiredScreenContextColumn))
        End Get
        Set(value As String)
            SetRowItemData(Me, Me.Table.IsRequiredScreenContextColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' No setter in this class writes LastModifiedDate, so changing any other property leaves it as
    ''' it was. Callers that want it current must set it themselves.
    ''' </summary>
    Public Property LastModifiedDate As Date?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Date?)(Me.GetItemData(Me.Table.LastModifiedDateColumn))
        End Get
        Set(value As Date?)
            SetRowItemData(Me, Me.Table.LastModifiedDateColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' LookupDataSourceColumnName, LookupDataSourceID and LookupDataViewID sit in separate columns.
    ''' Setting one neither clears nor checks the others.
    ''' </summary>
    Public Property LookupDataSourceColumnName As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.LookupDataSourceColumnNameColumn))
        End Get
        Set(value As String)
            SetRowItemData(Me, Me.Table.LookupDataSourceColumnNameColumn, value)
        End Set
    End Property

    Public Property LookupDataSourceID As Guid?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Guid?)(Me.GetItemData(Me.Table.LookupDataSourceIDColumn))
        End Get
        Set(value As Guid?)
            SetRowItemData(Me, Me.Table.LookupDataSourceIDColumn, value)
        End Set
    End Property

    Public Property LookupDataViewID As Guid?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Guid?)(Me.GetItemData(Me.Table.LookupDataViewIDColumn))
        End Get
        Set(value As Guid?)
            SetRowItemData(Me, Me.Table.LookupDataViewIDColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Short? caps at 32767, so a length of 40000 cannot be stored. CShort(40000) throws an
    ''' OverflowException in the caller before the setter runs.
    ''' </summary>
    Public Property MaxTextLength As Short?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Short?)(Me.GetItemData(Me.Table.MaxTextLengthColumn))
        End Get
        Set(value As Short?)
            SetRowItemData(Me, Me.Table.MaxTextLengthColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Like the other flags, PermissionsRequired has three states: True, False and Nothing. A VB If
    ''' statement tested directly on it treats Nothing as False, so code that must tell "unset" from
    ''' False needs HasValue.
    ''' </summary>
    Public Property PermissionsRequired As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(Me.GetItemData(Me.Table.PermissionsRequiredColumn))
        End Get
        Set(value As Boolean?)
            SetRowItemData(Me, Me.Table.PermissionsRequiredColumn, value)
        End Set
    End Property

    Public Property SupportsSpellChecking As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(Me.GetItemData(Me.Table.SupportsSpellCheckingColumn))
        End Get
        Set(value As Boolean?)
            SetRowItemData(Me, Me.Table.SupportsSpellCheckingColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Despite its ID-style name, TextCaseID returns the TextCase enum rather than a number. The
    ''' converter performs that mapping.
    ''' </summary>
    Public Property TextCaseID As TorbeRel.VallaDor.TextCase?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of TorbeRel.VallaDor.TextCase?)(Me.GetItemData(Me.Table.TextCaseIDColumn))
        End Get
        Set(value As TorbeRel.VallaDor.TextCase?)
            SetRowItemData(Me, Me.Table.TextCaseIDColumn, value)
        End Set
    End Property

    Public Property TextFieldFormat As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.TextFieldFormatColumn))
        End Get
        Set(value As String)
            SetRowItemData(Me, Me.Table.TextFieldFormatColumn, value)
        End Set
    End Property

    Public Property UICodeDataType As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.UICodeDataTypeColumn))
        End Get
        Set(value As String)
            SetRowItemData(Me, Me.Table.UICodeDataTypeColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' UseDefaultRegExValidation and ValidationRegex are independent columns, and the row stores
    ''' both even when the flag is True. The code that applies validation decides which one wins.
    ''' </summary>
    Public Property UseDefaultRegExValidation As Boolean?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(Me.GetItemData(Me.Table.UseDefaultRegExValidationColumn))
        End Get
        Set(value As Boolean?)
            SetRowItemData(Me, Me.Table.UseDefaultRegExValidationColumn, value)
        End Set
    End Property

    Public Property ValidationRegex As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ValidationRegexColumn))
        End Get
        Set(value As String)
            SetRowItemData(Me, Me.Table.ValidationRegexColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' EnforcementLevel and ValidationRuleType are nullable enums like ColumnType, so callers must
    ''' handle Nothing as well as the defined members.
    ''' </summary>
    Public Property ValidationRegexEnforcementLevel As TorbeRel.VallaDor.EnforcementLevel?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of TorbeRel.VallaDor.EnforcementLevel?)(Me.GetItemData(Me.Table.ValidationRegexEnforcementLevelColumn))
        End Get
        Set(value As TorbeRel.VallaDor.EnforcementLevel?)
            SetRowItemData(Me, Me.Table.ValidationRegexEnforcementLevelColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' ValidationRegexMessage is stored apart from ValidationRegex, so changing the pattern leaves
    ''' the old message in place until it is set separately.
    ''' </summary>
    Public Property ValidationRegexMessage As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.ValidationRegexMessageColumn))
        End Get
        Set(value As String)
            SetRowItemData(Me, Me.Table.ValidationRegexMessageColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' ValidationRegexRuleType is the last of the validation columns. As with the others, setting
    ''' it here neither runs nor checks the regex.
    ''' </summary>
    Public Property ValidationRegexRuleType As TorbeRel.VallaDor.ValidationRuleType?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of TorbeRel.VallaDor.ValidationRuleType?)(Me.GetItemData(Me.Table.ValidationRegexRuleTypeColumn))
        End Get
        Set(value As TorbeRel.VallaDor.ValidationRuleType?)
            SetRowItemData(Me, Me.Table.ValidationRegexRuleTypeColumn, value)
        End Set
    End Property

#End Region

End Class

#End Region
