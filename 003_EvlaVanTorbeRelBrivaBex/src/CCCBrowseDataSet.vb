' Shows the tables of a dataset one at a time in a grid, picked from a combo box, and can let the
' user edit rows and re-check imported temp-table data. Initialise must run first: it stores the
' dataset and the edit and delete rights, and fills the combo. OnLoad then selects a table, which
' makes RefreshGrid build a column view and bind it. Edits may be saved through the table adapter
' and set DataChanged, which updates the caption and the re-validate button. Two small
' event-argument classes follow the form.
Imports System.Collections.Generic
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCBrowseDataSet
    Inherits CCCbaseForm

    ''' <summary>
    ''' Used only by re-validation; while it is Nothing the re-validate click does nothing.
    ''' </summary>
    Public Property ImportController As CCCbaseImportController

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        CccWinDataGrid1.AddCustomButtons(btnReValidateData)
        ' Runs before any table is bound; the Nothing check in SetupReValidateButton covers that
        ' case.
        SetupReValidateButton()

    End Sub

    Private m_dataset As CCCDataSet
    Private m_blnAllowEdit As Boolean = False
    Private m_blnDataChanged As Boolean = False
    ''' <summary>
    ''' The setter also retitles the form and refreshes the re-validate button, so set this property
    ''' rather than the field when those should follow.
    ''' </summary>
    Public Property DataChanged() As Boolean
        Get
            Return m_blnDataChanged
        End Get
        Set(ByVal value As Boolean)
            m_blnDataChanged = value
            If value = True Then
                Me.Text = "Browse Data [Modified]"
            Else
                Me.Text = "Browse Data"
            End If
            SetupReValidateButton()
        End Set
    End Property

    Public Overloads Sub Initialise(ByVal dataset As CCCDataSet, ByVal AllowDelete As Boolean)
        ' Editing is off unless the three-argument overload is used.
        Initialise(dataset, AllowDelete, False)
    End Sub

    Public Overloads Sub Initialise(ByVal dataset As CCCDataSet, ByVal AllowDelete As Boolean, ByVal AllowEdit As Boolean)
        m_dataset = dataset
        m_blnAllowEdit = AllowEdit
        ' Sets the field directly, so the caption and button are not updated here.
        m_blnDataChanged = False
        CccWinDataGrid1.DeleteCommand.IsVisible = AllowDelete
        CccWinDataGrid1.BulkUpdatesCommand.IsVisible = AllowEdit
        CccWinDataGrid1.AllowEdit = AllowEdit

        'Set up a list of tables to browse within the dataset:

        For Each tbl As CCCDataTable In dataset.Tables
            ' The second argument is the table name, which RefreshGrid later reads back through
            ' SelectedValue to find the table.
            cboSelectTable.Items.Add(tbl.DataSourceDefinitionRow.Caption, tbl.TableName)
        Next

    End Sub

    Private m_tblDefaultDataTable As CCCDataTable
    Public Property DefaultDataTable() As CCCDataTable
        Get
            Return m_tblDefaultDataTable
        End Get
        Set(ByVal value As CCCDataTable)
            ' Reads m_dataset, so it works only after Initialise.
            CCCCheck.CheckCondition(m_dataset.Tables.Contains(value.TableName), "Dataset must contain the table")
            m_tblDefaultDataTable = value
        End Set
    End Property


    ''' <summary>
    ''' Keyed by table name; adding a second view for the same table replaces the first.
    ''' </summary>
    Private m_CustomDataViews As New Dictionary(Of String, CCCDataViewDataSet)
    Public Sub AddCustomDataViewForTable(ByVal Table As CCCDataTable, ByVal DataView As CCCDataViewDataSet)
        CCCCheck.CheckCondition(m_dataset.Tables.Contains(Table.TableName), "Dataset must contain the table")
        m_CustomDataViews(Table.TableName) = DataView
    End Sub

    Private Sub cboSelectTable_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSelectTable.SelectedValueChanged
        ' Skips selection changes made before the form exists, such as while Initialise fills the
        ' combo, so the grid is built once the form is up, for example from the selection made in
        ' OnLoad.
        If Me.Created Then
            RefreshGrid()
        End If
    End Sub

    Private Sub RefreshGrid()

        'Work out the name of the table from the selected value:
        Dim tbl As CCCDataTable = m_dataset.Tables(cboSelectTable.SelectedValue.ToString)

        ' An unset IsTempTable counts as False.
        Dim blnIsTempTable As Boolean = tbl.DataSourceDefinition.DataSourceRow.IsTempTable.GetValueOrDefault()

        'Create an appropriate view based on the table provided:
        Dim dvw As CCCDataViewDataSet
        If m_CustomDataViews.ContainsKey(tbl.TableName) Then
            dvw = m_CustomDataViews(tbl.TableName)
        Else
            dvw = CCCDataViewDataSet.CreateDataViewDefault(tbl)
        End If

        dvw.GetMainDataViewRow.ShouldTurnOffSystemFormatting = True

        If Me.m_blnAllowEdit Then
            ' Places the system columns after the last existing column. If the highest order is 5,
            ' LineText gets 6, LineErrors 7 and LineWarnings 8; with no order found they get 1, 2
            ' and 3. LineNumber is put at 0, ahead of all.
            Dim ColumnOrderToMakeErrorColumnAt As Nullable(Of Int16) = dvw.Columns.FindMaxColumnOrder
            Dim SpecificErrorColumnOrder As Int16
            Dim WarningColumnOrder As Int16
            Dim LineColumnOrder As Int16
            If ColumnOrderToMakeErrorColumnAt.HasValue Then
                LineColumnOrder = ColumnOrderToMakeErrorColumnAt + 1
                SpecificErrorColumnOrder = ColumnOrderToMakeErrorColumnAt + 2
                WarningColumnOrder = ColumnOrderToMakeErrorColumnAt + 3
            Else
                LineColumnOrder = 1
                SpecificErrorColumnOrder = 2
                WarningColumnOrder = 3
            End If

            For Each col As CCC_DataView_ColumnRow In dvw.Columns
                ' Every column except the error flag becomes editable. For temp tables, the system
                ' columns below are then switched back to read-only.
                If col.DataViewColumnName <> "@HasError@" Then
                    col.IsEditable = True
                End If
                If blnIsTempTable Then
                    If String.Equals(col.DataViewColumnName, "LineErrors", StringComparison.OrdinalIgnoreCase) Then
                        col.IsEditable = False
                        col.DataViewColumnOrder = SpecificErrorColumnOrder
                    ElseIf String.Equals(col.DataViewColumnName, "LineWarnings", StringComparison.OrdinalIgnoreCase) Then
                        col.IsEditable = False
                        col.DataViewColumnOrder = WarningColumnOrder
                    ElseIf String.Equals(col.DataViewColumnName, "LineText", StringComparison.OrdinalIgnoreCase) Then
                        col.IsEditable = False
                        col.DataViewColumnOrder = LineColumnOrder
                    ElseIf String.Equals(col.DataViewColumnName, "UniqueFileID", StringComparison.OrdinalIgnoreCase) Then
                        col.IsEditable = False
                        col.IsVisible = False
                    ElseIf String.Equals(col.DataViewColumnName, "LineNumber", StringComparison.OrdinalIgnoreCase) Then
                        col.IsEditable = False
                        col.DataViewColumnOrder = CShort(0)
                    End If
                    ' Runs on every pass of the loop, so column order is recalculated and the sort
                    ' reset to ascending LineNumber after each column.
                    dvw.Columns.RecalculateColumnOrder(False)

                    dvw.SortOrders.Clear()
                    dvw.SortOrders.SetColumnSortOrder(SortDirection.Ascending, "LineNumber")


                End If
            Next
        End If

        ' A custom view from m_CustomDataViews is the stored object itself, so the settings above
        ' stay on it for later refreshes.
        CccWinDataGrid1.SetDataSource(tbl, dvw)
        SetupReValidateButton()
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        If m_tblDefaultDataTable IsNot Nothing Then
            ' Uses the default table if one was set, otherwise the first table in the combo.
            cboSelectTable.SelectedValue = m_tblDefaultDataTable.TableName
        Else
            cboSelectTable.SelectedIndex = 0
        End If
    End Sub

    Private Sub CccWinDataGrid1_ValueUpdated(ByVal sender As Object, ByVal e As CCCDataRowDataColumnChangeEventArgs) Handles CccWinDataGrid1.ValueUpdated
        If m_blnAllowEdit Then
            Dim tbl As CCCDataTable = e.Column.Table
            ' Saves and re-applies row errors only for reloadable tables, but the change is still
            ' flagged either way.
            If tbl.AllowReloadData Then
                tbl.TableAdapter.Save(tbl)
                SetRowErrors()
            End If

            DataChanged = True
        End If

    End Sub

    Private Sub CccWinDataGrid1_DataChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CccWinDataGrid1.DataChanged
        If m_blnAllowEdit Then
            DataChanged = True
        End If
    End Sub

    ''' <summary>
    ''' Copies each row's LineErrors text into RowError so the grid shows it. Rows whose LineErrors
    ''' is blank are left as they are, so any earlier RowError stays.
    ''' </summary>
    Private Sub SetRowErrors()
        Dim tbl As CCCDataTable = CccWinDataGrid1.DataTable
        If tbl.IsTempTable Then
            If tbl.Columns.Contains("LineErrors") Then
                Dim colErrors As DataColumn = tbl.Columns("LineErrors")

                'System sets the RowError of the row so that it displays correctly:
                For Each rw As CCCDataRow In tbl.Rows
                    If Not CCCBlankLibrary.IsBlank(rw.Item(colErrors)) Then
                        rw.RowError = rw.Item(colErrors)
                    End If
                Next
            End If
        End If
    End Sub

    Private Sub CccWinDataGrid1_GridLoaded(ByVal sender As Object, ByVal e As System.EventArgs) Handles CccWinDataGrid1.GridLoaded
        SetRowErrors()
    End Sub

    Private Sub SetupReValidateButton()
        Dim tbl As CCCDataTable = CccWinDataGrid1.DataTable
        ' Shown only for editable, reloadable temp tables, and usable only after something has
        ' changed.
        btnReValidateData.Visible = (tbl IsNot Nothing AndAlso tbl.IsTempTable AndAlso tbl.AllowReloadData AndAlso m_blnAllowEdit)
        btnReValidateData.Enabled = Me.DataChanged
    End Sub

    Private Sub btnReValidateData_Click(sender As Object, e As EventArgs) Handles btnReValidateData.Click
        ReValidateDataInTempTable()
    End Sub

    Private Sub ReValidateDataInTempTable()
        Dim tbl As CCCDataTable = CccWinDataGrid1.DataTable
        ' Checks the same conditions as the button's visibility and also needs an
        ' ImportController. Finally restores the cursor even if re-validation throws, and
        ' RefreshGrid then rebuilds the view for the selected table.
        If tbl IsNot Nothing AndAlso tbl.IsTempTable AndAlso tbl.AllowReloadData AndAlso m_blnAllowEdit AndAlso ImportController IsNot Nothing Then
            Try
                Me.Cursor = Cursors.WaitCursor
                ImportController.ReValidateTempTableData(tbl)
                RefreshGrid()
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If

    End Sub

End Class

''' <summary>
''' Carries the row, column and mouse buttons of a column click. Handled is the only writable field,
''' so a handler can set it for the code that raised the event to read.
''' </summary>
Public Class CCCColumnClickedEventArgs
    Inherits EventArgs
    Delegate Sub CCCColumnClickedEventHandler(ByVal sender As Object, ByVal e As CCCColumnClickedEventArgs)

    Public ReadOnly Row As CCCDataRow
    Public ReadOnly Column As CCCDataColumn
    Public ReadOnly MouseButtons As MouseButtons
    Public Handled As Boolean = False

    Public Sub New(ByVal Row As CCCDataRow, ByVal col As CCCDataColumn, ByVal MouseButtons As MouseButtons)
        MyBase.New()
        Me.Row = Row
        Me.Column = col
        Me.MouseButtons = MouseButtons
    End Sub
End Class

Public Class CCCCreateDataSetEventArgs
    Inherits EventArgs
    Private m_dst As CCCDataSet
    ''' <summary>
    ''' The data set starts as Nothing until a handler sets it through the DataSet property.
    ''' </summary>
    Delegate Sub CCCCreateDataSetEventHandler(ByVal sender As Object, ByVal e As CCCCreateDataSetEventArgs)

    Public Sub New()
        MyBase.new()
    End Sub

    Public Property DataSet() As CCCDataSet
        Get
            Return Me.m_dst
        End Get
        Set(ByVal Value As CCCDataSet)
            Me.m_dst = Value
        End Set
    End Property
End Class
