Option Explicit On
Option Strict On

#Region " Imports "

Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.BrivaBex.BrivaBexCCCFieldLibrary

#End Region

Public Class CCCImportDefinitionBuilder_XmlLineFormat
    Inherits CCCbaseUserControl
    Implements ICCCLineFormatPanel

#Region "Fields and Properties"

    Private m_blnIsInitialising As Boolean = True
    Private m_rowLineFormat As CCC_FileImportDefinition_LineFormatRow
    Private m_dstImportDefinition As CCCFileImportDefinitionDataSet
    Private m_blnIsAdHocImport As Boolean = False 'Does this import allow data sources to be imported from existing data schema (ie OLDEDB?)

    Private m_CustomEditorSourceColumns As CCCGridColumnCustomEditorOLEDBColumnPicker = Nothing  'The custom editor used on the source column on the field grid
    Private m_CustomEditorDestinationColumns As CCCGridColumnCustomEditorAvailableColumns = Nothing   'The custom editor used on the destination column on the field grid

    ''' <summary>
    ''' The line format that this composite control is bound to
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property MyLineFormat() As CCC_FileImportDefinition_LineFormatRow
        Get
            Return m_rowLineFormat
        End Get
    End Property


    ''' <summary>
    ''' The import definitions that this composite control is bound to (locally)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property MyImportDefinition() As CCCFileImportDefinitionDataSet
        Get
            Return m_dstImportDefinition
        End Get
    End Property

#End Region

#Region "ICCCLineFormatPanel"

    Sub InitialiseRequiredFieldsForMultiTable(ByVal IsMultiLine As Boolean) Implements ICCCLineFormatPanel.InitialiseRequiredFieldsForMultiTable
        ' The description is required only for multi-line files. In that case the label is also
        ' bolded and the caption renamed to match.
        cfcTableFormatDescription.IsRequiredFieldOverride = IsMultiLine
        If IsMultiLine = True Then
            lblTableFormatName.Font = New Font(lblTableFormatName.Font, FontStyle.Bold)
            cfcTableFormatDescription.CaptionOverride = "Line Format Name"
        End If
    End Sub

    ''' <summary>
    ''' Initialises this composite control to display and allow edit of a line format object and related field objects.
    ''' </summary>
    ''' <param name="LineFormat"></param>
    ''' <param name="ImportDefinition"></param>
    ''' <remarks>
    ''' Will throw an InvalidCastException if LineFormatType does not match the Control Type
    ''' </remarks>
    Sub Initialise(ByVal LineFormat As CCC_FileImportDefinition_LineFormatRow, _
                  ByVal ImportDefinition As CCCFileImportDefinitionDataSet, _
                  ByVal blnIsAdHocImport As Boolean) Implements ICCCLineFormatPanel.Initialise


        m_blnIsInitialising = True
        ' This runs before m_rowLineFormat is assigned. Any DataSourceChanged raised here would
        ' see the previous row, or Nothing on the first call.
        ImportDataSourceDestinationPicker.InitialiseForDataRow(LineFormat, LineFormat.Table.DataSourceIDColumn)
        m_blnIsAdHocImport = blnIsAdHocImport
        ' The name panel is shown only when IsMultiLineFile has a value and it is True. A missing
        ' value counts as a single-line file.
        TableLayoutPanel2.Visible = (ImportDefinition.ImportDefinition(0).IsMultiLineFile.HasValue() AndAlso ImportDefinition.ImportDefinition(0).IsMultiLineFile.Value)
        m_rowLineFormat = LineFormat
        m_dstImportDefinition = ImportDefinition

        'Initialise the custom import controls
        m_dstImportDefinition.Fields.AllowAutoUpdateColumns = True
        ' This must run after m_rowLineFormat is assigned. Setting chkCustomParser.Checked raises
        ' CheckedChanged, and that handler writes to MyLineFormat.
        SetupCustomImportController(LineFormat)

        If Not MyLineFormat.IgnoreLine.HasValue OrElse MyLineFormat.IgnoreLine.Value Then MyLineFormat.IgnoreLine = False 'Hack since CCCTYP gives ignoreline=true as default!

        ' SetupFieldsGrid filters on MyLineFormat's ID, so it must follow the row assignment.
        SetupFieldsGrid()
        SetupControls()

        Dim srcLineFormats As BindingSource = CCC_FileImportDefinition_LineFormatDataTableBindingSource
        srcLineFormats.DataSource = m_rowLineFormat.Table
        ' The binding source is pointed at this row's position in its own list, so the bound fields
        ' edit this row.
        srcLineFormats.Position = CCCBindingSourceLibrary.FindRowPosition(srcLineFormats, m_rowLineFormat)

        'Now bind the data context
        srcLineFormats.ResetBindings(False)

        m_blnIsInitialising = False
    End Sub

#End Region

#Region "Setup Controls and Data"

    ''' <summary>
    ''' Refresh the controls when the import destination data source changes
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ImportDataSourceDestinationPicker_DataSourceChanged(ByVal sender As Object, ByVal e As CCCImportDataSourceDestinationPickerChangedEventArgs) Handles ImportDataSourceDestinationPicker.DataSourceChanged
        SetupControls()
        DefaultInLineFormatName()
        SetupCustomEditorDestinationColumnsDropDown()
    End Sub

    ''' <summary>
    ''' Default the line format name if a valid datasource has been selected
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DefaultInLineFormatName()
        cfcTableFormatDescription.Value = ImportDataSourceDestinationPicker.SelectedDataSourceCaption
        ' The caption goes to both the control and the row. Because the control is bound to
        ' Description, any name the user typed is replaced each time the destination changes.
        MyLineFormat.DataSourceCaption = ImportDataSourceDestinationPicker.SelectedDataSourceCaption
    End Sub

    ''' <summary>
    ''' Setup the form controls
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetupControls()

        lblFieldMappings.Visible = True
        grdField.Visible = True

    End Sub

    ''' <summary>
    ''' Setup the fields grid
    ''' </summary>
    Private Sub SetupFieldsGrid()

        Dim FieldsTable As CCC_FileImportDefinition_FieldDataTable = MyImportDefinition.Fields
        Dim vwFieldsView As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(FieldsTable)

        MyImportDefinition.AllowReloadData = False
        MyImportDefinition.Fields.HasLoadedData = True

        With vwFieldsView.Columns
            'Add the primary key columns to the view
            vwFieldsView.Columns.AddPKColumns()

            'We always require these columns so force them to be selected and displayed - otherwise we can't import successfully.
            .EnsureColumnsAreSelected(True, True, _
                                      FieldsTable.XmlXpathForValueElementColumn, _
                                      FieldsTable.XmlValueAttributeColumn)
            .EnsureColumnsAreSelected(True, True, _
                                      FieldsTable.DataSourceColumnNameColumn)
            .EnsureColumnsAreSelected(True, True, _
                                      FieldsTable.IsOneOfUniqueFieldsColumn, _
                                      FieldsTable.IsRequiredFieldColumn)

        End With

        'Setup the filter - display only the fields for the specified line format
        vwFieldsView.Filters.SetColumnFilter(FieldsTable.FileImportDefinitionLineFormatIDColumn, MyLineFormat.FileImportDefinitionLineFormatID, FilterOperator.OperatorEquals)
        vwFieldsView.SortOrders.SetColumnSortOrder(SortDirection.Ascending, FieldsTable.FieldOrderColumn, False)

        'Now create the table and populate as needed
        grdField.SetDataSource(FieldsTable, vwFieldsView)

        'Attach a custom column editor that allows the user to select from all avaiable columns in the import destination
        SetupCustomEditorDestinationColumnsDropDown()

    End Sub

    ''' <summary>
    ''' Setup the custom editor destination columns combo dropdown box
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetupCustomEditorDestinationColumnsDropDown()

        ' Nothing is set up until the grid has its DataGrid.
        If grdField.DataGrid IsNot Nothing Then
            ' This method runs again on every destination change, so the previous editor is
            ' disposed before a new one is built.
            If m_CustomEditorDestinationColumns IsNot Nothing Then
                m_CustomEditorDestinationColumns.Dispose()
                m_CustomEditorDestinationColumns = Nothing
            End If

            If MyLineFormat.DataSourceID.HasValue Then
                m_CustomEditorDestinationColumns = CCCObjectFactory.CreateObject(Of CCCGridColumnCustomEditorAvailableColumns)(Me)
                grdField.DataGrid.RootTable.Columns("DataSourceColumnName").EditType = Janus.Windows.GridEX.EditType.DropDownList 'limit the user to only selecting import destination columns

                Dim dstDataSource As CCCDataSourceDataSet = CCCMetaData.GetDataSource(MyLineFormat.DataSourceID.Value)
                Dim lstDestinationCols As New List(Of String)
                ' Wildcard columns are left out of the selectable destination list.
                For Each r As CCC_DataSource_ColumnRow In dstDataSource.Columns.Select().Where( _
                                                                    Function(col) _
                                                                    col.ColumnType.GetValueOrDefault <> ColumnType.Unspecified)
                    lstDestinationCols.Add(r.DataSourceColumnName)
                Next
                m_CustomEditorDestinationColumns.Initialise(grdField.DataGrid, "DataSourceColumnName", CType(dstDataSource, ICCCAvailableColumnList), lstDestinationCols)

                'Ensure disposal of the custom editor when the user control is closed
                Me.ItemsToDispose.Add(m_CustomEditorDestinationColumns)
            Else
                ' With no destination there are no columns to choose from, so the mapping column
                ' is made read-only.
                grdField.DataGrid.RootTable.Columns("DataSourceColumnName").EditType = Janus.Windows.GridEX.EditType.NoEdit 'no destination selected, so no columns can be chosen
            End If
        End If

    End Sub

    ''' <summary>
    ''' Creates the details form for the fields.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub grdField_CreateDetailsForm(ByVal sender As Object, ByVal e As BrivaBexDetailsFormEventArgs) Handles grdField.CreateDetailsForm

        ' Only new records get a details form from here. Existing records are left to the grid's
        ' own handling.
        If e.IsNewRecord Then
            'Create the user control that allows NEW field details to be entered.
            Dim newControl As CCCImportDefinitionBuilder_AddField = CCCObjectFactory.CreateObject(Of CCCImportDefinitionBuilder_AddField)(Me)
            newControl.Initialise(MyLineFormat, MyImportDefinition, False, Nothing)
            e.DetailsForm = newControl
        End If

    End Sub

    ''' <summary>
    ''' Prevent the user from adding fields without first selecting a schema
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub grdField_NewButtonClicked(ByVal sender As Object, ByVal e As CCCCommandCancelEventArgs) Handles grdField.NewRecordCommandExecuting
        If e.Command Is grdField.NewRecordCommand AndAlso MyLineFormat Is Nothing OrElse Not MyLineFormat.DataSourceID.HasValue Then
            CCCMessagePresentation.ShowMessage("Please select a 'Destination' data source before adding fields", _
                                               "No Destination Data Source Selected", Me.ParentForm, grdField.btnNew)
            ' Cancelling stops the new-record command before any row is created.
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Once records are deleted we need to ensure that the LineFormatID, FieldID and StartPosition fields are resequenced
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub grdField_RecordsDeleted(ByVal sender As Object, ByVal e As EventArgs) Handles grdField.DataChanged
        ' This handles DataChanged, so it runs after any data change, not only after deletes. It
        ' needs FileImportDefinitionLineFormatID to have a value.
        MyImportDefinition.Fields.SortByLineFormatID(MyLineFormat.FileImportDefinitionLineFormatID.Value)
        RefreshFixedWidthFileStartPosition()
    End Sub

    ''' <summary>
    ''' Sorts the FIXEDWIDTH fields by start position.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RefreshFixedWidthFileStartPosition()
        Dim intImportSourceType As Integer? = MyImportDefinition.ImportDefinition(0).ImportSourceType
        ' Start positions are only resequenced for fixed-width sources. A missing source type
        ' skips the step.
        If intImportSourceType.HasValue AndAlso intImportSourceType.Value = ImportSourceType.FixedWidth Then
            MyImportDefinition.Fields.SortFieldStartPositions(MyLineFormat.FileImportDefinitionLineFormatID.Value)
        End If
    End Sub

#End Region

#Region "Validation And UI Events"

    ''' <summary>
    ''' Validates the field information.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ValidateFields() As CCCBrokenRulesList Implements ICCCLineFormatPanel.ValidateFields
        Dim brc As New CCCBrokenRulesList
        If MyLineFormat IsNot Nothing Then
            ' EndEdit commits any pending edit on the row so the checks below see the current
            ' values.
            MyLineFormat.EndEdit()
        End If
        brc.AppendRules(ValidateRequiredFENSALIXFields(Me, True))

        ' The parser name is only required while the box is ticked.
        If chkCustomParser.Checked AndAlso CCCBlankLibrary.IsBlank(txtCustomParser.Text) Then
            brc.Add("Custom import parser name cannot be blank.")
        End If

        'Check making an OLE DB import definition requires source to be set
        If brc.IsAllValidAllowWarnings Then

            Dim blnRequiresSource As Boolean = False
            If MyImportDefinition.ImportDefinition(0).FileNameOrConnectionMode.HasValue Then
                If MyImportDefinition.ImportDefinition(0).FileNameOrConnectionMode.Value = ImportFileNameOrConnectionMode.CannotModifyConnection Then
                    blnRequiresSource = True
                End If
            End If

            ' Len returns 0 for both Nothing and an empty string, so either counts as no source.
            If blnRequiresSource AndAlso Len(Me.MyLineFormat.OLEDBSource) = 0 Then
                brc.Add("Source must be specified when 'Connection details' is set to 'cannot modify'", EnforcementLevel.StrictEnforcement)
            End If

        End If

        Return brc
    End Function

#Region "User Interface Events"

    ''' <summary>
    ''' Setup the controls related to custom import definitions
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetupCustomImportController(ByVal LineFormatRow As CCC_FileImportDefinition_LineFormatRow)
        With LineFormatRow
            ' A null or empty parser name both leave the box unticked.
            If Len(.CodeImportParserName) = 0 Then
                chkCustomParser.Checked = False
            Else
                ' The text is set before the box is ticked because CheckedChanged copies
                ' txtCustomParser.Text into CodeImportParserName. In the other order it would
                ' store an empty name.
                txtCustomParser.Text = .CodeImportParserName
                chkCustomParser.Checked = True
            End If
        End With

        'Configure form so that the custom import controls are only available in development mode
        If CCCEnvironmentLibrary.IsDevelopmentEnvironment() Then
            grpDevelopmentEnvironmentOnly.Visible = True
            grpDevelopmentEnvironmentOnly.Enabled = True
        Else
            grpDevelopmentEnvironmentOnly.Visible = False
            grpDevelopmentEnvironmentOnly.Enabled = False

            ' When the development group is hidden, the field grid moves up into its slot and
            ' grows by the same amount, so its bottom edge stays put. With the designer values,
            ' the top moves from 313 to 251 and the height grows from 207 to 269.
            Dim lngOldTop As Integer = TableLayoutPanel1.Top
            TableLayoutPanel1.Top = grpDevelopmentEnvironmentOnly.Top
            TableLayoutPanel1.Height = TableLayoutPanel1.Height + (lngOldTop - TableLayoutPanel1.Top)
        End If
    End Sub

    ''' <summary>
    ''' 'Enable/disabled the custom parser controls and save the name of the custom parser
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub chkCustomParser_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCustomParser.CheckedChanged
        ' The name box can only be edited while the box is ticked.
        txtCustomParser.Enabled = chkCustomParser.Checked
        If chkCustomParser.Checked = True Then
            MyLineFormat.CodeImportParserName = txtCustomParser.Text
        Else
            ' Unticking erases both the stored name and the text. Ticking again does not bring the
            ' old name back.
            MyLineFormat.CodeImportParserName = Nothing
            txtCustomParser.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Save the name of the custom parser
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtCustomParser_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCustomParser.Validated
        ' Typed text only reaches the row when the box loses focus and validates. CheckedChanged
        ' only copies it when the tick changes.
        If chkCustomParser.Checked = True Then
            MyLineFormat.CodeImportParserName = txtCustomParser.Text
        Else
            MyLineFormat.CodeImportParserName = Nothing
            txtCustomParser.Text = ""
        End If

    End Sub

#End Region

#End Region

End Class
