
''' <summary>
''' Builds a typed DataTable whose rows hold per-column options of a data source: captions, hidden,
''' read-only and required flags, lookup targets, text limits and regex validation settings. The
''' constructor runs InitClass, which creates all 36 columns, each with a fixed Guid, a ColumnType
''' code and a DBIsRequired flag, then makes DataSourceColumnOptionsID the primary key and calls
''' InitVars. The ...Column properties return cached column fields, and most of them look a column
''' up again by name when its cache is empty or foreign. Rows are built as
''' FENSALIX_DataSource_Column_OptionsRow and found by key.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()>  _
Public Class baseFENSALIX_DataSource_Column_OptionsDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_DataSource_Column_OptionsRow, FENSALIX_DataSource_Column_OptionsDataTableAdapter)
    
    ''' <summary>
    ''' Each column field caches the FENSALIXDataColumn that InitClass created for one column of
    ''' this table, so accessors need no name lookup per call; InitVars and most getters replace a
    ''' cached field when it no longer belongs to this table.
    ''' </summary>
    Private columnAlternativeCaption As FENSALIXDataColumn
    
    Private columnCaption As FENSALIXDataColumn
    
    Private columnCodeDataType As FENSALIXDataColumn
    
    Private columnColumnType As FENSALIXDataColumn
    
    Private columnDataSourceCaption As FENSALIXDataColumn
    
    ''' <summary>
    ''' Read by a getter that never re-checks it, so this field holds whatever InitClass or the last
    ''' InitVars re-bind stored.
    ''' </summary>
    Private columnDataSourceColumnName As FENSALIXDataColumn
    
    Private columnDataSourceColumnNameCaption As FENSALIXDataColumn
    
    ''' <summary>
    ''' Field for the key column: InitClass makes it the only member of the primary-key constraint,
    ''' and FindByDataSourceColumnOptionsID searches through that key.
    ''' </summary>
    Private columnDataSourceColumnOptionsID As FENSALIXDataColumn
    
    ''' <summary>
    ''' Holds the per-row DataSourceID column, which is separate from the overridden DataSourceID
    ''' property returning one fixed Guid for the whole table.
    ''' </summary>
    Private columnDataSourceID As FENSALIXDataColumn
    
    Private columnDateTimeOptions As FENSALIXDataColumn
    
    Private columnDefaultValue As FENSALIXDataColumn
    
    Private columnDescriptiveText As FENSALIXDataColumn
    
    Private columnFieldWidth As FENSALIXDataColumn
    
    Private columnIsCurrent As FENSALIXDataColumn
    
    Private columnIsHiddenField As FENSALIXDataColumn
    
    Private columnIsHiddenScreenContext As FENSALIXDataColumn
    
    Private columnIsListOfVals As FENSALIXDataColumn
    
    Private columnIsReadOnly As FENSALIXDataColumn
    
    Private columnIsReadOnlyScreenContext As FENSALIXDataColumn
    
    Private columnIsRequiredField As FENSALIXDataColumn
    
    Private columnIsRequiredScreenContext As FENSALIXDataColumn
    
    Private columnLastModifiedDate As FENSALIXDataColumn
    
    Private columnLookupDataSourceColumnName As FENSALIXDataColumn
    
    Private columnLookupDataSourceID As FENSALIXDataColumn
    
    Private columnLookupDataViewID As FENSALIXDataColumn
    
    Private columnMaxTextLength As FENSALIXDataColumn
    
    Private columnPermissionsRequired As FENSALIXDataColumn
    
    Private columnSupportsSpellChecking As FENSALIXDataColumn
    
    Private columnTextCaseID As FENSALIXDataColumn
    
    Private columnTextFieldFormat As FENSALIXDataColumn
    
    Private columnUICodeDataType As FENSALIXDataColumn
    
    Private columnUseDefaultRegExValidation As FENSALIXDataColumn
    
    Private columnValidationRegex As FENSALIXDataColumn
    
    Private columnValidationRegexEnforcementLevel As FENSALIXDataColumn
    
    Private columnValidationRegexMessage As FENSALIXDataColumn
    
    Private columnValidationRegexRuleType As FENSALIXDataColumn
    
    ''' <summary>
    ''' Adds nothing to the base handling of column-change events; any column-specific reaction
    ''' belongs after the MyBase call, so that the base class sees the change first.
    ''' </summary>
    Protected Overrides Sub OnColumnChanged(ByVal e As DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub
    
    ''' <summary>
    ''' Friend, so only code in the same assembly can create this table; the literal passed to the
    ''' base constructor is this table's name.
    ''' </summary>
    Friend Sub New()
        MyBase.New("FENSALIX_DataSource_Column_Options")
        ' InitClass must run after the base constructor, because it adds columns and a constraint
        ' to collections that the base DataTable owns; without this call the table has no columns
        ' and every column field stays Nothing.
        Me.InitClass
    End Sub
    
    ''' <summary>
    ''' Overrides the base property with one fixed Guid, parsed from the literal anew on each call
    ''' but equal every time; it belongs to the table as a whole, while the DataSourceID column
    ''' holds a value per row.
    ''' </summary>
    Public Overrides ReadOnly Property DataSourceID() As System.Guid
        Get
            Return New Guid("6a2fe3fb-35ae-410c-b8a7-056da9adbf57")
        End Get
    End Property
    
    ''' <summary>
    ''' Lazy accessor pattern shared by most column properties: when the cached field is Nothing, or
    ''' its Table is not this instance (a DataColumn removed from its table reports no Table), the
    ''' base FindColumn is asked for the column by name and the result is cached. AlternativeCaption
    ''' is a String column capped at 128 characters.
    ''' </summary>
    Public ReadOnly Property AlternativeCaptionColumn() As FENSALIXDataColumn
        Get
            If (Me.columnAlternativeCaption Is Nothing) OrElse (Me.columnAlternativeCaption.Table IsNot Me) Then
                ' The name here must match the one given in InitClass exactly, or a lookup after
                ' the cache is invalidated would not reach the same column.
                Me.columnAlternativeCaption = MyBase.FindColumn("AlternativeCaption", True)
            End If
            Return Me.columnAlternativeCaption
        End Get
    End Property
    
    ''' <summary>
    ''' Caption is a String capped at 128 characters: a 128-character value is accepted, while a
    ''' 129-character value makes the DataColumn raise an ArgumentException when it is set on a row.
    ''' </summary>
    Public ReadOnly Property CaptionColumn() As FENSALIXDataColumn
        Get
            If (Me.columnCaption Is Nothing) OrElse (Me.columnCaption.Table IsNot Me) Then
                Me.columnCaption = MyBase.FindColumn("Caption", True)
            End If
            Return Me.columnCaption
        End Get
    End Property
    
    ''' <summary>
    ''' CodeDataType is a String capped at 50 characters, and it is one of the columns that
    ''' InitClass tags with ColumnType code 5 instead of 1.
    ''' </summary>
    Public ReadOnly Property CodeDataTypeColumn() As FENSALIXDataColumn
        Get
            If (Me.columnCodeDataType Is Nothing) OrElse (Me.columnCodeDataType.Table IsNot Me) Then
                Me.columnCodeDataType = MyBase.FindColumn("CodeDataType", True)
            End If
            Return Me.columnCodeDataType
        End Get
    End Property
    
    ''' <summary>
    ''' The column named ColumnType holds a Byte, so each row's value runs from 0 to 255 and 256 is
    ''' rejected. It is a different thing from the ColumnType property that InitClass sets on every
    ''' column object, and that property is 5 for this one.
    ''' </summary>
    Public ReadOnly Property ColumnTypeColumn() As FENSALIXDataColumn
        Get
            If (Me.columnColumnType Is Nothing) OrElse (Me.columnColumnType.Table IsNot Me) Then
                Me.columnColumnType = MyBase.FindColumn("ColumnType", True)
            End If
            Return Me.columnColumnType
        End Get
    End Property
    
    ''' <summary>
    ''' DataSourceCaption is the only column that InitClass tags with ColumnType code 2; it is a
    ''' String capped at 128 characters.
    ''' </summary>
    Public ReadOnly Property DataSourceCaptionColumn() As FENSALIXDataColumn
        Get
            If (Me.columnDataSourceCaption Is Nothing) OrElse (Me.columnDataSourceCaption.Table IsNot Me) Then
                Me.columnDataSourceCaption = MyBase.FindColumn("DataSourceCaption", True)
            End If
            Return Me.columnDataSourceCaption
        End Get
    End Property
    
    ''' <summary>
    ''' Unlike the lazy accessors, this returns the field with no Nothing or Table check, so it
    ''' reflects only what InitClass or the last InitVars re-bind stored. DataSourceColumnName is a
    ''' String capped at 128 characters.
    ''' </summary>
    Public ReadOnly Property DataSourceColumnNameColumn() As FENSALIXDataColumn
        Get
            Return Me.columnDataSourceColumnName
        End Get
    End Property
    
    ''' <summary>
    ''' DataSourceColumnNameCaption is a String capped at 128 characters and is tagged with
    ''' ColumnType code 5, unlike DataSourceColumnName, which gets 1.
    ''' </summary>
    Public ReadOnly Property DataSourceColumnNameCaptionColumn() As FENSALIXDataColumn
        Get
            If (Me.columnDataSourceColumnNameCaption Is Nothing) OrElse (Me.columnDataSourceColumnNameCaption.Table IsNot Me) Then
                Me.columnDataSourceColumnNameCaption = MyBase.FindColumn("DataSourceColumnNameCaption", True)
            End If
            Return Me.columnDataSourceColumnNameCaption
        End Get
    End Property
    
    ''' <summary>
    ''' Direct return of the key column: a Guid with AllowDBNull False, used by the primary-key
    ''' constraint and therefore by Rows.Find in FindByDataSourceColumnOptionsID.
    ''' </summary>
    Public ReadOnly Property DataSourceColumnOptionsIDColumn() As FENSALIXDataColumn
        Get
            Return Me.columnDataSourceColumnOptionsID
        End Get
    End Property
    
    ''' <summary>
    ''' Direct return of the per-row DataSourceID Guid column, marked DBIsRequired True; not to be
    ''' confused with the table-level DataSourceID property above.
    ''' </summary>
    Public ReadOnly Property DataSourceIDColumn() As FENSALIXDataColumn
        Get
            Return Me.columnDataSourceID
        End Get
    End Property
    
    ''' <summary>
    ''' DateTimeOptions holds a Byte, so its values are limited to 0 through 255.
    ''' </summary>
    Public ReadOnly Property DateTimeOptionsColumn() As FENSALIXDataColumn
        Get
            If (Me.columnDateTimeOptions Is Nothing) OrElse (Me.columnDateTimeOptions.Table IsNot Me) Then
                Me.columnDateTimeOptions = MyBase.FindColumn("DateTimeOptions", True)
            End If
            Return Me.columnDateTimeOptions
        End Get
    End Property
    
    ''' <summary>
    ''' DefaultValue is a String capped at 100 characters; no other column in this table has that
    ''' limit, so a 101-character default is rejected when it is set.
    ''' </summary>
    Public ReadOnly Property DefaultValueColumn() As FENSALIXDataColumn
        Get
            If (Me.columnDefaultValue Is Nothing) OrElse (Me.columnDefaultValue.Table IsNot Me) Then
                Me.columnDefaultValue = MyBase.FindColumn("DefaultValue", True)
            End If
            Return Me.columnDefaultValue
        End Get
    End Property
    
    ''' <summary>
    ''' DescriptiveText is a String for which InitClass sets no MaxLength, so the DataColumn default
    ''' of -1 applies and the table places no length limit on it.
    ''' </summary>
    Public ReadOnly Property DescriptiveTextColumn() As FENSALIXDataColumn
        Get
            If (Me.columnDescriptiveText Is Nothing) OrElse (Me.columnDescriptiveText.Table IsNot Me) Then
                Me.columnDescriptiveText = MyBase.FindColumn("DescriptiveText", True)
            End If
            Return Me.columnDescriptiveText
        End Get
    End Property
    
    ''' <summary>
    ''' FieldWidth holds an Integer; it is marked DBIsRequired False and keeps the default
    ''' AllowDBNull, so a row may leave it DBNull.
    ''' </summary>
    Public ReadOnly Property FieldWidthColumn() As FENSALIXDataColumn
        Get
            If (Me.columnFieldWidth Is Nothing) OrElse (Me.columnFieldWidth.Table IsNot Me) Then
                Me.columnFieldWidth = MyBase.FindColumn("FieldWidth", True)
            End If
            Return Me.columnFieldWidth
        End Get
    End Property
    
    ''' <summary>
    ''' IsCurrent is a Boolean tagged with ColumnType code 5 and DBIsRequired False, unlike the
    ''' Boolean flag columns that get code 1 and DBIsRequired True.
    ''' </summary>
    Public ReadOnly Property IsCurrentColumn() As FENSALIXDataColumn
        Get
            If (Me.columnIsCurrent Is Nothing) OrElse (Me.columnIsCurrent.Table IsNot Me) Then
                Me.columnIsCurrent = MyBase.FindColumn("IsCurrent", True)
            End If
            Return Me.columnIsCurrent
        End Get
    End Property
    
    ''' <summary>
    ''' Direct return without the lazy check; IsHiddenField is a Boolean marked DBIsRequired True.
    ''' </summary>
    Public ReadOnly Property IsHiddenFieldColumn() As FENSALIXDataColumn
        Get
            Return Me.columnIsHiddenField
        End Get
    End Property
    
    ''' <summary>
    ''' IsHiddenScreenContext is a String capped at 1000 characters and sits alongside the Boolean
    ''' IsHiddenField.
    ''' </summary>
    Public ReadOnly Property IsHiddenScreenContextColumn() As FENSALIXDataColumn
        Get
            If (Me.columnIsHiddenScreenContext Is Nothing) OrElse (Me.columnIsHiddenScreenContext.Table IsNot Me) Then
                Me.columnIsHiddenScreenContext = MyBase.FindColumn("IsHiddenScreenContext", True)
            End If
            Return Me.columnIsHiddenScreenContext
        End Get
    End Property
    
    ''' <summary>
    ''' Direct return without the lazy check; IsListOfVals is a Boolean marked DBIsRequired True.
    ''' </summary>
    Public ReadOnly Property IsListOfValsColumn() As FENSALIXDataColumn
        Get
            Return Me.columnIsListOfVals
        End Get
    End Property
    
    ''' <summary>
    ''' Direct return without the lazy check; IsReadOnly is a Boolean marked DBIsRequired True.
    ''' </summary>
    Public ReadOnly Property IsReadOnlyColumn() As FENSALIXDataColumn
        Get
            Return Me.columnIsReadOnly
        End Get
    End Property
    
    ''' <summary>
    ''' IsReadOnlyScreenContext is a String capped at 1000 characters, matching the other two
    ''' screen-context columns.
    ''' </summary>
    Public ReadOnly Property IsReadOnlyScreenContextColumn() As FENSALIXDataColumn
        Get
            If (Me.columnIsReadOnlyScreenContext Is Nothing) OrElse (Me.columnIsReadOnlyScreenContext.Table IsNot Me) Then
                Me.columnIsReadOnlyScreenContext = MyBase.FindColumn("IsReadOnlyScreenContext", True)
            End If
            Return Me.columnIsReadOnlyScreenContext
        End Get
    End Property
    
    ''' <summary>
    ''' Direct return without the lazy check; IsRequiredField is a Boolean marked DBIsRequired True.
    ''' </summary>
    Public ReadOnly Property IsRequiredFieldColumn() As FENSALIXDataColumn
        Get
            Return Me.columnIsRequiredField
        End Get
    End Property
    
    ''' <summary>
    ''' IsRequiredScreenContext is a String capped at 1000 characters; a value of 1001 characters is
    ''' rejected when set.
    ''' </summary>
    Public ReadOnly Property IsRequiredScreenContextColumn() As FENSALIXDataColumn
        Get
            If (Me.columnIsRequiredScreenContext Is Nothing) OrElse (Me.columnIsRequiredScreenContext.Table IsNot Me) Then
                Me.columnIsRequiredScreenContext = MyBase.FindColumn("IsRequiredScreenContext", True)
            End If
            Return Me.columnIsRequiredScreenContext
        End Get
    End Property
    
    ''' <summary>
    ''' LastModifiedDate holds a DateTime and is marked DBIsRequired False, so rows may carry DBNull
    ''' here.
    ''' </summary>
    Public ReadOnly Property LastModifiedDateColumn() As FENSALIXDataColumn
        Get
            If (Me.columnLastModifiedDate Is Nothing) OrElse (Me.columnLastModifiedDate.Table IsNot Me) Then
                Me.columnLastModifiedDate = MyBase.FindColumn("LastModifiedDate", True)
            End If
            Return Me.columnLastModifiedDate
        End Get
    End Property
    
    ''' <summary>
    ''' LookupDataSourceColumnName is a String capped at 128 characters; it and the two lookup Guid
    ''' columns below are all marked DBIsRequired False.
    ''' </summary>
    Public ReadOnly Property LookupDataSourceColumnNameColumn() As FENSALIXDataColumn
        Get
            If (Me.columnLookupDataSourceColumnName Is Nothing) OrElse (Me.columnLookupDataSourceColumnName.Table IsNot Me) Then
                Me.columnLookupDataSourceColumnName = MyBase.FindColumn("LookupDataSourceColumnName", True)
            End If
            Return Me.columnLookupDataSourceColumnName
        End Get
    End Property
    
    ''' <summary>
    ''' LookupDataSourceID holds a Guid and may be DBNull on a row.
    ''' </summary>
    Public ReadOnly Property LookupDataSourceIDColumn() As FENSALIXDataColumn
        Get
            If (Me.columnLookupDataSourceID Is Nothing) OrElse (Me.columnLookupDataSourceID.Table IsNot Me) Then
                Me.columnLookupDataSourceID = MyBase.FindColumn("LookupDataSourceID", True)
            End If
            Return Me.columnLookupDataSourceID
        End Get
    End Property
    
    ''' <summary>
    ''' LookupDataViewID holds a Guid and, like the other lookup columns, may be DBNull.
    ''' </summary>
    Public ReadOnly Property LookupDataViewIDColumn() As FENSALIXDataColumn
        Get
            If (Me.columnLookupDataViewID Is Nothing) OrElse (Me.columnLookupDataViewID.Table IsNot Me) Then
                Me.columnLookupDataViewID = MyBase.FindColumn("LookupDataViewID", True)
            End If
            Return Me.columnLookupDataViewID
        End Get
    End Property
    
    ''' <summary>
    ''' MaxTextLength holds a Short, so it ranges from -32768 to 32767 and a value such as 40000 is
    ''' rejected. Its value is row data and is unrelated to the DataColumn.MaxLength limits that
    ''' InitClass sets on this table's String columns.
    ''' </summary>
    Public ReadOnly Property MaxTextLengthColumn() As FENSALIXDataColumn
        Get
            If (Me.columnMaxTextLength Is Nothing) OrElse (Me.columnMaxTextLength.Table IsNot Me) Then
                Me.columnMaxTextLength = MyBase.FindColumn("MaxTextLength", True)
            End If
            Return Me.columnMaxTextLength
        End Get
    End Property
    
    ''' <summary>
    ''' Direct return without the lazy check; PermissionsRequired is a Boolean marked DBIsRequired
    ''' True.
    ''' </summary>
    Public ReadOnly Property PermissionsRequiredColumn() As FENSALIXDataColumn
        Get
            Return Me.columnPermissionsRequired
        End Get
    End Property
    
    ''' <summary>
    ''' Direct return without the lazy check; SupportsSpellChecking is a Boolean marked DBIsRequired
    ''' True.
    ''' </summary>
    Public ReadOnly Property SupportsSpellCheckingColumn() As FENSALIXDataColumn
        Get
            Return Me.columnSupportsSpellChecking
        End Get
    End Property
    
    ''' <summary>
    ''' TextCaseID holds a Byte, from 0 through 255.
    ''' </summary>
    Public ReadOnly Property TextCaseIDColumn() As FENSALIXDataColumn
        Get
            If (Me.columnTextCaseID Is Nothing) OrElse (Me.columnTextCaseID.Table IsNot Me) Then
                Me.columnTextCaseID = MyBase.FindColumn("TextCaseID", True)
            End If
            Return Me.columnTextCaseID
        End Get
    End Property
    
    ''' <summary>
    ''' TextFieldFormat is a String capped at 128 characters.
    ''' </summary>
    Public ReadOnly Property TextFieldFormatColumn() As FENSALIXDataColumn
        Get
            If (Me.columnTextFieldFormat Is Nothing) OrElse (Me.columnTextFieldFormat.Table IsNot Me) Then
                Me.columnTextFieldFormat = MyBase.FindColumn("TextFieldFormat", True)
            End If
            Return Me.columnTextFieldFormat
        End Get
    End Property
    
    ''' <summary>
    ''' UICodeDataType is a String capped at 50 characters like CodeDataType, but it is tagged with
    ''' ColumnType code 1 where CodeDataType gets 5.
    ''' </summary>
    Public ReadOnly Property UICodeDataTypeColumn() As FENSALIXDataColumn
        Get
            If (Me.columnUICodeDataType Is Nothing) OrElse (Me.columnUICodeDataType.Table IsNot Me) Then
                Me.columnUICodeDataType = MyBase.FindColumn("UICodeDataType", True)
            End If
            Return Me.columnUICodeDataType
        End Get
    End Property
    
    ''' <summary>
    ''' Direct return without the lazy check; UseDefaultRegExValidation is a Boolean marked
    ''' DBIsRequired True.
    ''' </summary>
    Public ReadOnly Property UseDefaultRegExValidationColumn() As FENSALIXDataColumn
        Get
            Return Me.columnUseDefaultRegExValidation
        End Get
    End Property
    
    ''' <summary>
    ''' ValidationRegex is a String capped at 8000 characters, the largest limit in this table.
    ''' </summary>
    Public ReadOnly Property ValidationRegexColumn() As FENSALIXDataColumn
        Get
            If (Me.columnValidationRegex Is Nothing) OrElse (Me.columnValidationRegex.Table IsNot Me) Then
                Me.columnValidationRegex = MyBase.FindColumn("ValidationRegex", True)
            End If
            Return Me.columnValidationRegex
        End Get
    End Property
    
    ''' <summary>
    ''' ValidationRegexEnforcementLevel is stored as a String capped at 50 characters, not as a
    ''' number.
    ''' </summary>
    Public ReadOnly Property ValidationRegexEnforcementLevelColumn() As FENSALIXDataColumn
        Get
            If (Me.columnValidationRegexEnforcementLevel Is Nothing) OrElse (Me.columnValidationRegexEnforcementLevel.Table IsNot Me) Then
                Me.columnValidationRegexEnforcementLevel = MyBase.FindColumn("ValidationRegexEnforcementLevel", True)
            End If
            Return Me.columnValidationRegexEnforcementLevel
        End Get
    End Property
    
    ''' <summary>
    ''' ValidationRegexMessage is a String capped at 255 characters.
    ''' </summary>
    Public ReadOnly Property ValidationRegexMessageColumn() As FENSALIXDataColumn
        Get
            If (Me.columnValidationRegexMessage Is Nothing) OrElse (Me.columnValidationRegexMessage.Table IsNot Me) Then
                Me.columnValidationRegexMessage = MyBase.FindColumn("ValidationRegexMessage", True)
            End If
            Return Me.columnValidationRegexMessage
        End Get
    End Property
    
    ''' <summary>
    ''' ValidationRegexRuleType is a String capped at 50 characters, the last of the four validation
    ''' columns.
    ''' </summary>
    Public ReadOnly Property ValidationRegexRuleTypeColumn() As FENSALIXDataColumn
        Get
            If (Me.columnValidationRegexRuleType Is Nothing) OrElse (Me.columnValidationRegexRuleType.Table IsNot Me) Then
                Me.columnValidationRegexRuleType = MyBase.FindColumn("ValidationRegexRuleType", True)
            End If
            Return Me.columnValidationRegexRuleType
        End Get
    End Property
    
    ''' <summary>
    ''' Re-binds every column field by name from the Columns collection and re-applies each column's
    ''' Guid, ColumnType code and DBIsRequired flag. A single column, AlternativeCaption, serves as
    ''' the test for all of them: while that field still belongs to this table, nothing is touched.
    ''' </summary>
    Public Overrides Sub InitVars()
        ' When InitClass calls this, AlternativeCaption has just been added to this table, so the
        ' condition is False and the whole block is skipped at construction.
        If (Me.columnAlternativeCaption.Table IsNot Me)  Then
            ' The string indexer of the Columns collection returns Nothing for a name it does not
            ' hold; CType then yields Nothing, and the following check skips that column's
            ' settings.
            Me.columnAlternativeCaption = CType(MyBase.Columns("AlternativeCaption"), FENSALIXDataColumn)
            If (Not (Me.columnAlternativeCaption) Is Nothing)  Then
                ' Only DataSourceColumnID, ColumnType and DBIsRequired are re-applied here;
                ' MaxLength and AllowDBNull are not set again.
                Me.columnAlternativeCaption.DataSourceColumnID = New Guid("ea45d8ec-43b6-4568-8103-3641d406640d")
                Me.columnAlternativeCaption.ColumnType = New ColumnType?(CType(1,ColumnType))
                Me.columnAlternativeCaption.DBIsRequired = New Boolean?(CType(false,Boolean))
            End If
            ' The same pattern follows for each remaining column, in InitClass order. The Guid,
            ' code and flag in each block must match InitClass, or a re-bound column would carry
            ' different metadata from a freshly built one.
            Me.columnCaption = CType(MyBase.Columns("Caption"), FENSALIXDataColumn)
            If (Not (Me.columnCaption) Is Nothing)  Then
                Me.columnCaption.DataSourceColumnID = New Guid("25c77afa-b039-49f8-b5c8-fabbcfd33a09")
                Me.columnCaption.ColumnType = New ColumnType?(CType(1,ColumnType))
                Me.columnCaption.DBIsRequired = New Boolean?(CType(false,Boolean))
            End If
            Me.columnCodeDataType = CType(MyBase.Columns("CodeDataType"), FENSALIXDataColumn)
            If (Not (Me.columnCodeDataType) Is Nothing)  Then
                Me.columnCodeDataType.DataSourceColumnID = New Guid("54726754-c3cb-4a88-8e1f-bf3b582fd4d0")
                ' CodeDataType keeps ColumnType code 5 here, as in InitClass.
                Me.columnCodeDataType.ColumnType = New ColumnType?(CType(5,ColumnType))
                Me.columnCodeDataType.DBIsRequired = New Boolean?(CType(false,Boolean))
            End If
            Me.columnColumnType = CType(MyBase.Columns("ColumnType"), FENSALIXDataColumn)
            If (Not (Me.columnColumnType) Is Nothing)  Then
                Me.columnColumnType.DataSourceColumnID = New Guid("33238b30-4a82-4cb9-abeb-6240cf6e1089")
                Me.columnColumnType.ColumnType = New ColumnType?(CType(5,ColumnType))
                Me.columnColumnType.DBIsRequired = New Boolean?(CType(false,Boolean))
            End If
            Me.columnDataSourceCaption = CType(MyBase.Columns("DataSourceCaption"), FENSALIXDataColumn)
            If (Not (Me.columnDataSourceCaption) Is Nothing)  Then
                Me.columnDataSourceCaption.DataSourceColumnID = New Guid("854e3fff-4a39-42c6-8e9f-3218f332144f")
                ' DataSourceCaption keeps its code 2 here, the only column with that value.
                Me.columnDataSourceCaption.ColumnType = New ColumnType?(CType(2,ColumnType))
                Me.columnDataSourceCaption.DBIsRequired = New Boolean?(CType(false,Boolean))
            End If
            Me.columnDataSourceColumnName = CType(MyBase.Columns("DataSourceColumnName"), FENSALIXDataColumn)
            If (Not (Me.columnDataSourceColumnName) Is Nothing)  Then
                Me.columnDataSourceColumnName.DataSourceColumnID = New Guid("84853c3b-f117-4e6b-a680-d190772e1aa0")
                Me.columnDataSourceColumnName.ColumnType = New ColumnType?(CType(1,ColumnType))
                Me.columnDataSourceColumnName.DBIsRequired = New Boolean?(CType(false,Boolean))
            End If
            Me.columnDataSourceColumnNameCaption = CType(MyBase.Columns("DataSourceColumnNameCaption"), FENSALIXDataColumn)
            If (Not (Me.columnDataSourceColumnNameCaption) Is Nothing)  Then
                Me.columnDataSourceColumnNameCaption.DataSourceColumnID = New Guid("af3e3236-03ab-4533-a5e6-fed9815522a7")
                Me.columnDataSourceColumnNameCaption.ColumnType = New ColumnType?(CType(5,ColumnType))
                Me.columnDataSourceColumnNameCaption.DBIsRequired = New Boolean?(CType(false,Boolean))
            End If
            ' The key column is re-bound like the others, but the primary-key constraint built in
            ' InitClass still refers to the column object it was given.
            Me.columnDataSourceColumnOptionsID = CType(MyBase.Columns("DataSourceColumnOptionsID"), FENSALIXDataColumn)
            If (Not (Me.columnDataSourceColumnOptionsID) Is Nothing)  Then
                Me.columnDataSourceColumnOptionsID.DataSourceColumnID = New Guid("a613a41c-e857-4849-8275-40061ff3c09c")
                Me.columnDataSourceColumnOptionsID.ColumnType = New ColumnType?(CType(1,ColumnType))
                ' DBIsRequired True, matching InitClass for the key column.
                Me.columnDataSourceColumnOptionsID.DBIsRequired = New Boolean?(CType(true,Boolean))
            End If
            Me.columnDataSourceID = CType(MyBase.Columns("DataSourceID"), FENSALIXDataColumn)
            If (Not (Me.columnDataSourceID) Is Nothing)  Then
                Me.columnDataSourceID.DataSourceColumnID = New Guid("8475856f-ba4b-45e2-a1ac-9f190f1082bf")
                Me.columnDataSourceID.ColumnType = New ColumnType?(CType(1,ColumnType))
                Me.columnDataSourceID.DBIsRequired = New Boolean?(CType(true,Boolean))
            End If
            Me.columnDateTimeOptions = CType(MyBase.Columns("DateTimeOptions"), FENSALIXDataColumn)
            If (Not (Me.columnDateTimeOptions) Is Nothing)  Then
                Me.columnDateTimeOptions.DataSourceColumnID = New Guid("d421ce6d-64a7-4a47-871b-5559300b5aed")
                Me.columnDateTimeOptions.ColumnType = New ColumnType?(CType(1,ColumnType))
                Me.columnDateTimeOptions.DBIsRequired = New Boolean?(CType(false,Boolean))
            End If
            Me.columnDefaultValue = CType(MyBase.Columns("DefaultValue"), FENSALIXDataColumn)
            If (Not (Me.columnDefaultValue) Is Nothing)  Then
                Me.columnDefaultValue.DataSourceColumnID = New Guid("269651fb-1700-4b9f-a9e6-256f326a1af5")
                Me.columnDefaultValue.ColumnType = New ColumnType?(CType(1,ColumnType))
                Me.columnDefaultValue.DBIsRequired = New Boolean?(CType(false,Boolean))
            End If
            Me.columnDescriptiveText = CType(MyBase.Columns("DescriptiveText"), FENSALIXDataColumn)
            If (Not (Me.columnDescriptiveText) Is Nothing)  Then
                Me.columnDescriptiveText.DataSourceColumnID = New Guid("f40ddd7f-94a4-4d6f-97d6-439f17adc538")
                Me.columnDescriptiveText.ColumnType = New ColumnType?(CType(1,ColumnType))
                Me.columnDescriptiveText.DBIsRequired = New Boolean?(CType(false,Boolean))
            End If
            Me.columnFieldWidth = CType(MyBase.Columns("FieldWidth"), FENSALIXDataColumn)
            If (Not (Me.columnFieldWidth) Is Nothing)  Then
                Me.columnFieldWidth.DataSourceColumnID = New Guid("73350541-024e-42c8-8d54-db078f926c60")
                Me.columnFieldWidth.ColumnType = New ColumnType?(CType(1,ColumnType))
                Me.columnFieldWidth.DBIsRequired = New Boolean?(CType(false,Boolean))
            End If
            Me.columnIsCurrent = CType(MyBase.Columns("IsCurrent"), FENSALIXDataColumn)
            If (Not (Me.columnIsCurrent) Is Nothing)  Then
                Me.columnIsCurrent.DataSourceColumnID = New Guid("36248401-3a56-4cdc-96db-a3533edada65")
                ' IsCurrent keeps code 5 and DBIsRequired False, as in InitClass.
                Me.columnIsCurrent.ColumnType = New ColumnType?(CType(5,ColumnType))
                Me.columnIsCurrent.DBIsRequired = New Boolean?(CType(false,Boolean))
            End If
            Me.columnIsHiddenField = CType(MyBase.Columns("IsHiddenField"), FENSALIXDataColumn)
            If (Not (Me.columnIsHiddenField) Is Nothing)  Then
                Me.columnIsHiddenField.DataSourceColumnID = New Guid("ad706c98-c1ad-4d3c-b3c6-404e8a94628e")
                Me.columnIsHiddenField.ColumnType = New ColumnType?(CType(1,ColumnType))
                Me.columnIsHiddenField.DBIsRequired = New Boolean?(CType(true,Boolean))
            End If
            Me.columnIsHiddenScreenContext = CType(MyBase.Columns("IsHiddenScreenContext"), FENSALIXDataColumn)
            If (Not (Me.columnIsHiddenScreenContext) Is Nothing)  Then
                Me.columnIsHiddenScreenContext.DataSourceColumnID = New Guid("fec629db-8f8b-483d-8420-4f99f18eb580")
                Me.columnIsHiddenScreenContext.ColumnType = New ColumnType?(CType(1,ColumnType))
                Me.columnIsHiddenScreenContext.DBIsRequired = New Boolean?(CType(false,Boolean))
            End If
            Me.columnIsListOfVals = CType(MyBase.Columns("IsListOfVals"), FENSALIXDataColumn)
            If (Not (Me.columnIsListOfVals) Is Nothing)  Then
                Me.columnIsListOfVals.DataSourceColumnID = New Guid("c3663333-9083-4e3f-a49b-eba8631ca5c7")
                Me.columnIsListOfVals.ColumnType = New ColumnType?(CType(1,ColumnType))
                Me.columnIsListOfVals.DBIsRequired = New Boolean?(CType(true,Boolean))
            End If
            Me.columnIsReadOnly = CType(MyBase.Columns("IsReadOnly"), FENSALIXDataColumn)
            If (Not (Me.columnIsReadOnly) Is Nothing)  Then
                Me.columnIsReadOnly.DataSourceColumnID = New Guid("81b934ba-5a49-4d92-b5a5-683734ec7af8")
                Me.columnIsReadOnly.ColumnType = New ColumnType?(CType(1,ColumnType))
                Me.columnIsReadOnly.DBIsRequired = New Boolean?(CType(true,Boolean))
            End If
            Me.columnIsReadOnlyScreenContext = CType(MyBase.Columns("IsReadOnlyScreenContext"), FENSALIXDataColumn)
            If (Not (Me.columnIsReadOnlyScreenContext) Is Nothing)  Then
                Me.columnIsReadOnlyScreenContext.DataSourceColumnID = New Guid("d79dde48-5f2b-4c61-9a28-3e4e404497cf")
                Me.columnIsReadOnlyScreenContext.ColumnType = New ColumnType?(CType(1,ColumnType))
                Me.columnIsReadOnlyScreenContext.DBIsRequired = New Boolean?(CType(false,Boolean))
            End If
            Me.columnIsRequiredField = CType(MyBase.Columns("IsRequiredField"), FENSALIXDataColumn)
            If (Not (Me.columnIsRequiredField) Is Nothing)  Then
                Me.columnIsRequiredField.DataSourceColumnID = New Guid("47eaef3b-8ace-47c6-828d-077b8a405243")
                Me.columnIsRequiredField.ColumnType = New ColumnType?(CType(1,ColumnType))
                Me.columnIsRequiredField.DBIsRequired = New Boolean?(CType(true,Boolean))
            End If
            Me.columnIsRequiredScreenContext = CType(MyBase.Columns("IsRequiredScreenContext"), FENSALIXDataColumn)
            If (Not (Me.columnIsRequiredScreenContext) Is Nothing)  Then
                Me.columnIsRequiredScreenContext.DataSourceColumnID = New Guid("51753a97-2c21-4104-b725-6cd869d30b87")
                Me.columnIsRequiredScreenContext.ColumnType = New ColumnType?(CType(1,ColumnType))
                Me.columnIsRequiredScreenContext.DBIsRequired = New Boolean?(CType(false,Boolean))
            End If
            Me.columnLastModifiedDate = CType(MyBase.Columns("LastModifiedDate"), FENSALIXDataColumn)
            If (Not (Me.columnLastModifiedDate) Is Nothing)  Then
                Me.columnLastModifiedDate.DataSourceColumnID = New Guid("8e82b67f-2443-4660-820b-fef0d8560159")
                Me.columnLastModifiedDate.ColumnType = New ColumnType?(CType(1,ColumnType))
                Me.columnLastModifiedDate.DBIsRequired = New Boolean?(CType(false,Boolean))
            End If
            Me.columnLookupDataSourceColumnName = CType(MyBase.Columns("LookupDataSourceColumnName"), FENSALIXDataColumn)
            If (Not (Me.columnLookupDataSourceColumnName) Is Nothing)  Then
                Me.columnLookupDataSourceColumnName.DataSourceColumnID = New Guid("76f70e6f-f85f-4e9f-a4d0-4aac18c8fcba")
                Me.columnLookupDataSourceColumnName.ColumnType = New ColumnType?(CType(1,ColumnType))
                Me.columnLookupDataSourceColumnName.DBIsRequired = New Boolean?(CType(false,Boolean))
            End If
            Me.columnLookupDataSourceID = CType(MyBase.Columns("LookupDataSourceID"), FENSALIXDataColumn)
            If (Not (Me.columnLookupDataSourceID) Is Nothing)  Then
                Me.columnLookupDataSourceID.DataSourceColumnID = New Guid("4c3c22b2-eb71-40cb-be75-c20165a3c497")
                Me.columnLookupDataSourceID.ColumnType = New ColumnType?(CType(1,ColumnType))
                Me.columnLookupDataSourceID.DBIsRequired = New Boolean?(CType(false,Boolean))
            End If
            Me.columnLookupDataViewID = CType(MyBase.Columns("LookupDataViewID"), FENSALIXDataColumn)
            If (Not (Me.columnLookupDataViewID) Is Nothing)  Then
                Me.columnLookupDataViewID.DataSourceColumnID = New Guid("8aa19ad5-1e15-4456-9ceb-7e488ada6c77")
                Me.columnLookupDataViewID.ColumnType = New ColumnType?(CType(1,ColumnType))
                Me.columnLookupDataViewID.DBIsRequired = New Boolean?(CType(false,Boolean))
            End If
            Me.columnMaxTextLength = CType(MyBase.Columns("MaxTextLength"), FENSALIXDataColumn)
            If (Not (Me.columnMaxTextLength) Is Nothing)  Then
                Me.columnMaxTextLength.DataSourceColumnID = New Guid("087b334b-d441-4ddc-8c72-14db8093d895")
                Me.columnMaxTextLength.ColumnType = New ColumnType?(CType(1,ColumnType))
                Me.columnMaxTextLength.DBIsRequired = New Boolean?(CType(false,Boolean))
            End If
            Me.columnPermissionsRequired = CType(MyBase.Columns("PermissionsRequired"), FENSALIXDataColumn)
            If (Not (Me.columnPermissionsRequired) Is Nothing)  Then
                Me.columnPermissionsRequired.DataSourceColumnID = New Guid("d9df104c-cd1d-4df8-9a4a-100deeb491de")
                Me.columnPermissionsRequired.ColumnType = New ColumnType?(CType(1,ColumnType))
                Me.columnPermissionsRequired.DBIsRequired = New Boolean?(CType(true,Boolean))
            End If
            Me.columnSupportsSpellChecking = CType(MyBase.Columns("SupportsSpellChecking"), FENSALIXDataColumn)
            If (Not (Me.columnSupportsSpellChecking) Is Nothing)  Then
                Me.columnSupportsSpellChecking.DataSourceColumnID = New Guid("a9d2c735-bdf8-4df1-80cd-a7fe7c1188c2")
                Me.columnSupportsSpellChecking.ColumnType = New ColumnType?(CType(1,ColumnType))
                Me.columnSupportsSpellChecking.DBIsRequired = New Boolean?(CType(true,Boolean))
            End If
            Me.columnTextCaseID = CType(MyBase.Columns("TextCaseID"), FENSALIXDataColumn)
            If (Not (Me.columnTextCaseID) Is Nothing)  Then
                Me.columnTextCaseID.DataSourceColumnID = New Guid("dc6f66ba-cb78-4b34-8ebf-969899e9bf4f")
                Me.columnTextCaseID.ColumnType = New ColumnType?(CType(1,ColumnType))
                Me.columnTextCaseID.DBIsRequired = New Boolean?(CType(false,Boolean))
            End If
            Me.columnTextFieldFormat = CType(MyBase.Columns("TextFieldFormat"), FENSALIXDataColumn)
            If (Not (Me.columnTextFieldFormat) Is Nothing)  Then
                Me.columnTextFieldFormat.DataSourceColumnID = New Guid("1adebe80-89bb-475f-9d79-a7df6a8bd7e1")
                Me.columnTextFieldFormat.ColumnType = New ColumnType?(CType(1,ColumnType))
                Me.columnTextFieldFormat.DBIsRequired = New Boolean?(CType(false,Boolean))
            End If
            Me.columnUICodeDataType = CType(MyBase.Columns("UICodeDataType"), FENSALIXDataColumn)
            If (Not (Me.columnUICodeDataType) Is Nothing)  Then
                Me.columnUICodeDataType.DataSourceColumnID = New Guid("15c69452-6e8c-4595-b85d-5faa03b251de")
                Me.columnUICodeDataType.ColumnType = New ColumnType?(CType(1,ColumnType))
                Me.columnUICodeDataType.DBIsRequired = New Boolean?(CType(false,Boolean))
            End If
            Me.columnUseDefaultRegExValidation = CType(MyBase.Columns("UseDefaultRegExValidation"), FENSALIXDataColumn)
            If (Not (Me.columnUseDefaultRegExValidation) Is Nothing)  Then
                Me.columnUseDefaultRegExValidation.DataSourceColumnID = New Guid("6dcaa752-44a7-4a01-aa88-7542781f6b77")
                Me.columnUseDefaultRegExValidation.ColumnType = New ColumnType?(CType(1,ColumnType))
                Me.columnUseDefaultRegExValidation.DBIsRequired = New Boolean?(CType(true,Boolean))
            End If
            Me.columnValidationRegex = CType(MyBase.Columns("ValidationRegex"), FENSALIXDataColumn)
            If (Not (Me.columnValidationRegex) Is Nothing)  Then
                Me.columnValidationRegex.DataSourceColumnID = New Guid("035f5463-7f24-454a-94e8-b15c7f2bcbd9")
                Me.columnValidationRegex.ColumnType = New ColumnType?(CType(1,ColumnType))
                Me.columnValidationRegex.DBIsRequired = New Boolean?(CType(false,Boolean))
            End If
            Me.columnValidationRegexEnforcementLevel = CType(MyBase.Columns("ValidationRegexEnforcementLevel"), FENSALIXDataColumn)
            If (Not (Me.columnValidationRegexEnforcementLevel) Is Nothing)  Then
                Me.columnValidationRegexEnforcementLevel.DataSourceColumnID = New Guid("33d063d9-1873-4214-87c3-661996bf81ac")
                Me.columnValidationRegexEnforcementLevel.ColumnType = New ColumnType?(CType(1,ColumnType))
                Me.columnValidationRegexEnforcementLevel.DBIsRequired = New Boolean?(CType(false,Boolean))
            End If
            Me.columnValidationRegexMessage = CType(MyBase.Columns("ValidationRegexMessage"), FENSALIXDataColumn)
            If (Not (Me.columnValidationRegexMessage) Is Nothing)  Then
                Me.columnValidationRegexMessage.DataSourceColumnID = New Guid("b2ba9884-cec2-4992-927c-69e34352ed50")
                Me.columnValidationRegexMessage.ColumnType = New ColumnType?(CType(1,ColumnType))
                Me.columnValidationRegexMessage.DBIsRequired = New Boolean?(CType(false,Boolean))
            End If
            Me.columnValidationRegexRuleType = CType(MyBase.Columns("ValidationRegexRuleType"), FENSALIXDataColumn)
            If (Not (Me.columnValidationRegexRuleType) Is Nothing)  Then
                Me.columnValidationRegexRuleType.DataSourceColumnID = New Guid("6234f28c-5ba4-46b3-8997-cfbe1aee5a37")
                Me.columnValidationRegexRuleType.ColumnType = New ColumnType?(CType(1,ColumnType))
                Me.columnValidationRegexRuleType.DBIsRequired = New Boolean?(CType(false,Boolean))
            End If
        End If
    End Sub
    
    ''' <summary>
    ''' Builds the schema once, from the constructor. For each column it creates a
    ''' FENSALIXDataColumn with its name, .NET type, mapping and fixed Guid, adds it to Columns, and
    ''' then sets ColumnType, DBIsRequired and, for String columns, MaxLength. The key constraint
    ''' and InitVars come last, because both need every column to exist first.
    ''' </summary>
    Private Sub InitClass()
        ' A base-class flag set before any column exists; how it is used lies in the base class.
        Me.CanRemoveColumnsNotNeeded = true
        ' MappingType.Element makes DataSet XML write this column as a child element. The Guid
        ' passed here is the same one InitVars re-applies for this column.
        Me.columnAlternativeCaption = New FENSALIXDataColumn("AlternativeCaption", GetType(String), Nothing, MappingType.Element, New Guid("ea45d8ec-43b6-4568-8103-3641d406640d"))
        MyBase.Columns.Add(Me.columnAlternativeCaption)
        Me.columnAlternativeCaption.ColumnType = New ColumnType?(CType(1,ColumnType))
        Me.columnAlternativeCaption.DBIsRequired = New Boolean?(CType(false,Boolean))
        ' MaxLength is set only on String columns; the Byte, Guid, Boolean, Integer, Short and
        ' DateTime columns keep the default.
        Me.columnAlternativeCaption.MaxLength = 128
        Me.columnCaption = New FENSALIXDataColumn("Caption", GetType(String), Nothing, MappingType.Element, New Guid("25c77afa-b039-49f8-b5c8-fabbcfd33a09"))
        MyBase.Columns.Add(Me.columnCaption)
        Me.columnCaption.ColumnType = New ColumnType?(CType(1,ColumnType))
        Me.columnCaption.DBIsRequired = New Boolean?(CType(false,Boolean))
        Me.columnCaption.MaxLength = 128
        Me.columnCodeDataType = New FENSALIXDataColumn("CodeDataType", GetType(String), Nothing, MappingType.Element, New Guid("54726754-c3cb-4a88-8e1f-bf3b582fd4d0"))
        MyBase.Columns.Add(Me.columnCodeDataType)
        Me.columnCodeDataType.ColumnType = New ColumnType?(CType(5,ColumnType))
        Me.columnCodeDataType.DBIsRequired = New Boolean?(CType(false,Boolean))
        ' CodeDataType, UICodeDataType and the enforcement-level and rule-type columns share this
        ' limit of 50 characters.
        Me.columnCodeDataType.MaxLength = 50
        ' A Byte column, so InitClass sets no MaxLength for it.
        Me.columnColumnType = New FENSALIXDataColumn("ColumnType", GetType(Byte), Nothing, MappingType.Element, New Guid("33238b30-4a82-4cb9-abeb-6240cf6e1089"))
        MyBase.Columns.Add(Me.columnColumnType)
        Me.columnColumnType.ColumnType = New ColumnType?(CType(5,ColumnType))
        Me.columnColumnType.DBIsRequired = New Boolean?(CType(false,Boolean))
        Me.columnDataSourceCaption = New FENSALIXDataColumn("DataSourceCaption", GetType(String), Nothing, MappingType.Element, New Guid("854e3fff-4a39-42c6-8e9f-3218f332144f"))
        MyBase.Columns.Add(Me.columnDataSourceCaption)
        Me.columnDataSourceCaption.ColumnType = New ColumnType?(CType(2,ColumnType))
        Me.columnDataSourceCaption.DBIsRequired = New Boolean?(CType(false,Boolean))
        Me.columnDataSourceCaption.MaxLength = 128
        Me.columnDataSourceColumnName = New FENSALIXDataColumn("DataSourceColumnName", GetType(String), Nothing, MappingType.Element, New Guid("84853c3b-f117-4e6b-a680-d190772e1aa0"))
        MyBase.Columns.Add(Me.columnDataSourceColumnName)
        Me.columnDataSourceColumnName.ColumnType = New ColumnType?(CType(1,ColumnType))
        Me.columnDataSourceColumnName.DBIsRequired = New Boolean?(CType(false,Boolean))
        Me.columnDataSourceColumnName.MaxLength = 128
        Me.columnDataSourceColumnNameCaption = New FENSALIXDataColumn("DataSourceColumnNameCaption", GetType(String), Nothing, MappingType.Element, New Guid("af3e3236-03ab-4533-a5e6-fed9815522a7"))
        MyBase.Columns.Add(Me.columnDataSourceColumnNameCaption)
        Me.columnDataSourceColumnNameCaption.ColumnType = New ColumnType?(CType(5,ColumnType))
        Me.columnDataSourceColumnNameCaption.DBIsRequired = New Boolean?(CType(false,Boolean))
        Me.columnDataSourceColumnNameCaption.MaxLength = 128
        Me.columnDataSourceColumnOptionsID = New FENSALIXDataColumn("DataSourceColumnOptionsID", GetType(Guid), Nothing, MappingType.Element, New Guid("a613a41c-e857-4849-8275-40061ff3c09c"))
        MyBase.Columns.Add(Me.columnDataSourceColumnOptionsID)
        Me.columnDataSourceColumnOptionsID.ColumnType = New ColumnType?(CType(1,ColumnType))
        Me.columnDataSourceColumnOptionsID.DBIsRequired = New Boolean?(CType(true,Boolean))
        ' The only column given AllowDBNull False here, so a row whose key is DBNull is rejected.
        ' The primary-key constraint added at the end would impose the same rule on this column.
        Me.columnDataSourceColumnOptionsID.AllowDBNull = false
        Me.columnDataSourceID = New FENSALIXDataColumn("DataSourceID", GetType(Guid), Nothing, MappingType.Element, New Guid("8475856f-ba4b-45e2-a1ac-9f190f1082bf"))
        MyBase.Columns.Add(Me.columnDataSourceID)
        Me.columnDataSourceID.ColumnType = New ColumnType?(CType(1,ColumnType))
        Me.columnDataSourceID.DBIsRequired = New Boolean?(CType(true,Boolean))
        Me.columnDateTimeOptions = New FENSALIXDataColumn("DateTimeOptions", GetType(Byte), Nothing, MappingType.Element, New Guid("d421ce6d-64a7-4a47-871b-5559300b5aed"))
        MyBase.Columns.Add(Me.columnDateTimeOptions)
        Me.columnDateTimeOptions.ColumnType = New ColumnType?(CType(1,ColumnType))
        Me.columnDateTimeOptions.DBIsRequired = New Boolean?(CType(false,Boolean))
        Me.columnDefaultValue = New FENSALIXDataColumn("DefaultValue", GetType(String), Nothing, MappingType.Element, New Guid("269651fb-1700-4b9f-a9e6-256f326a1af5"))
        MyBase.Columns.Add(Me.columnDefaultValue)
        Me.columnDefaultValue.ColumnType = New ColumnType?(CType(1,ColumnType))
        Me.columnDefaultValue.DBIsRequired = New Boolean?(CType(false,Boolean))
        ' DefaultValue is capped at 100 characters, which sets it apart from the 128-character
        ' caption and name columns.
        Me.columnDefaultValue.MaxLength = 100
        Me.columnDescriptiveText = New FENSALIXDataColumn("DescriptiveText", GetType(String), Nothing, MappingType.Element, New Guid("f40ddd7f-94a4-4d6f-97d6-439f17adc538"))
        MyBase.Columns.Add(Me.columnDescriptiveText)
        Me.columnDescriptiveText.ColumnType = New ColumnType?(CType(1,ColumnType))
        ' No MaxLength is set for DescriptiveText, so its length is not limited by the table.
        Me.columnDescriptiveText.DBIsRequired = New Boolean?(CType(false,Boolean))
        Me.columnFieldWidth = New FENSALIXDataColumn("FieldWidth", GetType(Integer), Nothing, MappingType.Element, New Guid("73350541-024e-42c8-8d54-db078f926c60"))
        MyBase.Columns.Add(Me.columnFieldWidth)
        Me.columnFieldWidth.ColumnType = New ColumnType?(CType(1,ColumnType))
        Me.columnFieldWidth.DBIsRequired = New Boolean?(CType(false,Boolean))
        Me.columnIsCurrent = New FENSALIXDataColumn("IsCurrent", GetType(Boolean), Nothing, MappingType.Element, New Guid("36248401-3a56-4cdc-96db-a3533edada65"))
        MyBase.Columns.Add(Me.columnIsCurrent)
        Me.columnIsCurrent.ColumnType = New ColumnType?(CType(5,ColumnType))
        Me.columnIsCurrent.DBIsRequired = New Boolean?(CType(false,Boolean))
        Me.columnIsHiddenField = New FENSALIXDataColumn("IsHiddenField", GetType(Boolean), Nothing, MappingType.Element, New Guid("ad706c98-c1ad-4d3c-b3c6-404e8a94628e"))
        MyBase.Columns.Add(Me.columnIsHiddenField)
        Me.columnIsHiddenField.ColumnType = New ColumnType?(CType(1,ColumnType))
        Me.columnIsHiddenField.DBIsRequired = New Boolean?(CType(true,Boolean))
        Me.columnIsHiddenScreenContext = New FENSALIXDataColumn("IsHiddenScreenContext", GetType(String), Nothing, MappingType.Element, New Guid("fec629db-8f8b-483d-8420-4f99f18eb580"))
        MyBase.Columns.Add(Me.columnIsHiddenScreenContext)
        Me.columnIsHiddenScreenContext.ColumnType = New ColumnType?(CType(1,ColumnType))
        Me.columnIsHiddenScreenContext.DBIsRequired = New Boolean?(CType(false,Boolean))
        ' The three screen-context String columns all get 1000 characters.
        Me.columnIsHiddenScreenContext.MaxLength = 1000
        Me.columnIsListOfVals = New FENSALIXDataColumn("IsListOfVals", GetType(Boolean), Nothing, MappingType.Element, New Guid("c3663333-9083-4e3f-a49b-eba8631ca5c7"))
        MyBase.Columns.Add(Me.columnIsListOfVals)
        Me.columnIsListOfVals.ColumnType = New ColumnType?(CType(1,ColumnType))
        Me.columnIsListOfVals.DBIsRequired = New Boolean?(CType(true,Boolean))
        Me.columnIsReadOnly = New FENSALIXDataColumn("IsReadOnly", GetType(Boolean), Nothing, MappingType.Element, New Guid("81b934ba-5a49-4d92-b5a5-683734ec7af8"))
        MyBase.Columns.Add(Me.columnIsReadOnly)
        Me.columnIsReadOnly.ColumnType = New ColumnType?(CType(1,ColumnType))
        Me.columnIsReadOnly.DBIsRequired = New Boolean?(CType(true,Boolean))
        Me.columnIsReadOnlyScreenContext = New FENSALIXDataColumn("IsReadOnlyScreenContext", GetType(String), Nothing, MappingType.Element, New Guid("d79dde48-5f2b-4c61-9a28-3e4e404497cf"))
        MyBase.Columns.Add(Me.columnIsReadOnlyScreenContext)
        Me.columnIsReadOnlyScreenContext.ColumnType = New ColumnType?(CType(1,ColumnType))
        Me.columnIsReadOnlyScreenContext.DBIsRequired = New Boolean?(CType(false,Boolean))
        Me.columnIsReadOnlyScreenContext.MaxLength = 1000
        Me.columnIsRequiredField = New FENSALIXDataColumn("IsRequiredField", GetType(Boolean), Nothing, MappingType.Element, New Guid("47eaef3b-8ace-47c6-828d-077b8a405243"))
        MyBase.Columns.Add(Me.columnIsRequiredField)
        Me.columnIsRequiredField.ColumnType = New ColumnType?(CType(1,ColumnType))
        Me.columnIsRequiredField.DBIsRequired = New Boolean?(CType(true,Boolean))
        Me.columnIsRequiredScreenContext = New FENSALIXDataColumn("IsRequiredScreenContext", GetType(String), Nothing, MappingType.Element, New Guid("51753a97-2c21-4104-b725-6cd869d30b87"))
        MyBase.Columns.Add(Me.columnIsRequiredScreenContext)
        Me.columnIsRequiredScreenContext.ColumnType = New ColumnType?(CType(1,ColumnType))
        Me.columnIsRequiredScreenContext.DBIsRequired = New Boolean?(CType(false,Boolean))
        Me.columnIsRequiredScreenContext.MaxLength = 1000
        ' LastModifiedDate is a DateTime column; no value is filled in here for new rows.
        Me.columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(DateTime), Nothing, MappingType.Element, New Guid("8e82b67f-2443-4660-820b-fef0d8560159"))
        MyBase.Columns.Add(Me.columnLastModifiedDate)
        Me.columnLastModifiedDate.ColumnType = New ColumnType?(CType(1,ColumnType))
        Me.columnLastModifiedDate.DBIsRequired = New Boolean?(CType(false,Boolean))
        Me.columnLookupDataSourceColumnName = New FENSALIXDataColumn("LookupDataSourceColumnName", GetType(String), Nothing, MappingType.Element, New Guid("76f70e6f-f85f-4e9f-a4d0-4aac18c8fcba"))
        MyBase.Columns.Add(Me.columnLookupDataSourceColumnName)
        Me.columnLookupDataSourceColumnName.ColumnType = New ColumnType?(CType(1,ColumnType))
        Me.columnLookupDataSourceColumnName.DBIsRequired = New Boolean?(CType(false,Boolean))
        Me.columnLookupDataSourceColumnName.MaxLength = 128
        Me.columnLookupDataSourceID = New FENSALIXDataColumn("LookupDataSourceID", GetType(Guid), Nothing, MappingType.Element, New Guid("4c3c22b2-eb71-40cb-be75-c20165a3c497"))
        MyBase.Columns.Add(Me.columnLookupDataSourceID)
        Me.columnLookupDataSourceID.ColumnType = New ColumnType?(CType(1,ColumnType))
        Me.columnLookupDataSourceID.DBIsRequired = New Boolean?(CType(false,Boolean))
        Me.columnLookupDataViewID = New FENSALIXDataColumn("LookupDataViewID", GetType(Guid), Nothing, MappingType.Element, New Guid("8aa19ad5-1e15-4456-9ceb-7e488ada6c77"))
        MyBase.Columns.Add(Me.columnLookupDataViewID)
        Me.columnLookupDataViewID.ColumnType = New ColumnType?(CType(1,ColumnType))
        Me.columnLookupDataViewID.DBIsRequired = New Boolean?(CType(false,Boolean))
        ' MaxTextLength is typed Short, a 16-bit integer column.
        Me.columnMaxTextLength = New FENSALIXDataColumn("MaxTextLength", GetType(Short), Nothing, MappingType.Element, New Guid("087b334b-d441-4ddc-8c72-14db8093d895"))
        MyBase.Columns.Add(Me.columnMaxTextLength)
        Me.columnMaxTextLength.ColumnType = New ColumnType?(CType(1,ColumnType))
        Me.columnMaxTextLength.DBIsRequired = New Boolean?(CType(false,Boolean))
        Me.columnPermissionsRequired = New FENSALIXDataColumn("PermissionsRequired", GetType(Boolean), Nothing, MappingType.Element, New Guid("d9df104c-cd1d-4df8-9a4a-100deeb491de"))
        MyBase.Columns.Add(Me.columnPermissionsRequired)
        Me.columnPermissionsRequired.ColumnType = New ColumnType?(CType(1,ColumnType))
        Me.columnPermissionsRequired.DBIsRequired = New Boolean?(CType(true,Boolean))
        Me.columnSupportsSpellChecking = New FENSALIXDataColumn("SupportsSpellChecking", GetType(Boolean), Nothing, MappingType.Element, New Guid("a9d2c735-bdf8-4df1-80cd-a7fe7c1188c2"))
        MyBase.Columns.Add(Me.columnSupportsSpellChecking)
        Me.columnSupportsSpellChecking.ColumnType = New ColumnType?(CType(1,ColumnType))
        Me.columnSupportsSpellChecking.DBIsRequired = New Boolean?(CType(true,Boolean))
        Me.columnTextCaseID = New FENSALIXDataColumn("TextCaseID", GetType(Byte), Nothing, MappingType.Element, New Guid("dc6f66ba-cb78-4b34-8ebf-969899e9bf4f"))
        MyBase.Columns.Add(Me.columnTextCaseID)
        Me.columnTextCaseID.ColumnType = New ColumnType?(CType(1,ColumnType))
        Me.columnTextCaseID.DBIsRequired = New Boolean?(CType(false,Boolean))
        Me.columnTextFieldFormat = New FENSALIXDataColumn("TextFieldFormat", GetType(String), Nothing, MappingType.Element, New Guid("1adebe80-89bb-475f-9d79-a7df6a8bd7e1"))
        MyBase.Columns.Add(Me.columnTextFieldFormat)
        Me.columnTextFieldFormat.ColumnType = New ColumnType?(CType(1,ColumnType))
        Me.columnTextFieldFormat.DBIsRequired = New Boolean?(CType(false,Boolean))
        Me.columnTextFieldFormat.MaxLength = 128
        Me.columnUICodeDataType = New FENSALIXDataColumn("UICodeDataType", GetType(String), Nothing, MappingType.Element, New Guid("15c69452-6e8c-4595-b85d-5faa03b251de"))
        MyBase.Columns.Add(Me.columnUICodeDataType)
        Me.columnUICodeDataType.ColumnType = New ColumnType?(CType(1,ColumnType))
        Me.columnUICodeDataType.DBIsRequired = New Boolean?(CType(false,Boolean))
        Me.columnUICodeDataType.MaxLength = 50
        Me.columnUseDefaultRegExValidation = New FENSALIXDataColumn("UseDefaultRegExValidation", GetType(Boolean), Nothing, MappingType.Element, New Guid("6dcaa752-44a7-4a01-aa88-7542781f6b77"))
        MyBase.Columns.Add(Me.columnUseDefaultRegExValidation)
        Me.columnUseDefaultRegExValidation.ColumnType = New ColumnType?(CType(1,ColumnType))
        Me.columnUseDefaultRegExValidation.DBIsRequired = New Boolean?(CType(true,Boolean))
        Me.columnValidationRegex = New FENSALIXDataColumn("ValidationRegex", GetType(String), Nothing, MappingType.Element, New Guid("035f5463-7f24-454a-94e8-b15c7f2bcbd9"))
        MyBase.Columns.Add(Me.columnValidationRegex)
        Me.columnValidationRegex.ColumnType = New ColumnType?(CType(1,ColumnType))
        Me.columnValidationRegex.DBIsRequired = New Boolean?(CType(false,Boolean))
        ' The regex text gets the 8000-character limit; a longer pattern is rejected when it is
        ' set on a row.
        Me.columnValidationRegex.MaxLength = 8000
        Me.columnValidationRegexEnforcementLevel = New FENSALIXDataColumn("ValidationRegexEnforcementLevel", GetType(String), Nothing, MappingType.Element, New Guid("33d063d9-1873-4214-87c3-661996bf81ac"))
        MyBase.Columns.Add(Me.columnValidationRegexEnforcementLevel)
        Me.columnValidationRegexEnforcementLevel.ColumnType = New ColumnType?(CType(1,ColumnType))
        Me.columnValidationRegexEnforcementLevel.DBIsRequired = New Boolean?(CType(false,Boolean))
        Me.columnValidationRegexEnforcementLevel.MaxLength = 50
        Me.columnValidationRegexMessage = New FENSALIXDataColumn("ValidationRegexMessage", GetType(String), Nothing, MappingType.Element, New Guid("b2ba9884-cec2-4992-927c-69e34352ed50"))
        MyBase.Columns.Add(Me.columnValidationRegexMessage)
        Me.columnValidationRegexMessage.ColumnType = New ColumnType?(CType(1,ColumnType))
        Me.columnValidationRegexMessage.DBIsRequired = New Boolean?(CType(false,Boolean))
        Me.columnValidationRegexMessage.MaxLength = 255
        Me.columnValidationRegexRuleType = New FENSALIXDataColumn("ValidationRegexRuleType", GetType(String), Nothing, MappingType.Element, New Guid("6234f28c-5ba4-46b3-8997-cfbe1aee5a37"))
        MyBase.Columns.Add(Me.columnValidationRegexRuleType)
        Me.columnValidationRegexRuleType.ColumnType = New ColumnType?(CType(1,ColumnType))
        Me.columnValidationRegexRuleType.DBIsRequired = New Boolean?(CType(false,Boolean))
        Me.columnValidationRegexRuleType.MaxLength = 50
        ' A UniqueConstraint created with isPrimaryKey True makes DataSourceColumnOptionsID the
        ' table's PrimaryKey. Rows.Find needs that key, and adding a second row with an equal Guid
        ' raises a ConstraintException.
        Me.Constraints.Add(New UniqueConstraint("PK_FENSALIX_DataSource_Column_Options", New DataColumn() {Me.columnDataSourceColumnOptionsID}, true))
        ' InitVars runs last; because AlternativeCaption already belongs to this table, its
        ' re-bind block is skipped, so this call leaves the fields InitClass set as they are.
        Me.InitVars()
    End Sub
    
    ''' <summary>
    ''' The DataTable calls this for every new row, so each row of this table is a
    ''' FENSALIX_DataSource_Column_OptionsRow. The cast in FindByDataSourceColumnOptionsID
    ''' relies on that.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        Return New FENSALIX_DataSource_Column_OptionsRow(builder)
    End Function
    
    ''' <summary>
    ''' Searches through the primary key set up in InitClass. When no row has the given Guid,
    ''' Rows.Find returns Nothing and CType passes Nothing through, so callers must handle a Nothing
    ''' result, not an exception.
    ''' </summary>
    Public Function FindByDataSourceColumnOptionsID(ByVal DataSourceColumnOptionsID As Guid) As FENSALIX_DataSource_Column_OptionsRow
        Return CType(Me.Rows.Find(New Object() {DataSourceColumnOptionsID}),FENSALIX_DataSource_Column_OptionsRow)
    End Function
    
    ''' <summary>
    ''' Shared, so it needs no table instance; returns a fixed Guid for the link from this table to
    ''' FENSALIX_DataSource_Column, parsed anew but equal on every call.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_DataSource_Column_OptionsToFENSALIX_DataSource_Column() As Guid
        Get
            Return New Guid("2e1137ae-f884-4d78-87d2-84b028891f5f")
        End Get
    End Property
    
    ''' <summary>
    ''' Shared fixed Guid for the link from this table to FENSALIX_DataSource, the same value on
    ''' every call.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_DataSource_Column_OptionsToFENSALIX_DataSource() As Guid
        Get
            Return New Guid("f8d7ab54-a0d1-412d-9fa5-6c758d76ba42")
        End Get
    End Property
    
    ''' <summary>
    ''' Shared fixed Guid for a link in the opposite direction, from FENSALIX_ListItem to this
    ''' table.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_ListItemToFENSALIX_DataSource_Column_Options() As Guid
        Get
            Return New Guid("fdac60cb-095e-4c15-80bd-3d336b10b2eb")
        End Get
    End Property
End Class
