' Implements the drop-down search list for a multi-column combo field: it shows the lookup's table
' and view in a grid, sizes itself to its columns, and sends the chosen row back to the field.
' Initialise must run first, because every other member reads the stored lookup and field. When a
' value is set but is not among the loaded rows, the list fetches that row from the lookup and
' adds it to the table. A hidden grouping column then shows that row at the top as the currently
' selected row. Enter, Tab, Escape and cell clicks close the list, and letter keys hand typing
' back to the field.
Imports EvlaVan.TorbeRel.VallaDor
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls

Public Class FENSALIXMultiColumnComboSearchableList

    Public Property m_field As FENSALIXMultiColumnComboSearchable
    Public ReadOnly Property Lookup As FENSALIXLookup
        Get
            Return m_lookup
        End Get
    End Property
    Private m_lookup As FENSALIXLookup
    ''' <summary>
    ''' Shared by SelectValue_AddRowAtTheTop, which creates the computed column and grid group under
    ''' this name, and SelectValue, which clears that group again once a value is found among the
    ''' loaded rows.
    ''' </summary>
    Private m_SelectedRowGroupColumnName As String = "_SelectedRowGroup"

#Region "Initialise"

    ''' <summary>
    ''' MinimumWidth is fixed here from the lookup's view columns, and UpdateWidth relies on it
    ''' later.
    ''' </summary>
    Public Sub Initialise(ByVal lookup As FENSALIXLookup, ByRef field As FENSALIXMultiColumnComboSearchable)
        'Set global variables
        m_lookup = lookup
        m_field = field

        'Set Minimum Width
        MinimumWidth = GetMinimumWidth(lookup)

        'Set the product grid's data source
        grdSearch.SetDataSource(lookup.DataTable, lookup.DataView)
    End Sub

#End Region

#Region "Grid"

    Public ReadOnly Property Grid As FENSALIXWinDataGrid
        Get
            Return grdSearch
        End Get
    End Property

    ''' <summary>
    ''' Refresh list based on control's current settings
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub GridRefresh()
        Dim tbl As FENSALIXDataTable = m_lookup.DataTable
        Dim vw As FENSALIXDataViewDataSet = m_lookup.DataView

        ' The reload branch empties the table and starts counting again. The load limit goes back
        ' to 100 rows and the extra-row counter to zero, so the limit test in GridLoaded starts
        ' from the fresh load.
        If m_field.ShouldReloadData = True Then
            'The user may be doing a big search so it will be quick to rebind the data to improve performance
            ' - especially when just reactivating the same search as above - it will be fast.
            tbl.Clear()
            tbl.RowLoadLimit = 100

            'Reset rowLoadLimitExtraRows counter
            grdSearch.m_intRowLoadLimitExtraRowsAdded = 0

            ' View settings are synchronised only when the grid is still bound to this same table.
            If grdSearch.DataTable Is tbl Then
                grdSearch.SynchroniseViewSettings(False, True, True)
            End If
            grdSearch.ClearGrid()

            grdSearch.SetDataSource(tbl, vw)

            'Resetup and reload the data for the grid
            grdSearch.EnsureGridIsSetup(True)
            grdSearch.WaitForDataToLoad()

        Else
            'Must immediately synchronise grid to the table and view to ensure data in row is loaded and correct without delay.
            grdSearch.SetDataSource(tbl, vw)

            'Resetup and reload the data for the grid
            grdSearch.EnsureGridIsSetup(True)
            ' Both branches rebind, set up and wait, so callers see loaded rows as soon as
            ' GridRefresh returns.
            grdSearch.WaitForDataToLoad()

        End If
    End Sub

    ''' <summary>
    ''' Widens the visible columns to fill the available width, which is never less than
    ''' MinimumWidth. They are never shrunk, and space is added for the scroll bar and each group.
    ''' </summary>
    Public Sub UpdateWidth(AvailableWidth As Integer)
        If AvailableWidth < MinimumWidth Then
            AvailableWidth = MinimumWidth
        End If

        Dim g As GridEX = grdSearch.DataGrid
        g.RowHeaders = InheritableBoolean.True

        Dim columnsWidth As Integer = 0

        For Each col As GridEXColumn In g.CurrentTable.Columns
            If col.Visible Then
                columnsWidth += col.Width
            End If
        Next

        ' Starts at 20 px for the scroll bar and adds 16 px for each root-table group.
        Dim extraSpaceRequiredForScrollBar As Integer = 20
        For Each grp As GridEXGroup In g.RootTable.Groups
            extraSpaceRequiredForScrollBar += 16
        Next

        ' With visible columns of 100 and 150 (total 250), one group and 500 available, the
        ' multiplier is 2.0, so the list is 536 wide and the columns become 200 and 300. With 200
        ' available the multiplier is 0.8, so the list is 286 wide and the columns are left as
        ' they are.
        Dim ColumnMultiplierNeeded As Double = AvailableWidth / columnsWidth
        If ColumnMultiplierNeeded > 1 Then
            Me.Width = AvailableWidth + extraSpaceRequiredForScrollBar
        Else
            Me.Width = columnsWidth + extraSpaceRequiredForScrollBar
        End If

        For Each col As GridEXColumn In g.CurrentTable.Columns
            If col.Visible Then
                If ColumnMultiplierNeeded > 1 Then
                    col.Width = CInt(col.Width * ColumnMultiplierNeeded)
                Else
                    col.Width = col.Width
                End If
            End If
        Next
    End Sub

#End Region

#Region "Select Methods"

    ''' <summary>
    ''' Reads the LookupValueMember column of the grid's selected row, or returns Nothing when no
    ''' row is selected.
    ''' </summary>
    Public Property SelectedValue As Object
        Get
            Dim retValue As Object = Nothing
            Dim row As FENSALIXDataRow = SelectedRow()
            If row IsNot Nothing Then
                retValue = row(m_lookup.LookupValueMember)
            End If
            Return retValue
        End Get
        Set(value As Object)
            SelectValue(value)
        End Set
    End Property

    Private Sub SelectValue(ByVal Value As Object)
        ' The first visible row is remembered so the grid can scroll back to it after selecting.
        Dim scrollTo As Integer = grdSearch.DataGrid.FirstRow
        If grdSearch.FindRow(m_lookup.LookupValueMember, Value, True, False) Then
            FENSALIXJanusGridExLibrary.ClearGridExGroups(Grid.DataGrid, True, True, m_SelectedRowGroupColumnName)
            ' If selecting scrolled the grid down past the remembered row, that row is brought
            ' back into view.
            If scrollTo > grdSearch.DataGrid.FirstRow Then
                grdSearch.DataGrid.EnsureVisible(scrollTo)
            End If
        Else    'Find the record in the database
            ' The value is not among the loaded rows, so it is fetched through the lookup. It is
            ' only added when the lookup allows reloading or its table has not loaded data yet.
            Dim row As FENSALIXDataRow = m_lookup.GetRowForLookup(Value, True)
            If row IsNot Nothing Then
                If Lookup.AllowReloadData OrElse Lookup.DataTable.HasLoadedData = False Then
                    SelectValue_AddRowAtTheTop(row, Value)
                    grdSearch.DataGrid.EnsureVisible(scrollTo)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Appends the fetched row to the lookup table and flags it. The first time, it also adds a
    ''' hidden grid column and group that put the flagged row above all other rows. It then selects
    ''' the row.
    ''' </summary>
    Private Sub SelectValue_AddRowAtTheTop(ByVal row As FENSALIXDataRow, ByVal Value As Object)
        Dim tbl As FENSALIXDataTable = m_lookup.DataTable
        Dim vw As FENSALIXDataViewDataSet = m_lookup.DataView
        Try
            tbl.ImportRow(row)
            ' ImportRow appends, so the imported row is the last one in the table.
            Dim newRow As DataRow = tbl.Rows(tbl.Rows.Count - 1)

            Dim SelectedRowColumnName As String = "_SelectedRowGroupFlag"

            'Add the SelectedRowGroupFlag column to the end 
            Dim SelectedRowGroupFlagCol As DataColumn = tbl.Columns(SelectedRowColumnName)
            If SelectedRowGroupFlagCol Is Nothing Then
                SelectedRowGroupFlagCol = New DataColumn(SelectedRowColumnName, GetType(Boolean))
                tbl.Columns.Add(SelectedRowGroupFlagCol)
            End If

            'Add the SelectedRowGroup column to the end
            Dim SelectedRowGroupCol As DataColumn = tbl.Columns(m_SelectedRowGroupColumnName)
            If SelectedRowGroupCol Is Nothing Then
                ' The computed column turns the flag into one of two captions for grouping.
                Dim expression As String = "IIF([" & SelectedRowColumnName & "] = 1,'Currently Selected Row','All Other Rows')"
                SelectedRowGroupCol = New DataColumn(m_SelectedRowGroupColumnName, GetType(String), expression)
                tbl.Columns.Add(SelectedRowGroupCol)
                SelectedRowGroupCol.Caption = "Selected Row"
            End If

            ' Flags on earlier imported rows are cleared, so only the newest imported row is
            ' grouped as selected.
            For Each otherRow As DataRow In tbl.Rows
                If otherRow IsNot newRow AndAlso otherRow.RowState <> DataRowState.Deleted AndAlso Not IsDBNull(otherRow(SelectedRowGroupFlagCol)) AndAlso CBool(otherRow(SelectedRowGroupFlagCol)) Then
                    otherRow(SelectedRowGroupFlagCol) = False
                End If
            Next
            newRow(SelectedRowGroupFlagCol) = True

            'Add Grid Column to the list
            Dim grd As GridEXTable = Grid.DataGrid.RootTable
            If grd.Columns(m_SelectedRowGroupColumnName) Is Nothing Then
                Dim c As GridEXColumn = grd.Columns.Add()
                c.DataMember = m_SelectedRowGroupColumnName
                c.Key = m_SelectedRowGroupColumnName
                c.Tag = Nothing
                c.Visible = False
                c.HeaderStyle.Appearance = Appearance.FlatBorderless
                c.AllowSort = False
                c.Caption = SelectedRowGroupCol.Caption

                ' The group sorts descending, so "Currently Selected Row" comes before "All Other
                ' Rows".
                Dim NewGrp As FENSALIXJanusGridExGroup = FENSALIXJanusGridExLibrary.AddGridExGroup(Grid.DataGrid, True, False, m_SelectedRowGroupColumnName, Janus.Windows.GridEX.SortOrder.Descending)
                NewGrp.GroupPrefix = ""
                NewGrp.GroupFormatMode = FormatMode.UseStringFormat
            End If

            ' Each imported row is counted once, so GridLoaded's row-limit test allows for it, and
            ' the width is recalculated when the group is first added.
            grdSearch.m_intRowLoadLimitExtraRowsAdded += 1
            If grdSearch.m_intRowLoadLimitExtraRowsAdded = 1 Then
                UpdateWidth(m_field.Width)
            End If

        Catch ex As Exception
        End Try

        ' The row is selected by value after the Try block, so this runs even when a step above
        ' throws.
        grdSearch.FindRow(m_lookup.LookupValueMember, Value, True, False)
    End Sub

#End Region

#Region "Event Handlers"

    Private Sub grdSearch_GridLoaded(sender As Object, e As EventArgs) Handles grdSearch.GridLoaded
        ' Only when the table has grown past the initial limit plus the imported rows is the
        ' field's value selected again in the grid.
        If grdSearch.DataTable.Rows.Count > grdSearch.InitialRowLoadLimit + grdSearch.m_intRowLoadLimitExtraRowsAdded Then
            Dim SelValue As Object = m_field.SelectedValue
            If SelValue IsNot Nothing Then
                SelectValue(SelValue)
            End If
        End If

        Dim strPrev As String = Trim(m_field.PreviousText)
        Dim strCurr As String = Trim(m_field.Text)

        ' The field reloads the list only when its trimmed text differs from the previous text,
        ' ignoring case.
        If String.Equals(strPrev, strCurr, StringComparison.OrdinalIgnoreCase) = False Then
            m_field.EnsureListIsLoadedForText()
        End If
    End Sub

#End Region

#Region "Width"

    Property MinimumWidth As Integer

    ''' <summary>
    ''' Adds the ColumnWidth of each visible view column, or 16 for checkbox-aggregation columns.
    ''' For example, visible columns of 80, a checkbox column and 120 give 216. A column with no
    ''' width adds 0.
    ''' </summary>
    Public Shared Function GetMinimumWidth(lookup As FENSALIXLookup) As Integer
        Dim width As Integer = 0
        For Each colRow As FENSALIX_DataView_ColumnRow In lookup.DataView.Columns
            If colRow.IsVisible Then
                If colRow.ColumnTotalAggregationTypeID.HasValue Then
                    If colRow.ColumnTotalAggregationTypeID.Value = VallaDor.AggregateFunction.CheckBox Then
                        width += 16
                        Continue For
                    End If
                End If
                width += colRow.ColumnWidth.GetValueOrDefault
            End If
        Next
        Return width
    End Function
#End Region

#Region "Actions"

    Public Function SelectedRow() As FENSALIXDataRow
        SelectedRow = grdSearch.SelectedRow
    End Function

    Private Sub CancelEditAndClose()
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Sends the selected row to the field, closes the list with OK, and refocuses the field. For
    ''' Tab, it then moves focus to the next control in tab order. Focus exceptions are ignored.
    ''' </summary>
    Private Sub ReturnValueAndClose(ByVal KeepFocusOnField As Boolean)
        m_field.SetSelectedRow(SelectedRow, True)
        m_field.HideDropDownList()
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Hide()
        If KeepFocusOnField Then
            Try
                m_field.Focus()
            Catch ex As Exception

            End Try
        Else
            Try
                m_field.Focus()

                Dim frm As Form = m_field.FindForm
                If frm IsNot Nothing Then
                    frm.SelectNextControl(m_field, True, True, True, True)
                End If

            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub Grid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdSearch.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            ReturnValueAndClose(True)
        ElseIf e.KeyCode = Keys.Escape Then
            CancelEditAndClose()
        End If
    End Sub

    Private Sub grdSearch_GridKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdSearch.GridKeyDown
        'Handle the Key Press
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            ReturnValueAndClose(True)
        ElseIf e.KeyCode = Keys.Tab Then
            ReturnValueAndClose(False)
        ElseIf e.KeyCode = Keys.Escape Then
            CancelEditAndClose()
        ElseIf e.KeyCode >= Keys.A AndAlso e.KeyCode <= Keys.Z Then
            m_field.Focus()
            m_field.Text = e.KeyCode.ToString
            m_field.SelectionStart = 1
        End If
    End Sub

    Private Sub Grid_MouseClick(sender As Object, e As MouseEventArgs) Handles grdSearch.MouseClick, grdSearch.MouseDoubleClick
        ' A click closes the list only when it lands on a cell and a row is selected.
        If grdSearch.DataGrid.HitTest = GridArea.Cell Then
            If grdSearch.SelectedRow IsNot Nothing Then
                ReturnValueAndClose(True)
            End If
        End If
    End Sub

    Private Sub grdSearch_SelectedRowChanged(sender As Object, e As EventArgs) Handles grdSearch.SelectedRowChanged
        ' When the field is hosted in a grid, each change of selection is passed to it straight
        ' away.
        If m_field.DoesControlLiveInGrid Then
            m_field.SetSelectedRow(SelectedRow, False)
        End If
    End Sub

#End Region


End Class
