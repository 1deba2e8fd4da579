Imports System
Imports System.Data
Imports System.Drawing
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Security.Cryptography.DeriveBytes
Imports Janus.Windows
Imports Janus.Windows.GridEX
Imports EvlaVan.TorbeRel.VallaDor
Imports Janus.Windows.Schedule
Imports EvlaVan.TorbeRel.BrivaBex.Licensing
Imports EvlaVan.TorbeRel.BrivaBex.Forms
Imports Janus.Windows.CalendarCombo
Imports Janus.Windows.EditControls
Imports EvlaVan.TorbeRel.BrivaBex.FilterPanel
Imports EvlaVan.TorbeRel.BrivaBex.AppearanceLibrary

Partial Public Class FENSALIXWinDataGrid
    Inherits CCCbaseSystemUserControl


#Region "ICCCDataGrid Event Wrappers"
    Public Event ValueUpdated As FENSALIXDataRowDataColumnChangeEventArgs.FENSALIXDataRowDataColumnChangeEventHandler
    ''' <summary>
    ''' This event wrapper is for generating the <see cref="ValueUpdatedEvent">ValueUpdated</see> event. 
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overridable Sub OnValueUpdated(ByVal e As FENSALIXDataRowDataColumnChangeEventArgs)
        RaiseEvent ValueUpdated(Me, e)
    End Sub

    Public Event CustomDefaultValues As FENSALIXDataRowEventArgs.FENSALIXDataRowEventHandler
    ''' <summary>
    ''' This event wrapper is for generating the <see cref="CustomDefaultValuesEvent">CustomDefaultValues</see> event. 
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overridable Sub OnCustomDefaultValues(ByVal e As FENSALIXDataRowEventArgs)
        RaiseEvent CustomDefaultValues(Me, e)
    End Sub

    ''' <summary>
    ''' This event is triggered after loading or saving the data.
    ''' Use this when you need to wait to access the DataSource property until it has been set.
    ''' </summary>
    ''' <remarks></remarks>
    Public Event DataChanged As System.EventHandler
    ''' <summary>
    ''' This event wrapper is for generating the <see cref="DataChangedEvent">DataChanged</see> event. 
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Sub OnDataChanged()
        RaiseEvent DataChanged(Me, New System.EventArgs)
    End Sub

    Public Event GridLoaded As System.EventHandler
    ''' <summary>
    ''' This event wrapper is for generating the <see cref="GridLoadedEvent">GridLoaded</see> event. 
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Sub OnGridLoaded()
        RaiseEvent GridLoaded(Me, New System.EventArgs)

        ' Columns are fitted after GridLoaded subscribers run, so column changes made in those
        ' handlers are included.
        If IsOKToResizeColumnsToFitGridInCode Then
            SizeColumnstoFitGridIfNeeded(Nothing)
        End If

    End Sub

    Public Event ApplyingDataView As FENSALIXApplyingDataViewEventArgs.FENSALIXApplyingDataViewEventHandler
    ''' <summary>
    ''' This event wrapper is for generating the <see cref="ApplyingDataViewEvent">ApplyingDataView</see> event. 
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overridable Sub OnApplyingDataView(ByVal e As FENSALIXApplyingDataViewEventArgs)
        RaiseEvent ApplyingDataView(Me, e)
    End Sub

    Public Event UserPickedDataView As FENSALIXDataViewPickerChangedEventArgs.FENSALIXDataViewPickerChangedEventHandler
    ''' <summary>
    ''' This event wrapper is for generating the <see cref="UserPickedDataViewEvent">UserPickedDataView</see> event. 
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overridable Sub OnUserPickedDataView(ByVal e As FENSALIXDataViewPickerChangedEventArgs)
        RaiseEvent UserPickedDataView(Me, e)
    End Sub

    Public Event UserPickedDefaultDataView As FENSALIXDataViewPickerChangedEventArgs.FENSALIXDataViewPickerChangedEventHandler
    ''' <summary>
    ''' This event wrapper is for generating the <see cref="UserPickedDefaultDataViewEvent">UserPickedDefaultDataView</see> event. 
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overridable Sub OnUserPickedDefaultDataView(ByVal e As FENSALIXDataViewPickerChangedEventArgs)
        RaiseEvent UserPickedDefaultDataView(Me, e)
    End Sub

    Public Event DataLoading As CancelEventHandler
    ''' <summary>
    ''' This event wrapper is for generating the <see cref="DataLoadingEvent">DataLoading</see> event. 
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Sub OnDataLoading(ByVal args As CancelEventArgs)
        RaiseEvent DataLoading(Me, args)
    End Sub

    Public Event SetButtons As System.EventHandler
    ''' <summary>
    ''' This event wrapper is for generating the <see cref="SetButtonsEvent">SetButtons</see> event. 
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Sub OnSetButtons()
        RaiseEvent SetButtons(Me, New System.EventArgs)
    End Sub

    Public Event ColumnEditing As FENSALIXDataRowDataColumnChangingEventArgs.FENSALIXDataRowDataColumnChangingEventHandler
    ''' <summary>
    ''' This event wrapper is for generating the <see cref="ColumnEditingEvent">ColumnEditing</see> event. 
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overridable Sub OnColumnEditing(ByVal e As FENSALIXDataRowDataColumnChangingEventArgs)
        RaiseEvent ColumnEditing(Me, e)
    End Sub
#End Region

#Region " Private Members "

    Public Event LoadingRow As Janus.Windows.GridEX.RowLoadEventHandler
    Public Event FormattingRow As Janus.Windows.GridEX.RowLoadEventHandler
#End Region

#Region "GridEX"
    Private Sub DataGrid_CellUpdated(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
        ' Commit the edited cell to the bound row first; otherwise SelectedRow still holds the old
        ' value and HasColumnValueChanged would compare stale data.
        Me.m_DataGrid.UpdateData()

        If SelectedRow IsNot Nothing Then
            Dim col As DataColumn = DataTable.Columns(e.Column.DataMember)
            ' The proposed value is Nothing because these args only carry the row and column; the
            ' new value is already in the row.
            Dim args As DataColumnChangeEventArgs = New DataColumnChangeEventArgs(SelectedRow, col, Nothing)
            Dim isDirty As Boolean = FENSALIXDataSetLibrary.HasColumnValueChanged(args.Row, col)
            Dim dArgs As FENSALIXDataRowDataColumnChangeEventArgs = New FENSALIXDataRowDataColumnChangeEventArgs(args, isDirty)
            Me.OnValueUpdated(dArgs)
        End If
    End Sub

    Private Sub DataGrid_EditModeChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Checkbox cells are committed as soon as edit mode changes, so a toggle reaches the row
        ' without the user leaving the cell.
        If (Me.m_DataGrid.CurrentColumn IsNot Nothing) AndAlso (Me.m_DataGrid.CurrentColumn.EditType = EditType.CheckBox) Then
            Me.m_DataGrid.UpdateData()
        End If
    End Sub

    Private Sub DataGrid_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.OnClick(e)
    End Sub

    Private Sub DataGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.OnDoubleClick(e)
    End Sub

    Private Sub DataGrid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' A disabled grid swallows every key, but GridKeyDown is still raised below with Handled
        ' already set.
        If Not Me.Enabled Then
            e.Handled = True
            e.SuppressKeyPress = True
        ElseIf e.Control AndAlso (e.KeyCode = Keys.Enter) Then
            ' When you press Control+Enter, move focus to the first visible child control with focus.
            ' Useful for buttons like those fon the Bookings tab.
            SetFocusToVisibleChildControl()
            e.Handled = True
        ElseIf e.Control AndAlso (e.KeyCode = Keys.Up) Then
            ' Pending edits are committed before each move so they land on the row being left, not
            ' the next one.
            Me.m_DataGrid.UpdateData()
            MovePrevious()
            e.Handled = True
            e.SuppressKeyPress = True
        ElseIf e.Control AndAlso (e.KeyCode = Keys.Down) Then
            Me.m_DataGrid.UpdateData()
            MoveNext()
            e.Handled = True
            e.SuppressKeyPress = True
        ElseIf (e.KeyCode = Keys.Prior) Then
            Me.m_DataGrid.UpdateData()
            MovePreviousPage()
            e.Handled = True
            e.SuppressKeyPress = True
        ElseIf (e.KeyCode = Keys.[Next]) Then
            Me.m_DataGrid.UpdateData()
            MoveNextPage()
            e.Handled = True
            e.SuppressKeyPress = True
        ElseIf e.KeyCode = Keys.Right Then
            If m_DataGrid.CurrentRow IsNot Nothing Then
                ' While a cell is being edited, Left and Right stay with the editor.
                If Not IsCurrentlyEditingData Then
                    m_DataGrid.UpdateData()
                    Dim WasExpanded As Boolean = m_DataGrid.CurrentRow.Expanded
                    m_DataGrid.CurrentRow.Expanded = True
                    ' The key is consumed only when the row really expanded; a row that cannot
                    ' expand or was already open lets Right fall through to normal column
                    ' movement.
                    If (Not (WasExpanded)) AndAlso (m_DataGrid.CurrentRow.Expanded) Then
                        e.Handled = True
                        e.SuppressKeyPress = True
                    End If
                End If
            End If
        ElseIf e.KeyCode = Keys.Left Then
            If m_DataGrid.CurrentRow IsNot Nothing Then
                If Not Me.IsCurrentlyEditingData Then
                    m_DataGrid.UpdateData()
                    Dim WasExpanded As Boolean = m_DataGrid.CurrentRow.Expanded
                    m_DataGrid.CurrentRow.Expanded = False
                    ' Same rule as Right: Left is consumed only if a row actually collapsed.
                    If (WasExpanded) AndAlso (Not (m_DataGrid.CurrentRow.Expanded)) Then
                        e.Handled = True
                        e.SuppressKeyPress = True
                    End If
                End If
            End If
        ElseIf Me.m_AutoFindColumn IsNot Nothing AndAlso (Not e.Alt AndAlso Not e.Control AndAlso Not e.Shift) Then
            'The following code will handle keypresses which aren't already handled.
            Dim usKey As Char = Microsoft.VisualBasic.UCase(Chr(e.KeyCode))
            ' Key codes for A to Z and 0 to 9 equal their uppercase ASCII characters, so Keys.A
            ' (65) becomes "A" and Keys.D5 (53) becomes "5".
            Dim KeyIsAlphanumeric = ((e.KeyCode >= Keys.A) AndAlso (e.KeyCode <= Keys.Z)) OrElse
                                    ((e.KeyCode >= Keys.D0) AndAlso (e.KeyCode <= Keys.D9))

            If KeyIsAlphanumeric Then
                If (e.Handled = False) Then
                    'If the key pressed is alphanumeric, and if the keypress was not already handled,
                    'then look on the active column for a value beginning with this letter or number.
                    PerformFindCore(Me.m_AutoFindColumn.ColumnName, TorbeRel.VallaDor.ComparisonMethod.StartsWith, usKey, True, True, Nothing)
                End If

            ElseIf Me.m_cmds.KeysPressed(e.KeyData) Then
                e.Handled = True
                e.SuppressKeyPress = True
            End If

        ElseIf Me.m_cmds.KeysPressed(e.KeyData) Then
            e.Handled = True
            e.SuppressKeyPress = True
        End If

        ' TFS 28769 - pass key-down event to parent
        Me.OnGridKeyDown(e)

        ' Shift+F1 shows help only if no branch above and no GridKeyDown subscriber consumed it; a
        ' command bound to Shift+F1 takes precedence.
        If Not e.Handled AndAlso Not e.SuppressKeyPress AndAlso e.Shift AndAlso e.KeyCode = Keys.F1 Then
            Me.m_DataGrid.HitTest()
            ' The help column comes from the hit-test point, not from CurrentColumn.
            Dim col As GridEXColumn = Me.m_DataGrid.ColumnFromPoint()
            ' The grid column key must match a DataTable column name; Len also treats a Nothing
            ' key as empty.
            If col IsNot Nothing AndAlso Len(col.Key) > 0 AndAlso Me.DataTable IsNot Nothing Then
                ' Plain DataColumns carry no field info, so help is shown only for
                ' FENSALIXDataColumn.
                Dim fensalixCol As FENSALIXDataColumn = TryCast(Me.DataTable.Columns(col.Key), FENSALIXDataColumn)
                If fensalixCol IsNot Nothing Then
                    Me.KeyDown_ShiftF1(fensalixCol)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Overridable so a derived grid can replace or suppress the field help.
    ''' </summary>
    Protected Overridable Sub KeyDown_ShiftF1(ByVal col As FENSALIXDataColumn)
        'TFS 26759
        If col IsNot Nothing Then
            FENSALIXMessagePresentation.ShowFieldInfo(Me, col.ColumnName, Nothing, col, col.DataSourceColumnInfo, Nothing, Nothing, Nothing)
        End If
    End Sub


    Public Event GridKeyDown As GridKeyDownEventHandler
    Protected Overridable Sub OnGridKeyDown(ByVal e As KeyEventArgs)
        RaiseEvent GridKeyDown(Me, e)
    End Sub


    ''' <summary>
    ''' Sets the focus to the first control in the grid with Focus()
    ''' </summary>
    ''' <remarks></remarks>
    Private Function SetFocusToVisibleChildControl() As Boolean

        ' Buttons and multi-column combos inside the layout panel are tried before anything else
        ' on the form, in the order GetAllChildControls returns them.
        Dim AllChildControls As Control() = FENSALIXFormLibrary.GetAllChildControls(Me.TableLayoutPanel1, False)
        For Each Child As Control In AllChildControls
            Dim ChildType As Type = Child.GetType
            ' This is an exact type match, so subclasses of UIButton are skipped, unlike
            ' MultiColumnCombo below.
            If ChildType Is GetType(Janus.Windows.EditControls.UIButton) Then
                If Child.Visible Then
                    ' The search stops at the first visible match even if Focus() fails; that
                    ' failure is returned as False.
                    Return Child.Focus()
                End If

            ElseIf ChildType Is GetType(Janus.Windows.GridEX.EditControls.MultiColumnCombo) Or ChildType.IsSubclassOf(GetType(Janus.Windows.GridEX.EditControls.MultiColumnCombo)) Then
                If Child.Visible Then
                    Return Child.Focus()
                End If

            End If
        Next

        'Find any other control besides the FENSALIXWinDataGrid on the form. ie. the New buttons on the Booking Page
        Dim allControlsOnFormBesidesThisOne As Control() = FENSALIXFormLibrary.GetAllChildControls(Me.ParentForm, False)
        For Each ChildControl As Control In allControlsOnFormBesidesThisOne
            ' Which controls qualify is decided by ShouldSetFocusToControl.
            If FENSALIXFormLibrary.ShouldSetFocusToControl(ChildControl) Then
                Return ChildControl.Focus()
            End If
        Next

        ' False means no control took focus. Ctrl+Enter is still marked handled either way.
        Return False

    End Function
#End Region

End Class
