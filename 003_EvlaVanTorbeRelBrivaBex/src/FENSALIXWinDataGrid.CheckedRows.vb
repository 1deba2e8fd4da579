Imports EvlaVan.TorbeRel.VallaDor

Imports Janus.Windows.GridEX

Partial Public Class FENSALIXWinDataGrid
    Inherits CCCbaseSystemUserControl
    Implements ICCCDataGrid, ICCCCommandOwner, ICCCBindableControl, ICCCGridColumnCustomEditorProvider, _
               IBrivaBexStandardAppearanceLibraryCustomAppearance

#Region " Controls "

    Public WithEvents DataViewPickerControl As FENSALIXDataViewPickerControl

#End Region

#Region " Private Properties "


#End Region

#Region "Properties"



    Private Sub UpdateViewFilterIsADONET()
        If Not m_view Is Nothing Then
            ' Without a table there is nothing for ADO.NET to filter.
            If DataTable Is Nothing Then
                m_view.FilterIsADONET = False
            Else
                '************************************************************************
                'The FilterIsADONET property should be the reverse of AllowReloadData.
                'True if ADO.Net is used for filtering the table based on DataViewFilter,
                'False if our own in-memory DataViewFilter and DataViewExtendedFilter 
                'converter is used.
                '************************************************************************
                m_view.FilterIsADONET = Not AllowReloadData
            End If
        End If
    End Sub

    <System.ComponentModel.DefaultValue(False)>
    Public Property IncludeCheckBoxes As Boolean
        Get
            Return m_blnIncludeCheckBoxes
        End Get
        Set
            ' Reapplies grid setup on every set, even when the value is unchanged.
            m_blnIncludeCheckBoxes = Value
            SetupGridProperties()
        End Set
    End Property

    ''' <summary>
    ''' Retrieves the checked row value for a given
    ''' column from the grid if the multi-select checkbox
    ''' column is visible.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>Does not reference the selected row</remarks>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property CheckedRows As FENSALIXDataRow()
        Get

            If HasSelectedCheckbox Then

                ' The CopyTo below requires every returned row to be a FENSALIXDataRow, or it
                ' throws InvalidCastException.
                Dim theCheckedDataRows() As DataRow = FENSALIXJanusGridExLibrary.GetDataRowsFromRowCollection(m_DataGrid.GetCheckedRows)

                ' Sized Length - 1 because VB gives the upper bound; no checked rows yields a
                ' zero-length array.
                Dim rowArray(theCheckedDataRows.Length - 1) As FENSALIXDataRow

                theCheckedDataRows.CopyTo(rowArray, 0)

                Return rowArray

            Else

                ' Without the checkbox column the result is empty, never Nothing.
                Return New FENSALIXDataRow() {}

            End If

        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property CheckedRowPKs As List(Of Object())
        Get

            ' One key array per checked row, in the same order as CheckedRows; empty when nothing
            ' is checked.
            Dim objPKs As New List(Of Object())

            For Each row In Me.CheckedRows

                objPKs.Add(FENSALIXDataSetLibrary.GetPrimaryKeyValues(row))

            Next

            Return objPKs

        End Get
    End Property

#End Region

#Region "CheckAllRows/UncheckAllRows/CheckRow/UncheckRow"

#Region "Check All Row/Uncheck All Row"

    Public Sub CheckAllRows()
        Me.CheckOrUncheckAllRows(True)
    End Sub

    Public Sub UncheckAllRows()
        Me.CheckOrUncheckAllRows(False)
    End Sub

    ''' <summary>
    ''' Toggles every row to the opposite of the current row's state; with no current row all rows
    ''' are checked.
    ''' </summary>
    Public Sub CheckOrUncheckAllRows()
        If Not m_DataGrid Is Nothing Then
            Dim blnCheck As Boolean = False

            Dim r As GridEXRow = m_DataGrid.GetRow

            If Not r Is Nothing Then
                blnCheck = r.IsChecked
            End If

            Me.CheckOrUncheckAllRows(Not blnCheck)
        End If
    End Sub

    Public Sub CheckOrUncheckAllRows(Checked As Boolean)
        If Not m_DataGrid Is Nothing Then
            If Checked Then
                m_DataGrid.CheckAllRecords()
            Else
                m_DataGrid.UnCheckAllRecords()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Toggles the selected rows to the opposite of the current row's state.
    ''' </summary>
    Public Sub CheckOrUncheckSelectedRows()
        If Not m_DataGrid Is Nothing AndAlso m_DataGrid.SelectedItems.Count > 0 Then
            Dim r As GridEXRow = m_DataGrid.GetRow

            Dim blnCheck As Nullable(Of Boolean)

            If Not r Is Nothing Then
                blnCheck = r.IsChecked
            End If

            Me.CheckOrUncheckSelectedRows(Not blnCheck.GetValueOrDefault)
        End If
    End Sub

    Public Sub CheckOrUncheckSelectedRows(Check As Boolean)
        If Not m_DataGrid Is Nothing AndAlso m_DataGrid.SelectedItems.Count > 0 Then
            For currRow As Integer = 0 To m_DataGrid.SelectedItems.Count - 1
                Dim r As GridEXRow = m_DataGrid.SelectedItems(currRow).GetRow

                r.IsChecked = Check
            Next
        End If
    End Sub

#End Region

#Region "Check Row/Uncheck Row"

    ''' <summary>
    ''' Only the Checked state counts. A row not found in the grid, or any exception, gives False.
    ''' </summary>
    Public Function IsRowChecked(row As FENSALIXDataRow) As Boolean
        If Not row Is Nothing AndAlso HasSelectedCheckbox Then
            Try

                Dim theGridRow As GridEXRow = m_DataGrid.GetRow(row)

                If Not theGridRow Is Nothing Then
                    Return (theGridRow.CheckState = RowCheckState.Checked)

                End If

                Return False

            Catch ex As Exception
                Return False
            End Try
        Else
            Return False
        End If
    End Function

    Private Sub CheckOrUncheckRow(row As FENSALIXDataRow, Check As Boolean)
        If Not row Is Nothing AndAlso HasSelectedCheckbox Then
            Try
                '***************************************************************
                'Ensure that this row is really from our data table.
                'The table could be from another form and the grids are
                'sharing a data table. The connection will change to the
                'other form when loading the rows.
                '***************************************************************
                If row.Table Is DataTable Then
                    '**** Do nothing
                Else
                    ' Maps a row from a shared table onto the matching row of this grid's table so
                    ' GetRow can find it.
                    row = DataTable.FindMatchingRow(row)
                End If

                Dim theGridRow As GridEXRow = m_DataGrid.GetRow(row)

                If Not theGridRow Is Nothing Then

                    If Check Then
                        theGridRow.CheckState = RowCheckState.Checked
                    Else
                        theGridRow.CheckState = RowCheckState.Unchecked
                    End If

                    ' Repaints so the new check state shows at once.
                    m_DataGrid.Refresh()
                End If

            Catch ex As Exception
                '**** Do nothing
            End Try
        End If

    End Sub

    Public Sub CheckRow(row As FENSALIXDataRow)
        CheckOrUncheckRow(row, True)
    End Sub

    Public Sub UncheckRow(row As FENSALIXDataRow)
        CheckOrUncheckRow(row, False)
    End Sub

    Public Sub CheckRow(rowPK As Object())
        CheckOrUncheckRow(rowPK, True)
    End Sub

    Public Sub UncheckRow(rowPK As Object())
        CheckOrUncheckRow(rowPK, False)
    End Sub

    ''' <summary>
    ''' An empty key array, or a key with no matching row, is ignored.
    ''' </summary>
    Public Sub CheckOrUncheckRow(rowPK As Object(), Check As Boolean)
        If rowPK IsNot Nothing AndAlso rowPK.Length > 0 AndAlso HasSelectedCheckbox Then

            Dim theDataRow As FENSALIXDataRow = DataTable.FindMatchingRow(rowPK)

            If theDataRow IsNot Nothing Then
                CheckOrUncheckRow(theDataRow, Check)
            End If
        End If
    End Sub

    Public Sub CheckRows(rows As IEnumerable(Of FENSALIXDataRow))
        ' Checked here as well as per row so a grid without checkboxes skips the loop entirely.
        If rows IsNot Nothing AndAlso HasSelectedCheckbox Then
            For Each row In rows
                CheckRow(row)
            Next
        End If
    End Sub

    Public Sub CheckRows(rows As IEnumerable(Of Object()))
        If rows IsNot Nothing AndAlso HasSelectedCheckbox Then
            For Each row In rows
                CheckRow(row)
            Next
        End If
    End Sub

    Public Sub UncheckRows(rows As IEnumerable(Of FENSALIXDataRow))
        If rows IsNot Nothing AndAlso HasSelectedCheckbox Then
            For Each row In rows
                UncheckRow(row)
            Next
        End If
    End Sub

    Public Sub UncheckRows(rows As IEnumerable(Of Object()))
        If rows IsNot Nothing AndAlso HasSelectedCheckbox Then
            For Each row In rows
                UncheckRow(row)
            Next
        End If
    End Sub

#End Region

#End Region

#Region " Manage selected Rows "

    ''' <summary>
    ''' Overrides the grid's own toggle only when the selection before the click held several rows.
    ''' The second entry dequeued is the one used: with three queued that is the middle one, with
    ''' two it is the newest. The queue is always cleared afterwards, so the next multi-row toggle
    ''' needs fresh selections.
    ''' </summary>
    Private Sub m_DataGrid_RowCheckStateChanging(sender As Object, e As RowCheckStateChangingEventArgs) Handles m_DataGrid.RowCheckStateChanging
        '**********************************************************************
        '* When you check multiple rows (SelectedItems.Count is more than one), 
        '* all the rows in the SelectedItems are checked but only the last row 
        '* is actually checked/unchecked. The Janus grid handles checking and
        '* unchecking but only checks the last checked row and it sets the 
        '* start/end selected rows to the last checked row.
        '* All I changed in the code is that if the SelectedItems.Count
        '* is more than one and the row that's selected (the last row checked)
        '* is included in the SelectedItems, the user is toggling checked-state
        '* multiple rows and so I'll handle the checking/unchecking here.
        '* I removed the code to change the check state of the selected rows because
        '* Janus did handle (for checked rows) when SHIFT key (range of rows) and 
        '* not the CTRL key (individual rows) was pressed.
        '*
        '**********************************************************************

        If e.Row IsNot Nothing AndAlso m_SelectedItems.Count > 1 Then

            Dim previousItems As List(Of GridEXRow) = Nothing

            previousItems = m_SelectedItems.Dequeue

            previousItems = m_SelectedItems.Dequeue

            If previousItems IsNot Nothing AndAlso previousItems.Count > 1 Then

                ' Cancelling stops the grid from flipping only the clicked row, so the whole
                ' earlier group can be set to one state below.
                e.Cancel = True

                Dim r As GridEXRow = m_DataGrid.GetRow

                Dim blnCheck As Nullable(Of Boolean)

                If r IsNot Nothing Then
                    blnCheck = r.IsChecked
                End If

                ' Each row gets the opposite of the current row's state. With no current row the
                ' default False makes every row checked.
                For Each thePreviousItem In previousItems

                    '****** Change check state to opposite of row
                    thePreviousItem.IsChecked = Not blnCheck.GetValueOrDefault

                Next
            End If

            m_SelectedItems.Clear()
        End If

    End Sub

    ''' <summary>
    ''' Each selection change queues the selected rows, or Nothing when a single row is selected.
    ''' Trimming before enqueueing keeps at most three entries for RowCheckStateChanging to read.
    ''' </summary>
    Private Sub m_DataGrid_SelectionChanged(sender As Object, e As EventArgs) Handles m_DataGrid.SelectionChanged
        If m_SelectedItems.Count > 2 Then
            ' If there are more than two selections in the queue, remove the first one.
            m_SelectedItems.Dequeue()
        End If

        If Not m_DataGrid Is Nothing AndAlso m_DataGrid.SelectedItems.Count > 0 Then
            Dim theList As List(Of GridEXRow) = Nothing

            If m_DataGrid.SelectedItems.Count > 1 Then
                theList = New List(Of GridEXRow)
                For currRow As Integer = 0 To m_DataGrid.SelectedItems.Count - 1
                    Dim theCurrentRow As GridEXRow = m_DataGrid.SelectedItems(currRow).GetRow

                    theList.Add(theCurrentRow)
                Next
            End If

            '*** Add this row to the queue. 
            m_SelectedItems.Enqueue(theList)
        End If
    End Sub

#End Region

#Region " Name.Creating Details Screen events "


    Public Event CreateDetailsForm As BrivaBexDetailsFormEventArgs.BrivaBexDetailsFormEventHandler

    Protected Overridable Sub OnCreateDetailsForm(sender As Object, e As BrivaBexDetailsFormEventArgs)

        ' Me is always passed as sender; the sender argument is ignored.
        RaiseEvent CreateDetailsForm(Me, e)

    End Sub

#End Region

#Region "CreateGridColumnCustomEditor event/handlers"

    Public Event CreateGridColumnCustomEditor As FENSALIXCreateGridColumnCustomEditorEventArgs.FENSALIXCreateGridColumnCustomEditorEventHandler

    Protected Overridable Sub OnCreateGridColumnCustomEditor(sender As Object, e As FENSALIXCreateGridColumnCustomEditorEventArgs)
        ' Me is always passed as sender; the sender argument is ignored.
        RaiseEvent CreateGridColumnCustomEditor(Me, e)
    End Sub

#End Region

#Region "SelectedRowChanged event/handlers"

    Public Event SelectedRowChanged As EventHandler

    Protected Overridable Sub OnSelectedRowChanged()
        RaiseEvent SelectedRowChanged(Me, (New System.EventArgs))
    End Sub


#End Region

#Region "Data view support"

    Public Event DataViewChanged As FENSALIXDataViewChangedEventArgs.FENSALIXDataViewChangedEventHandler

    Protected Overridable Sub OnDataViewChanged(e As FENSALIXDataViewChangedEventArgs)
        RaiseEvent DataViewChanged(Me, e)
    End Sub

#End Region

#Region "Column click events"

    Public Event ClickColumn As FENSALIXColumnClickedEventArgs.CCCColumnClickedEventHandler

    Protected Overridable Sub OnClickColumn(e As FENSALIXColumnClickedEventArgs)
        RaiseEvent ClickColumn(Me, e)
    End Sub

    Public Event DoubleClickColumn As FENSALIXColumnClickedEventArgs.CCCColumnClickedEventHandler

    Protected Overridable Sub OnDoubleClickColumn(e As FENSALIXColumnClickedEventArgs)
        RaiseEvent DoubleClickColumn(Me, e)
    End Sub

#End Region

End Class
