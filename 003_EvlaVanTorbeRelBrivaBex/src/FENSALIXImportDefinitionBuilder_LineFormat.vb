' A user-control panel that edits one line format row of a file import definition dataset: its
' destination data source, whether the line is ignored, an optional custom parser name, a matching
' expression and the grid of fields that belong to it. Initialise must be called first; it stores
' the row and dataset, then sets up the grid, the controls and the binding source while
' m_blnIsInitialising keeps the ignore-line handler from acting. Grid edits, reordering and
' deletions raise DataChanged for the host, and ValidateFields commits the row's pending edit
' before collecting broken rules. Control handlers write straight into the shared line format row,
' and choosing Ignore Line clears the destination and deletes the row's fields.
#Region " Imports "

Imports EvlaVan.TorbeRel.VallaDor

#End Region

''' <summary>Provides a UI for maintaining details of the import line format creation the specified file import definition.</summary>
Public Class FENSALIXImportDefinitionBuilder_LineFormat
    Implements ICCCLineFormatPanel


#Region "Constructor"

    ''' <summary>Creates a new instance of the panel.</summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

#End Region

#Region "Events"

    ''' <summary>
    ''' Raised after grid column edits, field reordering and grid data changes; the custom parser
    ''' and ignore-line handlers do not raise it.
    ''' </summary>
    Public Event DataChanged As EventHandler

    ''' <summary>[Purpose : Raises the DataChanged event.]</summary>
    Protected Overridable Sub OnDataChanged()
        RaiseEvent DataChanged(Me, New EventArgs)
    End Sub

#End Region

#Region "Properties"

    ''' <summary>The line format being maintained.</summary>
    Public ReadOnly Property MyLineFormat() As TorbeRel.VallaDor.CCC_FileImportDefinition_LineFormatRow
        Get
            ' Returns Nothing until Initialise has run, and the handlers below that use
            ' MyLineFormat rely on that call having happened.
            Return m_rowLineFormat
        End Get
    End Property

    ''' <summary>The import definition being maintained.</summary>
    Public ReadOnly Property MyImportDefinition() As TorbeRel.VallaDor.FENSALIXFileImportDefinitionDataSet
        Get
            Return m_dstImportDefinition
        End Get
    End Property

#End Region

#Region "Procedures"

    ''' <summary>[Purpose : Sets the Required Field property of the controls depending on whether the import definition is a multi-line or not.]</summary>
    ''' <param name="IsMultiLine">A boolean parameter indicating whether the file being imported is multi-line or not.</param>
    Public Sub InitialiseRequiredFieldsForMultiTable(ByVal IsMultiLine As Boolean) Implements ICCCLineFormatPanel.InitialiseRequiredFieldsForMultiTable
        ' The required overrides are set for both True and False, so a later call with False
        ' clears them, but the bold fonts and captions below are applied only for True and are
        ' never reverted.
        Me.cfcLineFormatDescription.IsRequiredFieldOverride = IsMultiLine
        Me.cfcLineFormatExpression.IsRequiredFieldOverride = IsMultiLine

        If IsMultiLine Then
            Me.lblLineFormatName.Font = New Font(Me.lblLineFormatName.Font, FontStyle.Bold)
            Me.cfcLineFormatDescription.CaptionOverride = "Line Format Name"

            Me.lblLineFormatExpression.Font = New Font(Me.lblLineFormatExpression.Font, FontStyle.Bold)
            Me.cfcLineFormatExpression.CaptionOverride = "Line Format Expression"
        End If
    End Sub

    ''' <summary>Initialises the panel using the specified line format.</summary>
    ''' <param name="LineFormat">The line format.</param>
    ''' <param name="ImportDefinition">The import definition.</param>
    Public Sub Initialise(ByVal LineFormat As TorbeRel.VallaDor.CCC_FileImportDefinition_LineFormatRow, ByVal ImportDefinition As TorbeRel.VallaDor.FENSALIXFileImportDefinitionDataSet, ByVal blnIsAdHocImport As Boolean) Implements ICCCLineFormatPanel.Initialise
        ' Stays True until the end of this method so optIgnoreLine_CheckedChanged does not write
        ' to the row or delete fields while the option buttons are set from stored data.
        m_blnIsInitialising = True

        Me.ImportDataSourceDestinationPicker.InitialiseForDataRow(LineFormat, LineFormat.Table.DataSourceIDColumn)
        ' Shown only when the first definition row is flagged multi-line (a null flag counts as
        ' not) and the import is not ad hoc; for example, IsMultiLineFile = True with
        ' blnIsAdHocImport = True hides it.
        Me.TableLayoutPanel2.Visible = If(ImportDefinition.ImportDefinition(0).IsMultiLineFile.HasValue AndAlso ImportDefinition.ImportDefinition(0).IsMultiLineFile.Value, Not blnIsAdHocImport, False)

        m_rowLineFormat = LineFormat
        m_dstImportDefinition = ImportDefinition
        m_dstImportDefinition.Fields.AllowAutoUpdateColumns = True
        ' m_rowLineFormat is assigned first because setting chkCustomParser.Checked inside this
        ' call raises chkCustomParser_CheckedChanged, which writes into MyLineFormat.
        Call SetupCustomImportController(LineFormat)

        If MyLineFormat.IgnoreLine = True Then
            Me.optIgnoreLine.Checked = True
        Else
            Me.optImportLine.Checked = True
        End If

        ' The grid filter needs the stored line format ID, and SetupControls reads
        ' optIgnoreLine.Checked, so both run after the row is stored and the option buttons are
        ' set.
        Call SetupFieldsGrid()
        Call SetupControls()

        With Me.FENSALIX_FileImportDefinition_LineFormatDataTableBindingSource
            .DataSource = m_rowLineFormat.Table
            ' The binding source covers the whole line format table and is then positioned on this
            ' row, so the bound controls show and edit m_rowLineFormat.
            .Position = FENSALIXBindingSourceLibrary.FindRowPosition(Me.FENSALIX_FileImportDefinition_LineFormatDataTableBindingSource, m_rowLineFormat)
            .ResetBindings(False)
        End With

        Me.grdField.AddCustomButtons(New Control() {btnRefreshFixedWidthFileStartPositions})
        ' The refresh button sits in the grid's toolbar and is visible only for fixed-width
        ' sources.
        Me.btnRefreshFixedWidthFileStartPositions.Visible = (MyImportDefinition.ImportDefinition(0).ImportSourceType.GetValueOrDefault = ImportSourceType.FixedWidth)

        m_blnIsInitialising = False
    End Sub

    ''' <summary>Initialises the user interface.</summary>
    ''' <param name="e">An EventArgs object that contains the event data.</param>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        MyBase.OnLoad(e)

    End Sub

    ''' <summary>
    ''' Defaults the Line Format Name from the Data Source for Import.
    ''' </summary>
    Private Sub DefaultInLineFormatName()

        'use the selected data source of the Line Format to update the Line format name 
        Me.cfcLineFormatDescription.Value = ImportDataSourceDestinationPicker.SelectedDataSourceCaption
        ' Both the shown description and the row's DataSourceCaption take the picker's caption, so
        ' a name typed earlier is overwritten whenever the destination changes.
        m_rowLineFormat.DataSourceCaption = ImportDataSourceDestinationPicker.SelectedDataSourceCaption

    End Sub

    ''' <summary>[Purpose : Manages the status of the Buttons based on the data values.]</summary>
    Private Sub SetupControls()
        ' Ignore Line is disabled for definitions that are not multi-line; nothing here enables it
        ' again.
        If Not MyImportDefinition.ImportDefinition(0).IsMultiLineFile.GetValueOrDefault Then optIgnoreLine.Enabled = False

        ' While Ignore Line is checked, the field label, the reorder control and the grid are
        ' hidden.
        lblFields.Visible = Not optIgnoreLine.Checked
        FieldOrderUpDown.Visible = Not optIgnoreLine.Checked
        grdField.Visible = Not optIgnoreLine.Checked

        'when the IgnoreLine option is selected disable the Import Data Destination
        ImportDataSourceDestinationPicker.Enabled = Not optIgnoreLine.Checked
    End Sub

    ''' <summary>
    ''' Builds a view over the whole Fields table that shows only this line format's fields in
    ''' FieldOrder order, and passes both the table and the view to the grid after switching off
    ''' data reload and marking the fields as loaded.
    ''' </summary>
    Private Sub SetupFieldsGrid()
        Dim dtbFields As TorbeRel.VallaDor.FENSALIX_FileImportDefinition_FieldDataTable
        Dim dvsFields As FENSALIXDataViewDataSet

        dtbFields = MyImportDefinition.Fields
        dvsFields = FENSALIXDataViewDataSet.CreateDataView(dtbFields)
        MyImportDefinition.AllowReloadData = False
        MyImportDefinition.Fields.HasLoadedData = True

        dvsFields.Columns.AddPKColumns()
        dvsFields.Columns.EnsureColumnsAreSelected(True, False, dtbFields.FieldOrderColumn, dtbFields.DataSourceColumnNameColumn)
        ' Start position and length columns are added only for fixed-width sources; the comparison
        ' uses the nullable value directly, so a null source type does not match.
        If MyImportDefinition.ImportDefinition(0).ImportSourceType = ImportSourceType.FixedWidth Then dvsFields.Columns.EnsureColumnsAreSelected(True, True, dtbFields.FieldStartPositionColumn, dtbFields.FieldLengthColumn)
        dvsFields.Columns.EnsureColumnsAreSelected(True, True, dtbFields.IsOneOfUniqueFieldsColumn, dtbFields.IsRequiredFieldColumn)

        ' The Fields table holds the fields of every line format, so this filter keeps the grid,
        ' and any select-all on it, limited to this one.
        dvsFields.Filters.SetColumnFilter(dtbFields.FileImportDefinitionLineFormatIDColumn, MyLineFormat.FileImportDefinitionLineFormatID, FilterOperator.OperatorEquals)
        dvsFields.SortOrders.SetColumnSortOrder(SortDirection.Ascending, dtbFields.FieldOrderColumn, False)

        grdField.SetDataSource(dtbFields, dvsFields)


    End Sub

    Private Sub grdField_ColumnEditing(ByVal sender As Object, ByVal e As TorbeRel.VallaDor.FENSALIXDataRowDataColumnChangingEventArgs) Handles grdField.ColumnEditing
        OnDataChanged()
    End Sub

    ''' <summary>
    ''' Only new records get the add-field form; for existing records DetailsForm is left as it was.
    ''' </summary>
    Private Sub grdField_CreateDetailsForm(ByVal sender As Object, ByVal e As BrivaBexDetailsFormEventArgs) Handles grdField.CreateDetailsForm
        Dim frmAddField As FENSALIXImportDefinitionBuilder_AddField

        If e.IsNewRecord Then
            frmAddField = FENSALIXObjectFactory.CreateObject(Of FENSALIXImportDefinitionBuilder_AddField)(Me)
            frmAddField.Initialise(MyLineFormat, MyImportDefinition, False, Nothing)
            e.DetailsForm = frmAddField
        End If
    End Sub

    Private Sub FieldOrderUpDown_UpDown(sender As Object, e As FENSALIXUpDown.FENSALIXUpDownEventArgs) Handles FieldOrderUpDown.UpDown
        ' Moves the selected grid rows up or down by changing their FieldOrder values in the grid.
        FENSALIXJanusGridExLibrary.MoveOrderedSelectedRows(Me.grdField.DataGrid, MyImportDefinition.Fields.FieldOrderColumn.ColumnName, e.Direction)
        OnDataChanged()
    End Sub

    Private Sub grdField_NewButtonClicked(ByVal sender As Object, ByVal e As BrivaBex.FENSALIXCommandCancelEventArgs) Handles grdField.NewRecordCommandExecuting
        ' AndAlso binds tighter than OrElse, so the add is cancelled whenever the row has no
        ' DataSourceID, with the message placed at the grid's New button.
        If e.Command Is grdField.NewRecordCommand AndAlso MyLineFormat Is Nothing OrElse MyLineFormat.DataSourceID.HasValue = False Then
            FENSALIXMessagePresentation.ShowMessage("Please select a 'Destination' data source before adding fields", "No Destination Data Source Selected", Me.ParentForm, Me.grdField.btnNew)
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Handles the grid's DataChanged event, not only deletions; after any change it re-sorts this
    ''' line format's fields and passes the change on.
    ''' </summary>
    Private Sub grdField_RecordsDeleted(sender As Object, e As EventArgs) Handles grdField.DataChanged
        MyImportDefinition.Fields.SortByLineFormatID(MyLineFormat.FileImportDefinitionLineFormatID)
        OnDataChanged()
    End Sub

    Private Sub RefreshFixedWidthFileStartPosition()
        ' Start positions are recalculated only for fixed-width definitions; other source types
        ' leave the fields unchanged.
        If MyImportDefinition.ImportDefinition(0).ImportSourceType.GetValueOrDefault = ImportSourceType.FixedWidth Then MyImportDefinition.Fields.SortFieldStartPositions(MyLineFormat.FileImportDefinitionLineFormatID)
    End Sub

    ''' <summary>
    ''' Held WithEvents so its FormClosed handler can copy the edited expression back; a new editor
    ''' replaces it on each click.
    ''' </summary>
    Private WithEvents m_frmRegExEditor As FENSALIXImportDefinitionBuilder_RegEx

    Private Sub btnRegEx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegEx.Click
        ' The editor starts from the text now in the expression control rather than the row value,
        ' so unsaved typing is carried in.
        m_frmRegExEditor = New FENSALIXImportDefinitionBuilder_RegEx(Me.cfcLineFormatExpression.DataControl.Text, "Line Format")
        FENSALIXFormOpener.OpenFormModal(m_frmRegExEditor, Me.ParentForm)
    End Sub

    Private Sub m_frmRegExEditor_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles m_frmRegExEditor.FormClosed
        Dim frmEditor As FENSALIXImportDefinitionBuilder_RegEx

        frmEditor = CType(sender, FENSALIXImportDefinitionBuilder_RegEx)

        ' Only an OK close copies the expression back; any other result leaves the control's text
        ' as it was.
        If frmEditor.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Me.cfcLineFormatExpression.DataControl.Text = frmEditor.RegularExpressionText
        End If
    End Sub

    Private Sub optIgnoreLine_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optIgnoreLine.CheckedChanged
        ' During Initialise this handler does nothing, so loading a row with IgnoreLine set never
        ' deletes its fields.
        If m_blnIsInitialising = False Then
            If optIgnoreLine.Checked Then
                MyLineFormat.IgnoreLine = True

                'when the IgnoreLine checkbox is selected replace the Import Data Destination to blank and disable it
                ImportDataSourceDestinationPicker.ClearSelectedDataSource()
                MyLineFormat.DataSourceID = Nothing

                'Make sure that any fields for this Line Format are deleted.
                grdField.SelectAllRows()
                ' The delete command runs only when the line format has fields; with none, only
                ' the destination is cleared.
                If grdField.SelectedRows.Length > 0 Then
                    grdField.DeleteCommand.Execute(grdField.DeleteButton)
                    grdField.ReloadListToShowChangedData()
                End If

            Else
                ' Turning Ignore Line off does not bring back the cleared destination or the
                ' deleted fields.
                MyLineFormat.IgnoreLine = False

            End If

            Call SetupControls()
        End If
    End Sub

    Private Sub SetupCustomImportController(ByVal LineFormatRow As EvlaVan.TorbeRel.VallaDor.CCC_FileImportDefinition_LineFormatRow)
        With LineFormatRow
            ' Len of Nothing is 0, so a null or empty parser name both leave the box unchecked; in
            ' the other branch the text is set before Checked, so the change handler writes the
            ' same name back to the row.
            If Len(.CodeImportParserName) = 0 Then
                Me.chkCustomParser.Checked = False
            Else
                Me.txtCustomParser.Text = .CodeImportParserName()
                Me.chkCustomParser.Checked = True
            End If
        End With

        If FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment Then
            Me.grpDevelopmentEnvironmentOnly.Visible = True
            Me.grpDevelopmentEnvironmentOnly.Enabled = True
        Else
            Dim intTop As Integer

            Me.grpDevelopmentEnvironmentOnly.Visible = False
            Me.grpDevelopmentEnvironmentOnly.Enabled = False

            ' With the development-only group hidden, the layout panel moves up to the group's top
            ' and grows by the same distance so its bottom stays put; for example, a panel at Top
            ' 120 and a group at Top 10 gives Top 10 and 110 more height.
            intTop = Me.TableLayoutPanel1.Top
            Me.TableLayoutPanel1.Top = Me.grpDevelopmentEnvironmentOnly.Top
            Me.TableLayoutPanel1.Height += intTop - Me.TableLayoutPanel1.Top
        End If
    End Sub

    Public Function ValidateFields() As FENSALIXBrokenRulesList Implements ICCCLineFormatPanel.ValidateFields
        Dim lstBrokenRules As FENSALIXBrokenRulesList = New FENSALIXBrokenRulesList

        ' EndEdit pushes pending values from the bound controls into the row before the required
        ' fields are checked.
        If Not MyLineFormat Is Nothing Then MyLineFormat.EndEdit()

        lstBrokenRules.AppendRules(BrivaBexCCCFieldLibrary.ValidateRequiredFENSALIXFields(Me, True))

        ' A checked custom parser box with a blank name adds a broken rule; an empty returned list
        ' means nothing failed.
        If chkCustomParser.Checked AndAlso IsBlank(txtCustomParser.Text) Then
            lstBrokenRules.Add("Custom import parser name cannot be blank.")
        End If

        Return lstBrokenRules
    End Function

#End Region

    Private Sub chkCustomParser_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCustomParser.CheckedChanged
        ' Checking copies the current text into the row; unchecking clears both the row's parser
        ' name and the text box.
        Me.txtCustomParser.Enabled = Me.chkCustomParser.Checked

        If Me.chkCustomParser.Checked Then
            MyLineFormat.CodeImportParserName = Me.txtCustomParser.Text
        Else
            MyLineFormat.CodeImportParserName = Nothing

            Me.txtCustomParser.Text = ""
        End If
    End Sub

    Private Sub txtCustomParser_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCustomParser.Validated
        ' Repeats the check-box rule when focus leaves the text box, so a typed name reaches the
        ' row without toggling the box.
        If Me.chkCustomParser.Checked Then
            MyLineFormat.CodeImportParserName = Me.txtCustomParser.Text
        Else
            MyLineFormat.CodeImportParserName = Nothing

            Me.txtCustomParser.Text = ""
        End If
    End Sub

    Private Sub ImportDataSourceDestinationPicker_DataSourceChanged(sender As Object, e As FENSALIXImportDataSourceDestinationPickerChangedEventArgs) Handles ImportDataSourceDestinationPicker.DataSourceChanged
        ' SetupControls runs before the name is defaulted from the new destination's caption.
        SetupControls()
        DefaultInLineFormatName()
    End Sub

    Private Sub btnRefreshFixedWidthFileStartPositions_Click(sender As Object, e As EventArgs) Handles btnRefreshFixedWidthFileStartPositions.Click
        ' Runs only on the button's click; nothing else here recalculates the start positions.
        Call RefreshFixedWidthFileStartPosition()
    End Sub

#Region " private variables "

    ''' <summary>Is a boolean flag to indicate that the form is in initialisation</summary>
    Dim m_blnIsInitialising As Boolean = True

    ''' <summary>The currently selected line format.</summary>
    Private m_rowLineFormat As TorbeRel.VallaDor.CCC_FileImportDefinition_LineFormatRow

    ''' <summary>The import definition being maintained.</summary>
    Private m_dstImportDefinition As TorbeRel.VallaDor.FENSALIXFileImportDefinitionDataSet

#End Region

End Class
