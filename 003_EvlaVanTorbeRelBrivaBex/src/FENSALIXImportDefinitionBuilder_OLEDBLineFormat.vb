' A Windows Forms user control that edits one OLE DB line format of a file import definition. It
' covers whether rows come from a table or a free-text query, which destination data source
' receives them, an optional custom parser name, and a grid that maps source columns to
' destination columns. Initialise must run first: it stores the line format row and the import
' definition dataset, builds the connection type and one shared CCCOLEDBConnectionLibrary, and
' sets up the grid with its two combo editors. Later UI events keep the row's OLEDBMethod and
' OLEDBSource in step with the library's SourceType and Source. ValidateFields collects broken
' rules from required fields, the connection, the live column list of the source and every field
' row.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXImportDefinitionBuilder_OLEDBLineFormat
    Inherits CCCbaseUserControl
    Implements ICCCLineFormatPanel

    ''' <summary>
    ''' Stays True from construction until the last step of Initialise, and is set True again at the
    ''' start of each later Initialise call.
    ''' </summary>
    Private m_blnIsInitialising As Boolean = True

    Private m_rowLineFormat As FENSALIX_FileImportDefinition_LineFormatRow
    Private m_dstImportDefinition As FENSALIXFileImportDefinitionDataSet
    ''' <summary>
    ''' Built from the import definition in Initialise. ValidateFields reports a strict rule when
    ''' this is Nothing or its connection string is empty.
    ''' </summary>
    Private m_ConnectionType As CCCOLEDBBaseConnectionType = Nothing
    ''' <summary>
    ''' This one instance is handed to the source-column editor and to the add-field form. Every
    ''' place that changes the source must therefore also update its Source and SourceType, or those
    ''' pickers list the columns of an old table or query.
    ''' </summary>
    Private m_OLEDBConLib As CCCOLEDBConnectionLibrary = Nothing

    ''' <summary>
    ''' When True, ValidateFields passes False for both arguments of the connection type's Validate
    ''' call; otherwise it passes True for both.
    ''' </summary>
    Private m_blnIsAdHocImport As Boolean = False

    ''' <summary>
    ''' Recreated on each grid setup. The previous instance is disposed first, and each new one is
    ''' also added to ItemsToDispose.
    ''' </summary>
    Private m_CustomEditorSourceColumns As FENSALIXGridColumnCustomEditorOLEDBColumnPicker = Nothing
    Private m_CustomEditorDestinationColumns As FENSALIXGridColumnCustomEditorAvailableColumns = Nothing

    Public ReadOnly Property MyLineFormat As FENSALIX_FileImportDefinition_LineFormatRow
        Get
            Return m_rowLineFormat
        End Get
    End Property

    Public ReadOnly Property MyImportDefinition As FENSALIXFileImportDefinitionDataSet
        Get
            Return m_dstImportDefinition
        End Get
    End Property

    ''' <summary>
    ''' When IsMultiLine is True, the description field becomes required, its label turns bold and
    ''' its caption becomes "Line Format Name". With False, only the required flag is cleared; the
    ''' font and caption are not put back.
    ''' </summary>
    Public Sub InitialiseRequiredFieldsForMultiTable(IsMultiLine As Boolean) Implements ICCCLineFormatPanel.InitialiseRequiredFieldsForMultiTable

        cfcTableFormatDescription.IsRequiredFieldOverride = IsMultiLine

        If IsMultiLine Then
            lblTableFormatName.Font = New Font(lblTableFormatName.Font, FontStyle.Bold)
            cfcTableFormatDescription.CaptionOverride = "Line Format Name"
        End If

    End Sub


    ''' <summary>
    ''' The order of steps matters. The row and dataset are stored before
    ''' SetupCustomImportController, because setting the checkbox raises
    ''' chkCustomParser_CheckedChanged, which writes to MyLineFormat. The connection library is
    ''' created before OLEDBSource is copied into it and before SetupFieldsGrid hands it to the
    ''' column editor.
    ''' </summary>
    Public Sub Initialise(ByVal LineFormat As FENSALIX_FileImportDefinition_LineFormatRow, ByVal ImportDefinition As FENSALIXFileImportDefinitionDataSet, ByVal blnIsAdHocImport As Boolean) Implements ICCCLineFormatPanel.Initialise

        m_blnIsInitialising = True

        ImportDataSourceDestinationPicker.InitialiseForDataRow(LineFormat, LineFormat.Table.DataSourceIDColumn)

        m_blnIsAdHocImport = blnIsAdHocImport

        ' The multi-line panel is shown only when the first import definition row has
        ' IsMultiLineFile set to True; a null value counts as False.
        TableLayoutPanel2.Visible = ImportDefinition.ImportDefinition(0).IsMultiLineFile.HasValue AndAlso ImportDefinition.ImportDefinition(0).IsMultiLineFile.Value

        ' Store our local copies of the data objects
        m_rowLineFormat = LineFormat
        m_dstImportDefinition = ImportDefinition

        ' Auto update controls for unique fields, etc as the dropdowns are used
        ' This isn't the best place to do this since this module is being used for a variety of purposes
        ' when really this user control should be incorporated into the builder
        m_dstImportDefinition.Fields.AllowAutoUpdateColumns = True

        SetupCustomImportController(LineFormat)
        ' The connection type is derived from the stored import definition, so this call must
        ' follow the assignment of m_dstImportDefinition.
        m_ConnectionType = GetCurrentConnectionType()
        OLEDBTableSource1.Initialise(m_ConnectionType)

        ' Create a OLEDB connection library here - this is used in all the 
        ' sub editing forms for columns, etc
        m_OLEDBConLib = New CCCOLEDBConnectionLibrary(m_ConnectionType)

        ' Default import line to false 
        If Not MyLineFormat.IgnoreLine.HasValue OrElse MyLineFormat.IgnoreLine.Value Then
            ' A null IgnoreLine and a True IgnoreLine both become False, so after Initialise this
            ' line format is always marked for import.
            MyLineFormat.IgnoreLine = False
        End If


        ' to set the value into the editbox before we do the data binding
        txtOLEDBSourceQuery.Text = LineFormat.OLEDBSource
        ' The same saved OLEDBSource seeds both the query text box and the table picker, because
        ' only one of them is shown. UpdateImportSourceControls later copies back whichever one is
        ' active.
        OLEDBTableSource1.TableName = LineFormat.OLEDBSource
        m_OLEDBConLib.Source = LineFormat.OLEDBSource

        optTable.Text = m_ConnectionType.GetCaptionForTableName

        ' Only the exact string "Query" selects query mode. Nothing, "Table" or any other value
        ' falls through to table mode.
        If Not MyLineFormat.OLEDBMethod Is Nothing AndAlso MyLineFormat.OLEDBMethod = "Query" Then
            ' Query
            optQuery.Checked = True
            m_OLEDBConLib.SourceType = CCCOLEDBConnectionLibrary.ParameterTypeEnum.Query
        Else
            ' Table
            optTable.Checked = True
            ' In table mode with no saved table name, the connection type's default table is used
            ' only if that name is non-empty and the picker reports that the table exists.
            If Len(OLEDBTableSource1.TableName) = 0 Then
                Dim strDefaultTable As String = m_ConnectionType.GetDefaultForTableName

                If Len(strDefaultTable) > 0 AndAlso OLEDBTableSource1.DoesTableExist(strDefaultTable, False) Then
                    OLEDBTableSource1.TableName = strDefaultTable
                    ' This is a workaround because both db sources are called a "Source"
                    m_OLEDBConLib.Source = MyLineFormat.OLEDBSource
                End If

            End If
            m_OLEDBConLib.SourceType = CCCOLEDBConnectionLibrary.ParameterTypeEnum.TableName
        End If

        ' This must come after the connection library is built, because SetupFieldsGrid passes
        ' m_OLEDBConLib to the source-column editor.
        SetupFieldsGrid()

        SetupControls()

        ' Set the import source controls based on the values for this line format.
        UpdateImportSourceControls()

        With FENSALIX_FileImportDefinition_LineFormatDataTableBindingSource
            ' The binding source is given the whole line format table, so Position has to be moved
            ' to this row. Without that, the bound controls would show whichever row is first.
            .DataSource = m_rowLineFormat.Table
            ' Not sure why we have to reset the position of the datasource
            ' on the binding manager after setting the object - but we do
            .Position = FENSALIXBindingSourceLibrary.FindRowPosition(FENSALIX_FileImportDefinition_LineFormatDataTableBindingSource, m_rowLineFormat)

            ' Rebind controls
            .ResetBindings(False)
        End With

        m_blnIsInitialising = False

    End Sub

    ''' <summary>
    ''' A new destination shows the grid again and overwrites the description with the new data
    ''' source caption. It also rebuilds the destination combo so that it lists the new data
    ''' source's columns.
    ''' </summary>
    Private Sub ImportDataSourceDestinationPicker_DataSourceChanged(sender As Object, e As FENSALIXImportDataSourceDestinationPickerChangedEventArgs) Handles ImportDataSourceDestinationPicker.DataSourceChanged
        SetupControls()

        DefaultInLineFormatName()

        SetupCustomEditorDestinationColumnsDropDown()
    End Sub

    ''' <summary>
    ''' Writes the caption to both the field control and the row's DataSourceCaption, so any name
    ''' typed earlier is replaced each time the destination changes.
    ''' </summary>
    Private Sub DefaultInLineFormatName()
        cfcTableFormatDescription.Value = ImportDataSourceDestinationPicker.SelectedDataSourceCaption
        m_rowLineFormat.DataSourceCaption = ImportDataSourceDestinationPicker.SelectedDataSourceCaption
    End Sub


    Private Sub SetupControls()

        lblFieldMappings.Visible = True
        grdField.Visible = True

    End Sub


    ''' <summary>
    ''' Builds a view over the shared Fields table with these columns: the primary keys, the source
    ''' and destination column names, start position and length (fixed-width files only), and the
    ''' unique and required flags. The view holds only rows of this line format, sorted by
    ''' FieldOrder ascending.
    ''' </summary>
    Private Sub SetupFieldsGrid()
        ' Only show fields from this line format in the grid of fields
        Dim tblFields As FENSALIX_FileImportDefinition_FieldDataTable = MyImportDefinition.Fields
        Dim dvFields As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(tblFields)

        MyImportDefinition.AllowReloadData = False
        MyImportDefinition.Fields.HasLoadedData = True

        dvFields.Columns.AddPKColumns()

        dvFields.Columns.EnsureColumnsAreSelected(True, True, tblFields.OLEDBColumnNameColumn)
        dvFields.Columns.EnsureColumnsAreSelected(True, True, tblFields.DataSourceColumnNameColumn)
        If MyImportDefinition.ImportDefinition(0).ImportSourceType = ImportSourceType.FixedWidth Then
            dvFields.Columns.EnsureColumnsAreSelected(True, True, tblFields.FieldStartPositionColumn, tblFields.FieldLengthColumn)
        End If
        dvFields.Columns.EnsureColumnsAreSelected(True, True, tblFields.IsOneOfUniqueFieldsColumn, tblFields.IsRequiredFieldColumn)

        ' Fields of other line formats stay in the same table and are only hidden by this filter.
        dvFields.Filters.SetColumnFilter(tblFields.FileImportDefinitionLineFormatIDColumn, MyLineFormat.FileImportDefinitionLineFormatID, FilterOperator.OperatorEquals)
        dvFields.SortOrders.SetColumnSortOrder(SortDirection.Ascending, tblFields.FieldOrderColumn, False)

        grdField.SetDataSource(tblFields, dvFields)


        ' Now setup the custom editors for certain columns
        If Not m_CustomEditorSourceColumns Is Nothing Then
            m_CustomEditorSourceColumns.Dispose()
            m_CustomEditorSourceColumns = Nothing
        End If

        m_CustomEditorSourceColumns = FENSALIXObjectFactory.CreateObject(Of FENSALIXGridColumnCustomEditorOLEDBColumnPicker)(Me)

        ' The column key "OLEDBColumnName" must match the Fields column selected into the view
        ' above.
        grdField.DataGrid.RootTable.Columns("OLEDBColumnName").EditType = Janus.Windows.GridEX.EditType.Combo
        m_CustomEditorSourceColumns.Initialise(grdField.DataGrid, "OLEDBColumnName", m_OLEDBConLib)
        ItemsToDispose.Add(m_CustomEditorSourceColumns)


        SetupCustomEditorDestinationColumnsDropDown()

    End Sub

    ''' <summary>
    ''' Does nothing until the grid's DataGrid exists. With no destination data source chosen, the
    ''' destination column falls back to a plain text box instead of a combo.
    ''' </summary>
    Private Sub SetupCustomEditorDestinationColumnsDropDown()

        If Not grdField.DataGrid Is Nothing Then
            If Not m_CustomEditorDestinationColumns Is Nothing Then
                m_CustomEditorDestinationColumns.Dispose()
                m_CustomEditorDestinationColumns = Nothing
            End If

            If MyLineFormat.DataSourceID.HasValue Then
                m_CustomEditorDestinationColumns = FENSALIXObjectFactory.CreateObject(Of FENSALIXGridColumnCustomEditorAvailableColumns)(Me)

                grdField.DataGrid.RootTable.Columns("DataSourceColumnName").EditType = Janus.Windows.GridEX.EditType.Combo

                Dim DSDS As FENSALIXDataSourceDataSet = FENSALIXMetaData.GetDataSource(MyLineFormat.DataSourceID.Value)

                Dim lstAlreadyMappedColumns As New List(Of String)
                ' Collects the destination columns whose ColumnType differs from Unspecified; a
                ' null ColumnType is compared as the enum's default value. These names are passed
                ' to the editor as the already-mapped list.
                For Each DSCRow As FENSALIX_DataSource_ColumnRow In DSDS.Columns.Select().Where(Function(r) r.ColumnType.GetValueOrDefault() <> ColumnType.Unspecified)
                    lstAlreadyMappedColumns.Add(DSCRow.DataSourceColumnName)
                Next

                ' This rather flippantly connects this grid to a data source rather than an IColumnList - 
                ' Instead of an import definition. Since the editor doesn't actually need to use an import definition.
                m_CustomEditorDestinationColumns.Initialise(grdField.DataGrid, "DataSourceColumnName", DSDS, lstAlreadyMappedColumns)
                ItemsToDispose.Add(m_CustomEditorDestinationColumns)
            Else
                grdField.DataGrid.RootTable.Columns("DataSourceColumnName").EditType = Janus.Windows.GridEX.EditType.TextBox
            End If
        End If

    End Sub


    ''' <summary>
    ''' Only new records get a custom details form; for existing rows e.DetailsForm is left unset.
    ''' The add-field form receives the shared connection library, so its source-column choices
    ''' match the current table or query.
    ''' </summary>
    Private Sub grdField_CreateDetailsForm(ByVal sender As Object, ByVal e As BrivaBexDetailsFormEventArgs) Handles grdField.CreateDetailsForm

        If e.IsNewRecord Then
            Dim fDetailsForm As FENSALIXImportDefinitionBuilder_AddField = FENSALIXObjectFactory.CreateObject(Of FENSALIXImportDefinitionBuilder_AddField)(Me)
            fDetailsForm.Initialise(MyLineFormat, MyImportDefinition, True, m_OLEDBConLib)
            e.DetailsForm = fDetailsForm
        End If

    End Sub

    ''' <summary>
    ''' Shows a message anchored to the New button and cancels the executing command when the line
    ''' format has no destination data source.
    ''' </summary>
    Private Sub grdField_NewButtonClicked(sender As Object, e As FENSALIXCommandCancelEventArgs) Handles grdField.NewRecordCommandExecuting
        If e.Command Is grdField.NewRecordCommand AndAlso MyLineFormat Is Nothing OrElse Not MyLineFormat.DataSourceID.HasValue Then
            FENSALIXMessagePresentation.ShowMessage("Please select a 'Destination' data source before adding fields", "No Destination Data Source Selected", ParentForm, grdField.btnNew)
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' After grid data changes, this line format's fields are re-sorted and, for fixed-width files,
    ''' their start positions are recomputed. Both calls read
    ''' FileImportDefinitionLineFormatID.Value, so the row must have an ID.
    ''' </summary>
    Private Sub grdField_RecordsDeleted(sender As Object, e As EventArgs) Handles grdField.DataChanged
        MyImportDefinition.Fields.SortByLineFormatID(MyLineFormat.FileImportDefinitionLineFormatID.Value)
        RefreshFixedWidthFileStartPosition()
    End Sub

    Private Sub RefreshFixedWidthFileStartPosition()
        If MyImportDefinition.ImportDefinition(0).ImportSourceType = ImportSourceType.FixedWidth Then
            MyImportDefinition.Fields.SortFieldStartPositions(MyLineFormat.FileImportDefinitionLineFormatID.Value)
        End If
    End Sub

    ''' <summary>
    ''' The checked option decides which control is visible and which value goes into OLEDBMethod
    ''' and OLEDBSource. The row and the shared library get the same values. Switching mode replaces
    ''' OLEDBSource with the other control's value: switching from table "Orders" to query mode with
    ''' an empty text box leaves OLEDBSource empty.
    ''' </summary>
    Private Sub UpdateImportSourceControls()

        If optTable.Checked Then
            MyLineFormat.OLEDBMethod = "Table"
            m_OLEDBConLib.SourceType = CCCOLEDBConnectionLibrary.ParameterTypeEnum.TableName

            btnEditQuery.Visible = False
            btnEditQuery.Enabled = False

            OLEDBTableSource1.Visible = True
            OLEDBTableSource1.Enabled = True
            txtOLEDBSourceQuery.Visible = False
            txtOLEDBSourceQuery.Enabled = False

            MyLineFormat.OLEDBSource = OLEDBTableSource1.TableName
            m_OLEDBConLib.Source = MyLineFormat.OLEDBSource
        Else
            MyLineFormat.OLEDBMethod = "Query"
            m_OLEDBConLib.SourceType = CCCOLEDBConnectionLibrary.ParameterTypeEnum.Query

            btnEditQuery.Visible = True
            btnEditQuery.Enabled = True

            OLEDBTableSource1.Visible = False
            OLEDBTableSource1.Enabled = False

            txtOLEDBSourceQuery.Visible = True
            txtOLEDBSourceQuery.Enabled = True
            MyLineFormat.OLEDBSource = txtOLEDBSourceQuery.Text
            m_OLEDBConLib.Source = MyLineFormat.OLEDBSource
        End If

    End Sub

    ''' <summary>
    ''' Runs both when optTable is checked and when it is unchecked, so each switch between table
    ''' and query mode re-syncs the row and the library.
    ''' </summary>
    Private Sub optTable_CheckedChanged(sender As Object, e As EventArgs) Handles optTable.CheckedChanged
        UpdateImportSourceControls()
    End Sub


    Private Function GetCurrentConnectionType() As CCCOLEDBBaseConnectionType
        Return CCCOLEDBConnectionTypeFactory.CreateConnectionType(MyImportDefinition)
    End Function

    ''' <summary>
    ''' Opens a modal browse dialog on the current OLEDBSource in the active mode; nothing from the
    ''' dialog is written back to the row.
    ''' </summary>
    Private Sub btnBrowseOLEDBData_Click(sender As Object, e As EventArgs) Handles btnBrowseOLEDBData.Click
        Dim fBrowseOLEDBData As FENSALIXBrowseOLEDBData = FENSALIXObjectFactory.CreateObject(Of FENSALIXBrowseOLEDBData)(Me)
        If optTable.Checked Then
            fBrowseOLEDBData.Initialise(m_ConnectionType, CCCOLEDBConnectionLibrary.ParameterTypeEnum.TableName, MyLineFormat.OLEDBSource)
        Else
            fBrowseOLEDBData.Initialise(m_ConnectionType, CCCOLEDBConnectionLibrary.ParameterTypeEnum.Query, MyLineFormat.OLEDBSource)
        End If
        FENSALIXFormOpener.OpenFormModal(fBrowseOLEDBData, ParentForm)
    End Sub

    ''' <summary>
    ''' The text box writes to the row only in query mode, so text left in the hidden box cannot
    ''' overwrite a table source.
    ''' </summary>
    Private Sub txtOLEDBSourceQuery_TextChanged(sender As Object, e As EventArgs) Handles txtOLEDBSourceQuery.TextChanged
        If optQuery.Checked Then
            MyLineFormat.OLEDBSource = txtOLEDBSourceQuery.Text
            m_OLEDBConLib.Source = MyLineFormat.OLEDBSource
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the text-box handler: the picker writes to the row only in table mode.
    ''' </summary>
    Private Sub OLEDBTableSource1_TableNameChanged(sender As Object, e As EventArgs) Handles OLEDBTableSource1.TableNameChanged
        If optTable.Checked Then
            MyLineFormat.OLEDBSource = OLEDBTableSource1.TableName
            m_OLEDBConLib.Source = MyLineFormat.OLEDBSource
        End If
    End Sub


    ''' <summary>
    ''' Walks the InnerException chain and adds one strict rule per message, outermost first. For
    ''' example, an exception with one inner exception adds two rules.
    ''' </summary>
    Private Sub AddExceptionMessageToBrokenRules(ByVal ex As Exception, ByVal rules As FENSALIXBrokenRulesList)
        Dim exCurrent As Exception = ex

        While Not exCurrent Is Nothing
            rules.Add(exCurrent.Message, EnforcementLevel.StrictEnforcement)
            exCurrent = exCurrent.InnerException
        End While
    End Sub


    ''' <summary>
    ''' Rules build up in stages. Column names are read from the database only when everything so
    ''' far is valid, and field checks run only when no strict rule exists, so a bad connection does
    ''' not also produce data-access errors.
    ''' </summary>
    Public Function ValidateFields() As FENSALIXBrokenRulesList Implements ICCCLineFormatPanel.ValidateFields

        Dim allRules = New FENSALIXBrokenRulesList()

        If Not MyLineFormat Is Nothing Then
            ' EndEdit commits pending edits from the bound controls, so the required-field check
            ' and the OLEDBSource reads below see current values.
            MyLineFormat.EndEdit()
        End If
        allRules.AppendRules(BrivaBexCCCFieldLibrary.ValidateRequiredFENSALIXFields(Me, True))

        'Custom import parser name cannot be blank
        Dim tblAvailableOLEDBColumns As DataTable = Nothing
        If chkCustomParser.Checked AndAlso FENSALIXBlankLibrary.IsBlank(txtCustomParser.Text) Then
            allRules.Add("Custom import parser name cannot be blank.")
        End If

        If m_ConnectionType Is Nothing OrElse Len(m_ConnectionType.ConnectionString) = 0 Then
            allRules.Add("You have not entered a connection string", EnforcementLevel.StrictEnforcement)
        Else

            ' For ad hoc imports, both Validate flags are False.
            Dim rulesConnectionType As FENSALIXBrokenRulesList = m_ConnectionType.Validate(Not m_blnIsAdHocImport, Not m_blnIsAdHocImport)
            allRules.AddRange(rulesConnectionType)
        End If

        ' Validate the database source columns
        If Len(MyLineFormat.OLEDBSource) > 0 Then

            ' Only validate column names if all other entries are valid thus far - otherwise
            ' the data access will kick up a stink.
            If allRules.IsAllValid Then

                ' A separate library is used for validation, so the shared m_OLEDBConLib keeps its
                ' state. A failure to read the column list becomes strict rules and leaves the
                ' column table as Nothing.
                Dim conLib As New CCCOLEDBConnectionLibrary(m_ConnectionType)

                If optTable.Checked Then
                    conLib.SourceType = CCCOLEDBConnectionLibrary.ParameterTypeEnum.TableName
                Else
                    conLib.SourceType = CCCOLEDBConnectionLibrary.ParameterTypeEnum.Query
                End If

                Try
                    conLib.Source = m_rowLineFormat.OLEDBSource
                    tblAvailableOLEDBColumns = conLib.GetColumnListAsDataTable()
                Catch ex As Exception
                    tblAvailableOLEDBColumns = Nothing
                    AddExceptionMessageToBrokenRules(ex, allRules)
                End Try

            End If


            If allRules.IsAllValidAllowWarnings Then

                Dim blnIsFirstTime As Boolean = False

                ' Validate the list of source columns
                ' Cycle through each row of the import fields table
                For Each FieldRow As FENSALIX_FileImportDefinition_FieldRow In MyImportDefinition.Fields.SelectOrdered("")
                    ' Clears any RowError left from an earlier validation, so only current
                    ' problems stay marked on the grid.
                    FieldRow.RowError = Nothing

                    Dim strColumnName As String = ""

                    If FieldRow.DataSourceColumnName Is Nothing OrElse FieldRow.DataSourceColumnName.Length = 0 Then
                        strColumnName = ""
                    Else
                        ' We can only handle one column per field at the moment.
                        strColumnName = FieldRow.DataSourceColumnName
                    End If

                    ' With DataSourceColumnName "Name" and an empty OLEDBColumnName, the row gets
                    ' a warning and a RowError. With OLEDBColumnName "Cust'Name", the filter
                    ' quotes it as 'Cust''Name'. When the column table is Nothing, the existence
                    ' check is skipped.
                    If Len(strColumnName) > 0 Then
                        ' A destination data source column has been specified - work out if 
                        ' the source field name has an appropriate value
                        If Len(FieldRow.OLEDBColumnName) = 0 Then
                            ' A 'source' field name has NOT been entered
                            allRules.Add(String.Format("No 'Source' Column Name specified for the 'Destination' Data Source Column '{0}'.", strColumnName), EnforcementLevel.WarningEnforcement)
                            FieldRow.RowError = String.Format("No 'Source' Column Name specified for the 'Destination' Data Source Column '{0}'.", strColumnName)
                        Else
                            ' Does our OLEDB Source column exist?
                            If Not tblAvailableOLEDBColumns Is Nothing AndAlso tblAvailableOLEDBColumns.Select(String.Format("[ColumnName]='{0}'", Replace(FieldRow.OLEDBColumnName, "'", "''"))).Length < 1 Then
                                ' OLEDB column name specified doesn't actually exist 
                                allRules.Add(String.Format("Database Source Column '{0}' specified for the Data Source Column '{1}' is not available or does not exist.", FieldRow.OLEDBColumnName, strColumnName), EnforcementLevel.WarningEnforcement)
                                FieldRow.RowError = String.Format("Database Source Column '{0}' specified for the Data Source Column '{1}' is not available or does not exist.", FieldRow.OLEDBColumnName, strColumnName)
                            End If
                        End If
                    Else

                        ' Just a source column has been specified - this is fine - notify the user once though
                        ' We are allowing the user to save without mappings - i.e. for bulk importing to the crm app
                        If Not blnIsFirstTime Then
                            ' The flag limits the warning to one for all unmapped fields, while
                            ' each such row still gets its own RowError.
                            allRules.Add(String.Format("At least one field had no 'Destination' data source column specified.", strColumnName), EnforcementLevel.WarningEnforcement)
                            blnIsFirstTime = True
                        End If

                        FieldRow.RowError = "No 'Destination' data source column specified"

                    End If
                Next

            End If
        End If

        ' When the connection mode is CannotModifyConnection, an empty source adds a warning; a
        ' null mode counts as modifiable.
        If allRules.IsAllValidAllowWarnings Then

            Dim blnIsOLEDBConnectionCannotBeModified As Boolean = False

            If MyImportDefinition.ImportDefinition(0).FileNameOrConnectionMode.HasValue Then
                If MyImportDefinition.ImportDefinition(0).FileNameOrConnectionMode.Value = ImportFileNameOrConnectionMode.CannotModifyConnection Then
                    blnIsOLEDBConnectionCannotBeModified = True
                End If
            End If

            If blnIsOLEDBConnectionCannotBeModified Then
                If Len(MyLineFormat.OLEDBSource) = 0 Then
                    allRules.Add("Source must be specified when 'Connection details' is set to 'cannot modify'", EnforcementLevel.WarningEnforcement)
                End If
            End If

        End If

        Return allRules

    End Function

    ''' <summary>
    ''' Attached in btnEditQuery_Click. On OK, the query text goes into the text box, and its
    ''' TextChanged handler then updates the row and library while query mode is on.
    ''' </summary>
    Private Sub FENSALIXEditOLEDBQueryForm_Closed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        Dim SQLQueryForm As FENSALIXEditOLEDBQueryForm = TryCast(sender, FENSALIXEditOLEDBQueryForm)

        If SQLQueryForm IsNot Nothing Then
            ' If a new query has been specified then change the controls
            If SQLQueryForm.DialogResult = Global.System.Windows.Forms.DialogResult.OK Then
                txtOLEDBSourceQuery.Text = SQLQueryForm.txtQuery.Text
            End If
        End If
    End Sub


    ''' <summary>
    ''' The handler is attached before the form opens, so the closing result is applied to this
    ''' control.
    ''' </summary>
    Private Sub btnEditQuery_Click(sender As Object, e As EventArgs) Handles btnEditQuery.Click

        Dim fSQLQueryBuilder As FENSALIXEditOLEDBQueryForm = FENSALIXObjectFactory.CreateObject(Of FENSALIXEditOLEDBQueryForm)(Me.FindForm)

        AddHandler fSQLQueryBuilder.FormClosed, AddressOf FENSALIXEditOLEDBQueryForm_Closed

        fSQLQueryBuilder.Initialise(m_ConnectionType)
        fSQLQueryBuilder.txtQuery.Text = txtOLEDBSourceQuery.Text
        ' Load the connections into a new form and open it in a controlled manner
        FENSALIXFormOpener.OpenFormModal(fSQLQueryBuilder, FindForm)

    End Sub

    ''' <summary>
    ''' The row's parser name drives the checkbox. The text is set before the checkbox because
    ''' checking it raises chkCustomParser_CheckedChanged, which copies the text into the row.
    ''' </summary>
    Private Sub SetupCustomImportController(LineFormatRow As FENSALIX_FileImportDefinition_LineFormatRow)

        With LineFormatRow
            If Len(.CodeImportParserName) = 0 Then
                chkCustomParser.Checked = False
            Else
                ' Update the Custom Parser name first and then the checkbox (because the checkbox clears the value
                ' if the checkbox click event is fired again
                txtCustomParser.Text = .CodeImportParserName
                chkCustomParser.Checked = True
            End If
        End With

        If FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment Then
            grpDevelopmentEnvironmentOnly.Visible = True
            grpDevelopmentEnvironmentOnly.Enabled = True
        Else
            ' Outside development, the hidden group's space goes to TableLayoutPanel1: it moves up
            ' to the group's top and grows by the same amount, so its bottom edge stays put. For
            ' example, with a panel top of 120 and a group top of 40, the panel moves to 40 and
            ' gains 80 in height.
            grpDevelopmentEnvironmentOnly.Visible = False
            grpDevelopmentEnvironmentOnly.Enabled = False
            Dim intTempTop As Integer = TableLayoutPanel1.Top
            TableLayoutPanel1.Top = grpDevelopmentEnvironmentOnly.Top
            TableLayoutPanel1.Height += intTempTop - TableLayoutPanel1.Top
        End If

    End Sub

    ''' <summary>
    ''' Unchecking clears both the row's parser name and the text box; checking copies the current
    ''' text into the row.
    ''' </summary>
    Private Sub chkCustomParser_CheckedChanged(sender As Object, e As EventArgs) Handles chkCustomParser.CheckedChanged
        ' Disable the edit box if we aren't custom parsing
        txtCustomParser.Enabled = chkCustomParser.Checked
        If chkCustomParser.Checked Then
            MyLineFormat.CodeImportParserName = txtCustomParser.Text
        Else
            MyLineFormat.CodeImportParserName = Nothing
            txtCustomParser.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Applies the same rule on leaving the box, so a typed name reaches the row only while the
    ''' checkbox is checked.
    ''' </summary>
    Private Sub txtCustomParser_Validated(sender As Object, e As EventArgs) Handles txtCustomParser.Validated
        If chkCustomParser.Checked Then
            MyLineFormat.CodeImportParserName = txtCustomParser.Text
        Else
            MyLineFormat.CodeImportParserName = Nothing
            txtCustomParser.Text = ""
        End If
    End Sub

End Class
