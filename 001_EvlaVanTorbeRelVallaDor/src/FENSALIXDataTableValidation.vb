Option Strict On
Option Explicit On
Option Compare Binary

Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Imports System.Collections.Generic
Imports System.Text

#Region "Public Classes - FENSALIXDataTableValidation"

''' <summary>
''' Shared validation helpers. Each check records failures as broken rules, and most column
''' checks also set a column error on the row.
''' </summary>
Public Class FENSALIXDataTableValidation
    ''' <summary>
    ''' Returns a broken rule if the value passed in has a date that is outside of the range 1900-Jan-01 to 2079-Jun-6.
    ''' Values outside of this range must not be save in Small Datetime columns. This is used by the new Administrator provided
    ''' Validation Rules as well as the built in framework Data Type validation.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Function ValidateDateWithinRange(ByVal Value As Date, ByVal strFieldCaption As String, Optional ByVal DBColumnType As String = Nothing) As FENSALIXBrokenRule
        Dim objReturn As FENSALIXBrokenRule = Nothing

        Dim blnProblemDate As Boolean = False

        'See if this is being saved against a datetime column 
        'if it is then 1753 to 9999 is allowed
        If Not String.IsNullOrEmpty(DBColumnType) AndAlso DBColumnType.ToLower = "datetime" Then
            ' A "datetime" column type, in any case, accepts years 1753 through 9999. Any
            ' other or missing type gets the narrower 1900-01-01 to 2079-06-06 range.
            If Value.Year < 1753 OrElse Value.Year > 9999 _
                Then
                blnProblemDate = True

            ElseIf Value.Year = 9999 AndAlso Value.Month > 12 Then
                blnProblemDate = True

            ElseIf Value.Year = 9999 AndAlso Value.Month = 12 AndAlso Value.Day > 31 Then
                blnProblemDate = True
            End If

            If blnProblemDate Then
                Dim strNote As String = String.Format("'{0}' was out of range. Should be from January 1 1753 to December 31 9999.", strFieldCaption)
                objReturn = New FENSALIXBrokenRule(strNote, EnforcementLevel.StrictEnforcement)
            End If

        Else
            'Otherwise, the value should be from January 1 1900 to June 6 2079
            If Value.Year < 1900 OrElse Value.Year > 2079 _
                        Then
                blnProblemDate = True

            ElseIf Value.Year = 2079 AndAlso Value.Month > 6 Then
                blnProblemDate = True

            ElseIf Value.Year = 2079 AndAlso Value.Month = 6 AndAlso Value.Day > 6 Then
                blnProblemDate = True
            End If

            If blnProblemDate Then
                Dim strNote As String = String.Format("'{0}' was out of range. Should be from January 1 1900 to June 6 2079.", strFieldCaption)
                objReturn = New FENSALIXBrokenRule(strNote, EnforcementLevel.StrictEnforcement)
            End If
        End If
        Return objReturn

    End Function
    ''' <summary>
    ''' Blank values yield no rule. A value that cannot be converted to Date yields a strict
    ''' rule instead of an exception. No column type is passed, so the 1900 to 2079 range always
    ''' applies here.
    ''' </summary>
    Public Shared Function ValidateDateWithinRange(ByVal Value As Object, ByVal strFieldCaption As String) As FENSALIXBrokenRule
        Dim objReturn As FENSALIXBrokenRule = Nothing

        If Not FENSALIXBlankLibrary.IsBlank(Value) Then
            Dim dtmValidate As Date
            Try
                dtmValidate = FENSALIXDataTypeConverter.Convert(Of Date)(Value)
                objReturn = ValidateDateWithinRange(dtmValidate, strFieldCaption)
            Catch ex As Exception
                Dim strNote As String = String.Format("'{0}' was not a valid date value.", strFieldCaption)
                objReturn = New FENSALIXBrokenRule(strNote, EnforcementLevel.StrictEnforcement)
            End Try
        End If


        Return objReturn
    End Function


    ''' <summary>
    ''' Validation for date values to be within 1900-Jan-01 to 2079-Jun-6
    ''' </summary>
    ''' <param name="Col"></param>
    ''' <param name="Row"></param>
    ''' <remarks></remarks>
    Public Shared Sub ValidateRowDateTimeOutOfRange(ByVal Col As FENSALIXDataColumn, ByVal Row As FENSALIXDataRow)
        ' Only Date columns are checked, and a value of Nothing is skipped.
        If Col.DataType Is GetType(Date) Then
            Dim objValue = Row.GetItemData(Col)
            If objValue IsNot Nothing Then
                Dim objColInfo As ICCCAvailableColumn = Col.DataSourceColumnInfo
                Dim strDBColumnType As String = Nothing
                Dim dtmUseZeroDate As Boolean = (objColInfo IsNot Nothing AndAlso objColInfo.DateTimeOptions IsNot Nothing AndAlso objColInfo.DateTimeOptions.Value = DateTimeOptions.TimeOnly)
                Dim dtmValue As Date
                If objColInfo IsNot Nothing Then
                    Dim objDScolInfo As FENSALIX_DataSource_ColumnRow = TryCast(objColInfo, FENSALIX_DataSource_ColumnRow)
                    If objDScolInfo IsNot Nothing Then
                        strDBColumnType = objDScolInfo.DBColumnType
                    End If
                    If objColInfo.DateTimeOptions IsNot Nothing Then
                        dtmUseZeroDate = objColInfo.DateTimeOptions.Value = DateTimeOptions.TimeOnly
                    End If
                End If
                dtmValue = FENSALIXDataTypeConverter.Convert(Of Date)(objValue)
                ' Time-only columns, and values dated 30 or 31 December 1899, are moved onto
                ' ZeroDate with only their time of day kept. They skip the range check, which
                ' their 1899 date would otherwise fail. Example: 1899-12-30 14:30 becomes
                ' ZeroDate plus 14:30.
                If dtmUseZeroDate OrElse _
                    dtmValue.Date = #12/31/1899# OrElse _
                    dtmValue.Date = #12/30/1899# Then
                    dtmValue = FENSALIXDateTimeLibrary.ZeroDate.Add(dtmValue.TimeOfDay)
                    ' The moved value is written back into the row, so the row may then hold a
                    ' different date part than the one entered.
                    Row.SetItemDataIfChanged(Col, dtmValue)
                Else
                    Dim objRule As FENSALIXBrokenRule
                    Dim strCaption As String = FENSALIXDataSetLibrary.GetCaptionForColumn(Col)
                    ' strDBColumnType is only set when the column info is a
                    ' FENSALIX_DataSource_ColumnRow. Otherwise the narrower 1900 to 2079 range
                    ' applies.
                    objRule = ValidateDateWithinRange(dtmValue, strCaption, strDBColumnType)

                    If objRule IsNot Nothing Then
                        Row.BrokenRules.Add(objRule)
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' The caption is AlternativeCaption, then Caption, then ColumnName. A plain DataColumn
    ''' uses Caption, then ColumnName. Nothing counts as empty because Len returns 0 for it.
    ''' </summary>
    Public Shared Function GetValidationCaptionForColumn(ByVal Col As DataColumn) As String
        Dim NameToUse As String = ""
        Dim COL_CC As FENSALIXDataColumn = TryCast(Col, FENSALIXDataColumn)
        If COL_CC IsNot Nothing AndAlso COL_CC.DataSourceColumnInfo IsNot Nothing Then
            Dim objColumnDescr As ICCCAvailableColumn = COL_CC.DataSourceColumnInfo
            If Len(objColumnDescr.AlternativeCaption) > 0 Then
                NameToUse = objColumnDescr.AlternativeCaption
            ElseIf Len(objColumnDescr.Caption) > 0 Then
                NameToUse = objColumnDescr.Caption
            Else
                NameToUse = objColumnDescr.ColumnName
            End If
            'Clearing the reference to a DB Object to avoid memory leaks
            objColumnDescr = Nothing
        Else
            NameToUse = Col.Caption
            If Len(NameToUse) = 0 Then
                NameToUse = Col.ColumnName
            End If
        End If
        Return NameToUse
    End Function

    Public Shared Sub ValidateNotBlank(ByVal Row As DataRow, ByVal Col As FENSALIXDataColumn, ByVal EnforceLevel As EnforcementLevel, ByVal Rules As FENSALIXBrokenRulesList)
        ValidateNotBlank(Row, Col, EnforceLevel, Rules, True)
    End Sub
    Public Shared Sub ValidateNotBlank(ByVal Row As DataRow, ByVal Col As FENSALIXDataColumn, ByVal EnforceLevel As EnforcementLevel, ByVal Rules As FENSALIXBrokenRulesList, ByVal blnIgnoreSpaces As Boolean)
        FENSALIXCheck.CheckNotNothing(Row, "Row")
        FENSALIXCheck.CheckNotNothing(Col, "Col")
        FENSALIXCheck.CheckNotNothing(Rules, "Rules")

        Dim FieldCaption = GetValidationCaptionForColumn(Col)
        ValidateNotBlank(Row, Col, FieldCaption, EnforceLevel, Rules, blnIgnoreSpaces)
    End Sub

    Public Shared Sub ValidateNotBlank(ByVal Row As DataRow, ByVal Col As DataColumn, ByVal Caption As String, ByVal EnforceLevel As EnforcementLevel, ByVal Rules As FENSALIXBrokenRulesList)
        ValidateNotBlank(Row, Col, Caption, EnforceLevel, Rules, True)
    End Sub
    ''' <summary>
    ''' Adds a "cannot be blank" column error and broken rule. It does nothing if the row
    ''' already has a row error, if enforcement is NoEnforcement, or for an empty string in a
    ''' composite key column.
    ''' </summary>
    Public Shared Sub ValidateNotBlank(ByVal Row As DataRow, ByVal Col As DataColumn, ByVal Caption As String, ByVal EnforceLevel As EnforcementLevel, ByVal Rules As FENSALIXBrokenRulesList, ByVal blnIgnoreSpaces As Boolean)
        FENSALIXCheck.CheckNotNothing(Row, "Row")
        FENSALIXCheck.CheckNotNothing(Col, "Col")
        FENSALIXCheck.CheckNotNothing(Rules, "Rules")

        'Only one validation can be processed at a time on a row Level. Lets ensure that no other vlaidation errors have been returned
        If FENSALIXBlankLibrary.IsBlank(Row.RowError) = False Then Exit Sub
        If EnforceLevel = EnforcementLevel.NoEnforcement Then Exit Sub
        ' An empty string is an accepted value for a column in a composite primary key, so it
        ' is not reported as blank.
        If FENSALIXDataTableValidation.GetIsColumnPartOfMultiplePKAndValueIsEmptyString(Row, Col) Then Exit Sub

        If FENSALIXDataTableValidation.GetColumnIsBlank(Row, Col, blnIgnoreSpaces) Then
            Dim ErrorMessage As String = String.Format("'{0}' cannot be blank.", Caption)
            Row.SetColumnError(Col, ErrorMessage)
            Rules.Add(ErrorMessage, EnforceLevel)
        End If
    End Sub

    Public Shared Function GetIsColumnPartOfMultiplePKAndValueIsEmptyString(ByVal Row As DataRow, ByVal Col As DataColumn) As Boolean
        Return GetIsColumnPartOfMultiplePKAndValueIsEmptyString(Row, Col, DataRowVersion.Default)
    End Function
    ''' <summary>
    ''' True only for a string column holding exactly String.Empty, where spaces do not count,
    ''' that belongs to a primary key of two or more columns. A missing row or column, or a
    ''' table without such a key, gives False.
    ''' </summary>
    Public Shared Function GetIsColumnPartOfMultiplePKAndValueIsEmptyString(ByVal Row As DataRow, ByVal Col As DataColumn, ByVal RowVersion As DataRowVersion) As Boolean

        If Row Is Nothing OrElse Col Is Nothing Then Return False
        Dim objTable As FENSALIXDataTable = TryCast(Row.Table, FENSALIXDataTable)
        Dim arrPkCols As DataColumn() = Nothing
        If objTable IsNot Nothing Then
            arrPkCols = objTable.PrimaryKey
        ElseIf Row.Table IsNot Nothing Then
            arrPkCols = Row.Table.PrimaryKey
        End If

        Return (Col.DataType Is GetType(String)) AndAlso _
                Row.IsNull(Col, RowVersion) = False AndAlso _
                Row.Item(Col, RowVersion).Equals(String.Empty) AndAlso _
                arrPkCols IsNot Nothing AndAlso arrPkCols.Length > 1 AndAlso _
                arrPkCols.Contains(Col)
    End Function

    Public Shared Function GetColumnIsBlank(ByVal Row As DataRow, ByVal Column As DataColumn) As Boolean
        Return GetColumnIsBlank(Row, Column, True)
    End Function
    ''' <summary>
    ''' DBNull always counts as blank. With blnIgnoreSpaces the IsBlankIgnoreSpaces test is
    ''' used, otherwise IsBlank.
    ''' </summary>
    Public Shared Function GetColumnIsBlank(ByVal Row As DataRow, ByVal Column As DataColumn, ByVal blnIgnoreSpaces As Boolean) As Boolean
        FENSALIXCheck.CheckNotNothing(Row, "Row")
        FENSALIXCheck.CheckNotNothing(Column, "Column")

        If Row.IsNull(Column) OrElse _
                (blnIgnoreSpaces AndAlso FENSALIXBlankLibrary.IsBlankIgnoreSpaces(Row.Item(Column))) OrElse _
                (Not blnIgnoreSpaces AndAlso FENSALIXBlankLibrary.IsBlank(Row.Item(Column))) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Checks only for DBNull, so an empty string passes. Nothing is recorded under
    ''' NoEnforcement.
    ''' </summary>
    Public Shared Sub ValidateNotDBNull(ByVal Row As DataRow, ByVal Col As FENSALIXDataColumn, ByVal EnforceLevel As EnforcementLevel, ByVal Rules As FENSALIXBrokenRulesList)
        FENSALIXCheck.CheckNotNothing(Row, "Row")
        FENSALIXCheck.CheckNotNothing(Col, "Col")
        FENSALIXCheck.CheckNotNothing(Rules, "Rules")

        Dim FieldCaption = GetValidationCaptionForColumn(Col)
        If EnforceLevel <> EnforcementLevel.NoEnforcement AndAlso Row.IsNull(Col) Then
            Dim ErrorMessage As String = String.Format("'{0}' cannot be Null.", FieldCaption)
            Row.SetColumnError(Col, ErrorMessage)
            Rules.Add(ErrorMessage, EnforceLevel)
        End If
    End Sub
    ''' <summary>
    ''' A positive MaxTextLength from the data source column takes precedence over
    ''' Col.MaxLength. A limit of zero or less, such as the -1 ADO.NET uses for unlimited, turns
    ''' the check off. Example: a limit of 50 rejects a 51-character value.
    ''' </summary>
    Public Shared Sub ValidateFieldLength(ByVal Row As DataRow, ByVal Col As FENSALIXDataColumn, ByVal EnforceLevel As EnforcementLevel, ByVal Rules As FENSALIXBrokenRulesList)
        FENSALIXCheck.CheckNotNothing(Row, "Row")
        FENSALIXCheck.CheckNotNothing(Col, "Col")
        FENSALIXCheck.CheckNotNothing(Rules, "Rules")

        'This condition is generally only needed for READ ONLY VERSIONS OF BASE TABLE - VS BASE VIEW Functionality
        'in FENSALIXReportBase screen section -- where remote columns of the view are included in the table
        Dim intMaxSize As Integer = 0
        'to take care of situations when table is converted to a filter table
        If Col.DataSourceColumnInfo IsNot Nothing Then
            If Col.DataSourceColumnInfo.MaxTextLength IsNot Nothing AndAlso Col.DataSourceColumnInfo.MaxTextLength > 0 Then
                intMaxSize = Col.DataSourceColumnInfo.MaxTextLength.Value
            Else
                intMaxSize = Col.MaxLength
            End If

        Else
            intMaxSize = Col.MaxLength
        End If

        ' IsNull is tested before ToString, so a DBNull never reaches the length check.
        If EnforceLevel <> EnforcementLevel.NoEnforcement AndAlso _
                Col.DataType Is GetType(String) AndAlso _
                intMaxSize > 0 AndAlso _
                Not Row.IsNull(Col) AndAlso _
                Row.Item(Col).ToString.Length > intMaxSize Then
            Dim FieldCaption As String = GetValidationCaptionForColumn(Col)
            Dim ErrorMessage As String = String.Format("Length of '{0}' cannot be greater than {1}.", FieldCaption, intMaxSize)
            Row.SetColumnError(Col, ErrorMessage)
            Rules.Add(ErrorMessage, EnforceLevel)
        End If
    End Sub

    ''' <summary>
    ''' If you're wondering where this function is used look into extensibility functions for Business Object
    ''' </summary>
    ''' <param name="Row"></param>
    ''' <param name="CustomMessage"></param>
    ''' <param name="UniqueColumns"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ValidateNoDuplicatesInDataSet(ByVal Row As FENSALIXDataRow, ByVal CustomMessage As String, ByVal ParamArray UniqueColumns() As DataColumn) As FENSALIXBrokenRulesList
        ' Looks for another row whose values in UniqueColumns all equal this row's values.
        ' When the dataset has an OriginalDataSet holding a table of the same name, that table
        ' is searched instead of the row's own. An empty list is returned when the row's table
        ' has no dataset. The table searched must have a primary key.
        Dim lstBrokenRules As New FENSALIXBrokenRulesList
        Dim Table As FENSALIXDataTable = Row.Table
        Dim objDataSetToUse As FENSALIXDataSet = Row.Table.DataSet
        If objDataSetToUse IsNot Nothing Then

            If objDataSetToUse.OriginalDataSet IsNot Nothing Then
                objDataSetToUse = objDataSetToUse.OriginalDataSet
                If objDataSetToUse.Tables.Contains(Row.Table.TableName) Then
                    Table = TryCast(objDataSetToUse.Tables(Row.Table.TableName), FENSALIXDataTable)
                Else
                    Table = Row.Table
                    objDataSetToUse = Table.DataSet
                End If
            End If


            If Table IsNot Nothing Then
                FENSALIXCheck.CheckCondition(Table.PrimaryKey IsNot Nothing AndAlso Table.PrimaryKey.Length > 0, "ValidateNoDuplicatesInDataSet is only supported for tables with a primary key")

                Dim fmt As CCCSQLLanguageFormatterADONET = CType(CCCSQLLanguageFormatter.
                    CreateLanguageFormatter(Nothing),
                    CCCSQLLanguageFormatterADONET)
                Dim strFilter As New StringBuilder()

                'If any data in this row is duplicate of the data in a value in this DataSet, it is an error
                strFilter.Append("(")
                For i As Integer = 0 To UniqueColumns.Length - 1
                    Dim col As DataColumn = UniqueColumns(i)
                    If i > 0 Then strFilter.Append(" AND ")
                    strFilter.Append(col.ColumnName)
                    strFilter.Append("=")
                    strFilter.Append(fmt.FormatFilterValue(col.DataType, Row.GetItemData(col), FilterOperator.OperatorEquals, True))
                Next
                ' The row itself is excluded by its own primary key values. Example:
                ' UniqueColumns Code and key Id give "(Code=<value>) AND NOT (Id=<this row's
                ' Id>)".
                strFilter.Append(") AND NOT (")

                'To make sure we are not bomboarded by all duplicate rows in same table List down by PK of other datarow
                For i As Integer = 0 To Table.PrimaryKey.Length - 1
                    Dim col As DataColumn = Table.PrimaryKey(i)
                    If i > 0 Then strFilter.Append(" AND ")
                    strFilter.Append(col.ColumnName)
                    strFilter.Append("=")
                    strFilter.Append(fmt.FormatFilterValue(col.DataType, Row.GetItemData(col), FilterOperator.OperatorEquals, True))

                Next
                strFilter.Append(")")

                ' Select with no row-state argument matches current rows only, so deleted rows
                ' never count as duplicates.
                If Table.Select(strFilter.ToString, "").Length > 0 Then
                    ' A non-empty CustomMessage replaces the generated text that lists the
                    ' column captions.
                    If Len(CustomMessage) > 0 Then
                        lstBrokenRules.Add(CustomMessage)
                    Else
                        Dim strValue As New StringBuilder()
                        For Each col As DataColumn In UniqueColumns
                            If strValue.Length > 0 Then strValue.Append(", ")
                            strValue.Append(GetValidationCaptionForColumn(col))
                        Next

                        lstBrokenRules.Add("The data in the fields " & strValue.ToString & " would create duplicate data")
                    End If
                End If
            End If

        End If
        Return lstBrokenRules
    End Function
    ''' <summary>
    ''' Collects, without duplicates, the non-database columns used by in-memory rules that
    ''' would run now. It skips fixed-enforcement rules, rules outside the screen context and
    ''' rules without filters. SQL Server rules are left out.
    ''' </summary>
    Public Shared Function GetNonDBColumnsUsedInValidationRules(ByVal Table As FENSALIXDataTable) As ICCCAvailableColumn()
        Dim lstUsedColumns As New List(Of ICCCAvailableColumn)
        Dim dstDataValidationRule As FENSALIXDataValidationRuleDataSet = Table.ValidationRules
        If dstDataValidationRule IsNot Nothing Then
            For Each dvrRow In dstDataValidationRule.ValidationRule
                'We should not perform this validation on fixed enforcement validation rule inside this class as these will be done either on base class or page
                If dvrRow.RuleEnforcementLevel.Value = EnforcementLevel.StrictEnforcement Then Continue For

                'If this data filtering is not appropritate for the screen type don't waste time building and execuiting the filters
                If FENSALIXExecutionContext.ContainsAny(dvrRow.ScreenContext) = False Then Continue For

                If dvrRow.TypeOfFilteringToUse.HasValue = False OrElse dvrRow.TypeOfFilteringToUse.Value = DataFilteringType.ADO_NET_InMemory Then
                    Dim dstFilter As FENSALIXDataViewDataSet = dstDataValidationRule.GetDataViewForValidationRule(dvrRow)
                    If dstFilter IsNot Nothing AndAlso dstFilter.Filters.Count > 0 Then
                        For Each objDataview_Column As FENSALIX_DataView_ColumnRow In dstFilter.Columns
                            Dim objAvailCol As ICCCAvailableColumn = objDataview_Column.AvailableColumn
                            If objAvailCol IsNot Nothing AndAlso lstUsedColumns.Contains(objAvailCol) = False AndAlso
                                    objAvailCol.ColumnType.GetValueOrDefault() <> ColumnType.DBColumn Then
                                lstUsedColumns.Add(objAvailCol)
                            End If
                        Next
                    End If
                End If
            Next
        End If
        Return lstUsedColumns.ToArray
    End Function

    ''' <summary>
    ''' Shared by every table and caller. It holds the rows found by the latest ADONetFiltering
    ''' or SQLFiltering call.
    ''' </summary>
    Public Shared Property InvalidRows As DataRow()
    ''' <summary>
    ''' Runs the administrator rules of the table. It skips fixed-enforcement rules, rules
    ''' outside the current screen context and rules without filters. A found row gets the rule
    ''' only if it is Added and the rule applies to new data, or Modified and the rule applies
    ''' to modified data; unchanged rows are never flagged. When OptionalIndividualRow is given,
    ''' only that row is tested.
    ''' </summary>
    Public Shared Function PerformDataDrivenValidation(ByVal Table As FENSALIXDataTable, ByVal OptionalIndividualRow As FENSALIXDataRow) As FENSALIXBrokenRulesList
        Dim lstListOfBrokenRules As New FENSALIXBrokenRulesList(Table.UserProps)
        Dim SQLServerFilterDefinedRules As New FENSALIXBrokenRulesList(Table.UserProps)
        Dim dstDataValidationRule As FENSALIXDataValidationRuleDataSet = Table.ValidationRules

        If dstDataValidationRule IsNot Nothing Then
            For Each dvrRow In dstDataValidationRule.ValidationRule
                'We should not perform this validation on fixed enforcement validation rule inside this class as these will be done either on base class or page
                If dvrRow.RuleEnforcementLevel.Value = EnforcementLevel.StrictEnforcement Then Continue For

                'If this data filtering is not appropritate for the screen type don't waste time building and execuiting the filters
                If FENSALIXExecutionContext.ContainsAny(dvrRow.ScreenContext) = False Then Continue For

                Dim dstFilter As FENSALIXDataViewDataSet = dstDataValidationRule.GetDataViewForValidationRule(dvrRow)
                If dstFilter IsNot Nothing AndAlso dstFilter.Filters.Count > 0 Then
                    Dim arrInvalidRows As DataRow()
                    If dvrRow.TypeOfFilteringToUse.HasValue = False OrElse dvrRow.TypeOfFilteringToUse.Value = DataFilteringType.ADO_NET_InMemory Then
                        ' arrInvalidRows is assigned here and read by the loop just below, so the
                        ' rows checked belong to the current rule only.
                        arrInvalidRows = ADONetFiltering(Table, dstFilter, dvrRow, OptionalIndividualRow)
                    Else
                        arrInvalidRows = SQLFiltering(Table, dstFilter, dvrRow, OptionalIndividualRow)
                    End If
                    For Each dr As FENSALIXDataRow In arrInvalidRows
                        Dim blnAdd As Boolean = False

                        If dr.RowState = DataRowState.Added Then
                            If dvrRow.AppliesToNewData.GetValueOrDefault() Then
                                blnAdd = True

                            End If
                        End If

                        If dr.RowState = DataRowState.Modified Then
                            If dvrRow.AppliesToModifiedData.GetValueOrDefault() Then
                                blnAdd = True
                            End If
                        End If

                        If blnAdd Then
                            ' The rule text is the rule message followed by this note, for
                            ' example "Qty must be positive (Local System Administrator
                            ' Defined Rule for 'Orders')".
                            Dim strNoteToAddToInvalidRow = GetNoteToAddToInvalidRowText(dvrRow)
                            'Add the original validation rule as a broken rule
                            'This validation rule will show up in the other table's list of broken rules as well as this list
                            dr.BrokenRules.Add(dvrRow.MessageText & " " & strNoteToAddToInvalidRow, dvrRow.RuleEnforcementLevel.Value)

                            ' A rule without a filtering type does not compare equal here, so
                            ' only rules set to SQL Server are collected.
                            If dvrRow.TypeOfFilteringToUse = DataFilteringType.SQLServer_Database Then
                                SQLServerFilterDefinedRules.Add(dvrRow.MessageText & " " & strNoteToAddToInvalidRow, dvrRow.RuleEnforcementLevel.Value)
                            End If
                            'for each dr add an entry into list of broken rules against the table that this validation rule was found against

                            'I noticed that FENSALIXDataView, FENSALIXDataFilterGroup and FENSALIXDataFilter do not inherit from Table, which means that
                            'they will not inherit some important events. If validation were to cascade through all broken rule
                            'collections, then there would be a special case, because these classes do not inherit from Table
                            lstListOfBrokenRules.AppendRules(dr.BrokenRules)
                        End If
                    Next
                End If
            Next
        End If
        If OptionalIndividualRow IsNot Nothing Then
            ' SQL Server rules are also copied onto the individual row.
            ' AddRuleIfNotAlreadyBeenAdded keeps a rule already added above from showing
            ' twice.
            For Each brRule As FENSALIXBrokenRule In SQLServerFilterDefinedRules
                OptionalIndividualRow.BrokenRules().AddRuleIfNotAlreadyBeenAdded(brRule)
            Next
        End If
        Return lstListOfBrokenRules
    End Function

    ''' <summary>
    ''' FindValidData rules describe valid rows, so their filter is negated to select the
    ''' invalid ones. Example: "Qty &gt; 0" as FindValidData with a row given becomes "((NOT
    ''' (Qty &gt; 0)) AND (&lt;row clause&gt;))". CurrentRows leaves deleted rows out. Any error
    ''' is rethrown as a business exception naming the rule.
    ''' </summary>
    Public Shared Function ADONetFiltering(ByVal Table As FENSALIXDataTable, ByVal dstFilter As FENSALIXDataViewDataSet, ByVal dvrRow As FENSALIX_DataValidationRuleRow, ByVal OptionalIndividualRow As FENSALIXDataRow) As DataRow()
        Dim arrRows As DataRow() = Nothing
        Try
            Dim strFilter As String = dstFilter.GetADONETWhereClause()
            Dim strWhole As StringBuilder = New StringBuilder(Len(strFilter) + 2)
            If dvrRow.RuleType.Value = ValidationRuleType.FindValidData Then
                strWhole.Append("(NOT ")
            End If
            strWhole.AppendFormat("({0})", strFilter)

            If dvrRow.RuleType.Value = ValidationRuleType.FindValidData Then
                strWhole.Append(")")
            End If

            If OptionalIndividualRow IsNot Nothing Then
                strWhole.AppendFormat(" AND ({0})", FENSALIXDataSetLibrary.GetRowADONETWhereClause(OptionalIndividualRow))
            End If

            'Enclose in brackets to ensure that everything in the filter is inclosed in brackets
            'This is probably only really necessary if the filter starts with an OR statement, because
            'an OR statement has lower priority than an AND statement and this message will add ' AND ' on
            'the end of the filter
            strWhole.Insert(0, "(").Append(")")
            arrRows = Table.Select(strWhole.ToString, "", DataViewRowState.CurrentRows)
            InvalidRows = arrRows
        Catch ex As Exception
            Throw New FENSALIXBusinessException(String.Format("Error encountered whilst processing Administrator Specified validation rules: '{0}' (Validation Rule: '{1}')",
                ex.Message, dvrRow.MessageText), ex)
        End Try
        Return arrRows
    End Function

    ''' <summary>
    ''' Runs the rule as one query against the database. Only tested rows whose primary key
    ''' matches a row the query returned are flagged. FindValidData rules are signalled to
    ''' DataRowsAsSQL through blnHasBrokenRule. Deleted rows are never tested, because
    ''' Table.Select() returns current rows only.
    ''' </summary>
    Public Shared Function SQLFiltering(ByVal Table As FENSALIXDataTable, ByVal dstFilter As FENSALIXDataViewDataSet, ByVal dvrRow As FENSALIX_DataValidationRuleRow, ByVal OptionalIndividualRow As FENSALIXDataRow) As DataRow()
        Dim lang As CCCSQLLanguageWriter = Table.TableAdapter.SQLLanguageWriter
        Dim blnHasBrokenRule As Boolean = False
        Dim arrRows As DataRow() = New DataRow() {}

        'Note: In SQL Filtering, if one broken rule is true for whole table, no row is added to broken rules even if
        'that row has the error. In ADO.NET filtering, each row is checked and invalid rows gets added to the broken rule list
        'of each row of the table. The reason being, filtering is done on psoitive logic and the resulting list are invalid rows
        'Whereas in SQL filtering filter is applied over the whole table using aggregate functions. Result is true or false 
        'hence these rules are applied to the table in a subsequent step, similar to row level calculated column

        If dvrRow IsNot Nothing AndAlso
                dvrRow.RuleType.GetValueOrDefault = ValidationRuleType.FindValidData Then
            blnHasBrokenRule = True
        End If

        ' Clone copies the schema and primary key but no rows. The query result can then be
        ' matched by key to the real rows without touching them.
        Dim FakeTable As FENSALIXDataTable = CType(Table.Clone, FENSALIXDataTable)
        'This is also done in FENSALIXRuleProcessor
        FakeTable.AllowSQLParameters = False
        Dim RowsToTest As New List(Of FENSALIXDataRow)
        If OptionalIndividualRow IsNot Nothing Then
            RowsToTest.Add(OptionalIndividualRow)
        Else
            RowsToTest.AddRange(CType(Table.Select(), FENSALIXDataRow()))
        End If

        ' With no rows to test, no query is sent and an empty array is returned.
        If RowsToTest.Count = 0 Then Return RowsToTest.ToArray()

        Dim lstColumns As New List(Of FENSALIXDataColumn)
        For Each objDataview_col As FENSALIX_DataView_ColumnRow In dstFilter.Columns
            Dim objDBcol As FENSALIXDataColumn = Table.FindColumn(objDataview_col.DataViewColumnName, True)
            If objDBcol IsNot Nothing AndAlso objDBcol.DataSourceColumnInfo IsNot Nothing Then
                If objDBcol.DataSourceColumnInfo.ColumnType = ColumnType.DBColumn Then
                    lstColumns.Add(objDBcol)
                End If
            End If
        Next

        Try
            Dim strFilteredSelect As String = lang.DataRowsAsSQL(Table, dstFilter, blnHasBrokenRule, OptionalIndividualRow)
            If strFilteredSelect.Length > 0 Then

                Dim DataCommandParameters As FENSALIXDataCommandParameters =
                    New FENSALIXDataCommandParameters(strFilteredSelect.ToString, CommandType.Text, "", Table.UserProps)
                Dim db As New DataAccess.FENSALIXDataCommandLibrary
                db.CommandExecuteFillDataTable(DataCommandParameters, FakeTable)

                'Now at this stage everytihing is good and FakeTable has data we were looking for. On SQL Server
                'But it is missing some crucial previous TABLE information, such as Primary Key, DATA VALIDATION RULES 
                'So I need the Primary Key from TABLE and insert those columns at the right ordinal positions

                'MUST be done for BROKEN RULES to be added or not to be added and then add corresponding broken rules and update error list
                FakeTable.ValidationRules = Table.ValidationRules

                'Only those rows of the table which are part of the database response are marked as invalid rows.
                'Marking every row of the table as invalid would add the broken rule to rows that do not break it
                'and yield a false positive, eventhough the validation rule was written to be quite narrow in its affect
                Dim lstRows As New List(Of FENSALIXDataRow)

                For Each dr As DataRow In FakeTable.Rows
                    ' Rows from the database that match none of the tested rows are ignored.
                    Dim Row As FENSALIXDataRow = RowsToTest.Find(Function(r) FENSALIXDataSetLibrary.GetIsPrimaryKeyEqual(dr, r))
                    If Row IsNot Nothing Then
                        lstRows.Add(Row)
                    End If
                Next
                arrRows = lstRows.ToArray()
                InvalidRows = arrRows
            End If
        Catch ex As Exception
            Throw New FENSALIXBusinessException(String.Format("Error encountered whilst processing Administrator Specified validation rules: '{0}' (Validation Rule: '{1}')",
                ex.Message, dvrRow.MessageText), ex)
        End Try

        Return arrRows
    End Function

    ''' <summary>
    ''' Example results are "(Fixed System Defined Rule)" or "(Local System Administrator
    ''' Defined Rule for 'Orders')". The data source part is only added when its caption is not
    ''' empty.
    ''' </summary>
    Public Shared Function GetNoteToAddToInvalidRowText(ByVal dvrRow As FENSALIX_DataValidationRuleRow) As String
        Dim strNote As String
        Dim objUserProps As FENSALIXUserProps = dvrRow.Table.UserProps
        Dim dstDS As FENSALIXDataSourceDataSet = FENSALIXMetaData.FindDataSource(dvrRow.DataSourceID.GetValueOrDefault(), objUserProps, Nothing)
        Dim strDataSourceName As String
        strDataSourceName = Nothing
        If dstDS IsNot Nothing Then
            strDataSourceName = dstDS.DataSourceRow.Caption
        End If
        If dvrRow.IsFixed.GetValueOrDefault() Then
            strNote = "Fixed System Defined Rule"
        Else
            strNote = "Local System Administrator Defined Rule"
        End If
        If Len(strDataSourceName) > 0 Then
            strNote &= " for '" & strDataSourceName & "'"
        End If
        Return "(" & strNote & ")"
    End Function

End Class

#End Region
