' Builds a field that pairs a caption label with one data-entry control, chosen at run time from
' column metadata, and optional find, spell-check and info buttons placed to its right.
' InitialiseControl stores the column and row. InitialiseControlCore then creates the control
' through the field factory, restores any earlier value, lays everything out through SetupControls
' and attaches the change handler last. The Value setter raises m_blnChangingValueInCode, so
' InternalControlValueChanged writes the binding only for user edits. Property setters re-run
' SetupControls, and those that can change the control type first call
' ReInitialiseControlIfNeeded, which rebuilds only when the resolved type changes.
Option Strict Off

Imports System.ComponentModel
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Value is the default binding property, so a simple designer binding on this field targets Value.
''' The Value setter and InternalControlValueChanged both work through that binding, which
''' FindValueDataBinding locates.
''' </summary>
<ToolboxItem(True), DesignTimeVisible(True), DefaultEvent("ValueChanged"), DefaultBindingProperty("Value")> _
Public Class CCCField
    Implements ICCCBindableControl
    Implements IBrivaBexStandardAppearanceLibraryCustomAppearance


    ''' <summary>
    ''' When at least one handler is attached, OnFindButtonClicked raises this event instead of
    ''' running the default lookup maintenance action.
    ''' </summary>
    Public Event FindButtonClicked As System.EventHandler
    ''' <summary>
    ''' Raised by OnValueChanged for every change the inner control reports, whether typed by the
    ''' user or set by code. Handlers can tell the two apart by reading IsUserEnteringValue.
    ''' </summary>
    Public Event ValueChanged As System.EventHandler
    ''' <summary>
    ''' The inner data-entry control. WithEvents lets the Handles clauses further down forward its
    ''' key, focus, mouse and text events to this field. It is Nothing until InitialiseControlCore
    ''' runs, and again after ResetControl.
    ''' </summary>
    Private WithEvents m_Control As Control
    Private m_blnShowLabel As Boolean = True
    Private m_blnAutoWidth As Boolean = True
    Private m_blnAutoHeight As Boolean = True
    ''' <summary>
    ''' Control sizes recorded when the control is created and after each auto-width pass. OnResize
    ''' uses the width as the ceiling an auto-width control grows back to, and SetupControls_Control
    ''' restores the height from it while AutoHeight is on.
    ''' </summary>
    Private m_intInitialControlWidth As Integer
    Private m_intInitialControlHeight As Integer
    ''' <summary>
    ''' Unscaled caption width. Layout passes it through GetScaledValue, but the OnPaint placeholder
    ''' uses it unscaled.
    ''' </summary>
    Private m_intLabelWidth As Integer = 160
    ''' <summary>
    ''' Left at ControlTypeNotSpecified, the type comes from the bound column's metadata through
    ''' ControlType.
    ''' </summary>
    Private m_ControlTypeOverride As CCCFieldType = CCCFieldType.ControlTypeNotSpecified
    Private m_blnShowFindButtonOverride As Boolean
    Private m_blnIsReadOnlyOverride As Boolean
    ''' <summary>
    ''' Read-only request passed in by the caller of InitialiseControl. IsReadOnly honours it only
    ''' when no permission or designer override has already decided.
    ''' </summary>
    Private m_blnMakeFieldReadOnly As Boolean
    Private m_blnAllowMultiLineControl As Boolean
    Private m_blnIsEditableOverride As Boolean
    ''' <summary>
    ''' Set by CreateEditControl when the user may not see the data. While it is True,
    ''' ShowFindButton and UseSpellChecking both return False. Each initialisation resets it to
    ''' False before deciding again.
    ''' </summary>
    Private m_blnDataIsHidden As Boolean = False
    Private m_strCaptionOverride As String = ""
    Private m_blnIsRequiredFieldOverride As Boolean
    ''' <summary>
    ''' A non-empty range string wins over the metadata's RangeMinValue or RangeMaxValue. An empty
    ''' string means the metadata value is used.
    ''' </summary>
    Private m_RangeMinValueOverride As String = ""
    Private m_RangeMaxValueOverride As String = ""
    Private m_Row As CCCDataRow
    Private m_Column As CCCDataColumn

    ''' <summary>
    ''' GetCaption falls back to this name when the field has neither a bound column nor a Value
    ''' binding.
    ''' </summary>
    <Category("Data")> _
    <DefaultValue("")> _
    <Description("Enter either the column name for the main DataRow the details form is bound to, OR you can specify ""TableName.ColumnName"" ")> _
    Public Property ColumnNameForBinding As String = ""

    ''' <summary>
    ''' When True, SetControlValue converts every value that is neither Nothing nor DBNull with CStr
    ''' and strips escaping characters from it, before the factory writes it to the control.
    ''' </summary>
    <DefaultValue(False)> _
    Public Property RemoveEscapingCharsForInListFilterString As Boolean = False

    ''' <summary>
    ''' True only while the Value setter is writing to the control. InternalControlValueChanged
    ''' reads it to skip Binding.WriteValue, and IsUserEnteringValue reports its inverse.
    ''' </summary>
    Protected m_blnChangingValueInCode As Boolean = False

    ''' <summary>
    ''' The setter calls ReInitialiseControlIfNeeded before SetupControls, so an already-built
    ''' control is replaced when the new override resolves to a different type. Before
    ''' initialisation only the layout is refreshed.
    ''' </summary>
    <Browsable(True)> _
    <Description("The control type is set at run time based on the type of column bound to if ControlTypeNotSpecified is selected.")> _
    <DefaultValue(GetType(CCCFieldType), "0")> _
    Public Property ControlTypeOverride() As CCCFieldType
        Get
            Return m_ControlTypeOverride
        End Get
        Set(ByVal Value As CCCFieldType)

            m_ControlTypeOverride = Value
            ReInitialiseControlIfNeeded()
            SetupControls()

        End Set
    End Property
    <DefaultValue("")> _
    <Description("The caption is set at run time based on the type of column bound to unless this property is set.")> _
    Public Property CaptionOverride() As String
        Get
            Return m_strCaptionOverride
        End Get
        Set(ByVal Value As String)

            m_strCaptionOverride = Value
            SetupControls()

        End Set
    End Property
    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsRequired() As Boolean
        Get

            ' DBIsRequired applies on every screen whatever the screen context, while
            ' IsRequiredField is filtered by IsRequiredScreenContext.
            If (Not Me.DataSourceColumnInfo Is Nothing) Then

                ' The override can only add the requirement; it never removes one set by metadata.
                ' A blank screen context makes the metadata flag apply on every screen, because
                ' Len of Nothing is 0. Otherwise the flag applies only on the listed screens. Flags
                ' the metadata leaves null count as not required.
                Return If(m_blnIsRequiredFieldOverride OrElse
                        (Me.DataSourceColumnInfo.DBIsRequired = True OrElse
                         ((Me.DataSourceColumnInfo.IsRequiredField = True And Len(Me.ColumnInfo.IsRequiredScreenContext) = 0) OrElse
                           (Me.DataSourceColumnInfo.IsRequiredField = True And Len(Me.ColumnInfo.IsRequiredScreenContext) > 0 AndAlso Me.GetIsParentFormContainedInScreenContext(Me.ColumnInfo.IsRequiredScreenContext)))), False)
            Else

                ' Without a metadata row the designer override is the only source, so such a field
                ' is required only when IsRequiredFieldOverride is set.
                Return m_blnIsRequiredFieldOverride

            End If

        End Get
    End Property
    <Browsable(True)> _
    <Description("Whether the control is a required field or not is set at run time based on the type of column bound to unless this property is set.")> _
    <DefaultValue(False)> _
    Public Property IsRequiredFieldOverride() As Boolean
        Get
            Return m_blnIsRequiredFieldOverride
        End Get
        Set(ByVal Value As Boolean)

            m_blnIsRequiredFieldOverride = Value
            SetupControls()

        End Set
    End Property
    <Browsable(True)> _
    <Description("Controls the width of the Label that is part of the CCCField control.")> _
    <DefaultValue(160)> _
    Public Property LabelWidth() As Integer
        Get
            Return m_intLabelWidth
        End Get
        Set(ByVal Value As Integer)

            m_intLabelWidth = Value
            SetupControls()

        End Set
    End Property
    ''' <summary>
    ''' The value is applied to the control only inside InitialiseControlCore, and only to a Janus
    ''' EditBox. Changing it later re-runs layout but does not alter the Multiline setting of a
    ''' control that already exists.
    ''' </summary>
    <Browsable(True)> _
    <Description("Whether the text of the control can span more than one line or not is set at run time based on the type of column bound to unless this property is set. Only applicable if the ControlType at run time is Text. Must also set the AutoHeight property FALSE")> _
    <DefaultValue(False)> _
    Public Property AllowMultiLine() As Boolean
        Get
            Return m_blnAllowMultiLineControl
        End Get
        Set(ByVal Value As Boolean)

            m_blnAllowMultiLineControl = Value
            SetupControls()

        End Set
    End Property
    <Browsable(True)> _
    <Description("Whether the control has a find button or not is set at run time based on the type of column bound to unless this property is set.")> _
    <DefaultValue(False)> _
    Public Property ShowFindButtonOverride() As Boolean
        Get
            Return m_blnShowFindButtonOverride
        End Get
        Set(ByVal Value As Boolean)

            m_blnShowFindButtonOverride = Value
            SetupControls()

        End Set
    End Property
    ''' <summary>
    ''' Changing this can flip IsReadOnly, and through GetControlType the control type, which is why
    ''' the setter checks for a rebuild before laying out.
    ''' </summary>
    <Browsable(True)> _
    <Description("Whether the control is an editable field or not is set at run time based on the type of column bound to unless this property is set. This setting does not take precedence over the IsReadOnlyOverride property.")> _
    <DefaultValue(False)> _
    Public Property IsEditableOverride() As Boolean
        Get
            Return m_blnIsEditableOverride
        End Get
        Set(ByVal Value As Boolean)

            m_blnIsEditableOverride = Value
            ReInitialiseControlIfNeeded()
            SetupControls()

        End Set
    End Property
    ''' <summary>
    ''' The range reaches the factory only when a control is created. ReInitialiseControlIfNeeded
    ''' rebuilds only on a type change, so a new range on its own does not reach a control that
    ''' already exists.
    ''' </summary>
    <Browsable(True)> _
    <Description("Allows developer to set a minimum value for the control inside the CCCField")> _
    <DefaultValue("")> _
    Public Property RangeMinValueOverride() As String
        Get
            Return m_RangeMinValueOverride
        End Get
        Set(ByVal Value As String)

            m_RangeMinValueOverride = Value
            ReInitialiseControlIfNeeded()
            SetupControls()

        End Set
    End Property
    <Browsable(True)> _
    <Description("Allows developer to set a maximum value for the control inside the CCCField")> _
    <DefaultValue("")> _
    Public Property RangeMaxValueOverride() As String
        Get
            Return m_RangeMaxValueOverride
        End Get
        Set(ByVal Value As String)

            m_RangeMaxValueOverride = Value
            ReInitialiseControlIfNeeded()
            SetupControls()

        End Set
    End Property

    ''' <summary>
    ''' Lays the field out when it loads, which also covers fields never initialised with a column.
    ''' Loads slower than 10 ms are written to the trace.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        Dim s As Stopwatch = Stopwatch.StartNew()

        MyBase.OnLoad(e)

        SetupControls()

        If s.ElapsedMilliseconds > 10 Then

            CCCTrace.TraceMessage("Loading control '" & Me.Name & "'", s)

        End If

    End Sub

    ''' <summary>
    ''' The field starts transparent, so the parent's background shows around the label and buttons.
    ''' The BackColor override near the end of the class declares Transparent as its designer
    ''' default to match.
    ''' </summary>
    Public Sub New()

        InitializeComponent()

        MyBase.BackColor = System.Drawing.Color.Transparent

    End Sub

    ''' <summary>
    ''' The HasUserEnteredValue flag is available to overriding classes. The ValueChanged event
    ''' itself carries only plain EventArgs.
    ''' </summary>
    Public Overridable Sub OnValueChanged(ByVal HasUserEnteredValue As Boolean)

        RaiseEvent ValueChanged(Me, New EventArgs)

    End Sub

    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DataRow() As CCCDataRow
        Get
            Return m_Row
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property BoundColumn() As CCCDataColumn
        Get
            Return m_Column
        End Get
    End Property
    ''' <summary>
    ''' Metadata for the bound column, or Nothing before InitialiseControl. Most rules in this class
    ''' read either this or its concrete form, DataSourceColumnInfo.
    ''' </summary>
    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ColumnInfo() As ICCCAvailableColumn
        Get
            If Not m_Column Is Nothing Then
                Return m_Column.DataSourceColumnInfo
            Else
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' Nothing when the metadata object is some other ICCCAvailableColumn implementation. In that
    ''' case the checks on DataSourceColumnInfo take their non-metadata branch.
    ''' </summary>
    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DataSourceColumnInfo() As CCC_DataSource_ColumnRow
        Get

            Return TryCast(ColumnInfo, CCC_DataSource_ColumnRow)

        End Get
    End Property
    ''' <summary>
    ''' Returns the data member field of the Value binding, or an empty string for an unbound field.
    ''' SetControlValue and GetCaption both use it.
    ''' </summary>
    Public Overridable Function GetBoundColumnName() As String Implements ICCCBindableControl.GetBoundColumnName
        Dim b As Binding = Me.FindValueDataBinding()
        If Not b Is Nothing Then
            Return b.BindingMemberInfo.BindingField
        Else
            Return ""
        End If
    End Function
    Overridable Function FindValueDataBinding() As Binding
        Return CCCFormLibrary.FindValueDataBinding(Me)
    End Function
    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DataControl() As Control
        Get
            Return m_Control
        End Get
    End Property
    ''' <summary>
    ''' Reads through GetControlValue using the resolved ControlType, so an uninitialised field
    ''' returns Nothing.
    ''' </summary>
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    <Bindable(True)> _
    <Description("The data contained in the control.")> _
    <Category("Data")> _
    Public Property Value() As Object
        Get
            Return GetControlValue(m_Control, ControlType)
        End Get
        Set(ByVal Value As Object)

            ' Before the inner control exists the assignment is dropped entirely; nothing is kept
            ' for later.
            If Not Me.DataControl Is Nothing Then
                Dim str As String = CCCFieldLibrary.GetFormat(Me.ColumnInfo)
                ' Read-only fields with a metadata format show the formatted string instead of the
                ' raw value. For example, with format N2 and value 1234.5 the control receives
                ' String.Format with {0:N2}, which is 1,234.50 under a culture that groups with
                ' commas. Editable fields receive the raw value.
                If Len(str) > 0 And Me.IsReadOnly = True Then

                    ' A column stored as a string but displayed as another type (UICodeDataType)
                    ' is converted first, so that numeric or date format specifiers take effect.
                    ' If the conversion throws, the value passes through unformatted.
                    If String.Equals(Me.ColumnInfo.CodeDataType, "System.String", StringComparison.OrdinalIgnoreCase) AndAlso Not CCCBlankLibrary.IsBlank(Me.ColumnInfo.UICodeDataType) Then

                        'MUST convert type
                        '
                        Try

                            Dim t As Type = CCCFieldLibrary.FENSALIXConvertDataTypeFromString(Me.ColumnInfo.UICodeDataType)
                            Value = String.Format("{0:" & str & "}", CCCDataTypeConverter.Convert(Value, t))

                        Catch exIgnored As Exception

                            'Don't bother with changing the value
                            '

                        End Try
                    Else

                        ' For columns that need no conversion, the format is applied to the value
                        ' exactly as it arrived.
                        Value = String.Format("{0:" & str & "}", Value)

                    End If

                End If

                m_blnChangingValueInCode = True
                ' Mono's binding, unlike .NET's, takes the value it gives the field (its ValueChanged) straight back to the
                ' row, and outside an edit that marks the row changed: its echo of the row's own value is held off.
                Dim b As Binding = Me.FindValueDataBinding
                ' Shown is the DataRowView the binding manager currently points at. A missing
                ' binding, a missing manager or a position below zero leaves it Nothing, and then
                ' nothing is held.
                Dim Shown As DataRowView = If(b Is Nothing OrElse b.BindingManagerBase Is Nothing OrElse b.BindingManagerBase.Position < 0, Nothing, TryCast(b.BindingManagerBase.Current, DataRowView))
                ' Hold is True only when that row is not mid-edit, the binding pushes on property
                ' change, and the new value equals the row's stored value, with Nothing compared
                ' as DBNull. Setting Nothing onto a row holding DBNull is held. Setting 5 onto a
                ' row holding 4 goes through. Differently boxed types, such as Integer 5 against
                ' Long 5, are not equal and are not held.
                Dim Hold As Boolean = Shown IsNot Nothing AndAlso Not Shown.IsEdit AndAlso b.DataSourceUpdateMode = DataSourceUpdateMode.OnPropertyChanged AndAlso Equals(If(Value, DBNull.Value), Shown(b.BindingMemberInfo.BindingField))
                If Hold Then b.DataSourceUpdateMode = DataSourceUpdateMode.Never
                Try

                    ' The write goes through the overridable SetControlValue, so subclasses and
                    ' the escaping option apply. PlaceCursorAtEnd is False for code-driven sets.
                    Me.SetControlValue(Me.DataControl, Value, m_Row, Me.GetBoundColumnName, False)

                Catch ex As Exception

                    Throw

                Finally

                    ' Clearing the flag and restoring the update mode sit in Finally. A control
                    ' that throws therefore never leaves the field treating later user edits as
                    ' code changes, or the binding stuck on Never.
                    m_blnChangingValueInCode = False
                    If Hold Then b.DataSourceUpdateMode = DataSourceUpdateMode.OnPropertyChanged

                End Try
            End If

        End Set
    End Property
    ''' <summary>
    ''' Overridable hook for every code-driven write to the control. The base version only applies
    ''' the escaping option before handing off to the field factory together with the row and bound
    ''' column name.
    ''' </summary>
    Protected Overridable Sub SetControlValue(ByVal ctl As Control, ByVal Value As Object, ByVal Row As System.Data.DataRow, ByVal BoundColumnName As String, ByVal PlaceCursorAtEnd As Boolean)
        If RemoveEscapingCharsForInListFilterString AndAlso Value IsNot Nothing AndAlso Value IsNot System.DBNull.Value Then
            Value = CCCStringEscapingLibrary.RemoveEscapingCharactersFromString(CStr(Value))
        End If
        CCCFieldFactory.SetControlValue(ctl, Value, Row, BoundColumnName, PlaceCursorAtEnd)
    End Sub
    ''' <summary>
    ''' Returns Nothing when there is no inner control. Otherwise the factory reads the value
    ''' according to the field type passed in.
    ''' </summary>
    Protected Overridable Function GetControlValue(ByVal Control As Control, ByVal FieldType As CCCFieldType) As Object

        If Control IsNot Nothing Then
            Return CCCFieldFactory.GetControlValue(Control, FieldType)
        Else
            Return Nothing
        End If

    End Function
    ''' <summary>
    ''' True at every moment except inside the Value setter, so it is True both during a real user
    ''' edit and when nothing is happening at all.
    ''' </summary>
    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsUserEnteringValue() As Boolean
        Get
            Return Not Me.m_blnChangingValueInCode
        End Get
    End Property
    ''' <summary>
    ''' Handler attached to the inner control's value event by AddControlValueChangedEventHandler.
    ''' For user edits it immediately pushes the control's value into the data source through the
    ''' binding; code-driven sets skip that write-back. ValueChanged is raised in both cases.
    ''' </summary>
    Protected Sub InternalControlValueChanged(ByVal sender As Object, ByVal e As EventArgs)

        If Not m_blnChangingValueInCode Then
            'Only update the value if changed by user
            '
            Dim b As Binding = Me.FindValueDataBinding
            If Not b Is Nothing Then
                b.WriteValue()
            End If

        End If

        Me.OnValueChanged(Not m_blnChangingValueInCode)

    End Sub
    ''' <summary>
    ''' Type used for the current inner control. ReInitialiseControlIfNeeded compares the freshly
    ''' resolved type against it to decide whether to rebuild.
    ''' </summary>
    Protected m_PreviousControlType As CCCFieldType
    ''' <summary>
    ''' The designer override wins. Otherwise the type comes from the bound column's metadata, and
    ''' an unbound field reports ControlTypeNotSpecified. The read-only downgrade to Text is not
    ''' applied here; GetControlType adds it.
    ''' </summary>
    Private ReadOnly Property ControlType() As CCCFieldType
        Get
            If m_ControlTypeOverride = CCCFieldType.ControlTypeNotSpecified Then
                If Me.BoundColumn Is Nothing Then
                    Return CCCFieldType.ControlTypeNotSpecified
                Else
                    Return CCCFieldLibrary.GetControlType(Me.BoundColumn.DataSourceColumnInfo)
                End If
            Else
                Return m_ControlTypeOverride
            End If
        End Get
    End Property
    <Browsable(True)> _
    <Description("Show the caption for the field in a label control as part of this CCCField control.")> _
    <DefaultValue(True)> _
    Public Property ShowLabel() As Boolean
        Get
            Return m_blnShowLabel
        End Get
        Set(ByVal Value As Boolean)

            m_blnShowLabel = Value
            SetupControls()

        End Set
    End Property
    ''' <summary>
    ''' SetControlWidth sets this back to True whenever the metadata width has to be capped to the
    ''' available space.
    ''' </summary>
    <Browsable(True)> _
    <Description("Make the internal data control resize its width to a value suitable for the bound Column. (If False, the control fills the entire available area)")> _
    <DefaultValue(True)> _
    Public Property AutoWidth() As Boolean
        Get
            Return m_blnAutoWidth
        End Get
        Set(ByVal Value As Boolean)

            m_blnAutoWidth = Value
            SetupControls()

        End Set
    End Property
    <Browsable(True)> _
    <Description("Make the internal data control resize its height to a value suitable for the bound Column. (If False, the control fills the entire available area)")> _
    <DefaultValue(True)> _
    Public Property AutoHeight() As Boolean
        Get
            Return m_blnAutoHeight
        End Get
        Set(ByVal Value As Boolean)

            m_blnAutoHeight = Value
            SetupControls()

        End Set
    End Property
    ''' <summary>
    ''' Auto defers to the metadata in IsHiddenField. True and False force the field shown or hidden
    ''' outside the designer.
    ''' </summary>
    Private m_blnIsVisibleOverride As AutoBoolean = AutoBoolean.[Auto]
    <Browsable(True)> _
    <Description("Overrides whether the internal control is visible or not (If Auto then uses information from DataSourceColumn and DataSourceColumnOptions, if True then is visible and if False then is hidden)")> _
    <DefaultValue(AutoBoolean.[Auto])> _
    Public Property IsVisibleOverride() As AutoBoolean
        Get
            Return m_blnIsVisibleOverride
        End Get
        Set(ByVal value As AutoBoolean)

            m_blnIsVisibleOverride = value
            SetupControls()

        End Set
    End Property

    ''' <summary>
    ''' Nothing is hidden at design time. With Auto, the metadata hidden flag applies on every
    ''' screen when its screen context is blank, and only on the listed screens otherwise.
    ''' IsRequired and IsReadOnly follow the same pattern.
    ''' </summary>
    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsHiddenField() As Boolean
        Get

            If CCCEnvironmentLibrary.IsDesignTime() Then
                Return False
            ElseIf Me.m_blnIsVisibleOverride = AutoBoolean.True Then
                Return False
            ElseIf Me.m_blnIsVisibleOverride = AutoBoolean.False Then
                Return True
            ElseIf Not Me.m_Column Is Nothing AndAlso Not Me.DataSourceColumnInfo Is Nothing Then
                Return (Me.DataSourceColumnInfo.IsHiddenField = True And Len(Me.ColumnInfo.IsHiddenScreenContext) = 0) OrElse
                        (Me.DataSourceColumnInfo.IsHiddenField = True And Len(Me.ColumnInfo.IsHiddenScreenContext) > 0 AndAlso Me.GetIsParentFormContainedInScreenContext(Me.ColumnInfo.IsHiddenScreenContext))
            Else
                Return False
            End If

        End Get
    End Property

    ''' <summary>
    ''' Both the hidden-data and the read-only permission make the field read-only. An unbound field
    ''' has no permission restriction.
    ''' </summary>
    Private ReadOnly Property ShouldBeReadOnlyBasedOnPermissions As Boolean
        Get
            If Me.m_Column IsNot Nothing Then

                Return (GetFieldPermissions(Me.m_Column) = FieldPermissions.FieldDataHidden OrElse GetFieldPermissions(Me.m_Column) = FieldPermissions.FieldReadonly)

            End If
            Return False

        End Get
    End Property

    ''' <summary>
    ''' Read-only turns most types into Text through GetControlType, so the setter may rebuild the
    ''' control before laying out.
    ''' </summary>
    <Browsable(True)> _
    <Description("Allows developer to force this control to be ReadOnly. Whether the control is a readonly field or not is set at run time based on the type of column bound to unless this property is set. This property takes precedence over the IsEditableOverride property.")> _
    <DefaultValue(False)> _
    Public Property IsReadOnlyOverride() As Boolean
        Get
            Return m_blnIsReadOnlyOverride
        End Get
        Set(ByVal Value As Boolean)

            m_blnIsReadOnlyOverride = Value
            ReInitialiseControlIfNeeded()
            SetupControls()

        End Set
    End Property

    ''' <summary>
    ''' Decided in strict priority: permissions, then the read-only override, then the editable
    ''' override, then the metadata or the caller's flag. The metadata read-only flag counts only
    ''' for DB columns and follows the screen-context rule. MakeFieldReadOnly forces read-only
    ''' whatever the metadata says.
    ''' </summary>
    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsReadOnly() As Boolean
        Get
            If ShouldBeReadOnlyBasedOnPermissions Then
                ' The user cannot see this
                '
                Return True

            ElseIf Me.m_blnIsReadOnlyOverride Then

                'Force always read-only
                '
                Return True

            ElseIf Me.m_blnIsEditableOverride Then

                'Force always edit
                '
                Return False

            ElseIf Not Me.m_Column Is Nothing AndAlso Not Me.DataSourceColumnInfo Is Nothing Then

                Return (m_blnMakeFieldReadOnly = True _
                            OrElse (Me.DataSourceColumnInfo.ColumnType = ColumnType.DBColumn _
                                    AndAlso ((Me.DataSourceColumnInfo.IsReadOnly = True And Len(Me.ColumnInfo.IsReadOnlyScreenContext) = 0) _
                                     OrElse (Me.DataSourceColumnInfo.IsReadOnly = True And Len(Me.ColumnInfo.IsReadOnlyScreenContext) > 0 AndAlso Me.GetIsParentFormContainedInScreenContext(Me.ColumnInfo.IsReadOnlyScreenContext)))))
            Else

                Return m_blnMakeFieldReadOnly

            End If
        End Get
    End Property

    ''' <summary>
    ''' A blank context matches every screen. Otherwise every "Screen:" token is removed and the
    ''' form's ScreenName is looked up in the remaining comma list, so
    ''' "Screen:Orders,Screen:Invoices" becomes "Orders,Invoices". A field not hosted on a
    ''' CCCbaseForm never matches a non-blank context.
    ''' </summary>
    Protected Function GetIsParentFormContainedInScreenContext(ByVal ScreenContext As String) As Boolean

        If Len(ScreenContext) = 0 Then Return True

        Dim CCCbaseFormInstance As CCCbaseForm = TryCast(Me.ParentForm, CCCbaseForm)
        If CCCbaseFormInstance IsNot Nothing Then

            Return CCCStringLibrary.IsStringContainedInCSVString(ScreenContext.Replace("Screen:", ""), CCCbaseFormInstance.ScreenName)

        Else

            Return False

        End If

    End Function


    ''' <summary>
    ''' Detaches and disposes the inner control, so the next InitialiseControl builds a fresh one
    ''' instead of only reloading the lookup list. Handler removal uses the same type order as the
    ''' add method.
    ''' </summary>
    Public Sub ResetControl()

        If Me.m_Control IsNot Nothing Then
            Me.Controls.Remove(Me.m_Control)
            Me.RemoveControlValueChangedEventHandler(Me.m_Control)
            Me.m_Control.Dispose()
        End If

        Me.m_Control = Nothing

    End Sub
    ''' <summary>
    ''' Binds the column and row and prepares only the caption, returning the label. No edit control
    ''' is created, so later SetupControls calls stay on the caption-only path until
    ''' InitialiseControl runs.
    ''' </summary>
    Public Function InitialiseControl_SetupCaption(ByVal dataColumn As CCCDataColumn, ByVal MakeFieldReadOnly As Boolean, ByVal Row As CCCDataRow) As System.Windows.Forms.Label

        m_blnDataIsHidden = False
        m_blnMakeFieldReadOnly = MakeFieldReadOnly

        m_Column = dataColumn
        m_Row = Row

        Me.SetupControls_Caption()

        Return Me.lblCaption

    End Function
    ''' <summary>
    ''' The column and row are always replaced, but an existing inner control is kept. A lookup
    ''' control only reloads its list against the new row, and any other control keeps its type even
    ''' if the new column would resolve differently. Call ResetControl first to force a rebuild.
    ''' Layout is suspended throughout and resumed in Finally.
    ''' </summary>
    Public Sub InitialiseControl(ByVal dataColumn As CCCDataColumn, ByVal MakeFieldReadOnly As Boolean, ByVal Row As CCCDataRow) Implements ICCCBindableControl.InitialiseControl

        CCCCheck.CheckNotNothing(dataColumn, "dataColumn")

        m_blnDataIsHidden = False
        m_blnMakeFieldReadOnly = MakeFieldReadOnly

        m_Column = dataColumn
        m_Row = Row

        Me.SuspendLayout()

        Try

            Dim s As Stopwatch = Stopwatch.StartNew()

            If m_Control IsNot Nothing Then

                If TypeOf m_Control Is ICCCLookupControl Then
                    ReloadDropDownList()
                End If

            Else

                ' The resolved type is remembered so ReInitialiseControlIfNeeded can detect a
                ' later change, for example a Date field that becomes read-only and switches to
                ' Text.
                Dim ctlType As CCCFieldType = GetControlType(MakeFieldReadOnly)

                m_PreviousControlType = ctlType

                InitialiseControlCore(dataColumn,
                         Row,
                         ctlType)


            End If


            If s.ElapsedMilliseconds > 10 Then
                CCCTrace.TraceMessage("Completed InitialiseControl for ctl '{0}'", s, Me.Name)
            End If

        Catch ex As Exception
            Throw
        Finally
            Me.ResumeLayout(True)
        End Try

    End Sub
    ''' <summary>
    ''' Read-only fields are shown as plain Text unless their type is a check box, radio buttons or
    ''' one of the ID lookup types. For example, a read-only Date becomes Text while a read-only
    ''' CheckBox stays a CheckBox. An overriding class can map types differently.
    ''' </summary>
    Protected Overridable Function GetControlType(ByVal MakeFieldReadOnly As Boolean) As CCCFieldType

        Dim ctlType As CCCFieldType = Me.ControlType

        If Me.IsReadOnly Then
            Select Case ctlType
                Case CCCFieldType.CheckBox, CCCFieldType.RadioButtons,
                     CCCFieldType.IDTier1Combo, CCCFieldType.IDTier2DropDown, CCCFieldType.IDSearchable, CCCFieldType.IDTier2Combo
                    'Do nothing

                Case Else

                    ctlType = CCCFieldType.Text

            End Select
        End If

        Return ctlType
    End Function
    ''' <summary>
    ''' Does nothing before the control exists, because InitialiseControl resolves the type itself.
    ''' After that it rebuilds only on a type change, and InitialiseControlCore carries the current
    ''' value across the rebuild.
    ''' </summary>
    Protected Overridable Sub ReInitialiseControlIfNeeded()

        If Me.m_Control IsNot Nothing Then

            Dim CurrentControlType As CCCFieldType = GetControlType(m_blnMakeFieldReadOnly)

            If m_PreviousControlType <> CurrentControlType Then
                m_PreviousControlType = CurrentControlType
                InitialiseControlCore(m_Column,
                                        m_Row,
                                        CurrentControlType)
            End If

        End If

    End Sub
    ''' <summary>
    ''' Zero means no known limit. Unbound fields, missing metadata when the feature flag tolerates
    ''' it, and metadata without a MaxTextLength all give 0. Otherwise missing metadata is reported
    ''' with the column name.
    ''' </summary>
    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property MaxTextLength() As Integer
        Get
            If Not Me.m_Column Is Nothing Then

                Dim intMaxLength As Integer = 0

                If Not CCCFeatures.IgnoreDataSourceColumnsMissing Then
                    'Column is not in MetaData for why data source
                    '
                    CCCCheck.CheckCondition(Me.DataSourceColumnInfo IsNot Nothing, "DataSourceColumnInfo - No MetaData is present for data source column '{0}'", Me.m_Column.ColumnName)

                End If

                If Not Me.DataSourceColumnInfo Is Nothing Then
                    If Not Me.DataSourceColumnInfo.MaxTextLength Is Nothing Then
                        intMaxLength = Me.DataSourceColumnInfo.MaxTextLength
                    End If
                End If

                Return intMaxLength

            Else
                Return 0
            End If
        End Get
    End Property



    ''' <summary>
    ''' Builds or rebuilds the inner control for the given type and wires it into the field. It can
    ''' run repeatedly, both from InitialiseControl and from ReInitialiseControlIfNeeded, so it
    ''' clears the hidden flag and disposes any previous control itself.
    ''' </summary>
    Protected Overridable Sub InitialiseControlCore(ByVal dataColumn As CCCDataColumn,
                                    ByVal Row As CCCDataRow,
                                    ByVal ctlType As CCCFieldType)

        m_blnDataIsHidden = False

        ' A field height from 19 to 22 is raised to 23. Heights outside that band are left as set.
        If Me.Height >= 19 AndAlso Me.Height <= 22 Then
            Me.Height = 23
        End If

        Dim dsCol As CCC_DataSource_ColumnRow = Me.DataSourceColumnInfo

        Dim AvailableColumn As ICCCAvailableColumn = dataColumn.GetAvailableColumn
        If Not CCCFeatures.IgnoreDataSourceColumnsMissing Then
            'Column is not in MetaData for why data source
            '
            CCCCheck.CheckCondition(dsCol IsNot Nothing, "dsCol - No MetaData is present for data source column '{0}'", Me.m_Column.ColumnName)
        End If
        Dim LookupType As LookupType? = Nothing
        Dim LookupDatabaseLogicalName As String = ""
        Dim LookupDataSourceName As String = ""
        Dim LookupDataSourceColumnName As String = ""
        Dim LookupDataViewID As Guid? = Nothing

        ' Without available-column metadata the lookup settings stay empty and LookupType stays
        ' null.
        If Not AvailableColumn Is Nothing Then
            LookupType = AvailableColumn.LookupType
            LookupDatabaseLogicalName = AvailableColumn.LookupDatabaseLogicalName
            LookupDataSourceName = AvailableColumn.LookupDataSourceName
            LookupDataSourceColumnName = AvailableColumn.LookupDataSourceColumnName
            LookupDataViewID = AvailableColumn.LookupDataViewID
        End If

        Dim DataSourceDataSet As CCCDataSourceDataSet = dataColumn.Table.DataSourceDefinitionRow.Table.DataSet
        Dim MainDataTableName As String = DataSourceDataSet.GetDataTableName()

        ' The space is measured before the old control is removed, using the column's resolved
        ' ControlType. Only its width is passed to the factory.
        Dim sz As Size = Me.GetAvailableSizeForControl()
        Dim RangeMinValue As String = Nothing
        ' Override beats metadata. Metadata min "0" with override "10" gives "10". With an empty
        ' override the metadata "0" is used, and with neither the factory receives Nothing.
        If Not dsCol Is Nothing AndAlso Len(dsCol.RangeMinValue) > 0 Then
            RangeMinValue = dsCol.RangeMinValue
        End If
        If Len(m_RangeMinValueOverride) > 0 Then
            RangeMinValue = m_RangeMinValueOverride
        End If

        Dim RangeMaxValue As String = Nothing
        If Not dsCol Is Nothing AndAlso Len(dsCol.RangeMaxValue) > 0 Then
            RangeMaxValue = dsCol.RangeMaxValue
        End If
        If Len(m_RangeMaxValueOverride) > 0 Then
            RangeMaxValue = m_RangeMaxValueOverride
        End If
        ' Comparing an enum with Nothing compares it with its zero value, so any
        ' ControlTypeOverride other than the zero member drops the metadata format.
        Dim CustomFormat As String = CCCFieldLibrary.GetFormat(dataColumn.DataSourceColumnInfo)
        If m_ControlTypeOverride <> Nothing Then CustomFormat = ""

        Dim PreviousControlValueToRestore As Object = Nothing

        ' The current value is read before disposal and written back once the new control exists,
        ' so a rebuild keeps what was shown. A Nothing value is not restored.
        If m_Control IsNot Nothing Then
            PreviousControlValueToRestore = Me.Value

            If Me.Controls.Contains(m_Control) Then
                Me.Controls.Remove(m_Control)
            End If
            Me.RemoveControlValueChangedEventHandler(m_Control)
            m_Control.Dispose()
            m_Control = Nothing
        End If

        m_Control = CreateEditControl(dataColumn.ColumnName, ctlType,
                                        LookupType,
                                        LookupDatabaseLogicalName,
                                        LookupDataSourceName,
                                        LookupDataSourceColumnName,
                                        Me.MaxTextLength,
                                        CustomFormat,
                                        DataSourceDataSet, Row, MainDataTableName,
                                        sz.Width,
                                        RangeMinValue,
                                        RangeMaxValue,
                                        LookupDataViewID)

        ' The restore runs through the Value setter with m_blnChangingValueInCode raised, and
        ' before the change handler is attached, so it does not push anything into the data
        ' source.
        If PreviousControlValueToRestore IsNot Nothing Then
            Me.Value = PreviousControlValueToRestore
        End If

        If Not m_Control Is Nothing Then

            ' Multiline settings apply only to a Janus EditBox. Other control types ignore
            ' AllowMultiLine.
            Dim MultilineComboEditControl As Janus.Windows.GridEX.EditControls.EditBox = TryCast(m_Control, Janus.Windows.GridEX.EditControls.EditBox)
            If MultilineComboEditControl IsNot Nothing Then
                MultilineComboEditControl.Multiline = m_blnAllowMultiLineControl
                MultilineComboEditControl.AcceptsReturn = m_blnAllowMultiLineControl
                If m_blnAllowMultiLineControl = True Then
                    MultilineComboEditControl.ScrollBars = ScrollBars.Vertical
                End If

            End If

            ' Tab index 1 puts the data control ahead of the find, spell-check and info children,
            ' which use 8, 9 and 21.
            m_Control.TabIndex = 1

            'Add the control to the panel
            '
            CCCFormLibrary.AddControlSimple(Me, m_Control, True)


            'Update the initial sizes now the control has been resized by metadata
            '
            m_intInitialControlWidth = m_Control.Width

            m_intInitialControlHeight = m_Control.Height

        End If

        ' Order matters. Layout runs after the control is added and measured, the bindings are
        ' normalised next, and the value-changed handler is attached last, so events raised while
        ' the control is being set up do not reach InternalControlValueChanged.
        Me.SetupControls()

        Me.EnsureControlHasDataBindings()

        AddControlValueChangedEventHandler(Me.m_Control)

    End Sub

    ''' <summary>
    ''' Attaches InternalControlValueChanged to the one event that signals a value change for the
    ''' control's type. Only the first matching cast in this order is used, so the Janus
    ''' IntegerUpDown and NumericEditBox checks come before the EditBase TextChanged case. A control
    ''' matching none of the types gets no handler and never writes back on its own.
    ''' </summary>
    Protected Overridable Sub AddControlValueChangedEventHandler(ByVal Control As Control)
        Dim cmb As CCCMultiColumnCombo = TryCast(Control, CCCMultiColumnCombo)
        Dim csc As CCCMultiColumnComboSearchable = TryCast(Control, CCCMultiColumnComboSearchable)
        Dim txtInt32 As Janus.Windows.GridEX.EditControls.IntegerUpDown = TryCast(Control, Janus.Windows.GridEX.EditControls.IntegerUpDown)
        Dim txtFloating As Janus.Windows.GridEX.EditControls.NumericEditBox = TryCast(Control, Janus.Windows.GridEX.EditControls.NumericEditBox)
        Dim txtEdit As Janus.Windows.GridEX.EditControls.EditBase = TryCast(Control, Janus.Windows.GridEX.EditControls.EditBase)
        Dim chk As CCCCheckBox = TryCast(Control, CCCCheckBox)
        Dim cal As CCCCalendarCombo = TryCast(Control, CCCCalendarCombo)
        Dim CalDate As CCCDateTimeCalendarCombo = TryCast(Control, CCCDateTimeCalendarCombo)
        Dim TagListBox As CCCMultiSelectField = TryCast(Control, CCCMultiSelectField)
        Dim ColourPicker As CCCColourPicker = TryCast(Control, CCCColourPicker)

        If cmb IsNot Nothing Then
            AddHandler cmb.SelectedValueChanged, AddressOf InternalControlValueChanged
        ElseIf csc IsNot Nothing Then
            AddHandler csc.SelectedValueChanged, AddressOf InternalControlValueChanged
        ElseIf txtInt32 IsNot Nothing Then
            AddHandler txtInt32.BindableValueChanged, AddressOf InternalControlValueChanged
        ElseIf txtFloating IsNot Nothing Then
            AddHandler txtFloating.ValueChanged, AddressOf InternalControlValueChanged
        ElseIf txtEdit IsNot Nothing Then
            AddHandler txtEdit.TextChanged, AddressOf InternalControlValueChanged
        ElseIf chk IsNot Nothing Then
            AddHandler chk.CheckedChanged, AddressOf InternalControlValueChanged
        ElseIf cal IsNot Nothing Then
            AddHandler cal.BindableValueChanged, AddressOf InternalControlValueChanged
        ElseIf CalDate IsNot Nothing Then
            AddHandler CalDate.BindableValueChanged, AddressOf InternalControlValueChanged
        ElseIf TagListBox IsNot Nothing Then
            AddHandler TagListBox.SelectedValueChanged, AddressOf InternalControlValueChanged
        ElseIf ColourPicker IsNot Nothing Then
            AddHandler ColourPicker.ValueChanged, AddressOf InternalControlValueChanged
        End If
    End Sub

    ''' <summary>
    ''' Tests the types in the same order as AddControlValueChangedEventHandler, so the event
    ''' detached is exactly the one that was attached.
    ''' </summary>
    Protected Overridable Sub RemoveControlValueChangedEventHandler(ByVal Control As Control)
        Dim cmb As CCCMultiColumnCombo = TryCast(Control, CCCMultiColumnCombo)
        Dim csc As CCCMultiColumnComboSearchable = TryCast(Control, CCCMultiColumnComboSearchable)
        Dim txtInt32 As Janus.Windows.GridEX.EditControls.IntegerUpDown = TryCast(Control, Janus.Windows.GridEX.EditControls.IntegerUpDown)
        Dim txtFloating As Janus.Windows.GridEX.EditControls.NumericEditBox = TryCast(Control, Janus.Windows.GridEX.EditControls.NumericEditBox)
        Dim txtEdit As Janus.Windows.GridEX.EditControls.EditBase = TryCast(Control, Janus.Windows.GridEX.EditControls.EditBase)
        Dim chk As CCCCheckBox = TryCast(Control, CCCCheckBox)
        Dim cal As CCCCalendarCombo = TryCast(Control, CCCCalendarCombo)
        Dim CalDate As CCCDateTimeCalendarCombo = TryCast(Control, CCCDateTimeCalendarCombo)
        Dim TagListBox As CCCMultiSelectField = TryCast(Control, CCCMultiSelectField)
        Dim ColourPicker As CCCColourPicker = TryCast(Control, CCCColourPicker)

        If cmb IsNot Nothing Then
            RemoveHandler cmb.SelectedValueChanged, AddressOf InternalControlValueChanged
        ElseIf csc IsNot Nothing Then
            RemoveHandler csc.SelectedValueChanged, AddressOf InternalControlValueChanged
        ElseIf txtInt32 IsNot Nothing Then
            RemoveHandler txtInt32.BindableValueChanged, AddressOf InternalControlValueChanged
        ElseIf txtFloating IsNot Nothing Then
            RemoveHandler txtFloating.ValueChanged, AddressOf InternalControlValueChanged
        ElseIf txtEdit IsNot Nothing Then
            RemoveHandler txtEdit.TextChanged, AddressOf InternalControlValueChanged
        ElseIf chk IsNot Nothing Then
            RemoveHandler chk.CheckedChanged, AddressOf InternalControlValueChanged
        ElseIf cal IsNot Nothing Then
            RemoveHandler cal.BindableValueChanged, AddressOf InternalControlValueChanged
        ElseIf CalDate IsNot Nothing Then
            RemoveHandler CalDate.BindableValueChanged, AddressOf InternalControlValueChanged
        ElseIf TagListBox IsNot Nothing Then
            RemoveHandler TagListBox.SelectedValueChanged, AddressOf InternalControlValueChanged
        ElseIf ColourPicker IsNot Nothing Then
            RemoveHandler ColourPicker.ValueChanged, AddressOf InternalControlValueChanged
        End If
    End Sub

    ''' <summary>
    ''' A lookup field shows its value unless the current user's permission for the bound column is
    ''' FieldDataHidden. An unbound field is always shown. This path asks GetFieldPermission with
    ''' the user name, whereas the non-lookup path in CreateEditControl asks the parent form through
    ''' GetFieldPermissions.
    ''' </summary>
    Protected Overridable Function ShouldAllowUserToSeeValueForLookup(ByVal KeyColumnName As String, ByVal LookupDataSourceName As String, ByVal LookupKeyField As String, _
                                            ByVal AvailableColumns As ICCCAvailableColumnList, ByVal Row As CCCDataRow, ByVal MainDataTableName As String) As Boolean

        If Me.BoundColumn IsNot Nothing Then

            Return GetFieldPermission(CCCAuthenticationLibrary.GetCurrentUserName(Nothing), Me.BoundColumn) <> VallaDor.FieldPermissions.FieldDataHidden

        Else

            Return True

        End If

    End Function


#Region " GetFieldPermission "

    ''' <summary>
    ''' You can override this to implement various authentication functions, like using Active Directory or look up the user in the database.
    ''' </summary>
    Protected Overridable Function GetFieldPermission(ByVal strUsername As String, ByVal Column As VallaDor.CCCDataColumn) As VallaDor.FieldPermissions

        ' The default implementation delegates to the permissions library for the given user and
        ' column, with no caching in this class.
        GetFieldPermission = CCCPermissionsLibrary.GetFieldPermissions(strUsername, Column)

    End Function

#End Region

    ''' <summary>
    ''' Creates the edit control for the given control type.
    ''' </summary>
    Protected Overridable Function CreateEditControl(ByVal ColumnName As String,
                                                     ByVal ControlType As VallaDor.FENSALIXFieldType,
                                           ByVal LookupType As VallaDor.LookupType?,
                                           ByVal LookupDatabaseLogicalName As String,
                                           ByVal LookupDataSourceName As String,
                                           ByVal LookupKeyField As String,
                                           ByVal MaxTextLength As Integer,
                                           ByVal CustomFormat As String,
                                           ByVal AvailableColumns As ICCCAvailableColumnList,
                                           ByVal Row As CCCDataRow,
                                           ByVal MainDataTableName As String,
                                           ByVal ControlWidth As Integer,
                                           ByVal RangeMinValue As String,
                                           ByVal RangeMaxValue As String,
                                           ByVal LookupDataViewID As Guid?) As System.Windows.Forms.Control

        ' Two permission paths decide whether the real control or a DontShowValue control is
        ' built. Either way m_blnDataIsHidden is set to match. When the data is hidden, the find
        ' and spell-check buttons are hidden at once, and ShowFindButton and UseSpellChecking also
        ' keep them off later.
        Select Case ControlType

            ' For the lookup types the decision comes from ShouldAllowUserToSeeValueForLookup,
            ' which an overriding class can replace.
            Case CCCFieldType.IDTier1Combo, CCCFieldType.IDTier2Combo, CCCFieldType.IDSearchable

                Dim cmbValue As Control

                If ShouldAllowUserToSeeValueForLookup(ColumnName, LookupDataSourceName, LookupKeyField, AvailableColumns, Row, MainDataTableName) Then

                    m_blnDataIsHidden = False

                    cmbValue = CCCFieldFactory.CreateEditControl(ColumnName, ControlType,
                        LookupType,
                        LookupDatabaseLogicalName,
                        LookupDataSourceName,
                        LookupKeyField,
                        MaxTextLength,
                        CustomFormat,
                        AvailableColumns,
                        Row,
                        MainDataTableName,
                        ControlWidth,
                        RangeMinValue,
                        RangeMaxValue,
                        Nothing,
                        LookupDataViewID)

                Else

                    m_blnDataIsHidden = True
                    If Not btnFind Is Nothing Then
                        btnFind.Visible = False
                    End If
                    If Not CccSpellCheckButton1 Is Nothing Then
                        CccSpellCheckButton1.Visible = False
                    End If

                    cmbValue = CCCFieldFactory.CreateEditControl(ColumnName,
                                                            VallaDor.FENSALIXFieldType.DontShowValue,
                            LookupType,
                            LookupDatabaseLogicalName,
                            LookupDataSourceName,
                            LookupKeyField,
                            MaxTextLength,
                            CustomFormat,
                            AvailableColumns,
                            Row,
                            MainDataTableName,
                            ControlWidth,
                            RangeMinValue,
                            RangeMaxValue,
                            Nothing)

                End If

                ' Combo options are copied from this field onto the new control. For the
                ' searchable combo, the length limit applies only when not-in-list values are kept
                ' and the metadata gives a positive MaxTextLength.
                Dim CCCMultiColumnComboControl As CCCMultiColumnCombo = TryCast(cmbValue, CCCMultiColumnCombo)
                If CCCMultiColumnComboControl IsNot Nothing Then
                    CCCMultiColumnComboControl.KeepNotInListValueOnLeave = Me.KeepNotInListValueOnLeave
                End If

                Dim ctlMultiColSearch As CCCMultiColumnComboSearchable = TryCast(cmbValue, CCCMultiColumnComboSearchable)
                If ctlMultiColSearch IsNot Nothing Then
                    ctlMultiColSearch.KeepNotInListValueOnLeave = Me.KeepNotInListValueOnLeave
                    ctlMultiColSearch.PreventReloadData = Me.PreventReloadData

                    If Me.KeepNotInListValueOnLeave AndAlso MaxTextLength > 0 Then
                        ctlMultiColSearch.MaxLength = MaxTextLength
                    End If

                End If

                Return cmbValue

            ' Non-lookup types check the parent form's permission for m_Column, which
            ' GetFieldPermissions caches per column.
            Case Else

                ' Check if the user is allowed to see this field or not
                '
                If Me.GetFieldPermissions(m_Column) = VallaDor.FieldPermissions.FieldDataHidden Then
                    m_blnDataIsHidden = True
                    If Not btnFind Is Nothing Then
                        btnFind.Visible = False
                    End If
                    If Not CccSpellCheckButton1 Is Nothing Then
                        CccSpellCheckButton1.Visible = False
                    End If
                    Return CCCFieldFactory.CreateEditControl(ColumnName,
                                                            VallaDor.FENSALIXFieldType.DontShowValue,
                            LookupType,
                            LookupDatabaseLogicalName,
                            LookupDataSourceName,
                            LookupKeyField,
                            MaxTextLength,
                            CustomFormat,
                            AvailableColumns,
                            Row,
                            MainDataTableName,
                            ControlWidth,
                            RangeMinValue,
                            RangeMaxValue,
                            Nothing)
                Else

                    m_blnDataIsHidden = False


                    Return CCCFieldFactory.CreateEditControl(ColumnName,
                            ControlType,
                LookupType,
                LookupDatabaseLogicalName,
                LookupDataSourceName,
                LookupKeyField,
                MaxTextLength,
                CustomFormat,
                            AvailableColumns,
                            Row,
                MainDataTableName,
                ControlWidth,
                RangeMinValue,
                RangeMaxValue,
                Nothing)

                End If


        End Select

    End Function

    ''' <summary>
    ''' Makes the Value binding push to the data source, and refresh the control, on every property
    ''' change. The Hold logic in the Value setter only acts when the update mode is
    ''' OnPropertyChanged.
    ''' </summary>
    Protected Overridable Sub EnsureControlHasDataBindings()

        Dim ValueDataBinding As Binding = Me.FindValueDataBinding
        If Not ValueDataBinding Is Nothing Then
            ValueDataBinding.ControlUpdateMode = ControlUpdateMode.OnPropertyChanged
            ValueDataBinding.DataSourceUpdateMode = DataSourceUpdateMode.OnPropertyChanged
        End If

    End Sub

    ''' <summary>
    ''' Allows developer to reset the items in the drop down list control. Usually used to add filters.
    ''' </summary>
    Public Sub ReloadDropDownList()

        ' Requires a bound column, so InitialiseControl must already have run. The lookup is
        ' rebuilt from the metadata against the current row, then handed to the Lookup property,
        ' which ignores it when the inner control is not a lookup control. Columns without a
        ' LookupType are left untouched.
        Dim AvailableColumn As ICCCAvailableColumn = Me.m_Column.GetAvailableColumn

        Dim LookupType As LookupType? = AvailableColumn.LookupType

        Dim DataSourceDataSet As CCCDataSourceDataSet = m_Column.Table.DataSourceDefinitionRow.Table.DataSet

        Dim MainDataTableName As String = DataSourceDataSet.GetDataTableName()

        If LookupType.HasValue Then

            Dim Lookup As CCCLookup = CCCLookupFactory.GetLookupForControl(m_Column.ColumnName,
                        AvailableColumn.LookupDatabaseLogicalName, AvailableColumn.LookupDataSourceName,
                        AvailableColumn.LookupDataSourceColumnName,
                        Me.m_Row,
                        MainDataTableName,
                        Nothing,
                        Nothing,
                        AvailableColumn.LookupDataViewID
                        )
            ReloadDropDownList(Lookup)

        End If

    End Sub


    ''' <summary>
    ''' Allows developer to reload the lookup.
    ''' </summary>
    Public Sub ReloadDropDownList(ByVal Lookup As CCCLookup)

        ' Assigning through the Lookup property routes the new lookup to the inner lookup control,
        ' if there is one.
        Me.Lookup = Lookup

    End Sub

    ''' <summary>
    ''' Allows developer to reload the lookup.
    ''' </summary>
    Public Sub ReloadDropDownList(ByVal LookupDataTable As CCCDataTable, ByVal LookupDataView As CCCDataViewDataSet, ByVal LookupValueMember As String)

        ' The value member has to be a selected column of the view before the lookup is built over
        ' it.
        LookupDataView.Columns.EnsureColumnIsSelected(False, False, LookupValueMember)

        Dim Lookup As New CCCLookup(LookupDataTable, LookupDataView, LookupValueMember)

        ReloadDropDownList(Lookup)

    End Sub

    Public Sub MaintainDataForCombo(ByVal MaintenanceForm As CCCbaseForm)

        MaintainDataForCombo(MaintenanceForm, Nothing)

    End Sub

    Public Sub MaintainDataForCombo(ByVal MaintenanceForm As CCCbaseForm, ByVal OptionalTextToFind As String)

        MaintainDataForCombo(MaintenanceForm, OptionalTextToFind, Nothing)

    End Sub
    ''' <summary>
    ''' Passes maintenance to the inner lookup control. Any other control type raises a technical
    ''' exception naming this field. The shorter overloads pass Nothing for the text and the column
    ''' to find.
    ''' </summary>
    Public Sub MaintainDataForCombo(ByVal MaintenanceForm As CCCbaseForm, ByVal OptionalTextToFind As String, ByVal OptionalColumnToFindOn As String)

        CCCCheck.CheckNotNothing(MaintenanceForm, "MaintenanceForm")

        Dim ctl As ICCCLookupControl = TryCast(m_Control, ICCCLookupControl)
        If ctl IsNot Nothing Then
            ctl.MaintainDataForCombo(MaintenanceForm, OptionalTextToFind, OptionalColumnToFindOn)
        Else
            Throw New CCCTechnicalException(String.Format("The CCCField control ({0}) is not a suitable control type for the MaintainDataForCombo method. Control must implement ILookupControl (E.g. MultiColumnCombo).", Me.Name))
        End If

    End Sub

    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LookupControl() As ICCCLookupControl
        Get
            Return TryCast(Me.m_Control, ICCCLookupControl)
        End Get
    End Property

    ''' <summary>
    ''' Reads and writes go straight to the inner lookup control. With no such control the getter
    ''' returns Nothing and the setter discards the value.
    ''' </summary>
    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Property Lookup() As CCCLookup
        Get
            Dim ctl As ICCCLookupControl = TryCast(Me.m_Control, ICCCLookupControl)
            If ctl IsNot Nothing Then
                Return ctl.Lookup
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As CCCLookup)

            Dim ctl As ICCCLookupControl = TryCast(Me.m_Control, ICCCLookupControl)
            If ctl IsNot Nothing Then
                ctl.Lookup = Value
            End If

        End Set
    End Property
    ''' <summary>
    ''' Take a 500-wide field showing its label and a 24-wide find button, with GetScaledValue
    ''' leaving 160 unchanged. Its width is 500 − 160 − 24 = 316, less 1 gives 315. Check boxes and
    ''' radio buttons always start from 15, giving 14.
    ''' </summary>
    Protected Function GetAvailableSizeForControl() As Size

        Dim AvailableWidth As Integer

        Select Case Me.ControlType

            Case CCCFieldType.CheckBox, CCCFieldType.RadioButtons

                AvailableWidth = 15

            Case Else

                'Need to work out the width of the text box column, metadata can and should specify the size for this control
                '
                AvailableWidth = Me.Width
                If Me.ShowLabel Then
                    AvailableWidth -= BrivaBexStandardAppearanceLibrary.GetScaledValue(m_intLabelWidth)
                End If
                If Me.ShowFindButton Then
                    AvailableWidth -= btnFind_Width
                End If
                If Me.UseSpellChecking Then
                    AvailableWidth -= CccSpellCheckButton1_Width
                End If
                If Me.CustomDataControlTooltipTextShowIcon Then
                    AvailableWidth -= lblInfoToolTip_Width
                End If

        End Select

        Dim sz As Size
        ' User controls keep the full height. Other controls lose 2 pixels so they can sit at top
        ' 1 with a margin below.
        If Me.IsUserControl Then
            sz = New Size(AvailableWidth - 1, Me.Height)
        Else
            sz = New Size(AvailableWidth - 1, Me.Height - 2)
        End If

        Return sz

    End Function
    ''' <summary>
    ''' Without an inner control only the caption can be laid out. With one, the whole row is laid
    ''' out.
    ''' </summary>
    Protected Overridable Sub SetupControls()

        If m_Control Is Nothing Then

            SetupControls_Caption()

        Else

            SetupControlsCore()

        End If

    End Sub
    ''' <summary>
    ''' Hiding is applied to every child first. Layout then runs left to right: caption, data
    ''' control, then end buttons, each placed after the previous one's right edge.
    ''' </summary>
    Protected Overridable Sub SetupControlsCore()

        Me.SuspendLayout()
        Dim IsHidden As Boolean = IsHiddenField()


        ' Setup initial caption
        '
        lblCaption.Visible = (Not IsHidden)
        If m_Control IsNot Nothing Then
            m_Control.Visible = (Not IsHidden)
        End If
        Me.TabStop = (Not IsHidden)

        If Not btnFind Is Nothing Then
            btnFind.Visible = (Not IsHidden)
        End If

        If Not CccSpellCheckButton1 Is Nothing Then
            CccSpellCheckButton1.Visible = (Not IsHidden)
        End If

        If Not lblInfoToolTip Is Nothing Then
            lblInfoToolTip.Visible = (Not IsHidden)
        End If

        If Not IsHidden Then

            ' SetupControls_Caption returns the scaled label width. The control starts one pixel
            ' after the label's right edge, or at 0 without a label. For a 160 label, a width of
            ' 159 and Left 0 give position 160.
            Dim Position As Integer = SetupControls_Caption()

            'Position next control
            '
            If m_blnShowLabel Then
                Position = Position + 1 + lblCaption.Left
            Else
                Position = 0
            End If

            'Setup control
            '
            If (Not m_Control Is Nothing) Then
                SetupControls_Control(Position)

                Position = m_Control.Left + m_Control.Width + 1
            Else
                ' Without an inner control, the end buttons are packed against the right edge by
                ' subtracting their widths from the field width.
                Position = Me.Width
                If Me.ShowFindButton Then
                    Position = Position - btnFind_Width
                End If
                If Me.UseSpellChecking Then
                    Position = Position - CccSpellCheckButton1_Width
                End If
                If Me.ShowDisplayFieldToolTip Then
                    Position = Position - lblInfoToolTip_Width
                End If
            End If

            'Setup Find Button or spell check control
            '
            Position = SetupControls_EndCommandButtons(Position)

        End If

        Me.ResumeLayout(True)

        ' Refresh repaints at once, so the new layout, or the OnPaint placeholder, shows without
        ' waiting.
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' Styles and sizes the caption for the current read-only and required state and returns its
    ''' scaled width. It is safe to call before any column is bound.
    ''' </summary>
    Public Overridable Function SetupControls_Caption() As Integer

        lblCaption.Visible = m_blnShowLabel

        If Me.IsDesignTime Then
            If Me.IsReadOnly = True Then
                lblCaption.ForeColor = System.Drawing.SystemColors.GrayText
            Else
                lblCaption.ForeColor = System.Drawing.SystemColors.WindowText
            End If
        Else
            If Me.IsReadOnly = True Then
                lblCaption.ForeColor = BrivaBexStandardAppearanceLibrary.ReadOnlyColourFieldText
            Else
                lblCaption.ForeColor = BrivaBexStandardAppearanceLibrary.EditableColourFieldText
            End If
        End If

        'Ensure this is scaled correctly
        '
        Dim ScaledLabelWidth As Integer = BrivaBexStandardAppearanceLibrary.GetScaledValue(m_intLabelWidth)
        ' One pixel is taken off the scaled width, so a 160 label becomes 159. SetupControlsCore
        ' adds the pixel back when positioning the control.
        If (ScaledLabelWidth > 1) Then
            ScaledLabelWidth -= 1
        End If
        ' Equal minimum and maximum sizes pin the label to exactly this width and the field
        ' height, whatever its text length.
        lblCaption.MinimumSize = New Size(ScaledLabelWidth, Me.Height)
        lblCaption.MaximumSize = lblCaption.MinimumSize
        lblCaption.Width = ScaledLabelWidth

        lblCaption.Text = Me.GetCaption

        Dim TooltipTextForField As String = Nothing
        ' Custom tooltip text wins. Otherwise the column's own caption becomes the tooltip only
        ' when the label shows something else, such as a CaptionOverride. Blank text leaves any
        ' earlier tooltip in place, because JanusSuperTip1SetSuperTip ignores it.
        If Len(m_strCustomDataControlToolTipText) > 0 Then
            TooltipTextForField = m_strCustomDataControlToolTipText

        ElseIf Not Me.m_Column Is Nothing AndAlso Not ColumnInfo Is Nothing AndAlso
            Not String.Equals(ColumnInfo.Caption, lblCaption.Text, StringComparison.OrdinalIgnoreCase) Then

            TooltipTextForField = ColumnInfo.Caption

        End If

        If Len(TooltipTextForField) > 0 Then
            Me.JanusSuperTip1SetSuperTip(lblCaption, TooltipTextForField)
        End If

        ' Required marking runs before the colon is added. The tooltip comparison above also sees
        ' the text without the colon.
        SetControlRequiredAppearance(ScaledLabelWidth)

        ' The text is trimmed before the check, so " Name " becomes "Name:", "Total:" is unchanged
        ' and an empty caption stays empty.
        If BrivaBexStandardAppearanceLibrary.LabelsUseColons Then

            'Add the colon
            '
            lblCaption.Text = lblCaption.Text.Trim()
            If Len(lblCaption.Text) > 0 AndAlso Not lblCaption.Text.EndsWith(":") Then
                lblCaption.Text &= ":"
            End If

        End If

        Return ScaledLabelWidth

    End Function

    ''' <summary>
    ''' Applies the read-only state, password masking, position and size to the inner control.
    ''' NextPosition is the left edge computed from the caption.
    ''' </summary>
    Protected Overridable Sub SetupControls_Control(ByVal NextPosition As Integer)


        Dim MultiSelect As CCCMultiSelectField = TryCast(m_Control, CCCMultiSelectField)
        Dim EditTextBoxControl As Janus.Windows.GridEX.EditControls.EditBase = TryCast(m_Control, Janus.Windows.GridEX.EditControls.EditBase)

        ' Read-only is applied in the way each control supports: multi-select fields through
        ' IsReallyReadOnly, Janus edit controls through ReadOnly, and any other control by
        ' disabling it.
        If Me.IsReadOnly Then
            If MultiSelect IsNot Nothing Then
                MultiSelect.IsReallyReadOnly = True
            ElseIf EditTextBoxControl IsNot Nothing Then
                EditTextBoxControl.ReadOnly = True
            Else
                m_Control.Enabled = False
            End If
            ' Both branches apply the standard appearance with the same arguments, after the
            ' read-only state has been set. The custom colours stay Color.Empty unless they were
            ' set on this field.
            BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(m_Control,
                                                                        Me.CustomEditableColourField, Me.CustomEditableColourFieldText,
                                                                        Me.CustomReadOnlyColourField, Me.CustomReadOnlyColourFieldText,
                                                                        Me.IsDesignTime)
        Else
            If MultiSelect IsNot Nothing Then
                MultiSelect.IsReallyReadOnly = False
            ElseIf EditTextBoxControl IsNot Nothing Then
                EditTextBoxControl.ReadOnly = False
            Else
                m_Control.Enabled = True
            End If
            BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(m_Control,
                                                                        Me.CustomEditableColourField, Me.CustomEditableColourFieldText,
                                                                        Me.CustomReadOnlyColourField, Me.CustomReadOnlyColourFieldText,
                                                                        Me.IsDesignTime)
        End If

        ' Masking covers a Janus EditBox or the text box inside a Janus MultiColumnCombo.
        ' vbNullChar switches masking off.
        Dim txt As Janus.Windows.GridEX.EditControls.EditBox = TryCast(m_Control, Janus.Windows.GridEX.EditControls.EditBox)
        If txt IsNot Nothing Then

            If Me.HideTextWithPasswordChars Then
                txt.PasswordChar = "*"c
            Else
                txt.PasswordChar = vbNullChar
            End If

        Else
            Dim cmb As Janus.Windows.GridEX.EditControls.MultiColumnCombo = TryCast(m_Control, Janus.Windows.GridEX.EditControls.MultiColumnCombo)

            If cmb IsNot Nothing Then

                If cmb.TextBox IsNot Nothing Then
                    If Me.HideTextWithPasswordChars Then
                        cmb.TextBox.PasswordChar = "*"c
                    Else
                        cmb.TextBox.PasswordChar = vbNullChar
                    End If
                End If


            End If

        End If


        ' Setup control
        '
        m_Control.Left = NextPosition
        If IsUserControl Then
            m_Control.Top = 0
        Else
            m_Control.Top = 1
        End If

        Dim sz As Size = GetAvailableSizeForControl()
        ' With AutoWidth the metadata-driven width is applied and recorded as the ceiling OnResize
        ' grows back to. Without it the control fills the available width.
        If m_blnAutoWidth Then

            Me.SetControlWidth(m_Control, sz, Me.ControlType, Me.DataSourceColumnInfo)
            m_intInitialControlWidth = m_Control.Width

        Else
            m_Control.Width = sz.Width
        End If
        ' The height fills the space when AutoHeight is off or the space is under 21. Otherwise
        ' the height recorded at creation is kept. A 23-high field gives 21 of space for a
        ' non-user control, so an auto-height control keeps its own height.
        If Not m_blnAutoHeight Or sz.Height < 21 Then
            m_Control.Height = sz.Height
        Else
            m_Control.Height = m_intInitialControlHeight
        End If

    End Sub
    ''' <summary>
    ''' False when there is no inner control, because TypeOf Nothing is never True.
    ''' </summary>
    Public ReadOnly Property IsUserControl() As Boolean
        Get
            Return (TypeOf (m_Control) Is UserControl)
        End Get
    End Property

#Region "'Protected Properties and Methods"

    ''' <summary>
    ''' The spell-check button is created on demand by SetupControls_EndCommandButtons. These widths
    ''' are read by layout both before and after the buttons exist.
    ''' </summary>
    Private CccSpellCheckButton1 As CCCSpellCheckButton
    Private CccSpellCheckButton1_Width As Integer = 24
    Private btnFind_Width As Integer = 24
    Private lblInfoToolTip_Width As Integer = 16

    ''' <summary>
    ''' Places the find, spell-check and info children in that order after NextPosition, creating
    ''' each on first need and hiding the ones not wanted. Returns the position after the last one
    ''' shown. The creation-time Location values are replaced as soon as Left is set.
    ''' </summary>
    Protected Overridable Function SetupControls_EndCommandButtons(ByVal NextPosition As Integer) As Integer

        If Me.ShowFindButton Then

            If btnFind Is Nothing Then

                btnFind = New BrivaBex.FENSALIXButton
                btnFind.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
                btnFind.Location = New System.Drawing.Point(422, 1)
                btnFind.Name = "btnFind"
                btnFind.Size = New System.Drawing.Size(btnFind_Width, 21)
                btnFind.StandardButtonSize = StandardButtonSize.Custom
                btnFind.TabIndex = 8
                btnFind.Text = "..."
                btnFind.ToolTipText = "Maintain Lookup Data"
                Me.Controls.Add(btnFind)

            End If

            btnFind.Visible = True
            Me.SetupFindButton()
            ' The width is re-read after SetupFindButton has sized the button, so later layout and
            ' resize passes use the type-specific or custom width.
            btnFind_Width = btnFind.Width
            btnFind.Left = NextPosition
            NextPosition = btnFind.Left + btnFind_Width

        Else

            If Not btnFind Is Nothing Then
                btnFind.Visible = False
            End If

        End If
        If Me.UseSpellChecking Then
            If CccSpellCheckButton1 Is Nothing Then
                CccSpellCheckButton1 = New CCCSpellCheckButton
                CccSpellCheckButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
                CccSpellCheckButton1.Location = New System.Drawing.Point(422, 1)
                CccSpellCheckButton1.Name = "CccSpellCheckButton1"
                CccSpellCheckButton1.Size = New System.Drawing.Size(CccSpellCheckButton1_Width, 21)
                CccSpellCheckButton1.TabIndex = 9
                Me.Controls.Add(CccSpellCheckButton1)
            End If
            CccSpellCheckButton1.Visible = True
            CccSpellCheckButton1.SpellCheckCore.SpellCheckSource = Me
            ' The spell-check button stays visible on read-only fields but is disabled there.
            CccSpellCheckButton1.Enabled = Not Me.IsReadOnly
            CccSpellCheckButton1.Left = NextPosition
            NextPosition = CccSpellCheckButton1.Left + CccSpellCheckButton1_Width
        Else
            If Not CccSpellCheckButton1 Is Nothing Then
                CccSpellCheckButton1.Visible = False
            End If
        End If

        If Me.ShowDisplayFieldToolTip Then
            If lblInfoToolTip Is Nothing Then
                lblInfoToolTip = New System.Windows.Forms.Label
                lblInfoToolTip.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
                lblInfoToolTip.BackColor = System.Drawing.Color.Transparent
                lblInfoToolTip.Location = New System.Drawing.Point(429, 1)
                lblInfoToolTip.Name = "lblInfoToolTip"
                lblInfoToolTip.Size = New System.Drawing.Size(lblInfoToolTip_Width, 21)
                lblInfoToolTip.TabIndex = 21
                Me.Controls.Add(lblInfoToolTip)
            End If
            lblInfoToolTip.Visible = True
            If (lblInfoToolTip.Image Is Nothing) Then
                lblInfoToolTip.Image = BrivaBexResourcesLibrary.InfoSmall
            End If
            JanusSuperTip1SetSuperTip(lblInfoToolTip, Me.FindFieldToolTipToUse())

            lblInfoToolTip.Left = NextPosition
            NextPosition = lblInfoToolTip.Left + lblInfoToolTip_Width
        Else
            If Not Me.lblInfoToolTip Is Nothing Then
                Me.lblInfoToolTip.Visible = False
            End If
        End If

        Return NextPosition

    End Function

    ''' <summary>
    ''' Empty text does nothing, so any earlier tip remains. The tooltip component and its container
    ''' are created lazily on the first non-empty call.
    ''' </summary>
    Protected Overridable Sub JanusSuperTip1SetSuperTip(ByVal component As ComponentModel.Component, ByVal TooltipText As String)
        If Len(TooltipText) > 0 Then
            If components Is Nothing Then
                components = New ComponentModel.Container
            End If
            If Me.JanusSuperTip1 Is Nothing Then
                Me.JanusSuperTip1 = New Janus.Windows.Common.JanusSuperTip(components)
                Me.JanusSuperTip1.AutoPopDelay = 200000
                Me.JanusSuperTip1.ImageList = Nothing
                Me.JanusSuperTip1.OfficeColorScheme = Janus.Windows.Common.OfficeColorScheme.Default
                Me.JanusSuperTip1.ShowAlways = True
            End If
            Dim stSet As New Janus.Windows.Common.SuperTipSettings
            stSet.Text = TooltipText
            Me.JanusSuperTip1.SetSuperTip(component, stSet)
        End If

    End Sub
    ''' <summary>
    ''' Priority: a non-blank CaptionOverride, then the metadata's alternative caption for the bound
    ''' column, then, for unbound fields, the binding's field name, then ColumnNameForBinding, then
    ''' the "&lt;Caption&gt;" placeholder.
    ''' </summary>
    Overridable Function GetCaption() As String

        If Not CCCBlankLibrary.IsBlank(m_strCaptionOverride) Then

            Return m_strCaptionOverride

        ElseIf Not Me.m_Column Is Nothing Then

            GetCaption = CCCDataSetLibrary.GetAlternativeCaptionForColumn(Me.m_Column)

            ' When the feature flag tolerates missing metadata, a column from a defined data
            ' source without metadata gets an empty caption.
            If Not Me.m_Column.Table.DataSourceDefinitionRow Is Nothing _
                AndAlso Me.DataSourceColumnInfo Is Nothing _
                AndAlso CCCFeatures.IgnoreDataSourceColumnsMissing Then

                'Don't give out a nasty caption
                '
                GetCaption = ""

            End If

        Else

            GetCaption = GetBoundColumnName()
            If Len(GetCaption) = 0 AndAlso Len(ColumnNameForBinding) > 0 Then
                GetCaption = ColumnNameForBinding
            End If
            If Len(GetCaption) = 0 Then
                GetCaption = "<Caption>"
            End If

        End If
    End Function
    ''' <summary>
    ''' True only when the designer asked for the button and the data is not hidden from the user.
    ''' </summary>
    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Protected ReadOnly Property ShowFindButton() As Boolean
        Get
            Return (Me.m_blnDataIsHidden = False AndAlso Me.m_blnShowFindButtonOverride)
        End Get
    End Property
    ''' <summary>
    ''' With AutoWidth on and a recorded width of 200, shrinking the space to 150 narrows the
    ''' control to 150, and widening to 300 brings it back to Min(200, 300) = 200. With AutoWidth
    ''' off the control fills any space over 10. Height follows only when AutoHeight is off and the
    ''' space is at least 22.
    ''' </summary>
    Protected Overrides Sub OnResize(ByVal e As EventArgs)

        MyBase.OnResize(e)

        If Not m_Control Is Nothing Then

            Dim sz As Size = GetAvailableSizeForControl()

            If Not m_blnAutoWidth And sz.Width > 10 Then
                m_Control.Width = sz.Width
            ElseIf sz.Width > 10 Then
                If sz.Width < m_Control.Width Then
                    m_Control.Width = sz.Width
                ElseIf m_Control.Width < m_intInitialControlWidth Then
                    m_Control.Width = Math.Min(m_intInitialControlWidth, sz.Width)
                End If
            End If

            If Not m_blnAutoHeight And sz.Height >= 22 Then
                If m_Control.Height <> sz.Height Then
                    m_Control.Height = sz.Height
                End If
            End If

            ' The end children are repositioned in the same order SetupControls_EndCommandButtons
            ' uses: find, spell check, then the info icon.
            Dim NextPosition As Integer = m_Control.Left + m_Control.Width + 1

            If Me.ShowFindButton AndAlso Not btnFind Is Nothing Then
                btnFind.Left = m_Control.Left + m_Control.Width
                NextPosition = NextPosition + btnFind_Width
            End If
            If Me.UseSpellChecking AndAlso Not CccSpellCheckButton1 Is Nothing Then
                CccSpellCheckButton1.Left = NextPosition
                NextPosition = NextPosition + CccSpellCheckButton1_Width
            End If
            If Me.CustomDataControlTooltipTextShowIcon AndAlso Not Me.lblInfoToolTip Is Nothing Then
                lblInfoToolTip.Left = NextPosition
                NextPosition = NextPosition + lblInfoToolTip_Width
            End If


        End If

    End Sub


    ''' <summary>
    ''' Width priority: the metadata FieldWidth, then a guess for text and date types, then the
    ''' combined width of the visible drop-down columns for lookups, then the control's current
    ''' width. Without metadata the width is 0 before scaling.
    ''' </summary>
    Protected Sub SetControlWidth(ByVal Control As Control, ByVal AvailableSize As Size, ByVal ControlType As CCCFieldType, ByVal DataSourceColumnInfo As CCC_DataSource_ColumnRow)

        Dim Width As Integer
        If DataSourceColumnInfo Is Nothing Then
            Width = 0
        ElseIf DataSourceColumnInfo.FieldWidth IsNot Nothing Then
            Width = DataSourceColumnInfo.FieldWidth
        Else

            Select Case ControlType


                Case CCCFieldType.Text, CCCFieldType.IDText, CCCFieldType.TextASCII

                    Width = CCCFieldLibrary.GuessColumnWidthForText(DataSourceColumnInfo, True)

                Case CCCFieldType.Date, CCCFieldType.DateTime, CCCFieldType.Time, CCCFieldType.DateDropDown, CCCFieldType.TimeDropDown


                    ' Without a designer override the date format comes from the metadata's
                    ' DateTimeOptions. A TimeSpan column is treated as time only, and anything
                    ' else as date and time.
                    If m_ControlTypeOverride = CCCFieldType.ControlTypeNotSpecified Then
                        Dim NewFieldType As DateTimeOptions = DateTimeOptions.DateAndTime
                        If Not DataSourceColumnInfo.DateTimeOptions Is Nothing Then
                            NewFieldType = DataSourceColumnInfo.DateTimeOptions
                        ElseIf String.Equals(DataSourceColumnInfo.CodeDataType, "System.TimeSpan", StringComparison.OrdinalIgnoreCase) Then
                            NewFieldType = DateTimeOptions.TimeOnly
                        End If

                        Width = CCCFieldLibrary.GuessColumnWidthForText(GetType(Date), 0, NewFieldType, True)
                        Exit Select
                    End If

                    Select Case ControlType

                        Case CCCFieldType.Time

                            Width = CCCFieldLibrary.GuessColumnWidthForText(GetType(Date), 0, DateTimeOptions.TimeOnly, True)

                        Case CCCFieldType.Date

                            Width = CCCFieldLibrary.GuessColumnWidthForText(GetType(Date), 0, DateTimeOptions.DateOnly, True)

                        Case CCCFieldType.DateDropDown

                            Width = CCCFieldLibrary.GuessColumnWidthForText(GetType(Date), 0, DateTimeOptions.DateOnly, True)

                        Case CCCFieldType.TimeDropDown

                            Width = CCCFieldLibrary.GuessColumnWidthForText(GetType(Date), 0, DateTimeOptions.TimeOnly, True)

                        Case Else

                            Width = CCCFieldLibrary.GuessColumnWidthForText(GetType(Date), 0, DateTimeOptions.DateAndTime, True)

                    End Select


                ' For example, visible drop-down columns of 80 and 120 beside a hidden 60 give
                ' 200. An empty or fully hidden list falls back to the control's current width.
                Case CCCFieldType.IDTier1Combo, CCCFieldType.IDTier2DropDown, CCCFieldType.IDSearchable, CCCFieldType.IDTier2Combo

                    ' To be safe, set the combo control width from the metadata
                    '
                    Dim txt As Janus.Windows.GridEX.EditControls.MultiColumnCombo = TryCast(Control, Janus.Windows.GridEX.EditControls.MultiColumnCombo)
                    If Not txt Is Nothing Then

                        Dim DropDownListWidth As Integer = 0
                        For Each colGridEX As Janus.Windows.GridEX.GridEXColumn In txt.DropDownList.Columns
                            If colGridEX.Visible Then
                                DropDownListWidth += colGridEX.Width
                            End If
                        Next
                        If DropDownListWidth > 0 Then
                            Width = DropDownListWidth
                            Exit Select
                        End If

                    End If

                    Width = Control.Width

                Case Else

                    Width = Control.Width

            End Select

        End If

        ' The chosen width is scaled and then capped at the available width; capping also switches
        ' AutoWidth on. A width of 400 in 315 of space becomes 315.
        Width = BrivaBexStandardAppearanceLibrary.GetScaledValue(Width)

        If Width > AvailableSize.Width Then
            Width = AvailableSize.Width
            m_blnAutoWidth = True
        End If

        Control.Width = Width

    End Sub

    ''' <summary>
    ''' Shared by all fields. Setting it False keeps the bold caption of required fields but never
    ''' shows the icon.
    ''' </summary>
    Public Shared Property UseRequiredFieldIcon As Boolean = True

    ''' <summary>
    ''' A field is marked only when visible, required, enabled, editable and showing its label.
    ''' Check boxes are never marked.
    ''' </summary>
    Public ReadOnly Property GetShouldMarkAsRequired() As Boolean
        Get
            Dim blnMark As Boolean = False
            If Not Me.IsHiddenField AndAlso Me.IsRequired And Me.Enabled And Not Me.IsReadOnly AndAlso ShowLabel Then
                If Me.ControlType = CCCFieldType.CheckBox Then
                    blnMark = False
                Else
                    blnMark = True
                End If
            End If

            Return blnMark
        End Get
    End Property

    ''' <summary>
    ''' Required fields get a bold caption and, where the label has room, an icon at its right end.
    ''' Otherwise the default scaled font is restored and the icon hidden.
    ''' </summary>
    Protected Overridable Sub SetControlRequiredAppearance(ByVal ScaledLabelWidth As Integer)

        If Me.GetShouldMarkAsRequired Then
            'Caption must be in bold
            '
            If lblCaption.Font.Style <> FontStyle.Bold Then
                lblCaption.Font = New Font(BrivaBexStandardAppearanceLibrary.GetScaledDefaultFont(), FontStyle.Bold)
            End If

            If Me.lblRequired Is Nothing Then

                Me.lblRequired = New System.Windows.Forms.Label
                Me.lblRequired.BackColor = System.Drawing.Color.Transparent
                Me.lblRequired.Location = New System.Drawing.Point(163, 1)
                Me.lblRequired.Name = "lblRequired"
                Me.lblRequired.Size = New System.Drawing.Size(10, 21)
                Me.lblRequired.TabIndex = 22
                Me.Controls.Add(Me.lblRequired)
                ' Child index 0 brings the icon to the front of the z-order, so it draws over the
                ' caption it overlaps.
                Me.Controls.SetChildIndex(Me.lblRequired, 0)

            End If
            ' With a label scaled to 159 and the 10-wide icon, 149 > 20, so the icon sits at Left
            ' 149 just inside the label's edge. A label 30 wide or less leaves no room and hides
            ' it.
            If UseRequiredFieldIcon AndAlso ScaledLabelWidth - Me.lblRequired.Width > 20 Then
                Me.lblRequired.Left = ScaledLabelWidth - Me.lblRequired.Width
                Me.lblRequired.Visible = Not IsHiddenField()
                Me.lblRequired.Image = BrivaBexResourcesLibrary.RequiredField
                JanusSuperTip1SetSuperTip(Me.lblRequired, "Required field")
            Else
                Me.lblRequired.Visible = False
            End If

        Else
            lblCaption.Font = BrivaBexStandardAppearanceLibrary.GetScaledDefaultFont

            If Not Me.lblRequired Is Nothing Then
                Me.lblRequired.Visible = False
            End If
        End If

        lblCaption.SetHasControlFontBeenScaled(True)

    End Sub

    Private Sub btnFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFind.Click
        Me.OnFindButtonClicked()
    End Sub

    ''' <summary>
    ''' Subscribers take full control of the click. Without them, the default handles only
    ''' lookup-data-source lookups.
    ''' </summary>
    Protected Overridable Sub OnFindButtonClicked()

        ' FindButtonClickedEvent is the delegate field Visual Basic generates for the event, so
        ' this tests whether anyone has subscribed.
        If Not Me.FindButtonClickedEvent Is Nothing AndAlso Me.FindButtonClickedEvent.GetInvocationList.Length > 0 Then

            RaiseEvent FindButtonClicked(Me, New EventArgs)

        Else

            'Ensure we have a lookup set
            '
            Dim l As CCCLookup = Me.Lookup
            Dim dscol As ICCCAvailableColumn = Nothing
            If Not Me.BoundColumn Is Nothing Then
                dscol = Me.BoundColumn.DataSourceColumnInfo
            End If

            If Not l Is Nothing AndAlso Not dscol Is Nothing AndAlso dscol.LookupType IsNot Nothing Then

                Select Case dscol.LookupType
                    ' The details form type registered under the lookup data source's form name is
                    ' found. A list-and-details maintenance form over the lookup's table and view
                    ' is then handed to MaintainDataForCombo. Other lookup types do nothing.
                    Case VallaDor.LookupType.UseLookupDataSource

                        'Maintain in form
                        '
                        Dim DetailsFormName As String = CCCDataEntryFormFactory.GetFormNameForDataSource(l.DataTable.DataSourceDefinition, False)
                        Dim DetailsFormType As Type = CCCbaseSharedReplaceableLibrary(Of CCCDataEntryFormFactory).GetInstance().FindDetailsFormType(DetailsFormName)

                        Dim FindForm As New CCCGenericMaintenanceListAndDetailsForm(l.DataTable, l.DataView, DetailsFormType, Nothing, False)

                        If Not FindForm Is Nothing Then
                            Me.MaintainDataForCombo(FindForm)
                        End If


                End Select

            End If

        End If

    End Sub

    Private Sub m_Control_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles m_Control.KeyDown
        Me.DataControlKeyDown(e)
    End Sub
    ''' <summary>
    ''' For both calendar combo types, Backspace clears the date at once through IsNullDate and
    ''' every other key goes to the info-popup check. Other controls send all keys to that check.
    ''' </summary>
    Protected Overridable Sub DataControlKeyDown(ByVal e As KeyEventArgs)
        Dim ctl As CCCCalendarCombo = TryCast(Me.m_Control, CCCCalendarCombo)
        If (Not ctl Is Nothing) Then
            If e.KeyCode = Keys.Back Then
                'Quickly set empty
                '
                ctl.IsNullDate = True
            Else
                HandleDataSourceInfoPopup(m_Control, e)
            End If
            Exit Sub
        End If

        'DateTime cal
        '
        Dim ctlDateTime As CCCDateTimeCalendarCombo = TryCast(Me.m_Control, CCCDateTimeCalendarCombo)
        If (Not ctlDateTime Is Nothing) Then
            If e.KeyCode = Keys.Back Then
                'Quickly set empty
                '
                ctlDateTime.IsNullDate = True
            Else
                HandleDataSourceInfoPopup(m_Control, e)
            End If
            Exit Sub
        End If

        Me.HandleDataSourceInfoPopup(m_Control, e)

    End Sub

    ''' <summary>
    ''' Focus, mouse, click and text events from the inner control, and most of them from the
    ''' caption, are re-raised on the field itself, so code subscribing to the field sees them.
    ''' </summary>
    Private Sub m_Control_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_Control.GotFocus, lblCaption.GotFocus
        Me.OnGotFocus(New EventArgs)
    End Sub
    Private Sub m_Control_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_Control.LostFocus, lblCaption.LostFocus
        Me.OnLostFocus(New EventArgs)
    End Sub
    Private Sub m_Control_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles m_Control.MouseClick, lblCaption.MouseClick
        Me.OnMouseClick(e)
    End Sub
    Private Sub m_Control_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles m_Control.MouseDoubleClick, lblCaption.MouseDoubleClick
        Me.OnMouseDoubleClick(e)
    End Sub
    Private Sub m_Control_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_Control.TextChanged
        Me.OnTextChanged(New EventArgs)
    End Sub

    Private Sub m_Control_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_Control.Click, lblCaption.Click
        Me.OnClick(New EventArgs)
    End Sub
    Private Sub m_Control_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_Control.DoubleClick, lblCaption.DoubleClick
        Me.OnDoubleClick(New EventArgs)
    End Sub

    ''' <summary>
    ''' Until an inner control exists, a white box with a grey border marks its place. Its x uses
    ''' the unscaled label width. Its height is 20 for a single-line auto-height field at least 23
    ''' high, otherwise the available height less 1.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)

        MyBase.OnPaint(e)

        If m_Control Is Nothing Then

            'Get the size for control
            '
            Dim sz As Size = GetAvailableSizeForControl()
            sz.Height -= 1

            If m_blnAutoHeight And Not m_blnAllowMultiLineControl And Me.Height >= 23 Then
                sz.Height = 20
            End If

            'Draw an empty rectangle where the control will go
            '
            Dim x As Integer = 0
            If lblCaption.Visible Then x = m_intLabelWidth

            e.Graphics.FillRectangle(Brushes.White, x, 1, sz.Width, sz.Height)
            e.Graphics.DrawRectangle(Pens.Gray, x, 1, sz.Width, sz.Height)

        End If
    End Sub

#End Region

    ''' <summary>
    ''' Shift+F1 is consumed, with Handled and SuppressKeyPress set so the inner control does not
    ''' also act on it, and opens the column info dialog. All other keys pass through.
    ''' </summary>
    Public Overridable Sub HandleDataSourceInfoPopup(ByVal ctl As Control, ByVal e As KeyEventArgs)
        'Info - shift + F1
        '
        If e.Shift AndAlso e.KeyCode = Keys.F1 Then

            'No more processing for this key
            '
            e.Handled = True
            e.SuppressKeyPress = True

            'Show info
            '
            Me.HandleDataSourceInfoPopup_Info()


        End If

    End Sub

    ''' <summary>
    ''' Gathers the caption text, value, column, metadata, lookup and permissions into the field
    ''' info dialog. BoundColumn goes to GetFieldPermissions, which checks it with
    ''' CCCCheck.CheckNotNothing.
    ''' </summary>
    Public Sub HandleDataSourceInfoPopup_Info()
        Dim dsCol As VallaDor.ICCCAvailableColumn = Nothing
        If Not Me.BoundColumn Is Nothing Then
            dsCol = Me.BoundColumn.DataSourceColumnInfo
        End If


        CCCMessagePresentation.ShowFieldInfo(Me.m_Control, Me.lblCaption.Text, Me.Value, Me.BoundColumn, dsCol, Me.Lookup, Me.GetFieldPermissions(Me.BoundColumn), Nothing)

    End Sub


    ''' <summary>
    ''' Changes the button's text, image and width through SetupFindButton during the next layout.
    ''' </summary>
    <Browsable(True)> _
    <Description("What kind of button should be displayed in the field control when the Find button is displayed.")> _
    <DefaultValue(GetType(CCCFindButtonType), "Ellipses")> _
    Public Property FindButtonType() As CCCFindButtonType
        Get
            Return m_FindButtonType
        End Get
        Set(ByVal Value As CCCFindButtonType)

            m_FindButtonType = Value

            SetupControls()

        End Set

    End Property
    ''' <summary>
    ''' Custom takes its text, image and width from the CustomFindButton properties. The other
    ''' members choose fixed text in FindTextForFindButton and fixed widths in SizeFindButton.
    ''' </summary>
    Public Enum CCCFindButtonType
        Blank
        Ellipses
        Search
        Find
        Custom
    End Enum
    Private m_FindButtonType As CCCFindButtonType = CCCFindButtonType.Ellipses
    Private m_CustomFindButtonText As String = ""
    Private m_strCustomFindButtonToolTipText As String = ""
    Private m_strCustomDataControlToolTipText As String = ""
    Private m_CustomDataControlTooltipTextShowIcon As Boolean = False
    Private m_CustomFindButtonImage As System.Drawing.Image
    Private m_CustomFindButtonWidth As Integer = 0
    Private m_blnFindButtonIsEnabledOverride As Boolean

    <Browsable(True)> _
    <Description("The text displayed on the find button when FindButtonType=Custom.")> _
    <DefaultValue("")> _
    Public Property CustomFindButtonText() As String
        Get
            Return m_CustomFindButtonText
        End Get
        Set(ByVal Value As String)

            m_CustomFindButtonText = Value

            SetupControls()

        End Set
    End Property
    <Browsable(True)> _
    <Description("The tooltip displayed for the find button, leave blank for default.")> _
    <DefaultValue("")> _
    Public Property CustomFindButtonToolTipText() As String
        Get
            Return m_strCustomFindButtonToolTipText
        End Get
        Set(ByVal Value As String)

            m_strCustomFindButtonToolTipText = Value

            SetupControls()

        End Set
    End Property

    <Browsable(True)> _
    <Description("The tooltip displayed on the data control in the CCCField. Default is no tool tip.")> _
    <DefaultValue("")> _
    Public Property CustomDataControlToolTipText() As String
        Get
            Return m_strCustomDataControlToolTipText
        End Get
        Set(ByVal Value As String)

            m_strCustomDataControlToolTipText = Value

            SetupControls()

        End Set
    End Property

    <DefaultValue(False)> _
    <Description("Determines if the field's tooltip (CustomDataControlToolTipText) should be displayed as an icon.")> _
    Public Property CustomDataControlTooltipTextShowIcon() As Boolean
        Get
            Return m_CustomDataControlTooltipTextShowIcon
        End Get
        Set(ByVal Value As Boolean)

            m_CustomDataControlTooltipTextShowIcon = Value

            Me.SetupControls()

        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing unless the info icon is enabled. Custom tooltip text wins over the column's
    ''' descriptive text. Either one is trimmed and followed by a blank line and the Shift+F1 hint.
    ''' With neither, the result is Nothing.
    ''' </summary>
    Private Function FindFieldToolTipToUse() As String

        If Me.CustomDataControlTooltipTextShowIcon Then

            Dim strCaption As String = Nothing

            If Len(Trim(Me.CustomDataControlToolTipText)) > 0 Then
                strCaption = CCCStringLibrary.WrapLines(Trim(Me.CustomDataControlToolTipText)) & vbNewLine & vbNewLine & CCCStringLibrary.WrapLines("NOTE: You can press the [Shift] + [F1] keys from within a field to open the Data Source Column info about it.")
            Else
                If Not Me.ColumnInfo Is Nothing AndAlso Len(Trim(Me.ColumnInfo.DescriptiveText)) > 0 Then
                    strCaption = Trim(Me.ColumnInfo.DescriptiveText) & vbNewLine & vbNewLine & CCCStringLibrary.WrapLines("NOTE: You can press the [Shift] + [F1] keys from within a field to open the full Data Source Column info about it.")
                End If
            End If

            Return strCaption

        End If

        Return Nothing

    End Function

    ''' <summary>
    ''' At design time the icon shows whenever it is enabled. At run time it also needs tooltip text
    ''' from FindFieldToolTipToUse.
    ''' </summary>
    Private ReadOnly Property ShowDisplayFieldToolTip() As Boolean
        Get
            Return (Me.CustomDataControlTooltipTextShowIcon AndAlso (BrivaBexLibrary.GetIsDesignTime(Me) OrElse Len(Me.FindFieldToolTipToUse()) > 0))
        End Get
    End Property

    <Browsable(True)> _
    <Description("The image displayed on the find button when FindButtonType=Custom.")> _
     <DefaultValue(GetType(System.Drawing.Image), Nothing)> _
    Public Property CustomFindButtonImage() As System.Drawing.Image
        Get
            Return m_CustomFindButtonImage
        End Get
        Set(ByVal Value As System.Drawing.Image)

            m_CustomFindButtonImage = Value

            SetupControls()

        End Set
    End Property
    <Browsable(True)> _
    <Description("Allows developer to change the find button width (0 means use default width).")> _
     <DefaultValue(0)> _
    Public Property CustomFindButtonWidth() As Integer
        Get
            Return m_CustomFindButtonWidth
        End Get
        Set(ByVal Value As Integer)

            m_CustomFindButtonWidth = Value

            SetupControls()

        End Set
    End Property

    ''' <summary>
    ''' The setter only re-runs SetupFindButton, which recomputes the button's enabled state without
    ''' a full layout.
    ''' </summary>
    <Browsable(True)> _
    <Description("Allows developer to enable the find button even when the field is readonly.")> _
    <DefaultValue(False)> _
    Public Property FindButtonIsEnabledOverride() As Boolean
        Get
            Return m_blnFindButtonIsEnabledOverride
        End Get
        Set(ByVal Value As Boolean)

            m_blnFindButtonIsEnabledOverride = Value

            SetupFindButton()

        End Set
    End Property

    ''' <summary>
    ''' Color.Empty means no custom colour. The ShouldSerialize and Reset pairs follow the designer
    ''' naming pattern, so only non-empty colours are written to designer code. The Reset methods
    ''' clear the field without reapplying the appearance.
    ''' </summary>
    <CCCSpellCheckerIgnoreAttribute(False)> _
    Public Property CustomEditableColourField() As System.Drawing.Color
        Get
            Return m_CustomEditableColourField
        End Get
        Set(ByVal value As System.Drawing.Color)

            m_CustomEditableColourField = value
            ResetColoursIfNeeded()

        End Set
    End Property
    <Browsable(False)> _
    Public Function ShouldSerializeCustomEditableColourField() As Boolean
        Return m_CustomEditableColourField <> System.Drawing.Color.Empty
    End Function
    <Browsable(False)> _
    Public Sub ResetCustomEditableColourField()
        m_CustomEditableColourField = System.Drawing.Color.Empty
    End Sub
    <CCCSpellCheckerIgnoreAttribute(False)> _
    Public Property CustomEditableColourFieldText() As System.Drawing.Color
        Get
            Return m_CustomEditableColourFieldText
        End Get
        Set(ByVal value As System.Drawing.Color)

            m_CustomEditableColourFieldText = value
            ResetColoursIfNeeded()

        End Set
    End Property
    <Browsable(False)> _
    Public Function ShouldSerializeCustomEditableColourFieldText() As Boolean
        Return m_CustomEditableColourFieldText <> System.Drawing.Color.Empty
    End Function
    <Browsable(False)> _
    Public Sub ResetCustomEditableColourFieldText()
        m_CustomEditableColourFieldText = System.Drawing.Color.Empty
    End Sub
    <CCCSpellCheckerIgnoreAttribute(False)> _
    Public Property CustomReadOnlyColourField() As System.Drawing.Color
        Get
            Return m_CustomReadOnlyColourField
        End Get
        Set(ByVal value As System.Drawing.Color)

            m_CustomReadOnlyColourField = value
            ResetColoursIfNeeded()

        End Set
    End Property
    <Browsable(False)> _
    Public Function ShouldSerializeCustomReadOnlyColourField() As Boolean
        Return m_CustomReadOnlyColourField <> System.Drawing.Color.Empty
    End Function
    <Browsable(False)> _
    Public Sub ResetCustomReadOnlyColourField()
        m_CustomReadOnlyColourField = System.Drawing.Color.Empty
    End Sub
    <CCCSpellCheckerIgnoreAttribute(False)> _
    Public Property CustomReadOnlyColourFieldText() As System.Drawing.Color
        Get
            Return m_CustomReadOnlyColourFieldText
        End Get
        Set(ByVal value As System.Drawing.Color)

            m_CustomReadOnlyColourFieldText = value
            ResetColoursIfNeeded()

        End Set
    End Property
    <Browsable(False)> _
    Public Function ShouldSerializeCustomReadOnlyColourFieldText() As Boolean
        Return m_CustomReadOnlyColourFieldText <> System.Drawing.Color.Empty
    End Function
    <Browsable(False)> _
    Public Sub ResetCustomReadOnlyColourFieldText()
        m_CustomReadOnlyColourFieldText = System.Drawing.Color.Empty
    End Sub

    Private m_CustomEditableColourField As System.Drawing.Color = System.Drawing.Color.Empty
    Private m_CustomEditableColourFieldText As System.Drawing.Color = System.Drawing.Color.Empty
    Private m_CustomReadOnlyColourField As System.Drawing.Color = System.Drawing.Color.Empty
    Private m_CustomReadOnlyColourFieldText As System.Drawing.Color = System.Drawing.Color.Empty

    ''' <summary>
    ''' Makes the same appearance call as SetupControls_Control, so colour changes reach an existing
    ''' control without a layout pass.
    ''' </summary>
    Private Sub ResetColoursIfNeeded()
        If Not Me.m_Control Is Nothing Then
            BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(Me.m_Control, Me.CustomEditableColourField, Me.CustomEditableColourFieldText, Me.CustomReadOnlyColourField, Me.CustomReadOnlyColourFieldText, Me.IsDesignTime)
        End If
    End Sub

    ''' <summary>
    ''' Custom, and any value not listed, uses the custom text.
    ''' </summary>
    Private Function FindTextForFindButton() As String

        Select Case m_FindButtonType

            Case CCCFindButtonType.Blank
                Return ""

            Case CCCFindButtonType.Ellipses
                Return "..."

            Case CCCFindButtonType.Find
                Return "Find"

            Case CCCFindButtonType.Search
                Return "Search"

            Case Else
                Return Me.m_CustomFindButtonText

        End Select

    End Function
    ''' <summary>
    ''' The default tooltip matches the one set when the button is created.
    ''' </summary>
    Private Function FindToolTipForButton() As String

        If Len(Me.m_strCustomFindButtonToolTipText) > 0 Then
            Return Me.m_strCustomFindButtonToolTipText
        Else
            Return "Maintain Lookup Data"
        End If

    End Function
    ''' <summary>
    ''' Refreshes text, tooltip, image, font, enabled state and size. The image shows only for
    ''' Custom, the details font is applied only for Ellipses, and a read-only field keeps the
    ''' button enabled only with FindButtonIsEnabledOverride. Does nothing until the button exists.
    ''' </summary>
    Protected Overridable Sub SetupFindButton()

        If Not Me.btnFind Is Nothing Then

            Me.btnFind.Text = Me.FindTextForFindButton
            Me.btnFind.ToolTipText = Me.FindToolTipForButton

            If m_FindButtonType = CCCFindButtonType.Custom Then
                btnFind.Image = m_CustomFindButtonImage
            Else
                btnFind.Image = Nothing
            End If

            If m_FindButtonType = CCCFindButtonType.Ellipses Then
                btnFind.Font = BrivaBexStandardAppearanceLibrary.GetDetailsButtonFont
            End If

            Me.btnFind.Enabled = (Not Me.IsReadOnly OrElse Me.FindButtonIsEnabledOverride)

            Me.SizeFindButton()

        End If

    End Sub

    ''' <summary>
    ''' Blank and Ellipses use 24, Find 30, Search 36, and Custom its own width, or 24 when that is
    ''' 0 or less. The result is scaled before use.
    ''' </summary>
    Protected Overridable Sub SizeFindButton()

        If Not btnFind Is Nothing Then

            Dim iWidth As Integer = 24
            Select Case m_FindButtonType
                Case CCCFindButtonType.Blank
                    iWidth = 24

                Case CCCFindButtonType.Ellipses
                    iWidth = 24

                Case CCCFindButtonType.Find
                    iWidth = 30

                Case CCCFindButtonType.Search
                    iWidth = 36

                Case Else
                    If m_CustomFindButtonWidth <= 0 Then
                        iWidth = 24
                    Else
                        iWidth = m_CustomFindButtonWidth
                    End If

            End Select

            iWidth = BrivaBexStandardAppearanceLibrary.GetScaledValue(iWidth)

            Me.btnFind.Size = New Size(iWidth, Me.btnFind.Size.Height)
            ' This places the button against the field's right edge.
            ' SetupControls_EndCommandButtons then moves it to sit after the data control.
            Me.btnFind.Location = New Point(Me.Size.Width - iWidth, Me.btnFind.Location.Y)

        End If

    End Sub

    Private m_blnHideTextWithPasswordChars As Boolean = False
    <DefaultValue(False)> _
    <Description("If True and the field is displaying text, then the text will be replace with '*' chars.")> _
    Public Property HideTextWithPasswordChars() As Boolean
        Get
            Return m_blnHideTextWithPasswordChars
        End Get
        Set(ByVal value As Boolean)
            m_blnHideTextWithPasswordChars = value
            SetupControls()
        End Set
    End Property

    ''' <summary>
    ''' Declares Transparent as the designer default, matching the colour the constructor sets.
    ''' </summary>
    <DefaultValue(GetType(Color), "Transparent")> _
    <Description("Gets or Sets the back colour of the CCCField control")> _
    Public Overrides Property BackColor As Color
        Get
            Return MyBase.BackColor
        End Get
        Set(value As Color)
            MyBase.BackColor = value
        End Set
    End Property


#Region " Spell Checker "

    ''' <summary>
    ''' The setter does not re-run layout, so the button appears or disappears on the next
    ''' SetupControls.
    ''' </summary>
    Private m_blnSpellCheckingOverride As Boolean = False

    <DefaultValue(False)> _
    <Description("Allows developer to force spell checking to occur for this field")> _
    Public Property SpellCheckingOverride As Boolean
        Get
            Return m_blnSpellCheckingOverride
        End Get
        Set(ByVal value As Boolean)
            m_blnSpellCheckingOverride = value
        End Set
    End Property

    ''' <summary>
    ''' Hidden data never gets spell checking, and the override forces it on. Otherwise the
    ''' metadata's SupportsSpellChecking decides for an editable String DB column, and also when the
    ''' column-type comparison yields no value. Every other case, including unbound fields, gives
    ''' False.
    ''' </summary>
    Private ReadOnly Property UseSpellChecking() As Boolean
        Get

            If m_blnDataIsHidden Then
                Return False
            ElseIf Me.m_blnSpellCheckingOverride = True Then
                Return True
            ElseIf Not Me.m_Column Is Nothing AndAlso Not Me.DataSourceColumnInfo Is Nothing Then

                Dim blnVal As Nullable(Of Boolean)

                blnVal = (Me.DataSourceColumnInfo.ColumnType = VallaDor.ColumnType.DBColumn)
                If blnVal Is Nothing OrElse blnVal = True AndAlso Me.m_Column.DataType Is GetType(String) AndAlso
                    Not Me.IsReadOnly Then

                    blnVal = Me.DataSourceColumnInfo.SupportsSpellChecking
                    Return blnVal

                End If

            End If

            Return False

        End Get
    End Property

#End Region

    ''' <summary>
    ''' The setter updates an existing CCCMultiColumnCombo immediately. Both combo types also
    ''' receive the value when CreateEditControl builds them. When False, leaving the field clears
    ''' entries not in the list.
    ''' </summary>
    <DefaultValue(False)> _
    Public Property KeepNotInListValueOnLeave As Boolean
        Get
            Return m_KeepNotInListValueOnLeave
        End Get
        Set(ByVal value As Boolean)
            m_KeepNotInListValueOnLeave = value

            Dim ctlMulti As CCCMultiColumnCombo = TryCast(m_Control, CCCMultiColumnCombo)

            If Not ctlMulti Is Nothing Then
                ctlMulti.KeepNotInListValueOnLeave = Me.m_KeepNotInListValueOnLeave
            End If

        End Set
    End Property
    Private m_KeepNotInListValueOnLeave As Boolean = False

    ''' <summary>
    ''' On leaving the field, an editable String text field in a Janus EditBox is passed through
    ''' GetValueCaseForDataColumn. It is rewritten only when the corrected text differs, so an
    ''' unchanged value triggers no further Value set.
    ''' </summary>
    Protected Overridable Sub UpdateFieldBasedOnTextCase()

        If Not Me.m_Column Is Nothing AndAlso Not Me.DataSourceColumnInfo Is Nothing AndAlso
             Not Me.m_Control Is Nothing AndAlso CCCTypeLibrary.IsSameOrInheritedFrom(Me.m_Control.GetType, GetType(Janus.Windows.GridEX.EditControls.EditBox)) AndAlso
            Me.m_Column.DataType Is GetType(String) AndAlso Me.ControlType = CCCFieldType.Text AndAlso
            Not Me.IsReadOnly AndAlso Me.Value IsNot Nothing Then

            Dim ValueInColumn As String = Me.Value.ToString
            Dim CorrectedValue As String = CCCFieldLibrary.GetValueCaseForDataColumn(Me.m_Column, ValueInColumn)

            If CorrectedValue <> ValueInColumn Then
                Me.Value = CorrectedValue
            End If

        End If

    End Sub

    ''' <summary>
    ''' A loaded multi-column combo that holds a value but no selected item has text that is not in
    ''' its list, so the selection, the combo value and the field value are all cleared. Read-only
    ''' fields and unloaded lists are left alone.
    ''' </summary>
    Protected Overridable Sub ClearDropDownIfEnteredItemIsInvalid()

        Dim ctl As CCCMultiColumnCombo = TryCast(Me.DataControl, CCCMultiColumnCombo)

        If Not ctl Is Nothing _
                AndAlso Not Me.IsReadOnly _
                    AndAlso ctl.HasLoadedDropDownList _
                        AndAlso ctl.SelectedItem Is Nothing _
                            AndAlso Not ctl.Value Is Nothing Then
            ctl.SelectedIndex = -1
            ctl.Value = Nothing
            Me.Value = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Clearing invalid combo entries is skipped when KeepNotInListValueOnLeave is set. Case
    ''' correction always runs afterwards, though it acts only on text fields.
    ''' </summary>
    Private Sub CCCField_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Leave

        If Not Me.m_KeepNotInListValueOnLeave Then

            'Clear drop down if invalid value entered
            '
            Me.ClearDropDownIfEnteredItemIsInvalid()
        End If

        'Check for all / auto upper case
        '
        Me.UpdateFieldBasedOnTextCase()

    End Sub


    ''' <summary>
    ''' Cache key for GetFieldPermissions. It is compared by reference, not by column name.
    ''' </summary>
    Private m_LoadedPermissionsForColumn As CCCDataColumn = Nothing

    Private m_LoadedPermissions As FieldPermissions

    ''' <summary>
    ''' Gets the field field permission. This comes from the data bound column for this CCCField.
    ''' </summary>
    ''' <param name="Column">The column to get the permissions for</param>
    Protected Overridable Function GetFieldPermissions(ByVal Column As VallaDor.CCCDataColumn) As VallaDor.FieldPermissions

        CCCCheck.CheckNotNothing(Column, "Column")

        ' The parent form is asked once for a given column, and its answer is reused until a
        ' different column is requested. Without an ICCCDataEntryForm parent the cached value is
        ' 0, and it stays cached for that column even if the field is later placed on such a form.
        If Me.m_LoadedPermissionsForColumn Is Nothing OrElse Column IsNot Me.m_LoadedPermissionsForColumn Then
            ' Need to look at parent form to get permissions
            '
            Dim frm As ICCCDataEntryForm = TryCast(Me.ParentForm, ICCCDataEntryForm)
            If Not frm Is Nothing Then
                m_LoadedPermissions = frm.GetFieldPermissions(Column)
            Else
                m_LoadedPermissions = 0
            End If

            m_LoadedPermissionsForColumn = Column

        End If

        Return Me.m_LoadedPermissions

    End Function

#Region " Scaling "

    ''' <summary>
    ''' After the base scaling, records that this field has been scaled.
    ''' </summary>
    Protected Overrides Sub ScaleControl(ByVal factor As System.Drawing.SizeF, ByVal specified As System.Windows.Forms.BoundsSpecified)

        MyBase.ScaleControl(factor, specified)

        Me.SetHasControlBeenScaled(True)

    End Sub

#End Region

    ''' <summary>
    ''' Re-applies the standard look to whichever of the find button, spell-check button and caption
    ''' exist, then refreshes the data control's colours.
    ''' </summary>
    Public Sub SetStandardAppearance() Implements IBrivaBexStandardAppearanceLibraryCustomAppearance.SetStandardAppearance

        If Not btnFind Is Nothing Then
            BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(btnFind)
        End If

        If Not CccSpellCheckButton1 Is Nothing Then
            BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(CccSpellCheckButton1)
        End If

        If Not lblCaption Is Nothing Then
            BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(lblCaption)
        End If

        ' Update colours
        '
        Me.ResetColoursIfNeeded()

    End Sub


    ''' <summary>
    ''' Passed to the searchable combo when CreateEditControl builds it; changing it afterwards does
    ''' not reach an existing control.
    ''' </summary>
    <DefaultValue(False)> _
    <Description("If False (Default) it will see if it's possible to try load and reload search results from the database.If True it will load all list and search in-memory.Used by the CCCMultiColumnComboSearchableList.ShouldReloadData property.")>
    Public Property PreventReloadData As Boolean

    ''' <summary>
    ''' Double-clicking the info icon opens the same column info dialog as Shift+F1.
    ''' </summary>
    Private Sub lblInfoToolTip_DoubleClick(sender As Object, e As EventArgs) Handles lblInfoToolTip.DoubleClick
        Me.HandleDataSourceInfoPopup_Info()
    End Sub
End Class
