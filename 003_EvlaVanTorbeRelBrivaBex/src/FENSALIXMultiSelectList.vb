' A popup form with a Janus GridEX that lists a lookup's rows, lets several be selected, and hands
' the choice back to its FENSALIXMultiSelectField. The two-argument constructor loads the lookup
' data if needed and builds the grid from the lookup. SelectedValue converts in both directions
' between the grid selection and an escaped concatenated string. OK, Enter and a row double-click
' commit the choice; Cancel and Escape abandon it; losing activation simply closes the popup.
Imports EvlaVan.TorbeRel.VallaDor
Imports Janus.Windows.GridEX

Public Class FENSALIXMultiSelectList
    Inherits Form

    ''' <summary>
    ''' This constructor leaves m_lookup and m_field unset, yet SelectedValue and committing both
    ''' read them.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.   
        InitializeComponent()
    End Sub

    Public Sub New(ByVal lookup As FENSALIXLookup, ByRef field As FENSALIXMultiSelectField)
        MyBase.New()
        'This call is required by the Windows Form Designer.   
        InitializeComponent()
        m_lookup = lookup
        m_field = field
        Me.BindingContext = New BindingContext
        If lookup IsNot Nothing Then
            If lookup.DataTable IsNot Nothing Then
                ' Data is loaded only once per table, so later popups on the same lookup reuse the
                ' rows already loaded.
                If Not lookup.DataTable.HasLoadedData Then
                    lookup.DataTable.TableAdapter.Load(lookup.DataTable, lookup.DataView)
                End If
            End If
        End If
        FENSALIXJanusGridExLibrary.InitialiseGridFromLookup(Grid, lookup)
        BrivaBexStandardAppearanceLibrary.SetStandardGridProperties(Grid)
        Grid.AlternatingColors = False 'balances the return of the standard selection setting format from SetStandardGridProperties
        ' Giving the focused cell the selection colour keeps it from looking different from the
        ' selected rows.
        Grid.FocusCellFormatStyle.BackColor = Grid.SelectedFormatStyle.BackColor
    End Sub
    Private m_field As FENSALIXMultiSelectField
    Private m_lookup As FENSALIXLookup
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ReturnValueAndClose()
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        CancelAndClose()
    End Sub
    Private Sub FENSALIXMultiSelectList_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        ' Closing here does not write back to the field, so clicking elsewhere discards the
        ' choice.
        Close()
    End Sub

    Public Property SelectedValue() As String
        Get
            Dim arrValues As New List(Of String)
            ' Values come out in the order the rows were clicked, each taken from the lookup's
            ' value column and converted to a string.
            For Each objSelectedRow As DataRow In FENSALIXJanusGridExLibrary.GetDataRowsFromSelectedItemsInOrderClicked(Grid.SelectedItems)
                arrValues.Add(FENSALIXDataTypeConverter.Convert(Of String)(objSelectedRow(m_lookup.LookupValueMember)))
            Next
            Return FENSALIXStringEscapingLibrary.ConcatenateString(arrValues.ToArray)
        End Get
		Set(ByVal value As String)
            Grid.SelectedItems.Clear()
            If Len(value) > 0 Then
                Dim objColumn As GridEXColumn = Grid.RootTable.Columns(m_lookup.LookupValueMember)
                ' Each part is converted to the value column's type so that Find compares like
                ' with like. Parts that match no row are skipped.
                Dim arrValues As String() = FENSALIXStringEscapingLibrary.SplitString(value)
                Dim intsToSelect As New ArrayList
                If Grid.RowCount > 0 Then
                    For Each strValue As String In arrValues
                        Dim objValue As Object = FENSALIXDataTypeConverter.Convert(strValue, objColumn.Type)
                        If Grid.Find(objColumn, ConditionOperator.Equal, objValue, -1, 1) Then
                            ' After a successful Find, Grid.Row is the position of the matching
                            ' row; all positions are collected before any is selected.
                            intsToSelect.Add(Grid.Row)
                        End If
                    Next
                End If
                For Each intRowIndex As Integer In intsToSelect
                    Grid.SelectedItems.Add(intRowIndex)
                Next
            End If
        End Set
    End Property
    ''' <summary>
    ''' This handles MouseClick rather than Click, so only a mouse click triggers it.
    ''' </summary>
    Private Sub btnAll_Click(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnAll.MouseClick
        SelectAllItems()
    End Sub
    Public Sub SelectAllItems()
        For intRowIndex As Integer = 0 To Grid.RowCount - 1
            Grid.SelectedItems.Add(intRowIndex)
        Next
    End Sub
    Private Sub btnNone_Click(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnNone.MouseClick
        SelectNoItems()
    End Sub
    Public Sub SelectNoItems()
        Grid.SelectedItems.Clear()
    End Sub
    Public Sub UpdateWidth(ByVal AvailableWidth As Integer)
        ' Visible column widths are summed. When the available width is larger, every visible
        ' column is scaled by available/total: columns of 100 and 50 with 300 available become 200
        ' and 100, and the form becomes 322 wide.
        Dim intWidth As Integer = 0
        For Each objColumn As GridEXColumn In Grid.CurrentTable.Columns
            If objColumn.Visible = True Then intWidth += objColumn.Width
        Next
        If AvailableWidth > intWidth Then
            Me.Width = AvailableWidth + 22 'Standard scrollbar size
            'stretch columns proportionally to fill available form width
            Dim dblAdjustmentFactor As Double = CDbl(AvailableWidth) / CDbl(intWidth)
            For Each objColumn As GridEXColumn In Grid.CurrentTable.Columns
                If objColumn.Visible = True Then objColumn.Width = CInt(objColumn.Width * dblAdjustmentFactor)
            Next
        Else
            Me.Width = intWidth + 22 'Standard scrollbar size
        End If
    End Sub
	Private Sub CancelAndClose()
		DialogResult = System.Windows.Forms.DialogResult.Cancel
		Close()
	End Sub
	Private Sub ReturnValueAndClose()
		' Assigning to the field recomputes its text and raises its SelectedValueChanged before
		' the popup closes.
		m_field.SelectedValue = Me.SelectedValue
		DialogResult = System.Windows.Forms.DialogResult.OK
		Close()
	End Sub
	Private Sub Grid_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles Grid.RowDoubleClick
		ReturnValueAndClose()
	End Sub
	Private Sub Grid_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Grid.KeyDown
		If e.KeyCode = Keys.Enter Then
			ReturnValueAndClose()
		ElseIf e.KeyCode = Keys.Escape Then
			CancelAndClose()
		ElseIf e.Control AndAlso e.KeyCode = Keys.A Then
            ' Ctrl+A adds every row to the current selection.
            SelectAllItems()
        End If
	End Sub
End Class
