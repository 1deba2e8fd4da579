Imports Janus.Windows.CalendarCombo
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCFieldFactory
    Inherits CCCbaseSharedReplaceableLibrary(Of CCCFieldFactory)
    ''' <summary>
    ''' Constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New(False)
    End Sub

    ''' <summary>
    ''' Advanced constructor.
    ''' </summary>
    Public Sub New(ByVal UseAsLocalInstance As Boolean)
        MyBase.New(UseAsLocalInstance)
    End Sub

#Region " Shared Control Factory Methods "

    ''' <summary>
    ''' This method acts as a 'factory' to create the appropriate field control on a control panel.
    ''' The control created will be of a type consistent with the control type suggested using the
    ''' CCCFieldType enumeration.
    ''' </summary>
    ''' <param name="ColumnName">The name for the field (used to name the control).</param>
    ''' <param name="ControlType">The type of field, selected so as to create a suitable control.</param>
    ''' <param name="LookupDataSourceName">The name of the data source to use when displaying choices in a lookup.</param>
    ''' <param name="LookupKeyField">The column from LookupDataSourceName to use when displaying choices in a lookup.</param>
    ''' <param name="MaxTextLength">0 for no limit (ignored for non-text controls)</param>
    ''' <param name="CustomFormat">A custom date/time format if appropriate (ignored for non-date/time controls)</param>
    ''' <param name="AvailableColumns">A list of available columns, used to look up the data type of the column, and in deciding options in a rich text control.  If null, the class will attempt to identify ColumnName from the row.</param>
    ''' <param name="Row">DataRow containing data, or newly created row, when populating a new control. Is used to read data type if AvailableColumns is null. Is used to read precision and scale if the GetColumnMetadataForRowLength() routine has been called first.</param>
    Public Shared Function CreateEditControl(ByVal ColumnName As String, _
     ByVal ControlType As CCCFieldType, _
     ByVal LookupDataSourceName As String, _
     ByVal LookupKeyField As String, _
     ByVal MaxTextLength As Integer, _
     ByVal CustomFormat As String, _
     ByVal AvailableColumns As ICCCAvailableColumnList, _
     ByVal Row As CCCDataRow, _
     ByVal MainDataTableName As String, _
     ByVal ControlWidth As Integer?) As Control
        ' Defaults to a single-select lookup with no range values and no grid view.
        Return CreateEditControl(ColumnName, ControlType, VallaDor.LookupType.UseLookupDataSource, LookupDataSourceName, LookupKeyField, MaxTextLength, CustomFormat, AvailableColumns, Row, MainDataTableName, ControlWidth, Nothing, Nothing, Nothing)
    End Function

    ''' <summary>
    ''' This method acts as a 'factory' to create the appropriate field control on a control panel.
    ''' The control created will be of a type consistent with the control type suggested using the
    ''' CCCFieldType enumeration.
    ''' </summary>
    ''' <param name="ColumnName">The name for the field (used to name the control).</param>
    ''' <param name="ControlType">The type of field, selected so as to create a suitable control.</param>
    ''' <param name="LookupDatabaseLogicalName">The name of the database to use when displaying choices in a lookup.</param>
    ''' <param name="LookupDataSourceName">The name of the data source to use when displaying choices in a lookup.</param>
    ''' <param name="LookupKeyField">The column from LookupDataSourceName to use when displaying choices in a lookup.</param>
    ''' <param name="MaxTextLength">0 for no limit (ignored for non-text controls)</param>
    ''' <param name="CustomFormat">A custom date/time format if appropriate (ignored for non-date/time controls)</param>
    ''' <param name="AvailableColumns">A list of available columns, used to look up the data type of the column, and in deciding options in a rich text control.  If null, the class will attempt to identify ColumnName from the row.</param>
    ''' <param name="Row">DataRow containing data, or newly created row, when populating a new control. Is used to read data type if AvailableColumns is null. Is used to read precision and scale if the GetColumnMetadataForRowLength() routine has been called first.</param>
    Public Shared Function CreateEditControl(ByVal ColumnName As String, _
    ByVal ControlType As CCCFieldType, _
    ByVal LookupDatabaseLogicalName As String, _
    ByVal LookupDataSourceName As String, _
    ByVal LookupKeyField As String, _
    ByVal MaxTextLength As Integer, _
    ByVal CustomFormat As String, _
    ByVal AvailableColumns As ICCCAvailableColumnList, _
    ByVal Row As CCCDataRow, _
    ByVal MainDataTableName As String, _
    ByVal ControlWidth As Integer?) As Control
        ' Defaults to a single-select lookup with no range values and no grid view.
        Return CreateEditControl(ColumnName, ControlType, VallaDor.LookupType.UseLookupDataSource, LookupDatabaseLogicalName, LookupDataSourceName, LookupKeyField, MaxTextLength, CustomFormat, AvailableColumns, Row, MainDataTableName, ControlWidth, Nothing, Nothing, Nothing)
    End Function

    ''' <summary>
    ''' This method acts as a 'factory' to create the appropriate field control on a control panel.
    ''' The control created will be of a type consistent with the control type suggested using the
    ''' CCCFieldType enumeration.
    ''' </summary>
    ''' <param name="ColumnName">The name for the field (used to name the control).</param>
    ''' <param name="ControlType">The type of field, selected so as to create a suitable control.</param>
    ''' <param name="LookupType">null for no lookup, LookupType.SingleSelect for lookup with one selection allowed, LookupType.ManySelect for lookup with many selections allowed.</param>
    ''' <param name="LookupDataSourceName">The name of the data source to use when displaying choices in a lookup.</param>
    ''' <param name="LookupKeyField">The column from LookupDataSourceName to use when displaying choices in a lookup.</param>
    ''' <param name="MaxTextLength">0 for no limit (ignored for non-text controls)</param>
    ''' <param name="CustomFormat">A custom date/time format if appropriate (ignored for non-date/time controls)</param>
    ''' <param name="AvailableColumns">A list of available columns, used to look up the data type of the column, and in deciding options in a rich text control.  If null, the class will attempt to identify ColumnName from the row.</param>
    ''' <param name="Row">DataRow containing data, or newly created row, when populating a new control. Is used to read data type if AvailableColumns is null. Is used to read precision and scale if the GetColumnMetadataForRowLength() routine has been called first.</param>
    Public Shared Function CreateEditControl(ByVal ColumnName As String, _
     ByVal ControlType As CCCFieldType, _
     ByVal LookupType As VallaDor.LookupType?, _
     ByVal LookupDataSourceName As String, _
     ByVal LookupKeyField As String, _
     ByVal MaxTextLength As Integer, _
     ByVal CustomFormat As String, _
     ByVal AvailableColumns As ICCCAvailableColumnList, _
     ByVal Row As CCCDataRow, _
     ByVal MainDataTableName As String, _
     ByVal ControlWidth As Integer?, _
     ByVal RangeMinValue As String, _
     ByVal RangeMaxValue As String, _
    ByVal ViewFromGrid As CCCDataViewDataSet) As Control
        ' No lookup database logical name is passed.
        Return CreateEditControl(ColumnName, ControlType, LookupType, Nothing, LookupDataSourceName, LookupKeyField, MaxTextLength, CustomFormat, AvailableColumns, Row, MainDataTableName, ControlWidth, RangeMinValue, RangeMaxValue, ViewFromGrid)
    End Function

    ''' <summary>
    ''' This method acts as a 'factory' to create the appropriate field control on a control panel.
    ''' The control created will be of a type consistent with the control type suggested using the
    ''' CCCFieldType enumeration.
    ''' </summary>
    ''' <param name="ColumnName">The name for the field (used to name the control).</param>
    ''' <param name="ControlType">The type of field, selected so as to create a suitable control.</param>
    ''' <param name="LookupType">Represents whether and how the lookup should be included.  Null for no lookup, VallaDor.LookupType.SingleSelect for lookup with one selection allowed, VallaDor.LookupType.ManySelect for lookup with many selections allowed.</param>
    ''' <param name="LookupDatabaseLogicalName">The name of the database to use when displaying choices in a lookup.</param>
    ''' <param name="LookupDataSourceName">The name of the data source to use when displaying choices in a lookup.</param>
    ''' <param name="LookupKeyField">The column from LookupDataSourceName to use when displaying choices in a lookup.</param>
    ''' <param name="MaxTextLength">0 for no limit (ignored for non-text controls)</param>
    ''' <param name="CustomFormat">A custom date/time format if appropriate (ignored for non-date/time controls)</param>
    ''' <param name="AvailableColumns">A list of available columns, used to look up the data type of the column, and in deciding options in a rich text control.  If null, the class will attempt to identify ColumnName from the row.</param>
    ''' <param name="Row">DataRow containing data, or newly created row, when populating a new control. Is used to read data type if AvailableColumns is null. Is used to read precision and scale if the GetColumnMetadataForRowLength() routine has been called first.</param>
    Public Shared Function CreateEditControl(ByVal ColumnName As String, _
    ByVal ControlType As CCCFieldType, _
    ByVal LookupType As VallaDor.LookupType?, _
    ByVal LookupDatabaseLogicalName As String, _
    ByVal LookupDataSourceName As String, _
    ByVal LookupKeyField As String, _
    ByVal MaxTextLength As Integer, _
    ByVal CustomFormat As String, _
    ByVal AvailableColumns As ICCCAvailableColumnList, _
    ByVal Row As CCCDataRow, _
    ByVal MainDataTableName As String, _
    ByVal ControlWidth As Integer?, _
    ByVal RangeMinValue As String, _
    ByVal RangeMaxValue As String, _
   ByVal ViewFromGrid As CCCDataViewDataSet) As Control
        ' No lookup data view ID is passed.
        Return CreateEditControl(ColumnName, ControlType, LookupType, LookupDatabaseLogicalName, LookupDataSourceName, LookupKeyField, MaxTextLength, CustomFormat, AvailableColumns, Row, MainDataTableName, ControlWidth, RangeMinValue, RangeMaxValue, ViewFromGrid, Nothing)
    End Function

    ''' <summary>
    ''' The full overload. All the shorter overloads end here, and the control's size is set here
    ''' after the core builder runs.
    ''' </summary>
    Public Shared Function CreateEditControl(ByVal ColumnName As String, _
    ByVal ControlType As CCCFieldType, _
    ByVal LookupType As VallaDor.LookupType?, _
    ByVal LookupDatabaseLogicalName As String, _
    ByVal LookupDataSourceName As String, _
    ByVal LookupKeyField As String, _
    ByVal MaxTextLength As Integer, _
    ByVal CustomFormat As String, _
    ByVal AvailableColumns As ICCCAvailableColumnList, _
    ByVal Row As CCCDataRow, _
    ByVal MainDataTableName As String, _
    ByVal ControlWidth As Integer?, _
    ByVal RangeMinValue As String, _
    ByVal RangeMaxValue As String, _
   ByVal ViewFromGrid As CCCDataViewDataSet, _
    ByVal LookupDataViewID As Guid?) As Control
        Dim Control As Control
        ' The call goes through GetInstance so that a replacement library's overrides are used.
        ' ControlWidth is not passed on; the width is applied below, after creation.
        Control = CCCbaseSharedReplaceableLibrary(Of CCCFieldFactory).GetInstance.CreateEditControlCore(ColumnName, ControlType, LookupType, LookupDatabaseLogicalName, LookupDataSourceName, LookupKeyField, MaxTextLength, CustomFormat, AvailableColumns, Row, MainDataTableName, RangeMinValue, RangeMaxValue, ViewFromGrid, LookupDataViewID)
        'Size
        If ControlType = CCCFieldType.Boolean OrElse ControlType = CCCFieldType.ThreeStateBoolean Then
            Control.Width = 14
        ElseIf TypeOf Control Is CCCColourPicker Then
            Control.Width = 135
        ElseIf ControlWidth IsNot Nothing AndAlso Control IsNot Nothing Then
            Control.Width = ControlWidth.Value
        End If
        Return Control
    End Function

    ''' <summary>
    ''' Creates the control for the given field type. Overridable so that a replacement library
    ''' can change the controls that are created.
    ''' </summary>
    ''' <param name="ColumnName">The name for the field (used to name the control).</param>
    ''' <param name="FieldType">The type of field, selected so as to create a suitable control.</param>
    ''' <param name="LookupType">null for no lookup, LookupType.SingleSelect for lookup with one selection allowed, LookupType.ManySelect for lookup with many selections allowed.</param>
    ''' <param name="LookupDataSourceName">The name of the data source to use when displaying choices in a lookup.</param>
    ''' <param name="LookupKeyField">The column from LookupDataSourceName to use when displaying choices in a lookup.</param>
    ''' <param name="MaxTextLength">0 for no limit (ignored for non-text controls)</param>
    ''' <param name="CustomFormat">A custom date/time format if appropriate (ignored for non-date/time controls)</param>
    ''' <param name="AvailableColumns">A list of available columns, used to look up the data type of the column, and in deciding options in a rich text control.  If null, the class will attempt to identify ColumnName from the row.</param>
    ''' <param name="Row">DataRow containing data, or newly created row, when populating a new control. Is used to read data type if AvailableColumns is null. Is used to read precision and scale if the GetColumnMetadataForRowLength() routine has been called first.</param>
    Protected Overridable Function CreateEditControlCore(ByVal ColumnName As String, _
     ByVal FieldType As CCCFieldType, _
     ByVal LookupType As VallaDor.LookupType?, _
     ByVal LookupDatabaseLogicalName As String, _
     ByVal LookupDataSourceName As String, _
     ByVal LookupKeyField As String, _
     ByVal MaxTextLength As Integer, _
     ByVal CustomFormat As String, _
     ByVal AvailableColumns As ICCCAvailableColumnList, _
     ByVal Row As CCCDataRow, _
     ByVal MainDataTableName As String, _
     ByVal RangeMinValue As String, _
     ByVal RangeMaxValue As String, _
   ByVal ViewFromGrid As CCCDataViewDataSet, _
   ByVal LookupDataViewID As Guid?) As Control
        Dim Control As Control
        Select Case FieldType
            Case CCCFieldType.HiddenData
                Dim txtTemp As CCCHiddenData = CCCObjectFactory.CreateObject(Of CCCHiddenData)(Me)
                ' Controls are named with a type prefix plus ColumnName. GetControlValueCore reads
                ' the name of calendar combos, so keep it consistent.
                txtTemp.Name = "lbl" & ColumnName
                txtTemp.AutoSize = False
                Control = txtTemp
            Case CCCFieldType.Text
                ' The category column gets a picker only when a data source can be found.
                ' AvailableColumns takes precedence over Row for finding it.
                If String.Equals(ColumnName, CCCDataTable.CategoryColumnName, StringComparison.OrdinalIgnoreCase) AndAlso (AvailableColumns IsNot Nothing OrElse Row IsNot Nothing) Then
                    Dim CategoryPicker As CCCCategoryPicker = CCCObjectFactory.CreateObject(Of CCCCategoryPicker)(Me)
                    If AvailableColumns IsNot Nothing Then
                        CategoryPicker.Initialise(AvailableColumns.DataSourceDefinition.DataSourceRow.DataSourceID.GetValueOrDefault)
                    Else
                        CategoryPicker.Initialise(Row.Table.DataSourceID)
                    End If
                    ' A MaxTextLength of zero or less leaves the control's own limit in place.
                    If MaxTextLength > 0 Then
                        CategoryPicker.MaxLength = MaxTextLength
                    End If
                    CategoryPicker.Name = "txt" & ColumnName
                    CategoryPicker.AutoSize = False
                    Control = CategoryPicker
                Else
                    Dim txtTemp As CCCEditBox = CCCObjectFactory.CreateObject(Of CCCEditBox)(Me)
                    'Size
                    If MaxTextLength > 0 Then
                        txtTemp.MaxLength = MaxTextLength
                    End If
                    txtTemp.Name = "txt" & ColumnName
                    txtTemp.AutoSize = False
                    Control = txtTemp
                End If
            Case CCCFieldType.Integer
                Control = CreateNumberControl(ColumnName, FieldType, CustomFormat, Row, RangeMinValue, RangeMaxValue)
            Case CCCFieldType.Decimal
                Control = CreateNumberWithDecimalsControl(ColumnName, FieldType, CustomFormat, Row, RangeMinValue, RangeMaxValue)
            Case CCCFieldType.SmallDateTime, CCCFieldType.DateTime, CCCFieldType.DateTimeWithSeconds, CCCFieldType.Date, CCCFieldType.Time, CCCFieldType.TimeWithSeconds, CCCFieldType.Timespan
                Control = CreateDateTimeControl(ColumnName, FieldType, CustomFormat, RangeMinValue, RangeMaxValue, AvailableColumns)
            Case CCCFieldType.Lookup, CCCFieldType.LookupSearch, CCCFieldType.LookupButton, CCCFieldType.ComboButtonSearchable, CCCFieldType.Combo
                Dim ColumnInfo As ICCCAvailableColumn = Nothing
                If AvailableColumns IsNot Nothing Then
                    ColumnInfo = AvailableColumns.FindByColumnName(ColumnName)
                End If
                ' Colour columns are recognised from column info and get a colour picker, even
                ' when the field type asks for a lookup.
                If ColumnInfo IsNot Nothing AndAlso CCCDataViewJanusGridExLibrary.IsColumnAColourColumn(ColumnInfo) Then
                    Control = CreateColourControl(ColumnName)
                Else
                    'Perform various checks to see if the control/column should display a lookup
                    Control = CreateLookupControl(ColumnName, FieldType, LookupDatabaseLogicalName, LookupDataSourceName, LookupKeyField, Row, MainDataTableName, AvailableColumns, ViewFromGrid, LookupDataViewID)
                End If
            Case CCCFieldType.Boolean, CCCFieldType.ThreeStateBoolean
                Control = CreateCheckBoxControl(ColumnName, FieldType)
            Case CCCFieldType.Label
                Dim lblTemp As New Label
                lblTemp.BackColor = SystemColors.GrayText ' was SystemColors.Window but this colour draws as a grid BG which is easier to interpret
                lblTemp.AutoSize = False
                Control = lblTemp
            Case CCCFieldType.Filter
                ' Filter fields require AvailableColumns to be set and to contain ColumnName,
                ' because its CodeDataType is read without a check.
                Dim DataSourceColumnInfo As ICCCAvailableColumn = AvailableColumns.FindByColumnName(ColumnName)
                Dim lbcTemp As CCCAvailableColumnComboNew = CCCObjectFactory.CreateObject(Of CCCAvailableColumnComboNew)(Me)

                ' The column list offered is limited by the data type of this column.
                lbcTemp.Initialise(AvailableColumns, Nothing, AvailableColumnPermissionMode.Resultant, True, DataSourceColumnInfo.CodeDataType)
                Control = lbcTemp
            Case CCCFieldType.SavedReports
                Dim filterListMCC As New Janus.Windows.GridEX.EditControls.MultiColumnCombo
                Dim DataSourceID As Guid

                DataSourceID = AvailableColumns.DataSourceDefinition.DataSourceRow.DataSourceID.GetValueOrDefault
                DataSourceID = CType(Row.Table.DataSet, CCCDataViewDataSet).View(0).DataSourceID.Value
                CCCLookupFieldLibrary.BuildFilterListDropDownList(filterListMCC, DataSourceID)
                Control = filterListMCC

                Exit Select
            Case CCCFieldType.SentMessages
                Dim sentMessagesListMCC As New Janus.Windows.GridEX.EditControls.MultiColumnCombo
                Dim DataSourceID As Guid
                Dim ParentDataSourceID As Guid

                DataSourceID = AvailableColumns.DataSourceDefinition.DataSourceRow.DataSourceID.GetValueOrDefault
                ParentDataSourceID = CType(Row.Table.DataSet, CCCDataViewDataSet).View(0).DataSourceID.Value
                CCCLookupFieldLibrary.BuildSentMessagesListDropDownList(sentMessagesListMCC, ParentDataSourceID)
                Control = sentMessagesListMCC
            Case CCCFieldType.Calculation, CCCFieldType.Expression, CCCFieldType.SQLExpression
                ' An expression value (a filter's or a bulk update's) is typed in the expression field.
                Dim lbcTemp As CCCExpressionField = CCCObjectFactory.CreateObject(Of CCCExpressionField)()
                ' Plain calculations may use any column.
                lbcTemp.Initialise(AvailableColumns, VallaDor.ColumnType.Unspecified, Nothing, MainDataTableName)
                Control = lbcTemp
            Case CCCFieldType.ReportCalculation
                Dim lbcTemp As CCCExpressionField = CCCObjectFactory.CreateObject(Of CCCExpressionField)()
                Dim ReportDataset As CCCReportDataSet = Nothing
                If ViewFromGrid IsNot Nothing Then
                    ReportDataset = ViewFromGrid.GetReportDefinition
                End If
                ' Report calculations are limited to aggregate columns and use the grid's report
                ' definition when a grid view is given.
                lbcTemp.Initialise(AvailableColumns, VallaDor.ColumnType.Unspecified, Nothing, MainDataTableName, ReportDataset, "", Nothing, False)
                Control = lbcTemp
            Case CCCFieldType.Guid
                ' Guid fields get no control; callers receive Nothing.
                Control = Nothing

            Case Else
                Control = Nothing
        End Select
        ' This runs after the per-type builders, so any height they set is replaced here. The date
        ' controls' height of 20 becomes 21, or 23 if the control derives from UserControl.
        If TypeOf Control Is UserControl Then
            Control.Height = 23
        ElseIf Control IsNot Nothing Then
            Control.Height = 21
        End If
        Return Control
    End Function

    ''' <summary>
    ''' Version of the control for use in a lookup search panel.
    ''' </summary>
    Protected Overridable Function CreateLookupSearchControl(ByVal ColumnName As String) As Control
        Dim txtTemp As CCCEditBox = CCCObjectFactory.CreateObject(Of CCCEditBox)(Me)
        txtTemp.Name = "txt" & ColumnName
        ' The ellipsis button marks this box as a lookup search field.
        txtTemp.ButtonStyle = EditButtonStyle.Ellipsis
        txtTemp.AutoSize = False
        Return txtTemp
    End Function

    ''' <summary>
    ''' Creates a combo, searchable combo or multi-select lookup control.
    ''' </summary>
    Protected Overridable Function CreateLookupControl(ByVal ColumnName As String, _
     ByVal ControlType As CCCFieldType, _
    ByVal LookupDatabaseLogicalName As String, _
   ByVal LookupDataSourceName As String, _
    ByVal LookupKeyField As String, _
   ByVal Row As CCCDataRow, _
   ByVal MainDataTableName As String, _
   ByVal AvailableColumns As VallaDor.ICCCAvailableColumnList, _
   ByVal ViewFromGrid As CCCDataViewDataSet, _
    ByVal LookupDataViewID As Guid?) As Control
        Dim Control As Control
        If ControlType = CCCFieldType.Combo OrElse ControlType = CCCFieldType.ComboButtonSearchable Then
            Dim LookupCreator As CCCLookupCreator = New CCCLookupCreator(ColumnName, LookupDatabaseLogicalName, LookupDataSourceName, LookupKeyField, Row, MainDataTableName, AvailableColumns, ViewFromGrid, LookupDataViewID)
            Dim cboTemp As CCCMultiColumnCombo = CCCObjectFactory.CreateObject(Of CCCMultiColumnCombo)(Me)
            cboTemp.Name = "cbo" & ColumnName
            cboTemp.LookupCreator = LookupCreator
            cboTemp.AutoSize = False
            ' Combo accepts typed text as well as list items.
            If ControlType = CCCFieldType.Combo Then
                cboTemp.ComboStyle = ComboStyle.Combo
            ElseIf ControlType = CCCFieldType.ComboButtonSearchable Then
                ' ComboButtonSearchable uses DropDownList, so only values from the list can be
                ' chosen.
                cboTemp.ComboStyle = ComboStyle.DropDownList
            End If
            Control = cboTemp
        ElseIf ControlType = CCCFieldType.Lookup OrElse ControlType = CCCFieldType.LookupSearch Then
            Dim lkpTemp As CCCLookup = CCCLookupFactory.GetLookupForControl(ColumnName, LookupDatabaseLogicalName, LookupDataSourceName, LookupKeyField, Row, MainDataTableName, AvailableColumns, ViewFromGrid, LookupDataViewID)
            ' GetLookupForControl may return Nothing, and the combo is then created without a
            ' lookup.
            If lkpTemp IsNot Nothing Then
                lkpTemp.DataView.GetMainDataViewRow.ShouldTurnOffSystemFormatting = True
            End If
            Dim cboTemp As CCCMultiColumnComboSearchable = CCCObjectFactory.CreateObject(Of CCCMultiColumnComboSearchable)(Me)
            cboTemp.Name = "cbo" & ColumnName
            cboTemp.Lookup = lkpTemp
            Control = cboTemp
        Else
            ' From CreateEditControlCore this branch is reached only for LookupButton, which gets
            ' a multi-select field.
            Dim lkpTemp As CCCLookup = CCCLookupFactory.GetLookupForControl(ColumnName, LookupDatabaseLogicalName, LookupDataSourceName, LookupKeyField, Row, MainDataTableName, AvailableColumns, ViewFromGrid, LookupDataViewID)
            Dim mulTemp As CCCMultiSelectField = CCCObjectFactory.CreateObject(Of CCCMultiSelectField)(Me)
            mulTemp.Lookup = lkpTemp
            Control = mulTemp
        End If
        Return Control
    End Function

    ''' <summary>
    ''' Creates a date, time or date/time control.
    ''' </summary>
    Protected Overridable Function CreateDateTimeControl(ByVal ColumnName As String, _
     ByVal ControlType As CCCFieldType, ByVal CustomFormat As String, ByVal RangeMinValue As String, ByVal RangeMaxValue As String, ByVal AvailableColumns As ICCCAvailableColumnList) As Control

        Dim Control As Control = Nothing
        Dim ColumnInfo As ICCCAvailableColumn = Nothing
        If AvailableColumns IsNot Nothing Then
            ' Column info comes from the data source definition rather than the column list
            ' itself, and stays Nothing when AvailableColumns is Nothing.
            ColumnInfo = AvailableColumns.DataSourceDefinition.FindByColumnName(ColumnName)
        End If
        Select Case ControlType
            Case CCCFieldType.Date

                Dim tscTemp2 As CCCCalendarCombo = CCCObjectFactory.CreateObject(Of CCCCalendarCombo)(Me)
                tscTemp2.Nullable = True
                tscTemp2.IsNullDate = True
                tscTemp2.AutoSize = False
                tscTemp2.Height = 20
                tscTemp2.ShowUpDown = False
                tscTemp2.ShowDropDown = True
                tscTemp2.MaskedValidation = Janus.Windows.CalendarCombo.MaskedValidation.EnableMaskedEdit
                tscTemp2.DateFormat = Janus.Windows.CalendarCombo.DateFormat.Short
                tscTemp2.ControlType = ControlType
                Control = tscTemp2

            Case CCCFieldType.SmallDateTime, CCCFieldType.DateTime, CCCFieldType.DateTimeWithSeconds
                Dim IncludeSeconds As Boolean = False
                ' A recognised standard format is cleared here so the CCCDateTimeCalendarCombo
                ' below is used. Any other non-empty format falls through to a CCCCalendarCombo
                ' with a custom format.
                If CCCFieldLibrary.GetDateFormat(DateTimeOptions.TimeOnlyWithSeconds) = CustomFormat Then
                    CustomFormat = Nothing
                ElseIf CCCFieldLibrary.GetDateFormat(DateTimeOptions.DateAndTimeWithMilliseconds) = CustomFormat Then
                    CustomFormat = Nothing
                    IncludeSeconds = True
                ElseIf CCCFieldLibrary.GetDateFormat(DateTimeOptions.TimeOnly) = CustomFormat Then
                    CustomFormat = Nothing
                    IncludeSeconds = False
                ElseIf CCCFieldLibrary.GetDateFormat(DateTimeOptions.TimeOnlyWithSeconds) = CustomFormat Then
                    CustomFormat = Nothing
                    IncludeSeconds = True
                End If
                ' DateTime (and DateTimeWithSeconds) always includes seconds, whatever format was
                ' recognised above. Only SmallDateTime follows the recognised format's choice.
                If ControlType = CCCFieldType.DateTime OrElse ControlType = CCCFieldType.DateTimeWithSeconds Then
                    IncludeSeconds = True
                End If
                If Len(CustomFormat) > 0 Then
                    Dim tscTemp2 As CCCCalendarCombo = CCCObjectFactory.CreateObject(Of CCCCalendarCombo)(Me)
                    tscTemp2.Nullable = True
                    tscTemp2.IsNullDate = True
                    tscTemp2.AutoSize = False
                    tscTemp2.Height = 20
                    tscTemp2.ShowUpDown = True
                    tscTemp2.ShowDropDown = True
                    tscTemp2.MaskedValidation = Janus.Windows.CalendarCombo.MaskedValidation.EnableMaskedEdit
                    tscTemp2.DateFormat = Janus.Windows.CalendarCombo.DateFormat.DateTime
                    tscTemp2.ControlType = ControlType
                    Control = tscTemp2
                Else
                    Dim tscTemp2 As CCCDateTimeCalendarCombo = CCCObjectFactory.CreateObject(Of CCCDateTimeCalendarCombo)(Me)
                    tscTemp2.IsNullDate = True
                    tscTemp2.AutoSize = False
                    tscTemp2.Height = 20
                    tscTemp2.ControlType = ControlType
                    tscTemp2.IncludeSeconds = IncludeSeconds

                    Control = tscTemp2
                End If
            Case CCCFieldType.Time, CCCFieldType.TimeWithSeconds, CCCFieldType.Timespan
                Dim tscTemp2 As CCCCalendarCombo = CCCObjectFactory.CreateObject(Of CCCCalendarCombo)(Me)
                tscTemp2.Nullable = True
                tscTemp2.IsNullDate = True
                tscTemp2.AutoSize = False
                tscTemp2.Height = 20
                tscTemp2.ShowUpDown = True
                tscTemp2.ShowDropDown = False
                tscTemp2.MaskedValidation = Janus.Windows.CalendarCombo.MaskedValidation.EnableMaskedEdit
                tscTemp2.DateFormat = Janus.Windows.CalendarCombo.DateFormat.Time
                tscTemp2.ControlType = ControlType
                If ControlType = CCCFieldType.Time Then
                    ' Time fields always use "HH:mm", replacing any format the caller passed.
                    ' Timespan and TimeWithSeconds keep the caller's format.
                    CustomFormat = "HH:mm"
                End If
                If ColumnInfo IsNot Nothing Then
                    ' Marks the combo as backing a time-span database column only when the stored
                    ' code type name matches this string exactly.
                    If ColumnInfo.CodeDataType = "System.Timespan" Then
                        tscTemp2.IsTimespanDBColumn = True
                    End If
                End If
                Control = tscTemp2
        End Select
        ' ControlType must be one of the date/time types handled above; otherwise Control is still
        ' Nothing here and this line throws.
        Control.Name = "dat" & ColumnName
        ' The custom format is only applied to CCCCalendarCombo. Millisecond parts are then
        ' stripped, so "HH:mm:ss.fff" becomes "HH:mm:ss".
        If Len(CustomFormat) > 0 AndAlso IsSameOrInheritedFrom(Control, GetType(CCCCalendarCombo)) = True Then
            With CType(Control, CCCCalendarCombo)
                .DateFormat = Janus.Windows.CalendarCombo.DateFormat.Custom
                .CustomFormat = CustomFormat
                'remove .fff and .FFF from custom format
                If Len(.CustomFormat) > 0 Then
                    .CustomFormat = .CustomFormat.Replace(".fff", "")
                    .CustomFormat = .CustomFormat.Replace(".FFF", "")
                End If
            End With
        End If
        'Range
        If Len(RangeMinValue) > 0 Then
            Dim tmpDateTime As Date = CCCDataTypeConverter.Convert(Of Date)(RangeMinValue)
            If IsSameOrInheritedFrom(Control, GetType(CCCCalendarCombo)) = True Then
                With CType(Control, CCCCalendarCombo)
                    If DateTime.Compare(.MinDate, tmpDateTime) < 0 Then .MinDate = tmpDateTime
                End With
            ElseIf IsSameOrInheritedFrom(Control, GetType(CCCDateTimeCalendarCombo)) = True Then
                With CType(Control, CCCDateTimeCalendarCombo)
                    If DateTime.Compare(.MinDate, tmpDateTime) < 0 Then .MinDate = tmpDateTime
                End With
            End If
        End If
        ' The maximum is only lowered when the range value is earlier than the current MaxDate, so
        ' a range never widens the control's own limits.
        If Len(RangeMaxValue) > 0 Then
            Dim tmpDateTime As Date = CCCDataTypeConverter.Convert(Of Date)(RangeMaxValue)
            If IsSameOrInheritedFrom(Control, GetType(CCCCalendarCombo)) = True Then
                With CType(Control, CCCCalendarCombo)
                    If DateTime.Compare(.MaxDate, tmpDateTime) > 0 Then .MaxDate = tmpDateTime
                End With
            ElseIf IsSameOrInheritedFrom(Control, GetType(CCCDateTimeCalendarCombo)) = True Then
                With CType(Control, CCCDateTimeCalendarCombo)
                    If DateTime.Compare(.MaxDate, tmpDateTime) > 0 Then .MaxDate = tmpDateTime
                End With
            End If
        End If
        Return Control
    End Function

    ''' <summary>
    ''' Creates a check box control.
    ''' </summary>
    Protected Overridable Function CreateCheckBoxControl(ByVal ColumnName As String, _
     ByVal ControlType As CCCFieldType) As Control
        Dim chkTemp As CCCCheckBox = CCCObjectFactory.CreateObject(Of CCCCheckBox)(Me)
        chkTemp.Name = "chk" & ColumnName
        ' Only ThreeStateBoolean allows the indeterminate state, which maps to a null value.
        If ControlType = CCCFieldType.ThreeStateBoolean Then
            chkTemp.ThreeState = True
        End If
        Return chkTemp
    End Function

    ''' <summary>
    ''' Creates an integer up/down control.
    ''' </summary>
    Protected Overridable Function CreateNumberControl(ByVal ColumnName As String, _
    ByVal ControlType As CCCFieldType, ByVal CustomFormat As String, ByVal Row As CCCDataRow, ByVal RangeMinValue As String, ByVal RangeMaxValue As String) As Control
        Dim txtNumber As CCCIntegerUpDown = CCCObjectFactory.CreateObject(Of CCCIntegerUpDown)(Me)
        txtNumber.Name = "txt" & ColumnName
        txtNumber.AutoSize = False
        txtNumber.NullBehavior = NumericEditNullBehavior.ZeroOnEscAndNullStrings
        ' Byte and Short limits apply only when the row's table has this column and the column
        ' carries source info. In every other case the full Integer range is used.
        If Row IsNot Nothing AndAlso CType(Row.Table, DataTable).Columns.Contains(ColumnName) Then
            Dim ColInfo As ICCCAvailableColumn = CType(CType(Row.Table, DataTable).Columns(ColumnName), CCCDataColumn).DataSourceColumnInfo
            Dim ColumnDataType As System.Type = Nothing
            If ColInfo IsNot Nothing Then
                ColumnDataType = CCCFieldLibrary.FENSALIXConvertDataTypeFromString(ColInfo.CodeDataType)
            End If
            If ColumnDataType Is GetType(Byte) Then
                txtNumber.Minimum = 0
                txtNumber.Maximum = 255
            ElseIf ColumnDataType Is GetType(Short) Then
                txtNumber.Minimum = -32768
                txtNumber.Maximum = 32767
            Else
                txtNumber.Minimum = Integer.MinValue
                txtNumber.Maximum = Integer.MaxValue
            End If
        Else
            txtNumber.Maximum = Integer.MaxValue
            txtNumber.Minimum = Integer.MinValue
        End If
        ' The integer range also only narrows. Example: a Byte column starts at 0..255; a
        ' RangeMinValue of "-5" leaves the minimum at 0, and a RangeMaxValue of "100" lowers the
        ' maximum to 100.
        If Len(RangeMinValue) > 0 Then
            Dim tmpNumber As Integer = CCCDataTypeConverter.Convert(Of Integer)(RangeMinValue)
            If txtNumber.Minimum < tmpNumber Then txtNumber.Minimum = tmpNumber
        End If
        If Len(RangeMaxValue) > 0 Then
            Dim tmpNumber As Integer = CCCDataTypeConverter.Convert(Of Integer)(RangeMaxValue)
            If txtNumber.Maximum > tmpNumber Then txtNumber.Maximum = tmpNumber
        End If

        ' Numbers are right-aligned.
        txtNumber.TextAlignment = TextAlignment.Far
        Return txtNumber
    End Function

    ''' <summary>
    ''' Creates a colour picker control.
    ''' </summary>
    Protected Overridable Function CreateColourControl(ByVal ColumnName As String) As Control
        Dim ccpTemp As CCCColourPicker = CCCObjectFactory.CreateObject(Of CCCColourPicker)(Me)
        ccpTemp.Name = "ccp" & ColumnName
        Return ccpTemp
    End Function


    ''' <summary>
    ''' Creates a numeric control for a CCCFieldType of Decimal.
    ''' </summary>
    Protected Overridable Function CreateNumberWithDecimalsControl(ByVal ColumnName As String, _
     ByVal ControlType As CCCFieldType, ByVal CustomFormat As String, ByVal Row As CCCDataRow, ByVal RangeMinValue As String, ByVal RangeMaxValue As String) As Control
        Dim txtNumDecimal As CCCNumericEditBox = CCCObjectFactory.CreateObject(Of CCCNumericEditBox)()
        txtNumDecimal.Name = "txt" & ColumnName
        txtNumDecimal.AutoSize = False
        txtNumDecimal.NullBehavior = NumericEditNullBehavior.ZeroOnEscAndNullStrings
        If Len(CustomFormat) > 0 Then
            ' DecimalDigits comes from the format, for example 2 for a two-decimal format, and is
            ' -1 when the count cannot be read from it. With no custom format, the digits, format
            ' string and edit mode keep the control's defaults.
            Dim ndp As Integer? = CCCFieldLibrary.GetNumberOfDecimals(CustomFormat)
            If ndp IsNot Nothing Then
                txtNumDecimal.DecimalDigits = ndp.Value
            Else
                txtNumDecimal.DecimalDigits = -1
            End If
            txtNumDecimal.FormatString = CustomFormat
            txtNumDecimal.EditMode = NumericEditMode.Number
        End If
        ' Unlike the integer control, the range here is assigned directly, so it replaces the
        ' control's limits whether it is wider or narrower.
        If Len(RangeMinValue) > 0 Then
            Dim tmpNumber As Decimal = CCCDataTypeConverter.Convert(Of Decimal)(RangeMinValue)
            txtNumDecimal.MinValue = tmpNumber
        End If
        If Len(RangeMaxValue) > 0 Then
            Dim tmpNumber As Decimal = CCCDataTypeConverter.Convert(Of Decimal)(RangeMaxValue)
            txtNumDecimal.MaxValue = tmpNumber
        End If
        Return txtNumDecimal
    End Function


    ''' <summary>
    ''' Turns an empty bound string into DBNull.Value, so clearing the text stores a null rather
    ''' than an empty string.
    ''' </summary>
    Private Shared Sub TextBinding_Parse(ByVal sender As Object, ByVal e As ConvertEventArgs)
        If CStr(e.Value) = "" Then
            e.Value = DBNull.Value
        End If
    End Sub

    Public Shared Function GetControlValue(ByVal ctl As Control, _
     ByVal FieldType As CCCFieldType) As Object
        Return CCCbaseSharedReplaceableLibrary(Of CCCFieldFactory).GetInstance.GetControlValueCore(ctl, FieldType)
    End Function

    Protected Overridable Function GetControlValueCore(ByVal ctl As Control, _
     ByVal FieldType As CCCFieldType) As Object
        ' A Nothing control is rejected before any type check.
        CCCCheck.CheckNotNothing(ctl, "ctl")
        Dim thisType As System.Type = ctl.GetType
        Dim value As Object
        ' The checks run by inheritance and the first match wins, so the order decides which
        ' branch a derived control takes. Put more specific types above their base types.
        If IsSameOrInheritedFrom(thisType, GetType(CCCHiddenData)) = True Then
            value = CType(ctl, CCCHiddenData).Value
        ElseIf IsSameOrInheritedFrom(thisType, GetType(CCCMultiColumnComboSearchable)) = True Then
            value = CType(ctl, CCCMultiColumnComboSearchable).SelectedValue
        ElseIf IsSameOrInheritedFrom(thisType, GetType(CCCMultiSelectField)) = True Then
            value = CType(ctl, CCCMultiSelectField).SelectedValue
        ElseIf IsSameOrInheritedFrom(thisType, GetType(CCCIntegerUpDown)) = True Then
            value = CType(ctl, CCCIntegerUpDown).BindableValue
        ElseIf IsSameOrInheritedFrom(thisType, GetType(EditBox)) = True Then 'CCCIntegerUpDown inherits from EditBox too.
            value = CType(ctl, EditBox).Text
        ElseIf IsSameOrInheritedFrom(thisType, GetType(NumericEditBox)) = True Then
            value = CType(ctl, NumericEditBox).Value
        Else
            Dim dtValue As Date
            If IsSameOrInheritedFrom(thisType, GetType(CCCCalendarCombo)) = True Then
                ' A calendar combo whose name contains "UserDefined" returns its display text
                ' rather than a date, so its value can be a string.
                If ctl.Name.Contains("UserDefined") Then    'if custom format is used for date and time which needs to be displayed as text then get that value as Text
                    value = CType(ctl, CCCCalendarCombo).Text
                Else
                    With CType(ctl, CCCCalendarCombo)
                        Dim Vtmp As Object
                        Vtmp = .Value
                        ' A null date is returned as DBNull.Value, not Nothing, so it can be
                        ' written straight into a data row.
                        If .IsNullDate = True Then
                            value = DBNull.Value
                        ElseIf FieldType = CCCFieldType.Time OrElse FieldType = CCCFieldType.Timespan Then
                            ' Time and Timespan values keep only the time of day, placed on
                            ' CCCDateTimeLibrary.ZeroDate, so callers always get the same date
                            ' part.
                            dtValue = CCCDateTimeLibrary.ZeroDate
                            value = dtValue.Add(.Value.TimeOfDay)
                        ElseIf FieldType = CCCFieldType.Date Then
                            ' Date fields drop the time of day and return midnight of the selected
                            ' day.
                            dtValue = .Value
                            value = dtValue.Date
                        Else
                            value = .Value
                        End If
                    End With
                End If

            ElseIf IsSameOrInheritedFrom(thisType, GetType(CCCDateTimeCalendarCombo)) = True Then
                With CType(ctl, CCCDateTimeCalendarCombo)
                    Dim Vtmp As Object
                    Vtmp = .Value
                    If .IsNullDate = True Then
                        value = DBNull.Value
                    ElseIf FieldType = CCCFieldType.Time OrElse FieldType = CCCFieldType.Timespan Then

                        dtValue = CCCDateTimeLibrary.ZeroDate
                        value = dtValue.Add(.Value.TimeOfDay)

                    ElseIf FieldType = CCCFieldType.Date Then
                        dtValue = .Value
                        value = dtValue.Date
                    Else
                        value = .Value 'Returns default date if no text in control
                    End If
                End With
            ElseIf IsSameOrInheritedFrom(thisType, GetType(CCCMultiColumnCombo)) = True Then
                With CType(ctl, CCCMultiColumnCombo)
                    If .KeepNotInListValueOnLeave Then
                        ' With KeepNotInListValueOnLeave, the typed value is returned even if it
                        ' is not in the list. Blank values become Nothing.
                        value = CCCBlankLibrary.NoBlank(.Value, Nothing)
                    Else
                        value = CCCBlankLibrary.NoBlank(.SelectedValue, Nothing)
                    End If

                End With
            ElseIf IsSameOrInheritedFrom(thisType, GetType(Janus.Windows.GridEX.EditControls.MultiColumnCombo)) = True Then
                value = CCCBlankLibrary.NoBlank(CType(ctl, Janus.Windows.GridEX.EditControls.MultiColumnCombo).Value, Nothing)
            ElseIf IsSameOrInheritedFrom(thisType, GetType(CCCMultiSelectField)) = True Then
                value = CType(ctl, CCCMultiSelectField).SelectedValue
            ElseIf IsSameOrInheritedFrom(thisType, GetType(CCCCheckBox)) = True Then
                With CType(ctl, CCCCheckBox)
                    If .ThreeState Then
                        ' An indeterminate three-state box returns Nothing, not False or DBNull.
                        If .CheckState = CheckState.Indeterminate Then
                            'The check box is in it's indeterminate state.
                            value = Nothing
                        Else
                            value = .Checked
                        End If
                    Else
                        value = .Checked
                    End If
                End With
            ElseIf IsSameOrInheritedFrom(thisType, GetType(CCCExpressionField)) Then
                value = CType(ctl, CCCExpressionField).Text
            ElseIf IsSameOrInheritedFrom(thisType, GetType(CCCColourPicker)) = True Then
                With CType(ctl, CCCColourPicker)
                    ' An empty colour returns Nothing.
                    If .Value.HasValue Then
                        value = .Value
                    Else
                        value = Nothing
                    End If
                End With
            Else
                value = Nothing
            End If
        End If
        Return value
    End Function

    Public Shared Sub SetControlValue(ByVal ctl As Control, _
     ByVal Value As Object, ByVal PlaceCursorAtEnd As Boolean)
        ' With no Row or BoundColumnName, combos select by value without binding to a row.
        CCCbaseSharedReplaceableLibrary(Of CCCFieldFactory).GetInstance.SetControlValueCore(ctl, Value, Nothing, Nothing, PlaceCursorAtEnd)
    End Sub
    ''' <summary>
    ''' Added Row, so can optionally bind combo.  If row is nothing, ever so slightly faster.
    ''' How nice it'd be if had the ability to pass optional parameters between functions.
    ''' </summary>
    Public Shared Sub SetControlValue(ByVal ctl As Control, _
     ByVal Value As Object, ByVal Row As DataRow, ByVal BoundColumnName As String, ByVal PlaceCursorAtEnd As Boolean)
        CCCbaseSharedReplaceableLibrary(Of CCCFieldFactory).GetInstance.SetControlValueCore(ctl, Value, Row, BoundColumnName, PlaceCursorAtEnd)
    End Sub

    ''' <summary>
    ''' As in GetControlValueCore, the first matching type by inheritance wins, so the order of the
    ''' checks matters.
    ''' </summary>
    Protected Overridable Sub SetControlValueCore(ByVal ctl As Control, _
     ByVal Value As Object, ByVal Row As DataRow, ByVal BoundColumnName As String, ByVal PlaceCursorAtEnd As Boolean)
        CCCCheck.CheckNotNothing(ctl, "ctl")
        Dim thisType As System.Type = ctl.GetType
        If IsSameOrInheritedFrom(thisType, GetType(CCCHiddenData)) = True Then
            With CType(ctl, CCCHiddenData)
                ' Guids are formatted with FormatGuidForConversionFromString before being stored
                ' as text, so they can be read back as Guids.
                If Value IsNot Nothing AndAlso Value.GetType = GetType(System.Guid) Then
                    .Value = CCCDataTypeConverter.TryConvert(Of String)(CCCBlankLibrary.NoBlank(CCCStringLibrary.FormatGuidForConversionFromString(Value.ToString), ""))
                Else
                    .Value = CCCDataTypeConverter.TryConvert(Of String)(CCCBlankLibrary.NoBlank(Value, ""))
                End If
            End With
        ElseIf IsSameOrInheritedFrom(thisType, GetType(CCCMultiColumnComboSearchable)) = True Then
            CType(ctl, CCCMultiColumnComboSearchable).SetSelectedValue(Value, TryCast(Row, CCCDataRow), BoundColumnName)
        ElseIf IsSameOrInheritedFrom(thisType, GetType(CCCMultiSelectField)) = True Then
            CType(ctl, CCCMultiSelectField).SelectedValue = CCCDataTypeConverter.TryConvert(Of String)(CCCBlankLibrary.NoBlank(Value, ""))
        ElseIf IsSameOrInheritedFrom(thisType, GetType(CCCIntegerUpDown)) = True Then
            With CType(ctl, CCCIntegerUpDown)
                .BindableValue = CCCDataTypeConverter.TryConvert(Of Integer?)(Value)
                If PlaceCursorAtEnd Then
                    .SelectionStart = .Text.Length
                End If
            End With
        ElseIf IsSameOrInheritedFrom(thisType, GetType(EditBox)) = True Then
            With CType(ctl, Janus.Windows.GridEX.EditControls.EditBox)
                If Value IsNot Nothing AndAlso Value.GetType = GetType(System.Guid) Then
                    .Text = CCCDataTypeConverter.TryConvert(Of String)(CCCBlankLibrary.NoBlank(CCCStringLibrary.FormatGuidForConversionFromString(Value.ToString), ""))
                Else
                    .Text = CCCDataTypeConverter.TryConvert(Of String)(CCCBlankLibrary.NoBlank(Value, ""))
                End If
                If PlaceCursorAtEnd Then
                    .SelectionStart = .Text.Length
                End If
            End With
        ElseIf IsSameOrInheritedFrom(thisType, GetType(NumericEditBox)) = True Then
            With CType(ctl, Janus.Windows.GridEX.EditControls.NumericEditBox)
                ' With PlaceCursorAtEnd, the text is cleared and appended rather than set through
                ' Value, so the caret ends after the last character while typing.
                If PlaceCursorAtEnd Then
                    Dim strText As String = CCCDataTypeConverter.TryConvert(Of String)(Value)
                    .Text = ""
                    .AppendText(strText)
                    .SelectionStart = .Text.Length
                Else
                    .Value = Value
                End If
            End With
        ElseIf IsSameOrInheritedFrom(thisType, GetType(CCCCalendarCombo)) = True Then
            With CType(ctl, CCCCalendarCombo)
                Dim dtvalue As Nullable(Of DateTime)
                ' Blank values, including Nothing and DBNull, show as an empty date.
                If CCCBlankLibrary.IsBlank(Value) = True Then
                    .IsNullDate = True
                Else
                    ' A failed conversion is swallowed and leaves dtvalue as Nothing, which the
                    ' checks below handle.
                    Try
                        dtvalue = CCCDataTypeConverter.TryConvert(Of Nullable(Of DateTime))(Value)
                    Catch ex As Exception
                    End Try

                    ' A string that cannot be read as a date is only shown as raw text while the
                    ' user is typing (PlaceCursorAtEnd). Otherwise the control is left exactly as
                    ' it was, not cleared.
                    If dtvalue Is Nothing AndAlso Value.GetType = GetType(String) Then
                        If PlaceCursorAtEnd Then
                            .IsNullDate = True
                            Try
                                .Text = Value
                            Catch ex As Exception
                            End Try
                        End If
                    Else
                        If dtvalue Is Nothing Then
                            .IsNullDate = True
                        ' Time-only formats keep just the time of day and put it on today's date,
                        ' so the stored date part is dropped. Example: a stored value at 09:30 on
                        ' any day shows as today at 09:30.
                        ElseIf .DateFormat = Janus.Windows.CalendarCombo.DateFormat.Time OrElse (.DateFormat = Janus.Windows.CalendarCombo.DateFormat.Custom AndAlso CCCFieldLibrary.GetIsTimeOnlyDateFormat(.CustomFormat)) Then
                            .Value = CCCDateTimeLibrary.Today.Add(dtvalue.Value.TimeOfDay)

                            ' IsNullDate is cleared after Value is set so that the new value is
                            ' shown.
                            .IsNullDate = False
                        Else
                            .Value = dtvalue.Value

                            .IsNullDate = False
                        End If
                    End If
                End If
            End With
        ElseIf IsSameOrInheritedFrom(thisType, GetType(CCCDateTimeCalendarCombo)) = True Then
            With CType(ctl, CCCDateTimeCalendarCombo)
                Dim dtvalue As Nullable(Of DateTime)
                If CCCBlankLibrary.IsBlank(Value) = True Then
                    .IsNullDate = True
                Else
                    Try
                        dtvalue = CCCDataTypeConverter.TryConvert(Of Nullable(Of DateTime))(Value)
                    Catch ex As Exception

                    End Try
                    ' As for CCCCalendarCombo, unparseable text is only shown while typing;
                    ' otherwise the control is left unchanged.
                    If dtvalue Is Nothing AndAlso Value.GetType = GetType(String) Then
                        If PlaceCursorAtEnd Then
                            .IsNullDate = True
                            Try
                                .Text = Value
                            Catch ex As Exception
                            End Try
                        End If
                    Else
                        If dtvalue Is Nothing Then
                            .IsNullDate = True
                        Else
                            .Value = dtvalue.Value
                            .IsNullDate = False
                        End If
                    End If
                End If

            End With
        ElseIf IsSameOrInheritedFrom(thisType, GetType(CCCMultiColumnCombo)) = True Then
            With CType(ctl, CCCMultiColumnCombo)
                ' A string while typing is put straight into the text so partial input is kept.
                ' Other values are selected by value, bound to Row and BoundColumnName when those
                ' are given.
                If Value IsNot Nothing AndAlso Value.GetType = GetType(System.String) AndAlso PlaceCursorAtEnd Then
                    .Text = CCCDataTypeConverter.TryConvert(Of String)(CCCBlankLibrary.NoBlank(Value, ""))
                    .SelectionStart = .Text.Length
                Else
                    .SetSelectedValue(Value, Row, BoundColumnName)
                End If
            End With
        ElseIf IsSameOrInheritedFrom(thisType, GetType(Janus.Windows.GridEX.EditControls.MultiColumnCombo)) = True Then
            With CType(ctl, Janus.Windows.GridEX.EditControls.MultiColumnCombo)
                If Value IsNot Nothing AndAlso Value.GetType = GetType(System.String) AndAlso PlaceCursorAtEnd Then
                    .Text = CCCDataTypeConverter.TryConvert(Of String)(CCCBlankLibrary.NoBlank(Value, ""))
                    .SelectionStart = .Text.Length
                Else
                    .Value = CCCBlankLibrary.NoBlank(Value, Nothing)
                End If

            End With
        ElseIf IsSameOrInheritedFrom(thisType, GetType(CCCMultiSelectField)) = True Then
            CType(ctl, CCCMultiSelectField).SelectedValue = CCCDataTypeConverter.TryConvert(Of String)(CCCBlankLibrary.NoBlank(Value, ""))

        ElseIf IsSameOrInheritedFrom(thisType, GetType(CCCCheckBox)) = True Then
            With CType(ctl, CCCCheckBox)
                ' Blank means unchecked, or indeterminate for three-state boxes.
                If CCCBlankLibrary.IsBlank(Value) Then
                    .Checked = False
                    If .ThreeState Then
                        .CheckState = CheckState.Indeterminate
                    End If
                Else
                    Try
                        ' The value is converted implicitly. A value that cannot be read as a
                        ' Boolean throws InvalidCastException, which is caught below.
                        .Checked = Value
                        If .ThreeState Then
                            If .Checked Then
                                .CheckState = CheckState.Checked
                            Else
                                .CheckState = CheckState.Unchecked
                            End If
                        End If
                    Catch ex As InvalidCastException
                        'Do nothing. Control will be left unchecked
                        .Checked = False
                    End Try
                End If
            End With

        ElseIf IsSameOrInheritedFrom(thisType, GetType(CCCExpressionField)) = True Then
            CType(ctl, CCCExpressionField).Text = CCCDataTypeConverter.TryConvert(Of String)(CCCBlankLibrary.NoBlank(Value, ""))
        ElseIf IsSameOrInheritedFrom(thisType, GetType(CCCColourPicker)) = True Then
            With CType(ctl, CCCColourPicker)
                If CCCBlankLibrary.IsBlank(Value) = True Then
                    .Value = Nothing
                Else
                    ' Colours are stored as a nullable Integer; a value that will not convert
                    ' gives no colour.
                    .Value = CCCDataTypeConverter.TryConvert(Of Nullable(Of Integer))(Value)
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Default size is 100 by 21. Each dimension is clamped to the container unless that container
    ''' dimension is 0, which means no limit. Example: a Date field (104 wide) in a 90-wide
    ''' container gets width 90.
    ''' </summary>
    Private Shared Sub SetControlSize(ByVal ctl As Control, ByVal ControlType As CCCFieldType, ByVal ColumnInfo As CCC_DataSource_ColumnRow, ByVal ContainerSize As System.Drawing.Size)
        Dim Width As Integer = 100
        Dim Height As Integer = 21
        Select Case ControlType
            Case CCCFieldType.Text, CCCFieldType.Integer
                ' The guessed text width is never below 40.
                Width = CCCFieldLibrary.GuessColumnWidthForText(ColumnInfo, True)
                If Width < 40 Then Width = 40
            Case CCCFieldType.SmallDateTime
                Width = 168
            Case CCCFieldType.DateTime
                Width = 188
            Case CCCFieldType.Date
                Width = 104
            Case CCCFieldType.Time
                Width = 72
            Case CCCFieldType.Timespan
                Width = 92
            Case CCCFieldType.Boolean
                Width = 16
                Height = 16
        End Select
        If Width >= ContainerSize.Width AndAlso Not ContainerSize.Width = 0 Then
            ctl.Width = ContainerSize.Width
        Else
            ctl.Width = Width
        End If
        If Height >= ContainerSize.Height AndAlso Not ContainerSize.Height = 0 Then
            ctl.Height = ContainerSize.Height
        Else
            ctl.Height = Height
        End If
    End Sub



#End Region

End Class
