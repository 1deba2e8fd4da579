Imports System.ComponentModel
Imports System.Windows.Forms
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Form to allow the user to specify to the data source column for regular expression validation
''' </summary>
''' <remarks></remarks>
Public Class FENSALIXRegExValidationPickColumnForm

    Private m_blnAllowChangeDataSource As Boolean = False
    ''' <summary>
    ''' True only when this form built its own editable data set for the chosen row; the closed
    ''' handler then saves that set itself. When the row already came from the caller's editable
    ''' data set, saving is left to the caller.
    ''' </summary>
    Private m_blnSaveChanges As Boolean = False
    Private m_blnNeedToRefreshGrid As Boolean = False

    ''' <summary>
    ''' Returns Nothing when the combo value is blank, is not a Guid, or has no matching selected
    ''' item.
    ''' </summary>
    Private ReadOnly Property SelectedDataSourceID As Guid?
        Get
            If FENSALIXBlankLibrary.IsBlank(cboDataSourceID.SelectedValue) Then
                Return Nothing
            End If
            If cboDataSourceID.SelectedValue.GetType IsNot GetType(Guid) Then
                Return Nothing
            End If
            If cboDataSourceID.SelectedItem Is Nothing Then
                Return Nothing
            End If

            Return CType(cboDataSourceID.SelectedValue, Guid)

        End Get
    End Property

    ''' <summary>
    ''' Update the data grid showing the available columns
    ''' </summary>
    ''' <param name="DataSource">Can be nothing if we are changing the data source</param>
    ''' <remarks></remarks>
    Public Shadows Sub Initialise(ByVal DataSource As FENSALIXDataSourceDataSetEditable)

        SetupDataSourceDropDownList(DataSource)
        InitialiseCore(DataSource)

    End Sub

    ''' <summary>
    ''' Now we are set up with the selected data source in the UI
    ''' </summary>
    ''' <param name="DataSource"></param>
    ''' <remarks></remarks>
    Private Sub InitialiseCore(ByVal DataSource As FENSALIXDataSourceDataSetEditable)

        'Make sure that each of the columns have options needed for this
        Dim DataSourceID As Guid? = Nothing
        If DataSource IsNot Nothing Then
            ' Uses the first data source row, so the passed set must hold at least one.
            DataSourceID = DataSource.DataSource(0).DataSourceID.Value
        Else
            DataSourceID = SelectedDataSourceID
        End If

        If DataSourceID.HasValue = True Then
            ' Options rows must exist before they are loaded and filtered below.
            FENSALIXMetaData.EnsureDataSourceOptionsAreCreated(DataSourceID.Value, Nothing)
        End If

        'Load the column options
        Dim ColumnOptionsDT As FENSALIX_DataSource_Column_OptionsDataTable
        If DataSource IsNot Nothing Then
            ColumnOptionsDT = DataSource.DataSourceColumnOptions
        Else
            ColumnOptionsDT = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataSource_Column_OptionsDataTable)()
        End If

        Dim ColumnOptionsDV As FENSALIXDataViewDataSet = grdColumns.GetView(ColumnOptionsDT)

        If DataSourceID.HasValue Then
            ColumnOptionsDV.Filters.SetColumnFilter(ColumnOptionsDT.DataSourceIDColumn, DataSourceID.Value)
            grdColumns.Visible = True
        Else
            grdColumns.Visible = False
            ' With no data source there is nothing to list, so the grid is hidden and no further
            ' filters are set.
            Return
        End If

        Dim AuditColumnNames As String = String.Join(",", FENSALIXDataSetLibrary.AuditColumnNames)
        ' With no audit columns, the NotIn filter is skipped rather than set with an empty list.
        If Len(AuditColumnNames) > 0 Then
            ColumnOptionsDV.Filters.SetColumnFilter(ColumnOptionsDT.DataSourceColumnNameColumn, AuditColumnNames, FilterOperator.OperatorNotInList)
        End If

        ' Only plain columns are listed; other column types cannot take a validation rule.
        ColumnOptionsDV.Filters.SetColumnFilter(ColumnOptionsDT.ColumnTypeColumn, ColumnType.DBColumn)

        'RegEx only applies to string data types
        ColumnOptionsDV.Filters.SetColumnFilter(ColumnOptionsDT.CodeDataTypeColumn, "System.String")
        'Default columns and sorting
        If (grdColumns.GetHasBeenInitialised = False) Then
            ' columns filter must go before add related and set first column
            With ColumnOptionsDT
                ' Columns and sort order are set only the first time, so rebuilding after a data
                ' source change keeps the existing layout.
                ColumnOptionsDV.Columns.AddPKColumns()
                ColumnOptionsDV.Columns.EnsureColumnsAreSelected(True, False, _
                           ColumnOptionsDT.DataSourceColumnNameColumn, _
                           ColumnOptionsDT.ValidationRegexEnforcementLevelColumn,
                           ColumnOptionsDT.ValidationRegexRuleTypeColumn)
                ColumnOptionsDV.SortOrders.SetColumnSortOrder(SortDirection.Ascending, ColumnOptionsDT.DataSourceColumnNameColumn, False)
            End With
        End If

        grdColumns.SetDataSource(ColumnOptionsDT, ColumnOptionsDV)

    End Sub

    ''' <summary>
    ''' The ok button is clicked
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click

        ShowColumnOptionsDetailsForm()

    End Sub

    ''' <summary>
    ''' Show the Column Options Details form so that the user can set the required column options
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ShowColumnOptionsDetailsForm()

        ' Both buttons stay disabled while the details form is open. The failure paths below
        ' enable them again, and success closes this dialog.
        btnOK.Enabled = False
        btnCancel.Enabled = False

        Dim row As FENSALIX_DataSource_Column_OptionsRow
        ' Nothing when no row is selected or the selection is not a column options row.
        row = TryCast(grdColumns.SelectedRow, FENSALIX_DataSource_Column_OptionsRow)
        If (row Is Nothing) Then
            FENSALIXMessagePresentation.ShowMessage("You must select a column", "No Column Selected", Me, btnOK, MessageIconType.ErrorMessage, MessageType.DialogMessage)
            btnOK.Enabled = True
            btnCancel.Enabled = True
            Exit Sub
        End If

        Dim DataSet As FENSALIXDataSourceDataSetEditable
        ' A row from a read-only view cannot be edited in place, so its data source is reloaded by
        ' ID into a new editable data set, and the matching column options row is used instead.
        If Not (TypeOf (row.Table.DataSet) Is FENSALIXDataSourceDataSetEditable) Then
            'Try to get the column options set up in the data set for editing
            DataSet = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataSourceDataSetEditable)()

            With DataSet.DataSource
                Dim DV As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(DataSet.DataSource)
                DV.Filters.SetColumnFilter(.DataSourceIDColumn, row.DataSourceID.Value)
                .TableAdapter.Load(DataSet.DataSource, DV)
            End With
            DataSet.LoadRelatedChildData(DataSet.DataSource) 'So that we get any existing column options details

            'Now, get the actual column option details we need to be working with - I would expect them to be in the set and well formed,
            'but just in case
            Dim SelectedColumnOptionsRows As IEnumerable(Of FENSALIX_DataSource_Column_OptionsRow)
            SelectedColumnOptionsRows = From M In DataSet.DataSourceColumnOptions
                                        Where M.DataSourceColumnOptionsID.Value = row.DataSourceColumnOptionsID.Value
            ' The grid row is replaced by the matching row only when exactly one is found in the
            ' freshly loaded set; otherwise it is cleared.
            If SelectedColumnOptionsRows IsNot Nothing AndAlso SelectedColumnOptionsRows.Count = 1 Then
                row = SelectedColumnOptionsRows(0)
            Else
                row = Nothing
            End If
            If row Is Nothing Then
                FENSALIXMessagePresentation.ShowMessage("Could not load the column information to edit", "No Column Info", Me, btnOK, MessageIconType.ErrorMessage, MessageType.DialogMessage)
                btnOK.Enabled = True
                btnCancel.Enabled = True
                Exit Sub
            End If
            m_blnSaveChanges = True
        Else
            m_blnSaveChanges = False
        End If

        'Column Options Details form to allow the user to customise the advanced settings for the selected column
        Dim DetailsForm As FENSALIXDataSourceColumnOptionsDetailsForm = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataSourceColumnOptionsDetailsForm)()
        DetailsForm.ShowOnlyAdvancedTab = True
        ' The handler is removed again in ColumnOptionsDetailsForm_Closed, so each opening of the
        ' details form attaches exactly one handler.
        AddHandler DetailsForm.FormClosed, AddressOf ColumnOptionsDetailsForm_Closed
        FENSALIXFormOpener.OpenDataEntryForm(DetailsForm, row, Me)

    End Sub

    ''' <summary>
    ''' The edit column data source options form closed - if it saved the column names, hopefully it will have been validated,
    ''' so we can just close this dialog as OK
    ''' </summary>
    ''' <param name="sender">The form</param>
    ''' <param name="e">Window close event arguments</param>
    ''' <remarks></remarks>
    Private Sub ColumnOptionsDetailsForm_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)

        Dim DataEntryForm As FENSALIXDataSourceColumnOptionsDetailsForm = CType(sender, FENSALIXDataSourceColumnOptionsDetailsForm)
        RemoveHandler DataEntryForm.FormClosed, AddressOf ColumnOptionsDetailsForm_Closed

        ' NeedToRefreshGrid is true only when this form saved the changes itself.
        If m_blnSaveChanges = True Then
            Dim ds As FENSALIXDataSourceDataSetEditable = DataEntryForm.DataSet
            If (ds Is Nothing) = False Then
                ' When the details form has no data set, nothing is saved here, but the caller is
                ' still told to refresh.
                ds.DataSourceColumnOptions.TableAdapter.Save(ds.DataSourceColumnOptions)
            End If
            m_blnNeedToRefreshGrid = True
        Else
            m_blnNeedToRefreshGrid = False
        End If

        ' The dialog closes as OK after the details form closes, however that form was closed.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    ''' <summary>
    ''' The user cancels the dialog
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        ' A cancelled dialog never asks the caller to refresh.
        m_blnNeedToRefreshGrid = False
        Me.Close()

    End Sub

    Public ReadOnly Property NeedToRefreshGrid() As Boolean
        Get
            Return m_blnNeedToRefreshGrid
        End Get
    End Property

    ''' <summary>
    ''' A user has chosen a column to set up the regular expression validation details for - this allows them to double click on the column to do that
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub grdColumns_DoubleClick(sender As Object, e As EventArgs) Handles grdColumns.DoubleClick

        ShowColumnOptionsDetailsForm()

    End Sub

    ''' <summary>
    ''' Set up a dropdown list with the available data sources for the current datataset
    ''' </summary>
    ''' <param name="DataSource"></param>
    ''' <remarks></remarks>
    Private Sub SetupDataSourceDropDownList(ByVal DataSource As FENSALIXDataSourceDataSetEditable)

        ' The data source can only be changed when the caller passed no data set. This flag is set
        ' before the combo value is assigned below, so any ValueChanged raised by that assignment
        ' sees it.
        m_blnAllowChangeDataSource = (DataSource Is Nothing)
        cboDataSourceID.Enabled = m_blnAllowChangeDataSource

        Dim DST As FENSALIX_DataSourceDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataSourceDataTable)(Me)
        Dim DV As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(DST)
        Dim LU As FENSALIXLookup

        With DST
            DV.Columns.EnsureColumnsAreSelected(False, False, .DataSourceIDColumn)
            DV.Columns.EnsureColumnsAreSelected(True, False, .CaptionColumn)
        End With

        ' Only fixed, non-temporary data sources are offered.
        DV.Filters.SetColumnFilter(DST.IsFixedColumn, True)
        DV.Filters.SetColumnFilter(DST.IsTempTableColumn, False)

        DV.SortOrders.SetColumnSortOrder(SortDirection.Ascending, DST.CaptionColumn)
        LU = New FENSALIXLookup(DST, DV)

        ' The lookup is set directly from the table and view built above.
        cboDataSourceID.Lookup = LU 'Not using LookupID

        'Select current data source
        If DataSource IsNot Nothing Then
            cboDataSourceID.SelectedValue = DataSource.DataSource(0).DataSourceID.Value
        Else
            cboDataSourceID.SelectedValue = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Check whether the user has changed the data source through the combo box
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cboDataSourceID_ValueChanged(sender As Object, e As EventArgs) Handles cboDataSourceID.ValueChanged

        ' A locked data source never rebuilds the grid here; Initialise has already built it.
        If m_blnAllowChangeDataSource = True Then
            InitialiseCore(Nothing)
        End If

    End Sub

End Class
