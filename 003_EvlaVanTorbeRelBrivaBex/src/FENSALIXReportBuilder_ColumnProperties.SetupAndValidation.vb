' Sets up, previews, validates and stores the properties of one report column edited in a form.
' SetupLists fills the column-type list once, binds the format lists filtered by the column's code
' data type, initialises the expression editors and picks the format option buttons from the row's
' stored formats. The change handlers act only once the form is Created, refreshing buttons and
' calling PreviewColumn, which renders only when ValidateColumnType finds no broken rules.
' ValidateForm first copies the expression-text controls into DataRow, then gathers rules from the
' base form, the column type, the expression text and the column table. OnChangesStored shifts the
' order of other columns after a new column with aggregation type 0 is stored.
Imports EvlaVan.TorbeRel.VallaDor
Imports Janus.Windows.GridEX

Partial Public Class FENSALIXReportBuilder_ColumnProperties
    Inherits FENSALIXReportBuilder_ColumnPropertiesInner


#Region "Code to set up things"

#Region "Setting up the combo boxes and lists"
    ''' <summary>
    ''' The tab-change handler calls this for every page except pagColumnType, so it can run many
    ''' times; only the column-type items are guarded against being added twice, and every later
    ''' step runs again on each call.
    ''' </summary>
    Private Sub SetupLists()
        If cboColumnType.Items.Count = 0 Then
            ' Each item pairs a display caption with its ColumnType value, which
            ' ValidateColumnType and the column-type check below read back through SelectedValue.
            cboColumnType.Items.Add("Column", VallaDor.ColumnType.DBColumn)
            cboColumnType.Items.Add("Expression (Advanced SQL)", VallaDor.ColumnType.SQLOnlyExpressionColumn)

            ' Don't Add this until FogBugz Case 2324 is resolved
            If FENSALIXFeatures.ShowADONETExpressions Then

                ' The ADO.NET expression type is offered only while
                ' FENSALIXFeatures.ShowADONETExpressions is true.
                cboColumnType.Items.Add("Expression (ADO.NET SQL)", VallaDor.ColumnType.ExpressionColumn)

            End If

            cboColumnType.Items.Add("Percentage", VallaDor.ColumnType.Percentage)

        End If


        ' Both column pickers are initialised from the same m_AvailableColumns list with the same
        ' permission mode.
        CccAvailableColumnCombo1.Initialise(m_AvailableColumns, Nothing, AvailableColumnPermissionMode.Normal, True)
        CccAvailableColumnComboDenominator.Initialise(m_AvailableColumns, Nothing, AvailableColumnPermissionMode.Normal, True)


        Dim CodeDataType As String

        ' DataRow is read through ICCCAvailableColumn to get its code data type; a missing value
        ' becomes an empty string so ToLower below can't fail, and such a column falls into the
        ' Text formats.
        CodeDataType = DirectCast(DataRow, ICCCAvailableColumn).CodeDataType
        If CodeDataType Is Nothing Then CodeDataType = ""


        Dim strFormats As FENSALIX_Reference_ColumnFormatDataTable = FENSALIXMetaData.GetColumnFormats()
        ' Matching ignores case and removes any "system." text, so "System.DateTime" and
        ' "datetime" both select the Date formats; a type not listed, such as "System.Int32",
        ' falls through to the Number formats.
        Select Case CodeDataType.ToLower().Replace("system.", "")
            Case "datetime", "timespan"
                strFormats.DefaultView.RowFilter = "DataType='Date'"

            Case "boolean"
                strFormats.DefaultView.RowFilter = "DataType='Boolean'"

            Case "string", ""
                strFormats.DefaultView.RowFilter = "DataType='Text'"

            Case "guid"
                ' Guid columns filter on an empty DataType value rather than one of the named
                ' categories.
                strFormats.DefaultView.RowFilter = "DataType=''"

            Case Else
                strFormats.DefaultView.RowFilter = "DataType='Number'"

        End Select

        ' The value format list and the column-total format list bind to the same filtered table,
        ' so both offer the same formats.
        Me.cboTextStandardFormats_TotalColumn.SetDataBinding(strFormats, "")
        Me.cboTextStandardFormats.SetDataBinding(strFormats, "")


        ' The type name is converted to a System.Type because both expression editors below take a
        ' Type.
        Dim specificdbtype As System.Type = FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(CodeDataType)

        ' The report data set is reached through DataRow's table; DBTableName stays Nothing when
        ' that data set is Nothing.
        Dim ReportDataSet As FENSALIXReportDataSet = DirectCast(DataRow.Table.DataSet, FENSALIXReportDataSet)
        Dim DBTableName As String = Nothing
        If ReportDataSet IsNot Nothing Then
            DBTableName = ReportDataSet.GetDataSourceDefinition.GetDBObjectName
        End If

        ' The main expression editor and the link expression editor get identical arguments,
        ' including the row's stored column type, caption and aggregation type.
        CccExpressionField1.Initialise(m_AvailableColumns, DataRow.ColumnExpressionType.GetValueOrDefault, specificdbtype, DBTableName, DataSet.OriginalDataSet, DataRow.Caption, DataRow.ColumnAggregationTypeID)
        fldLinkExpression.Initialise(m_AvailableColumns, DataRow.ColumnExpressionType.GetValueOrDefault, specificdbtype, DBTableName, DataSet.OriginalDataSet, DataRow.Caption, DataRow.ColumnAggregationTypeID)

        ' Chooses the starting value-format option: text found in the standard formats table
        ' selects Standard, any other non-blank text selects Custom, and a blank format selects No
        ' Format. Checking these buttons raises ColumnFormatTotal_CheckedChanged, which does
        ' nothing until the form is Created.
        If Not FENSALIXBlankLibrary.IsBlank(DataRow.TextFieldFormat) Then

            ' Rows.Find searches by the table's primary key and ignores the DefaultView filter set
            ' above, so a format of another data type still counts as standard.
            If FENSALIXMetaData.GetColumnFormats().Rows.Find(DataRow.TextFieldFormat) IsNot Nothing Then
                optTextColumnFormatStandard.Checked = True
            Else
                optTextColumnFormatCustom.Checked = True
            End If

        Else
            Me.optNoFormat.Checked = True

        End If

        ' The column-total format gets the same three-way choice on its own, so a column can have
        ' a standard value format and a custom total format.
        If Not FENSALIXBlankLibrary.IsBlank(DataRow.TextFieldColumnTotalsFormat) Then

            If FENSALIXMetaData.GetColumnFormats().Rows.Find(DataRow.TextFieldColumnTotalsFormat) IsNot Nothing Then
                optTextColumnFormatStandard_TotalColumn.Checked = True
            Else
                optTextColumnFormatCustom_TotalColumn.Checked = True
            End If

        Else
            Me.optNoFormat_TotalColumn.Checked = True

        End If


        ' The type starts from the stored row value and is replaced by the combo's selection when
        ' one exists, so an unsaved choice in the combo takes precedence.
        Dim ct As VallaDor.ColumnType = DataRow.ColumnExpressionType.GetValueOrDefault
        If FENSALIXBlankLibrary.IsNotBlank(Me.cboColumnType.SelectedValue) Then
            ct = FENSALIXDataTypeConverter.TryConvert(Of VallaDor.ColumnType)(Me.cboColumnType.SelectedValue)
        End If

        ' On Standard reports only a Percentage column keeps an aggregation type; for any other
        ' type a stored aggregation is cleared to Nothing.
        If ReportDataSet.ReportRow.ReportTypeID.GetValueOrDefault = ReportType.Standard Then
            If DataRow.ColumnAggregationTypeID.HasValue AndAlso ct <> VallaDor.ColumnType.Percentage Then DataRow.ColumnAggregationTypeID = Nothing
        End If


        'Fix bar 242 Change control font becomes bold when cursors enter for every combo box
        BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(CccAvailableColumnCombo1)
        BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(CccAvailableColumnComboDenominator)
    End Sub

#End Region

    '***************************************************
    '
    '   Various bits of Code associated with
    '   initialisation and setup and so forth
    '
    '***************************************************
    Private Sub PreviewColumn()
        ' Update the preview
        If ValidateColumnType().IsAllValid Then

            ' This runs only when ValidateColumnType returns no rules, so an incomplete column,
            ' such as a DBColumn with no source column, produces no preview; the preview is
            ' reinitialised with the data set and given this one DataRow on each call.
            CccReportBuilderColumnPreview1.Initialise(DataSet)
            CccReportBuilderColumnPreview1.AddColumn(DataRow)
            CccReportBuilderColumnPreview1.PreviewColumns()

        End If

    End Sub

    Private Sub FensalixReportBuilderColumnPreview1_ColumnSettingsUpdated(sender As Object, e As FENSALIXReportBuilderColumnPreview.FENSALIXReportColumnEventArgs) Handles CccReportBuilderColumnPreview1.ColumnSettingsUpdated
        ' When the preview reports changed column settings, the width field is updated so it
        ' reflects them.
        FieldWidthCccField.Update()
    End Sub

#Region "Setting the Column Properties"

    ''' <summary>
    ''' Ignores changes until the form is Created; a Caption change also marks the report view as
    ''' changed, and every other column change only refreshes the preview.
    ''' </summary>
    Private Sub ColumnProperty_Changed(sender As Object, e As System.Data.DataColumnChangeEventArgs)
        If Created Then
            If e.Column.ColumnName = "Caption" Then
                DataSet.ViewForReportHasChanged = True
            End If
            PreviewColumn()
        End If
    End Sub

#End Region


    Private Sub LabelSameAsTextFensalixField_ValueChanged(sender As Object, e As EventArgs) Handles LabelSameAsTextCccField.ValueChanged
        If Created Then
            ' Label attributes are editable only when the label is not the same as the text; a
            ' null value converts to False, which leaves the group enabled.
            grpLabelAttributes.Enabled = Not FENSALIXDataTypeConverter.Convert(Of Boolean?)(LabelSameAsTextCccField.Value).GetValueOrDefault

            PreviewColumn()
        End If
    End Sub

    ''' <summary>
    ''' One handler serves all six format option buttons for both the value and the column-total
    ''' formats, so it checks the two No Format buttons directly instead of using sender. Choosing
    ''' No Format blanks the matching stored format; Standard or Custom leave the stored text as it
    ''' is, and SetUpButtons then runs.
    ''' </summary>
    Private Sub ColumnFormatTotal_CheckedChanged(sender As Object, e As EventArgs) Handles optNoFormat_TotalColumn.CheckedChanged, optTextColumnFormatCustom_TotalColumn.CheckedChanged, optTextColumnFormatStandard_TotalColumn.CheckedChanged, optTextColumnFormatCustom.CheckedChanged, optTextColumnFormatStandard.CheckedChanged, optNoFormat.CheckedChanged
        If Created Then

            If Me.optNoFormat_TotalColumn.Checked AndAlso (DataRow IsNot Nothing) Then
                DataRow.TextFieldColumnTotalsFormat = ""
            End If

            If Me.optNoFormat.Checked AndAlso (DataRow IsNot Nothing) Then
                DataRow.TextFieldFormat = ""
            End If

            SetUpButtons()

        End If

    End Sub

    ''' <summary>
    ''' A change of column type only refreshes the button states here; no preview is requested.
    ''' </summary>
    Private Sub cboColumnType_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboColumnType.SelectedIndexChanged
        If Created Then

            SetUpButtons()

        End If
    End Sub

    ''' <summary>
    ''' A change of data type likewise only refreshes the button states.
    ''' </summary>
    Private Sub cboCodeDataType_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboCodeDataType.SelectedIndexChanged
        If Created Then

            SetUpButtons()

        End If
    End Sub

    ''' <summary>
    ''' Unlike the other handlers this one sets HasUserEditedData before refreshing the buttons and
    ''' the preview; having no Handles clause, it runs only where it is attached with AddHandler.
    ''' </summary>
    Private Sub txtLabelHeight_ValueChanged(sender As Object, e As EventArgs)
        If Created Then
            HasUserEditedData = True
            SetUpButtons()
            PreviewColumn()

        End If
    End Sub


    Private Sub tabAttributes_SelectedTabChanged(sender As System.Object, e As Janus.Windows.UI.Tab.TabEventArgs) Handles tabAttributes.SelectedTabChanged
        ' EndEdit pushes pending control edits into DataRow first, so SetupLists reads the current
        ' code data type, column type and formats.
        ReportColumnDataTableBindingSource.EndEdit()

        'Set up various controls
        If e.Page IsNot pagColumnType Then
            ' Selecting any page other than pagColumnType reruns SetupLists, rebuilding the format
            ' lists, pickers and expression editors from the row.
            SetupLists()
        End If
    End Sub

#Region "Setting the Aggregate Function and Data Type to visible if and only if showing Values"


    ''' <summary>
    ''' When the user picks a source column, its code data type, adjusted for any aggregate
    ''' function, is copied into cboCodeDataType, and image display is enabled only for byte-array
    ''' columns.
    ''' </summary>
    Private Sub FensalixAvailableColumnCombo1_SelectedValueChanged(sender As Object, e As EventArgs) Handles CccAvailableColumnCombo1.SelectedValueChanged
        If Created AndAlso Not IsInitialisingFormForDataRow Then

            ' If the OnValueChanged property is changed from this control
            ' when the InitialiseFormForDataRow is being set then
            ' the CodeDataType field gets reset, so the image bindings get reset to blank
            ' and is a complete mess.
            ' So if InitialiseFormForDataRow is being set then ignore this extra call to OnValueChanged
            ' because it is not required
            ' This is a hack and an ugly fix but we are in VB06 times, so we do what's necessary to get it done quickly

            Dim CodeDataType As String = GetCodeDataTypeForSelectedColumn()
            ' A blank result, from no selection or an unconvertible value, leaves the current data
            ' type unchanged.
            If Len(CodeDataType) > 0 Then
                Me.cboCodeDataType.SelectedValue = CodeDataType
            End If


            ' Only "System.Byte()" counts as image data; any other type unchecks and disables Show
            ' As Image and makes the image field read-only. The same block appears in
            ' cboColumnAggregationType_ValueChanged, so the two must be changed together.
            If Me.cboCodeDataType.SelectedValue <> "System.Byte()" Then
                CccFieldImageDisplay.Enabled = False
                CccFieldImageDisplay.IsReadOnlyOverride = True
                Me.optShowAsImage.Checked = False
                Me.optShowAsImage.Enabled = False
            Else
                CccFieldImageDisplay.Enabled = True
                CccFieldImageDisplay.IsReadOnlyOverride = False
                Me.optShowAsImage.Enabled = True
            End If


        End If
    End Sub

#End Region

#End Region


#Region "Validate and Store Data"

    ''' <summary>
    ''' Checks only the fields the selected column type needs and returns every problem found rather
    ''' than stopping at the first; an empty list means valid. For example a DBColumn whose
    ''' expression text names a column missing from m_AvailableColumns gives one rule quoting that
    ''' name.
    ''' </summary>
    Private Function ValidateColumnType() As FENSALIXBrokenRulesList
        Dim brc As New FENSALIXBrokenRulesList

        Select Case DirectCast(Me.cboColumnType.SelectedValue, VallaDor.ColumnType)

            ' For a DBColumn the expression text holds the source column name, which must be found
            ' in the available columns.
            Case VallaDor.ColumnType.DBColumn
                If FENSALIXBlankLibrary.IsBlank(DataRow.ColumnExpressionText) Then
                    brc.Add("No data source column is selected.")
                Else
                    Dim ColName As String = DataRow.ColumnExpressionText

                    If m_AvailableColumns.FindByColumnName(ColName) Is Nothing Then
                        brc.Add("The data source column '" & ColName & "' is not in the list of available columns.")
                    End If
                End If

            ' Both SQL expression kinds need non-blank expression text and an explicitly chosen
            ' data type; either missing adds its own rule, so up to two rules come back.
            Case VallaDor.ColumnType.SQLOnlyExpressionColumn
                If FENSALIXBlankLibrary.IsBlank(DataRow.ColumnExpressionText) Then
                    brc.Add("No column expression text is specified.")
                End If

                If FENSALIXBlankLibrary.IsBlank(DataRow.CodeDataType) Then
                    brc.Add("No column Data Type has been specified.")
                End If

            Case VallaDor.ColumnType.ExpressionColumn
                If FENSALIXBlankLibrary.IsBlank(DataRow.ColumnExpressionText) Then
                    brc.Add("No column expression text is specified.")
                End If

                If FENSALIXBlankLibrary.IsBlank(DataRow.CodeDataType) Then
                    brc.Add("No column Data Type has been specified.")
                End If

            Case VallaDor.ColumnType.Unspecified
                ' No data required

            Case VallaDor.ColumnType.Unspecified

            ' Percentage columns need nothing here; their numerator and denominator are checked in
            ' ValidateForm.
            Case VallaDor.ColumnType.Percentage

                ' No data required

        End Select

        Return brc
    End Function


    Protected Friend Overrides Function StoreChangesIfValid(IgnoreDataConflicts As Boolean) As FENSALIXBrokenRulesList
        ' EndEdit commits any edit still held by the binding source into DataRow before the base
        ' class validates and stores, so the last typed value is included.
        ReportColumnDataTableBindingSource.EndEdit()

        Return MyBase.StoreChangesIfValid(IgnoreDataConflicts)
    End Function

    ''' <summary>
    ''' Order matters: the expression-text controls are saved into DataRow before the rules that
    ''' read those fields run.
    ''' </summary>
    Protected Friend Overrides Function ValidateForm() As FENSALIXBrokenRulesList
        Dim brc As FENSALIXBrokenRulesList = MyBase.ValidateForm

        Dim D As FENSALIX_Report_ColumnDataTable = DataRow.Table
        Dim ds As FENSALIXDataSourceDataSet = Me.DataSet.GetDataSourceDefinition

        ' Indicator icons are validated only when they are shown, and having none set is a strict
        ' rule.
        If Me.ShowAsIndicatorIcon Then
            brc.AddRange(Me.CccIndicatorSelectionPanel1.Validate())

            If Not DataRow.HasIndicatorIconsSet(False) Then
                brc.Add("Add Indicator Icons is checked but no indicator icons have been added", EnforcementLevel.StrictEnforcement)
            End If
        End If

        ' A heading column and a column total can't both be set; the pair is a strict rule.
        If DataRow.ReportHeadingLevel IsNot Nothing AndAlso DataRow.ColumnTotalAggregationTypeID IsNot Nothing Then
            brc.Add("Can't have a Column as a Heading and also having a Column Total", EnforcementLevel.StrictEnforcement)

        End If

        ' When icons are not shown the row's icons are cleared here, during validation, even if
        ' other rules fail and nothing is stored.
        If Not Me.ShowAsIndicatorIcon Then
            DataRow.ClearIndicatorIconsForColumn(False)
        End If


        SaveReportColumnExpressionTextFields()

        brc.AppendRules(ValidateColumnType())
        brc.AppendRules(ValidateReportColumnExpressionTextFields())

        ' The table-level checks take the data source definition fetched above along with the row.
        brc.AppendRules(D.ValidateReportColumnBasic(ds, DataRow))
        brc.AppendRules(D.ValidateReportColumnTotals(ds, DataRow))

        'Validating Denominator/Numerator so they don't return the same values !!!
        If CType(DataRow.ColumnExpressionType, VallaDor.ColumnType) = VallaDor.ColumnType.Percentage Then
            ' Nullable comparison: if exactly one ID is Nothing the equality gives no True and the
            ' check is skipped, and if both are Nothing the inner test excludes them. So the rule
            ' fires only when both IDs have the same value and the numerator and denominator
            ' expression texts match, for example the same source column with the same aggregation
            ' ID on both sides.
            Dim denominator As Byte? = CType(DataRow.DenominatorColumnAggregationTypeID, Byte?)
            Dim Numerator As Byte? = CType(DataRow.ColumnAggregationTypeID, Byte?)
            If denominator = Numerator OrElse (denominator Is Nothing AndAlso Numerator Is Nothing) Then
                If (DataRow.DenominatorColumnExpressionText = DataRow.ColumnExpressionText) AndAlso Not (denominator Is Nothing AndAlso Numerator Is Nothing) Then
                    brc.Add("Numerator and Denominator cannot return the same values for Percentage Expressions to work (" & DataRow.Caption & ")", EnforcementLevel.StrictEnforcement)
                End If
            End If
            ' A newly added Percentage column with no format gets "#0" followed by a quoted
            ' percent sign, which appends a literal % without scaling, so 45 displays as 45% and
            ' 45.6 as 46%.
            If DataRow.RowState = DataRowState.Added AndAlso FENSALIXBlankLibrary.IsBlank(DataRow.TextFieldFormat) Then
                DataRow.TextFieldFormat = "#0""%"""
            End If

        End If

        Return brc
    End Function

    Protected Overrides Sub OnChangesStored()

        ' Acts only for a newly added column stored back into a report data set with aggregation
        ' type 0: every visible column whose aggregation type is not 0 moves one place later, so
        ' orders 1, 2, 3 on such columns become 2, 3, 4.
        If TypeOf Me.DataSet.OriginalDataSet Is FENSALIXReportDataSet AndAlso DataRow.RowState = DataRowState.Added Then
            If DataRow.ColumnAggregationTypeID IsNot Nothing AndAlso CByte(DataRow.ColumnAggregationTypeID) = 0 Then
                Dim D As FENSALIX_Report_ColumnDataTable = DirectCast(Me.DataSet.OriginalDataSet, FENSALIXReportDataSet).Columns

                ' The filter is built from the aggregation column's name and the text "0", giving
                ' "<column name><>0".
                For Each Row As FENSALIX_Report_ColumnRow In D.SelectVisibleOrdered(D.ColumnAggregationTypeIDColumn.ColumnName & "<>" & CByte(0).ToString)
                    Row.ReportColumnOrder += 1S
                Next
            End If

        End If
    End Sub

#End Region

    ''' <summary>
    ''' Mirrors the source-column handler, because a change of aggregate function can change the
    ''' derived data type; it acts only while the aggregation field is enabled.
    ''' </summary>
    Private Sub cboColumnAggregationType_ValueChanged(sender As System.Object, e As System.EventArgs) Handles ColumnAggregationTypeIDCccField.ValueChanged
        If Created AndAlso Not IsInitialisingFormForDataRow Then

            If Me.ColumnAggregationTypeIDCccField.Enabled Then

                Dim CodeDataType As String = GetCodeDataTypeForSelectedColumn()
                If Len(CodeDataType) > 0 Then
                    Me.cboCodeDataType.SelectedValue = CodeDataType
                End If

                If Me.cboCodeDataType.SelectedValue <> "System.Byte()" Then
                    CccFieldImageDisplay.Enabled = False
                    CccFieldImageDisplay.IsReadOnlyOverride = True
                    Me.optShowAsImage.Checked = False
                    Me.optShowAsImage.Enabled = False
                Else
                    CccFieldImageDisplay.Enabled = True
                    CccFieldImageDisplay.IsReadOnlyOverride = False
                    Me.optShowAsImage.Enabled = True
                End If

            End If

        End If
    End Sub

    ''' <summary>
    ''' Returns blank when no column is picked, "System.String" when the picked name is not in
    ''' m_AvailableColumns, the type from GetDataTypeForAggregateFunction when an aggregate other
    ''' than None is set, and otherwise the column's own CodeDataType.
    ''' </summary>
    Private Function GetCodeDataTypeForSelectedColumn() As String
        Dim SavedDataType As String = ""
        Dim fldName As String = ""

        Try
            ' A selected value that can't be converted is swallowed and leaves fldName blank,
            ' which gives a blank result.
            fldName = FENSALIXDataTypeConverter.Convert(Of String)(Me.CccAvailableColumnCombo1.SelectedValue)
        Catch ex As Exception
        End Try

        ' OK...so the code for actually setting ion what Virtual COlumn
        ' can probably just be cut and pasted in from the control
        ' that set up the Column of interest
        '**********************************
        If Len(fldName) > 0 Then
            Dim Row As ICCCAvailableColumn = m_AvailableColumns.FindByColumnName(fldName)

            If Row IsNot Nothing Then


                ' Set the Data Type and Aggregate Options
                ' so they are consistent
                Dim aggFunction As VallaDor.AggregateFunction = VallaDor.AggregateFunction.None
                Try
                    ' A conversion failure leaves aggFunction at None, so the column's own
                    ' CodeDataType is used.
                    aggFunction = FENSALIXDataTypeConverter.TryConvert(Of VallaDor.AggregateFunction)(Me.ColumnAggregationTypeIDCccField.Value)
                Catch ex As Exception

                End Try
                If aggFunction <> VallaDor.AggregateFunction.None Then

                    ' The aggregate type is passed as a byte together with the available-column
                    ' row, whose type the aggregate may change.
                    SavedDataType = FENSALIXFieldLibrary.GetDataTypeForAggregateFunction(CByte(Me.ColumnAggregationTypeIDCccField.Value), Row)

                Else
                    SavedDataType = Row.CodeDataType

                End If
            Else
                SavedDataType = "System.String"
            End If
        Else
            SavedDataType = ""
        End If
        Return SavedDataType
    End Function
#Region "Report Column Expression Text"

    Private Sub ColumnTotalSameAsTextFieldFormatFensalixField_ValueChanged(sender As Object, e As EventArgs) Handles ColumnTotalSameAsTextFieldFormatCccField.ValueChanged
        If Created Then
            ' When totals use the same format as the text, the separate total format is cleared; a
            ' null value acts as False in this If and leaves it alone.
            If FENSALIXDataTypeConverter.TryConvert(Of Boolean?)(ColumnTotalSameAsTextFieldFormatCccField.Value) Then
                DataRow.TextFieldColumnTotalsFormat = String.Empty
            End If

            Me.SetUpButtons()
        End If
    End Sub

    ''' <summary>
    ''' Load Report Column Expression Text fields (ReportColumnExpressionText and ReportColumnExpressionTextChart)
    ''' from the current DataRow
    ''' </summary>
    Private Sub LoadReportColumnExpressionTextFields()

        ' Both editors are initialised before any text is set, and the shared-expression box
        ' starts checked so the chart uses the table expression unless a separate chart text is
        ' loaded below.
        ReportColumnExpressionText.Initialise(DataSet, DataRow)
        ReportColumnExpressionTextChart.Initialise(DataSet, DataRow)
        chkUseTheSameExpressionForTheChart.Checked = True

        ' The display-expression option is chosen only when the row allows expression text and has
        ' some; otherwise both editors are emptied and the column-value option is chosen.
        If DataRow.IsReportColumnExpressionTextApplicable AndAlso Len(DataRow.ReportColumnExpressionText) > 0 Then
            optDisplayExpression.Checked = True

            ReportColumnExpressionText.ReportColumnExpressionText = DataRow.ReportColumnExpressionText
            ' A separate chart expression is loaded only for paper chart reports with non-blank
            ' chart text, and that is the only case that unchecks the shared-expression box.
            If IsChartReportColumnExpressionTextApplicable AndAlso DataRow.IsReportColumnExpressionTextSet AndAlso Len(DataRow.ReportColumnExpressionTextChart) > 0 Then
                ReportColumnExpressionTextChart.ReportColumnExpressionText = DataRow.ReportColumnExpressionTextChart
                chkUseTheSameExpressionForTheChart.Checked = False
            Else
                ReportColumnExpressionTextChart.ReportColumnExpressionText = Nothing
            End If
        Else
            ReportColumnExpressionText.ReportColumnExpressionText = Nothing
            ReportColumnExpressionTextChart.ReportColumnExpressionText = Nothing
            optDisplayColumnValue.Checked = True
        End If

        ' Control states are refreshed after the options are set, so they match the values just
        ' loaded.
        Me.UpdateReportColumnExpressionTextControls()

    End Sub

    ''' <summary>
    ''' Save Report Column Expression Text fields (ReportColumnExpressionText and ReportColumnExpressionTextChart)
    ''' to the current DataRow
    ''' </summary>
    Private Sub SaveReportColumnExpressionTextFields()

        ' Reverses LoadReportColumnExpressionTextFields: what the controls show is written back,
        ' and anything not applicable is stored as Nothing. With the shared box checked, the chart
        ' text is stored as Nothing rather than as a copy of the table text.
        If DataRow.IsReportColumnExpressionTextApplicable AndAlso optDisplayExpression.Checked Then
            DataRow.ReportColumnExpressionText = ReportColumnExpressionText.ReportColumnExpressionText
            If IsChartReportColumnExpressionTextApplicable AndAlso Not chkUseTheSameExpressionForTheChart.Checked Then
                DataRow.ReportColumnExpressionTextChart = ReportColumnExpressionTextChart.ReportColumnExpressionText
            Else
                DataRow.ReportColumnExpressionTextChart = Nothing
            End If
        Else
            DataRow.ReportColumnExpressionText = Nothing
            DataRow.ReportColumnExpressionTextChart = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Validates one expression's SQL against the row's lookup data source, naming that source by
    ''' Caption for OLE DB definitions and by DataSourceName otherwise; rows where expression text
    ''' is not applicable give an empty list.
    ''' </summary>
    Private Function ValidateReportColumnExpressionText(ExpressionText As String) As FENSALIXBrokenRulesList
        Dim brc As New FENSALIXBrokenRulesList
        If DataRow.IsReportColumnExpressionTextApplicable Then

            Dim ds As FENSALIXDataSourceDataSet = DataRow.FindLookupDataSource
            Dim ds_key_format As String
            If m_AvailableColumns.DataSourceDefinition.IsOLEDB Then
                ds_key_format = ds.DataSourceRow.Caption
            Else
                ds_key_format = ds.DataSourceRow.DataSourceName
            End If

            Dim GroupByExpressions As String = Nothing
            If Me.DataSet IsNot Nothing Then
                GroupByExpressions = Me.DataSet.GetGroupByExpressions
            End If

            ' For aggregation type 0 the expression being checked replaces the data set's group-by
            ' expressions.
            If DataRow.ColumnAggregationTypeID IsNot Nothing Then
                If DataRow.ColumnAggregationTypeID.Value = 0 Then
                    GroupByExpressions = ExpressionText
                End If
            End If

            If Me.DataSet IsNot Nothing Then
                ' Do all the validation within a Transaction Scope so the temporary table is rolled back after the specific column has been tested
                ' Otherwise other columns may return errors about the temp table
                ' e.g.  If Column A is "Filename" and column B is the same but renamed as "Filename_1" then an error is not thrown unless
                ' both columns are represented on the report but the temp table will be created with just one.
                Using scope As FENSALIXTransactionScope = DataSet.CreateTransactionScope()
                    brc.AppendRules(FENSALIXExpressionValidation.ValidateExpressionSQL(ExpressionText, DataRow.Caption, ds, Nothing, ds_key_format, GroupByExpressions, Nothing, EnforcementLevel.StrictEnforcement, True, Me.DataSet))
                    scope.Complete()
                End Using
            Else
                ' Without a data set the same validation runs outside any transaction scope.
                brc.AppendRules(FENSALIXExpressionValidation.ValidateExpressionSQL(ExpressionText, DataRow.Caption, ds, Nothing, ds_key_format, GroupByExpressions, Nothing, EnforcementLevel.StrictEnforcement, True, Me.DataSet))
            End If
        End If
        Return brc
    End Function

    ''' <summary>
    ''' Validate the Report Column Expression Text fields
    ''' </summary>
    ''' <returns>(BrokenRulesCollection)</returns>
    Private Function ValidateReportColumnExpressionTextFields() As FENSALIXBrokenRulesList

        Dim brc As New FENSALIXBrokenRulesList

        ' Checks run only when the display-expression option is chosen: blank table text is a
        ' strict rule, otherwise its SQL is validated. The chart text gets the same treatment only
        ' for paper chart reports with the shared box unchecked.
        If Me.optDisplayExpression.Checked AndAlso DataRow.IsReportColumnExpressionTextApplicable Then

            If Len(DataRow.ReportColumnExpressionText) = 0 Then
                brc.Add("The Table Report Column Expression Text cannot be blank", EnforcementLevel.StrictEnforcement)
            Else
                Dim brcReportColumnExpressionText As FENSALIXBrokenRulesList = ValidateReportColumnExpressionText(DataRow.ReportColumnExpressionText)
                brc.AddRange(brcReportColumnExpressionText)
            End If

            If IsChartReportColumnExpressionTextApplicable AndAlso Not Me.chkUseTheSameExpressionForTheChart.Checked Then
                If Len(DataRow.ReportColumnExpressionTextChart) = 0 Then
                    brc.Add("The Chart Report Column Expression Text cannot be blank", EnforcementLevel.StrictEnforcement)
                Else
                    Dim brcReportColumnExpressionTextChart As FENSALIXBrokenRulesList = ValidateReportColumnExpressionText(DataRow.ReportColumnExpressionTextChart)
                    brc.AddRange(brcReportColumnExpressionTextChart)
                End If
            End If

        End If

        Return brc

    End Function

    Public ReadOnly Property IsChartReportColumnExpressionTextApplicable() As Boolean
        Get

            ' True only when the report is both a chart and paper; a missing value counts as
            ' False.
            Return DataSet.ReportRow.IsChart.GetValueOrDefault AndAlso DataSet.ReportRow.IsPaper.GetValueOrDefault
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Set the Font and ForeColor of the given lbl object
    ''' </summary>
    ''' <param name="lblCaption">(Label)</param>
    ''' <param name="IsEnabled">(Boolean) does it look like it is enabled?</param>
    Private Sub SetReportColumnExpressionTextCaption(lblCaption As Label, IsEnabled As Boolean)
        ' An enabled caption gets a bold copy of the scaled default font in the editable colour; a
        ' disabled one gets the plain scaled font in the read-only colour.
        If IsEnabled Then
            lblCaption.Font = New Drawing.Font(BrivaBexStandardAppearanceLibrary.GetScaledDefaultFont, Drawing.FontStyle.Bold)
            lblCaption.ForeColor = BrivaBexStandardAppearanceLibrary.EditableColourFieldText
        Else
            lblCaption.Font = BrivaBexStandardAppearanceLibrary.GetScaledDefaultFont
            lblCaption.ForeColor = BrivaBexStandardAppearanceLibrary.ReadOnlyColourFieldText
        End If
        lblCaption.SetHasControlFontBeenScaled(True) 'to prevent the font from being scaled when SetFormReadOnly() is called explicitly (or implicitly)
        BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(lblCaption)
    End Sub

End Class
