' Abstract base parser that turns the parsed values of one line format into rows of a destination
' table. Initialise must run first. It resolves the line format's field definitions, in order,
' into a positional column list, and also into unique and required subsets. For each line,
' StoreRow calls CreateDataRow, which picks a new row or an existing one according to
' ImportBehaviour; the lookup goes through LoadExistingRow and a cached parameterised select on
' the unique columns. StoreRow then copies values by position through SetColumnValue, attaches and
' validates the row, and writes any broken rules into the caller's list and onto the row.
' Subclasses extend this through PreProcessRow and the other overridable steps.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Public MustInherit Class CCCbaseImportParser

    ''' <summary>
    ''' Destination table. Initialise only requires it when the line format is not ignored, so it
    ''' can be Nothing for ignored lines.
    ''' </summary>
    Protected m_data As FENSALIXDataTable

    Private m_LineFormatDefinition As FENSALIX_FileImportDefinition_LineFormatRow
    Private m_DataFileDefinition As FENSALIXFileImportDefinitionDataSet
    ''' <summary>
    ''' Holds one entry per field definition, in field order, so index i always matches values(i).
    ''' The entry is Nothing when the field has no mapped column.
    ''' </summary>
    Protected m_Cols As New List(Of FENSALIXDataColumn)
    ''' <summary>
    ''' Holds the same column objects as m_Cols, for fields flagged unique. An unmapped field
    ''' flagged unique contributes a Nothing entry here.
    ''' </summary>
    Private m_ColsUnique As New List(Of FENSALIXDataColumn)
    Private m_ColsRequired As New List(Of FENSALIXDataColumn)
    ''' <summary>
    ''' Field definitions for this line format, in the order returned by SelectOrderedForLineFormat.
    ''' InitialiseFields sets this.
    ''' </summary>
    Protected m_FieldDefinitionRows As FENSALIX_FileImportDefinition_FieldRow()
    Protected m_Initialised As Boolean
    Private m_ImportController As CCCbaseImportController

    ''' <summary>
    ''' Name of the extra column that GetRowErrorColumn adds to the destination table to hold each
    ''' row's broken-rule text when temp tables are not used.
    ''' </summary>
    Public Const HasErrorMessageColumnName As String = "@HasError@"


    ''' <summary>
    ''' Returns the destination table that the data will imported into. Note null is valid if extra custom processing is carried out on rows during importing
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property Data As FENSALIXDataTable
        Get
            Return m_data
        End Get

    End Property

    ''' <summary>
    ''' Returns the user friendly name to describe this parser
    ''' </summary>
    ''' <returns></returns>
    Public Overridable ReadOnly Property DestinationName As String
        Get
            ' The null-conditional operator yields Nothing when there is no destination table, for
            ' example for an ignored line format.
            Return m_data?.DataSourceDefinitionRow.Caption
        End Get

    End Property


    Public ReadOnly Property LineFormatDefinition As FENSALIX_FileImportDefinition_LineFormatRow
        Get
            Return m_LineFormatDefinition
        End Get

    End Property

    Public ReadOnly Property DataFileDefinition As FENSALIX_FileImportDefinitionRow
        Get
            ' Initialise checks that exactly one import definition row exists, so index 0 is that
            ' row.
            Return Me.m_DataFileDefinition.ImportDefinition(0)
        End Get

    End Property

    Public ReadOnly Property ImportBehaviour As ImportBehaviour
        Get
            Return Me.DataFileDefinition.ImportBehaviour.Value
        End Get
    End Property
    Protected ReadOnly Property AllColumns As List(Of FENSALIXDataColumn)
        Get
            Return m_Cols
        End Get
    End Property
    Protected ReadOnly Property UniqueColumns As List(Of FENSALIXDataColumn)
        Get
            Return m_ColsUnique
        End Get

    End Property

    Protected ReadOnly Property RequiredColumns As List(Of FENSALIXDataColumn)
        Get
            Return m_ColsRequired
        End Get

    End Property

    Protected ReadOnly Property ImportController As CCCbaseImportController
        Get
            Return m_ImportController
        End Get
    End Property

    ''' <summary>
    ''' Prefers the controller's user props and falls back to the destination table's. Returns
    ''' Nothing when neither is available.
    ''' </summary>
    Protected Function GetUserProps() As FENSALIXUserProps
        Dim ret As FENSALIXUserProps = Nothing
        If Me.ImportController IsNot Nothing Then
            ret = Me.ImportController.GetUserProps
        End If
        If ret Is Nothing AndAlso m_data IsNot Nothing Then
            ret = m_data.UserProps
        End If

        Return ret
    End Function

    ''' <summary>
    ''' Must be called before StoreRow. The controller is mandatory. The order matters: columns must
    ''' be resolved before the unique-column check and the caption prefixing below.
    ''' </summary>
    Public Overridable Sub Initialise(ByVal data As FENSALIXDataTable, LineFormatDefinition As FENSALIX_FileImportDefinition_LineFormatRow, ByVal ImportController As CCCbaseImportController)
        CheckNotNothing(ImportController, NameOf(ImportController))
        m_ImportController = ImportController
        m_data = data
        m_LineFormatDefinition = LineFormatDefinition
        ' The definition dataset is taken from the table that owns the line format row, so that
        ' row must belong to a table inside a dataset.
        m_DataFileDefinition = LineFormatDefinition.Table.DataSet


        ' Lines marked as ignored are never stored, so they need no destination table.
        If Not Me.m_LineFormatDefinition.IgnoreLine = True Then
            CheckNotNothing(Me.m_data, "DataTable to import into")

        End If

        CheckNotNothing(Me.m_DataFileDefinition, "DataFileDefinition")
        CheckEquals(1, Me.m_DataFileDefinition.ImportDefinition.Count, "DataFileDefinition.FENSALIX_FileImportDefinition should have exactly 1 row")
        CheckCondition(Me.m_DataFileDefinition.LineFormats.Count > 0, "DataFileDefinition.FENSALIX_FileImportDefinition_LineFormat should have at least 1 row")

        ' Fields are only resolved for non-ignored lines. For ignored lines m_Cols stays empty and
        ' the caption loop below does nothing.
        If Me.LineFormatDefinition.IgnoreLine <> True Then
            InitialiseFields(data)
        End If

        ' Insert and ClearAllAndInsert never look up existing rows. Every other behaviour matches
        ' rows by unique columns, so it needs at least one.
        Select Case Me.DataFileDefinition.ImportBehaviour.Value
            Case ImportBehaviour.ClearAllAndInsert, ImportBehaviour.Insert
                'no requirement for a unique field
            Case Else
                If Me.LineFormatDefinition.IgnoreLine <> True Then
                    CheckCondition(m_ColsUnique.Count > 0, "Must be at least 1 column defined as being unique in import data for this Import Behaviour Type")
                End If
        End Select

        ' The number is the field position, and unmapped fields count too. For example, a third
        ' field mapped to a column captioned "Name" becomes "Column 3 (Name)". Later rule messages
        ' use these captions.
        For i As Integer = 0 To m_Cols.Count - 1
            If m_Cols(i) IsNot Nothing Then
                'prefix the caption with the column number / letter
                m_Cols(i).Caption = String.Format("Column {0} ({1})", i + 1, m_Cols(i).Caption)
                ' When an identity column is imported, identity insert is enabled on the adapter
                ' so the file's values can be written into it.
                If m_Cols(i).AutoIncrement = True Then
                    data.TableAdapter.AllowIdentityInsert = True
                End If
            End If
        Next


        m_Initialised = True

    End Sub


    ''' <summary>
    ''' Appends to the column lists without clearing them first. At least one field definition must
    ''' exist, but any of them may be unmapped.
    ''' </summary>
    Protected Overridable Sub InitialiseFields(ByVal data As FENSALIXDataTable)
        Me.m_FieldDefinitionRows = Me.m_DataFileDefinition.Fields.SelectOrderedForLineFormat(Me.LineFormatDefinition.FileImportDefinitionLineFormatID.Value)


        For Each fieldDef In Me.m_FieldDefinitionRows
            InitialiseField(data, fieldDef)
        Next

        CheckCondition(m_Cols.Count > 0, "Must be at least 1 column defined for importing data into")

    End Sub

    ''' <summary>
    ''' Resolves the field through the data source definition by name. A blank name, or a name not
    ''' in the definition, yields Nothing. That Nothing is still added, so positions stay aligned
    ''' with the values array.
    ''' </summary>
    Protected Overridable Sub InitialiseField(ByVal data As FENSALIXDataTable, ByVal fDef As FENSALIX_FileImportDefinition_FieldRow)
        Dim col As FENSALIXDataColumn
        If Len(fDef.DataSourceColumnName) > 0 Then
            Dim dsc As FENSALIX_DataSource_ColumnRow = data.DataSourceDefinition.Columns.FindByDataSourceColumnName(fDef.DataSourceColumnName)
            If dsc IsNot Nothing Then
                col = data.FindColumn(dsc.DataSourceColumnName, True)
            Else
                col = Nothing
            End If
        Else
            col = Nothing
        End If

        m_Cols.Add(col)
        If fDef.IsOneOfUniqueFields.HasValue Then
            If fDef.IsOneOfUniqueFields.Value = True Then
                m_ColsUnique.Add(col)
            End If
        End If

        If fDef.IsRequiredField.HasValue Then
            If fDef.IsRequiredField = True Then
                m_ColsRequired.Add(col)

            End If

        End If
    End Sub

    ''' <param name="values"></param>
    ''' <param name="rules"></param>
    ''' <remarks>If derived classes override this method, they should call this from the end of the subclassed member</remarks>
    Public Overridable Sub StoreRow(ByVal values() As Object, rules As FENSALIXBrokenRulesList, ByVal UniqueFileID As Guid, ByVal lineNumber As Integer, ByVal LineText As String)

        ' CreateDataRow can return Nothing, for example when the lookup finds no row or an insert
        ' is skipped, and it can add rules. In either case the row is not processed further here,
        ' and the rules stay in the caller's list.
        Dim row As FENSALIXDataRow = Me.CreateDataRow(values, rules)
        ' Continues only when a row exists and CreateDataRow added no rule at all. A warning-level
        ' rule also stops processing here.
        If row IsNot Nothing AndAlso rules.IsAllValid Then 'if there are no rules then we can update the record correctly, otherwise we just add the rules that has broken (hopefully has a clue on how to fix it).
            Dim tbl As FENSALIXDataTable = row.Table
            ' Stored as a string so that rows placed in temp tables can be traced back to the file
            ' they came from.
            If Me.ImportController.UsesTempTables AndAlso tbl.Columns.Contains("UniqueFileID") Then
                row("UniqueFileID") = UniqueFileID.ToString
            End If
            If tbl.Columns.Contains("LineNumber") Then
                row("LineNumber") = lineNumber
            End If

            If tbl.Columns.Contains("LineText") Then
                Dim col As DataColumn = row.Table.Columns("LineText")
                ' Text is truncated only when the column declares a positive MaxLength.
                If col.MaxLength > 0 Then
                    LineText = TruncateText(col.MaxLength, LineText, True)
                End If
                row(col) = LineText
            End If

            'Identify and show the "HasError" column, but only used if Not Using temp tables 
            Dim HasErrorMessageCol As FENSALIXDataColumn = GetRowErrorColumn(tbl)

            ' Copies the values by position. Conversion problems become warnings. A blank value in
            ' a non-nullable, non-string column becomes an error, so the next check can skip the
            ' rest.
            UpdateStringArrayIntoExistingRow(row, values, Me.m_data, Me.m_Cols, rules)
            If rules.IsAllValidAllowWarnings Then
                Me.PreProcessRow(row, values)
                Try
                    'Don't let any existing primary keys screw up the insert
                    If row.RowState = DataRowState.Detached Then Me.m_data.Rows.Add(row)
                    Me.ValidateRequiredFields(row, rules)
                    Me.ValidateRow(row, rules)
                Catch ex As Exception
                    rules.Add("Error adding row data: " & ex.Message)
                    ' Any failure while adding or validating becomes a rule on the line. A
                    ' cancellation is rethrown so that cancelling still stops the whole import.
                    ReThrowIfExceptionIsOperationCancelledException(ex)
                End Try
            End If
            ' Any rule, warnings included, is written to RowError, together with the file line
            ' number and the rule text. The same text goes into the error column when that column
            ' exists.
            If Not rules.IsAllValid Then
                Dim BrokenRulesText As String = rules.GetBrokenRulesText
                'add a rowerror
                row.RowError = String.Format("This row (from line {0} in the file) has the following validation rule violations: {1}{2}", lineNumber, vbCrLf, BrokenRulesText)
                If HasErrorMessageCol IsNot Nothing Then
                    row(HasErrorMessageCol) = BrokenRulesText
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Returns Nothing when there is no controller or temp tables are used. Otherwise it finds the
    ''' error column or creates it. InferMissingMetaData creates the data source definition entry,
    ''' whose description is then set.
    ''' </summary>
    Protected Overridable Function GetRowErrorColumn(tbl As FENSALIXDataTable) As FENSALIXDataColumn
        Dim ret As FENSALIXDataColumn = Nothing
        If Me.ImportController IsNot Nothing AndAlso Not Me.ImportController.UsesTempTables Then
            'Identify and show the "HasError" column, but only used if Not Using temp tables 

            ret = tbl.FindColumn(CCCbaseImportParser.HasErrorMessageColumnName, True)
            If ret Is Nothing Then
                ret = New FENSALIXDataColumn(CCCbaseImportParser.HasErrorMessageColumnName)
                ret.Caption = "Has Error"
                tbl.Columns.Add(ret)
                tbl.InferMissingMetaData()

                Dim dSourceColn As FENSALIX_DataSource_ColumnRow = tbl.DataSourceDefinition.Columns.FindByDataSourceColumnName(CCCbaseImportParser.HasErrorMessageColumnName)
                If dSourceColn IsNot Nothing Then dSourceColn.DescriptiveText = "List of Errors encountered while importing each row of data. " & vbCrLf & "NOTE: This column is only added temporarily to help you to use filtering to look at the import issues."
            End If
        End If

        Return ret
    End Function


    ''' <summary>
    ''' Hook that does nothing by default. StoreRow calls it after values are copied but before the
    ''' row is attached and validated.
    ''' </summary>
    Protected Overridable Sub PreProcessRow(ByVal row As FENSALIXDataRow, ByVal values() As Object)

    End Sub


    ''' <summary>
    ''' The select command is built once on the first lookup and then reused for every line.
    ''' </summary>
    Private m_SelectCommand As FENSALIXDataCommandParameters


    ''' <summary>
    ''' Builds a filter with one AND equality per unique column against that column's parameter
    ''' name. It generates the select against a cloned buffer table and declares each parameter with
    ''' no value. The static locals persist across calls for this instance.
    ''' </summary>
    Protected Overridable Function GetSelectCommand() As FENSALIXDataCommandParameters
        Static filter As FENSALIXDataViewDataSet
        Static bufferTable As FENSALIXDataTable
        If m_SelectCommand Is Nothing Then
            If filter Is Nothing Then
                filter = FENSALIXDataViewDataSet.CreateDataView(m_data)
                m_data.AddColumnsForLoadingRowToEdit(filter)
                bufferTable = CType(m_data.Clone(), FENSALIXDataTable)
            End If
            bufferTable.Clear()
            For Each uniqueCol As FENSALIXDataColumn In Me.m_ColsUnique
                ' The comparison value is typed as an SQL-only expression, so the parameter name
                ' is treated as an expression rather than as a literal to match.
                filter.Filters.AddRow(LogicAndOr.[And], uniqueCol, FilterOperator.OperatorEquals, GetParameterName(uniqueCol), False).Expression2Type = ColumnType.SQLOnlyExpressionColumn
            Next
            Dim params As FENSALIXDataCommandParameters = bufferTable.TableAdapter.BuildSelectCommand(bufferTable, bufferTable.DataSourceDefinition, filter, False, Nothing)
            For Each uniqueCol As FENSALIXDataColumn In Me.m_ColsUnique
                params.AddParameter(GetParameterName(uniqueCol), Nothing, DataAccess.ParameterDirection.Input, False, Nothing, 0)
            Next
            m_SelectCommand = params
        End If
        Return m_SelectCommand
    End Function

    Protected Overridable Function GetParameterName(col As FENSALIXDataColumn) As String
        Return "@" & col.ColumnName.Replace(" ", "")
    End Function

    ''' <summary>
    ''' Fills the cached command with this line's unique values. A blank value in a required unique
    ''' field adds a rule and returns Nothing. Other blank values are passed unconverted; non-blank
    ''' values are converted to the column's data type.
    ''' </summary>
    Protected Overridable Function BuildSelectCommand(ByVal values() As Object, rules As FENSALIXBrokenRulesList) As FENSALIXDataCommandParameters
        Dim params As FENSALIXDataCommandParameters = Me.GetSelectCommand()
        For Each uniqueCol As FENSALIXDataColumn In Me.m_ColsUnique
            ' IndexOf works because the unique list holds the same column objects as m_Cols, which
            ' gives the matching position in values.
            Dim i As Integer = m_Cols.IndexOf(uniqueCol)
            Dim v As Object = values(i)
            If IsBlankIgnoreSpaces(v) AndAlso m_ColsRequired.Contains(uniqueCol) Then
                rules.Add("The row could not be imported because the required field '" & uniqueCol.ColumnName & "' is missing")
                Return Nothing
            End If
            If Not IsBlankIgnoreSpaces(v) Then
                v = FENSALIXDataTypeConverter.Convert(v, uniqueCol.DataType)
            End If
            params.AddParameter(GetParameterName(uniqueCol), v, DataAccess.ParameterDirection.Input, True, Nothing, 0)
        Next
        Return params
    End Function


    ''' <summary>
    ''' Loads or initialises a row in the m_data table.
    ''' </summary>
    ''' <param name="values"></param>
    ''' <returns></returns>
    ''' <remarks>If this INI file specifies both mutually exclusive Delete and Insert values for the first column, then this function will add a new row with the first value non populated.
    ''' The caller to this function will then delete all rows in Destination that have a non populated first column value (i.e. rows created/updated in previous import
    ''' Otherwise this will try to find a row in us.Tables(0) that matches the first column value of Values, to use as the row to update with values (or a new row).
    ''' </remarks>
    Protected Overridable Function LoadExistingRow(ByVal values() As Object, rules As FENSALIXBrokenRulesList) As FENSALIXDataRow
        ' Insert returns Nothing without any query. Otherwise the database is queried on the
        ' unique columns. Exactly one match is copied into a new row of m_data. No match returns
        ' Nothing without a rule. Several matches add a rule and return Nothing.
        Dim ret As FENSALIXDataRow
        Select Case Me.ImportBehaviour
            Case ImportBehaviour.Insert
                ret = Nothing

            Case Else
                CheckCondition(m_ColsUnique.Count > 0, "In order to locate existing rows in the database, the Import must define at least one field as being a unique field.")
                ' Clone copies the schema only, so the result table starts empty for each lookup.
                Dim existingData As FENSALIXDataTable = m_data.Clone()
                Dim params As FENSALIXDataCommandParameters = Me.BuildSelectCommand(values, rules)
                ' Also false when the list already held rules before this call. This guards the
                ' case where BuildSelectCommand returned Nothing.
                If rules.IsAllValid Then
                    CommandExecuteFillDataTable(params, existingData)

                    If existingData.Rows.Count = 1 Then
                        Dim newRow As FENSALIXDataRow = m_data.NewRow
                        CopyRowData(existingData.Rows(0), newRow)
                        Try
                            m_data.Rows.Add(newRow)
                            ' AcceptChanges marks the copied row as Unchanged, so later edits are
                            ' tracked as modifications rather than as an insert.
                            newRow.AcceptChanges() 'set the date updated value to null to show that this row exists and does not need to be added to the data base as a insert
                        Catch ex As DataException
                            rules.Add("Error importing data: " & ex.Message)
                            ret = Nothing
                            Exit Select
                        Catch ex As Exception
                            Throw
                        End Try

                        ret = newRow
                    Else
                        If existingData.Rows.Count = 0 Then
                            ret = Nothing
                        Else
                            rules.Add("Found " & existingData.Rows.Count & " rows, should only be 1 row to update that matches imported data")
                            ret = Nothing
                        End If

                    End If
                Else
                    ret = Nothing
                End If

        End Select
        Return ret
    End Function

    ''' <summary>
    ''' Gives the same outcomes as LoadExistingRow. Instead of a parameterised select, it sets
    ''' literal per-column filters on a cached view and loads the rows through the table adapter. A
    ''' blank, non-required unique value filters with IsBlank instead of equality.
    ''' </summary>
    Protected Overridable Function LoadExistingRowOld(ByVal values() As Object, rules As FENSALIXBrokenRulesList) As FENSALIXDataRow
        Static m_filter As FENSALIXDataViewDataSet
        Static m_BufferTable As FENSALIXDataTable
        Dim ret As FENSALIXDataRow
        Select Case Me.ImportBehaviour
            Case ImportBehaviour.Insert
                ret = Nothing

            Case Else
                CheckCondition(m_ColsUnique.Count > 0, "In order to locate existing rows in the database, the Import must define at least one field as being a unique field.")
                If m_filter Is Nothing Then
                    m_filter = FENSALIXDataViewDataSet.CreateDataView(m_data)
                    m_data.AddColumnsForLoadingRowToEdit(m_filter)
                    m_BufferTable = m_data.Clone()

                End If
                Dim existingData As FENSALIXDataTable = m_BufferTable
                existingData.Clear()
                For Each uniqueCol As FENSALIXDataColumn In Me.m_ColsUnique

                    Dim i As Integer = m_Cols.IndexOf(uniqueCol)
                    Dim v As Object = values(i)
                    If IsBlankIgnoreSpaces(v) Then
                        If m_ColsRequired.Contains(uniqueCol) Then
                            rules.Add("The row could not be imported because the required field '" & uniqueCol.ColumnName & "' is missing")
                            ret = Nothing
                            ' Exits with ret set to Nothing, after adding the missing-field rule.
                            Exit Function
                        End If
                        m_filter.Filters.SetColumnFilter(uniqueCol, Nothing, FilterOperator.OperatorIsBlank)
                    Else
                        m_filter.Filters.SetColumnFilter(uniqueCol, v, FilterOperator.OperatorEquals)
                    End If
                Next

                existingData.TableAdapter.Load(existingData, m_filter)

                If existingData.Rows.Count = 1 Then
                    Dim newRow As FENSALIXDataRow = m_data.NewRow

                    CopyRowData(existingData.Rows(0), newRow)

                    m_data.Rows.Add(newRow)
                    newRow.AcceptChanges() 'set the date updated value to null to show that this row exists and does not need to be added to the data base as a insert

                    ret = newRow
                Else
                    If existingData.Rows.Count = 0 Then
                        ret = Nothing
                    Else
                        rules.Add("Found " & existingData.Rows.Count & " rows, should only be 1 row to update that matches imported data")
                        ret = Nothing
                    End If
                End If

        End Select
        Return ret

    End Function

    ''' <summary>
    ''' With temp tables, every line gets a new row with defaults, and no lookup happens here.
    ''' Otherwise ImportBehaviour decides whether to look up an existing row, create a new one, or
    ''' skip the line with a warning.
    ''' </summary>
    Protected Overridable Function CreateDataRow(ByVal values() As Object, rules As FENSALIXBrokenRulesList) As FENSALIXDataRow

        Dim row As FENSALIXDataRow = Nothing
        If Me.m_ImportController.UsesTempTables Then
            row = m_data.NewRowWithDefaults()
        Else

            Select Case Me.ImportBehaviour
                Case ImportBehaviour.InsertAndUpdate
                    row = Me.LoadExistingRow(values, rules)
                    ' When the lookup added a rule, for example for several matches or a blank
                    ' required key, no new row is created.
                    If row Is Nothing AndAlso rules.IsAllValid Then
                        row = Me.m_data.NewRowWithDefaults()
                    End If
                Case ImportBehaviour.UpdateWhereExists
                    row = Me.LoadExistingRow(values, rules)
                    If row Is Nothing Then
                        rules.Add("Data was not updated as this row does not exist in the database", EnforcementLevel.WarningEnforcement)
                    End If

                Case ImportBehaviour.Insert, ImportBehaviour.ClearAllAndInsert
                    row = Me.m_data.NewRowWithDefaults()
                Case ImportBehaviour.InsertWhereNotExists
                    ' A matching row found here has already been added to m_data as Unchanged by
                    ' LoadExistingRow, even though this line is skipped.
                    If LoadExistingRow(values, rules) IsNot Nothing Then
                        rules.Add("Data was not inserted as this row already exists in the database", EnforcementLevel.WarningEnforcement)
                        row = Nothing
                    Else
                        row = Me.m_data.NewRowWithDefaults()
                    End If
                Case Else
                    Throw New FENSALIXTechnicalException("Unknown Import behaviour value")
            End Select
        End If
        Return row
    End Function

    ''' <summary>
    ''' Checks the values after they are set on the row. Messages use the captions that Initialise
    ''' prefixed with the column number.
    ''' </summary>
    Protected Overridable Sub ValidateRequiredFields(row As FENSALIXDataRow, rules As FENSALIXBrokenRulesList)
        For Each col As DataColumn In Me.m_ColsRequired
            If FENSALIXDataTableValidation.GetColumnIsBlank(row, col) Then
                rules.Add("The Required field '" & col.Caption & "' is blank")
            End If
        Next
    End Sub

    ''' <summary>
    ''' Delegates to the destination table's own row validation and merges its rules into the line's
    ''' list.
    ''' </summary>
    Protected Overridable Sub ValidateRow(row As FENSALIXDataRow, rules As FENSALIXBrokenRulesList)
        rules.AppendRules(Me.m_data.ValidateRow(row))
    End Sub
    ''' <summary>
    ''' Updates all the row with the 
    ''' </summary>
    ''' <param name="row"></param>
    ''' <param name="values"></param>
    ''' <param name="data"></param>
    ''' <param name="cols"></param>
    ''' <param name="rules"></param>
    ''' <returns></returns>
    Protected Overridable Function UpdateStringArrayIntoExistingRow(row As FENSALIXDataRow, values() As Object, data As FENSALIXDataTable, cols As List(Of FENSALIXDataColumn), rules As FENSALIXBrokenRulesList) As FENSALIXDataRow

        ' The values array must have one entry per field definition, unmapped fields included. A
        ' mismatch throws instead of adding a rule.
        If values.Length <> cols.Count Then
            Throw New FENSALIXTechnicalException("Number of values found in row (" & values.Length.ToString & ") does not match the number of expected columns(" & cols.Count.ToString & ").", Nothing)
        End If
        For i As Integer = 0 To cols.Count - 1
            Dim col As FENSALIXDataColumn = cols(i)
            ' Unmapped fields are skipped. Their values are simply not stored.
            If col IsNot Nothing Then
                SetColumnValue(row, col, values(i), rules)
            End If
        Next
        Return row
    End Function

    ''' <summary>
    ''' A blank value for a non-string column that disallows nulls adds an error and leaves the
    ''' column unchanged. Any other blank value, including one for a non-nullable string column,
    ''' becomes DBNull. Non-blank values are converted to the column's data type.
    ''' </summary>
    Public Overridable Sub SetColumnValue(row As FENSALIXDataRow, column As FENSALIXDataColumn, Value As Object, rules As FENSALIXBrokenRulesList)
        If IsBlank(Value) Then
            If Not column.AllowDBNull AndAlso column.DataType IsNot GetType(String) Then
                rules.Add(String.Format("'{0}' cannot be blank.", column.Caption))
            Else
                row(column) = System.DBNull.Value
            End If
        Else
            Try


                If column.DataType Is GetType(String) Then
                    Dim s As String = FENSALIXDataTypeConverter.Convert(Of String)(Value)
                    If column.MaxLength > 0 Then
                        ' For example, with MaxLength 5, "Hello World" is stored as "Hello" and a
                        ' warning is added.
                        If Len(s) > column.MaxLength Then
                            s = s.Substring(0, column.MaxLength)
                            rules.Add(String.Format("Text was too long for column '{0}', the imported text has been truncated", column.Caption), EnforcementLevel.WarningEnforcement)
                        End If
                    End If
                    s = FENSALIXFieldLibrary.GetValueCaseForDataColumn(column, s)
                    row(column) = s
                Else
                    row(column) = FENSALIXDataTypeConverter.Convert(Value, column.DataType)
                End If
            Catch ex As Exception
                Dim msg As String = ex.Message
                rules.Add(String.Format("Error encountered placing value '{0}' into column {1} : {2}", Value, column.Caption, msg), EnforcementLevel.WarningEnforcement)
                ReThrowIfExceptionIsOperationCancelledException(ex)
            End Try
        End If

    End Sub


    ''' <summary>
    ''' Runs the fill through the shared instance of the nested data library.
    ''' </summary>
    Protected Shared Sub CommandExecuteFillDataTable(params As FENSALIXDataCommandParameters, Table As DataTable)
        CCCbaseSharedReplaceableLibrary(Of FENSALIXImportDataAccessLibrary).GetInstance().CommandExecuteFillDataTable(params, Table)
    End Sub

    Private Class FENSALIXImportDataAccessLibrary
        Inherits CCCbaseDataLibrary(Of FENSALIXImportDataAccessLibrary)


        Public Sub New()
            MyBase.New(False)
        End Sub

        Protected Friend Sub CommandExecuteFillDataTable(ByVal params As FENSALIXDataCommandParameters, ByVal Table As DataTable)
            DataCommandLibrary.CommandExecuteFillDataTable(params, Table)
        End Sub
    End Class

End Class
