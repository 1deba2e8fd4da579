' Attaches a custom editor to one named column of a Janus GridEX grid: the base class switches
' that column to custom editing, hooks grid events, builds an edit control from the column's
' metadata when an edit starts, and converts the control's value back to the column's data type
' when it ends. Column info comes from an ICCCAvailableColumn given to Initialise or from the
' row's data source definition. Initialise must run before the grid raises events, and Dispose
' unhooks them and frees spent edit controls. The derived class edits the cell with a combo of
' available columns and shows captions in cells.
Imports System.Windows.Forms
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports EvlaVan.TorbeRel.VallaDor
Public Class FENSALIXGridColumnCustomEditor
    Implements IDisposable
    ''' <summary>
    ''' Compared with the grid column key case-insensitively in the InitCustomEdit and EndCustomEdit
    ''' handlers, so only this one column is served by the editor.
    ''' </summary>
    Private m_strColumnName As String
    ''' <summary>
    ''' Set only by the ICCCAvailableColumn overload of Initialise; while it is Nothing,
    ''' GetColumnInfo looks the column up per row instead.
    ''' </summary>
    Protected m_AvailableColumn As ICCCAvailableColumn

    ''' <summary>
    ''' Declared WithEvents so the Handles clause on m_Grid_KeyUp is wired when the field is
    ''' assigned and unwired when Dispose sets it to Nothing; the other grid events are attached by
    ''' SetUpGridEventHandlers.
    ''' </summary>
    Private WithEvents m_Grid As GridEX
    Private m_ViewFromGrid As FENSALIXDataViewDataSet

    ''' <summary>
    ''' One-shot hand-off from OnGridInitCustomEdit to m_Grid_KeyUp: holds the searchable combo that
    ''' was just given a single typed character, and is cleared after the first key-up.
    ''' </summary>
    Private m_UpdateControlToSelect As FENSALIXMultiColumnComboSearchable
    ''' <summary>
    ''' The combo's text as it stood at the end of InitCustomEdit, used by the key-up handler to
    ''' rebuild the text if the keypress replaced it.
    ''' </summary>
    Private m_UpdateControlToSelectText As String


    ''' <summary>
    ''' Stores the column info before delegating, so that GetColumnInfo uses it in preference to the
    ''' per-row lookup. The column name is taken from that info, so the info must not be Nothing.
    ''' </summary>
    Public Sub Initialise(ByVal Grid As GridEX,
                          ByVal AvailableColumn As ICCCAvailableColumn,
                          ByVal ViewFromGrid As FENSALIXDataViewDataSet)
        FENSALIXCheck.CheckNotNothing(AvailableColumn, "AvailableColumn")
        m_AvailableColumn = AvailableColumn
        Initialise(Grid, AvailableColumn.ColumnName, ViewFromGrid)
    End Sub

    ''' <summary>
    ''' Sets up the editor state, switches the named grid column to custom editing and attaches the
    ''' grid event handlers. If the root table or the column is not found, the column's edit type is
    ''' left unchanged but the handlers are still attached.
    ''' </summary>
    Public Overridable Sub Initialise(ByVal Grid As GridEX,
                                      ByVal ColumnName As String,
                                      ByVal ViewFromGrid As FENSALIXDataViewDataSet)

        FENSALIXCheck.CheckNotNothing(Grid, "Grid")
        FENSALIXCheck.CheckNotNothing(ColumnName, "ColumnName")
        m_Grid = Grid
        m_strColumnName = ColumnName
        m_ViewFromGrid = ViewFromGrid

        If (Not (m_Grid Is Nothing)) AndAlso
            (Not m_Grid.RootTable Is Nothing) AndAlso
            Len(m_strColumnName) > 0 Then
            Dim c As GridEXColumn
            c = m_Grid.RootTable.Columns.Item(m_strColumnName)
            If (Not c Is Nothing) Then
                ' A Custom edit type makes the grid ask InitCustomEdit for the editor control and
                ' hand the result to EndCustomEdit, which the handlers below serve.
                c.EditType = EditType.Custom
            End If

        End If

        SetUpGridEventHandlers(False)
    End Sub

    ''' <summary>
    ''' Passing True detaches exactly the four handlers that passing False attaches. KeyUp is not in
    ''' this list because it is wired through WithEvents.
    ''' </summary>
    Protected Overridable Sub SetUpGridEventHandlers(ByVal RemoveHandlers As Boolean)
        If Not Me.m_Grid Is Nothing Then
            If RemoveHandlers Then
                RemoveHandler m_Grid.InitCustomEdit, AddressOf m_Grid_InitCustomEdit
                RemoveHandler m_Grid.EndCustomEdit, AddressOf m_Grid_EndCustomEdit
                RemoveHandler m_Grid.FormattingRow, AddressOf m_Grid_FormattingRow
                RemoveHandler m_Grid.EditingCell, AddressOf m_Grid_EditingCell
            Else
                AddHandler m_Grid.InitCustomEdit, AddressOf m_Grid_InitCustomEdit
                AddHandler m_Grid.EndCustomEdit, AddressOf m_Grid_EndCustomEdit
                AddHandler m_Grid.FormattingRow, AddressOf m_Grid_FormattingRow
                AddHandler m_Grid.EditingCell, AddressOf m_Grid_EditingCell
            End If
        End If
    End Sub

    Protected Overridable ReadOnly Property ColumnName() As String
        Get
            Return m_strColumnName
        End Get
    End Property

    Protected ReadOnly Property AvailableColumn() As ICCCAvailableColumn
        Get
            Return m_AvailableColumn
        End Get
    End Property

    Protected ReadOnly Property Grid() As GridEX
        Get
            Return m_Grid
        End Get
    End Property

    Public ReadOnly Property ViewFromGrid() As FENSALIXDataViewDataSet
        Get
            Return m_ViewFromGrid
        End Get
    End Property

    ''' <summary>
    ''' Prefers the design-time answer of the hosting CCCbaseForm and falls back to the environment
    ''' library when there is no grid or the grid is not on such a form. The result is passed to the
    ''' standard appearance setup of each new edit control.
    ''' </summary>
    Public ReadOnly Property IsDesignTime() As Boolean
        Get
            If m_Grid Is Nothing Then
                Return FENSALIXEnvironmentLibrary.IsDesignTime()
            Else
                Dim FENSALIXForm As CCCbaseForm = TryCast(m_Grid.FindForm(), CCCbaseForm)
                If Not FENSALIXForm Is Nothing Then
                    Return FENSALIXForm.IsDesignTime()
                Else
                    Return FENSALIXEnvironmentLibrary.IsDesignTime()
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Every grid handler returns early once the editor is disposed, so events raised after Dispose
    ''' do nothing.
    ''' </summary>
    Private Sub m_Grid_EditingCell(sender As Object, e As EditingCellEventArgs)
        If disposedValue Then Return
        Me.OnGridEditingCell(sender, e)
    End Sub
    Private Sub m_Grid_InitCustomEdit(sender As Object, e As InitCustomEditEventArgs)
        If disposedValue Then Return

        ' Controls queued at the end of the previous edit are disposed only now, when the grid has
        ' moved on to a new edit.
        DisposeUsedEditControls()
        OnGridInitCustomEdit(sender, e)
    End Sub

    Protected Overridable Sub OnGridEditingCell(ByVal sender As Object, ByVal e As EditingCellEventArgs)
    End Sub

    ''' <summary>
    ''' Builds the edit control for this column, seeds it with either the cell's value or the typed
    ''' starting character, and gives it to the grid through e.EditControl. Edits of other columns
    ''' are ignored.
    ''' </summary>
    Protected Overridable Sub OnGridInitCustomEdit(ByVal sender As Object, ByVal e As InitCustomEditEventArgs)
        If String.Equals(e.Column.Key, Me.ColumnName, StringComparison.OrdinalIgnoreCase) Then
            Dim row As DataRow
            ' The row can be a DataRow of any kind; GetColumnInfo and GetColumnDataType both cope
            ' with rows that carry no column metadata.
            row = FENSALIXJanusGridExLibrary.FindDataRowForGridRow(e.Row)

            Dim ctl As Control
            ctl = CreateEditControl(row, e.Column.Width)
            BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(ctl, Color.Empty, Color.Empty, Color.Empty, Color.Empty, Me.IsDesignTime)

            'We are not overriding the cell value.  So we grab it from the grid and pass
            'into the control.  If it doesn't exist - then that should be fine.
            Dim InitialValue As Object
            InitialValue = e.Value
            Dim EditChar As String
            EditChar = e.EditChar
            Dim PlaceCursorAtEnd As Boolean
            PlaceCursorAtEnd = False

            ' A typed character starts the edit only if it is not the null character and is not
            ' whitespace; Trim turns a space into an empty string, so a space keeps the existing
            ' cell value.
            If e.EditChar <> Microsoft.VisualBasic.vbNullChar And
                Len(Trim(EditChar)) > 0 Then

                Try
                    Dim col As ICCCAvailableColumn
                    col = Me.GetColumnInfo(row)
                    Dim coldatatype As Type
                    ' The column's data type decides how the typed character is turned into a
                    ' value; for example, typing 7 in an Integer column gives the value 7 with the
                    ' cursor after it.
                    coldatatype = GetColumnDataType(col, row)
                    If coldatatype Is GetType(DateTime) Then
                        'For Date Fields, we can't convert to DateTime - e.g. 1 should become 1 Jan (or whatever) but
                        'when imperfect date entered, we'll always get a date.
                        InitialValue = EditChar
                        PlaceCursorAtEnd = True
                    Else
                        ' If the conversion throws, as it can when typing x into a numeric column,
                        ' the Catch below drops the typed character and falls back to the cell's
                        ' existing value with no cursor placement.
                        InitialValue = FENSALIXDataTypeConverter.Convert(EditChar, coldatatype)
                        PlaceCursorAtEnd = True
                    End If
                Catch ex As Exception
                    PlaceCursorAtEnd = False
                    InitialValue = e.Value
                End Try
            End If


            SetEditControlValue(InitialValue, ctl, row, Me.ColumnName, PlaceCursorAtEnd)

            'Ensure min valid string inserted and text selected.
            Dim c As FENSALIXMultiColumnComboSearchable
            ' The remaining steps apply only to the searchable multi-column combo; other controls
            ' keep whatever SetEditControlValue gave them.
            c = TryCast(ctl, FENSALIXMultiColumnComboSearchable)
            If Not (c Is Nothing) AndAlso
            Not InitialValue Is Nothing Then
                ' A one-character string here normally means the edit was started by typing into a
                ' text-typed column, so the combo shows just that character, for example s with
                ' the cursor after it, and the state is stored for the key-up handler to finish.
                ' Any other initial value is fully selected so that typing replaces it.
                If InitialValue.GetType Is GetType(String) AndAlso Len(InitialValue) = 1 Then
                    'Ensure at least has letter inserted.

                    If c.Text <> CType(InitialValue, String) Then c.Text = CType(InitialValue, String)

                    ' The selection starts at position 1, just after the single character, with
                    ' nothing selected.
                    If PlaceCursorAtEnd Then c.Select(1, 0)
                    m_UpdateControlToSelect = c
                    m_UpdateControlToSelectText = c.Text
                Else
                    c.SelectAll()
                End If
            End If

            ' Only this assignment makes the grid use the control; without it the grid has no
            ' custom editor for the cell.
            e.EditControl = ctl
        End If
    End Sub

    ''' <summary>
    ''' Completes the selection work postponed from OnGridInitCustomEdit. As an example, if the
    ''' combo held s after InitCustomEdit and the keypress has replaced it with t, the text becomes
    ''' st and the cursor moves to position 2. It then asks the combo to reload its lookup and
    ''' clears the stored state so only the first key-up acts.
    ''' </summary>
    Private Sub m_Grid_KeyUp(sender As Object, e As KeyEventArgs) Handles m_Grid.KeyUp
        'When we initialise the edit control, we pick up a keypress event (which is handled during InitCustomEdit) to start
        'the searching off.  If we call selectall during InitCustomEdit - then this event is triggered afterwards to replace any selection
        'with the character pressed by the user.  As such, we do not normally SelectAll() in Init_CustomEdit
        'where the user has pressed a character e.g. to replace the current value with the first letter of the new value).
        'But if we we don't SelectAll() then when user replaces all of the text by using SelectAll() and retyping new value - then
        'the event ends up getting triggered and the value being compared against the select list is not what's actually shown.
        'As a result, we do the actual SelectAll at this point.
        'This also ensures cursor is positioned at end of the text string when editing existing string.
        'Note that this only works if the very first keypress.  If subsequent ones pressed, then it doesn't!
        If Not Me.m_UpdateControlToSelect Is Nothing Then
            Dim c As FENSALIXMultiColumnComboSearchable
            c = Me.m_UpdateControlToSelect
            If Len(m_UpdateControlToSelectText) = 1 AndAlso
            Len(c.Text) = 1 AndAlso
            m_UpdateControlToSelectText <> c.Text Then
                'If the cursor started off on its own - then we want to revert back to that
                c.Text = m_UpdateControlToSelectText & c.Text
            End If
            ' Whether or not the text was rebuilt, the cursor goes to the end with no selection.
            c.Select(Len(c.Text), 0)
            c.ReloadLookupIfNeeded()
            m_UpdateControlToSelect = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Column metadata, when present, decides the control type; otherwise it is chosen from the
    ''' data type alone, which is String when the row gives no type.
    ''' </summary>
    Protected Overridable Function GetFieldType(ByVal ColumnInfo As ICCCAvailableColumn,
                                                ByVal DataType As Type) As FENSALIXFieldType
        If Not ColumnInfo Is Nothing Then
            Return FENSALIXFieldLibrary.GetControlType(ColumnInfo)
        Else
            Return FENSALIXFieldLibrary.GetControlType(DataType)
        End If
    End Function

    ''' <summary>
    ''' Returns an empty nullable when no column info exists, and CreateEditControl then passes no
    ''' lookup type to the factory.
    ''' </summary>
    Protected Overridable Function GetLookupType(ByVal ColumnInfo As ICCCAvailableColumn) As LookupType?
        If ColumnInfo Is Nothing Then
            Return Nothing
        Else
            Return ColumnInfo.LookupType
        End If
    End Function

    ''' <summary>
    ''' An AvailableColumn given to Initialise takes precedence. Otherwise the column is looked up
    ''' by name, and only for FENSALIXDataRow rows; any other row gives Nothing.
    ''' </summary>
    Protected Overridable Function GetColumnInfo(ByVal row As DataRow) As ICCCAvailableColumn
        Dim col As ICCCAvailableColumn
        col = AvailableColumn
        If col Is Nothing Then
            If TypeOf (row) Is FENSALIXDataRow Then
                col = DirectCast(row, FENSALIXDataRow).Table.DataSourceDefinition.Columns.FindByDataSourceColumnName(Me.ColumnName)
            End If
        End If
        Return col
    End Function


    ''' <summary>
    ''' Collects the column's field type, lookup settings, length limit, format and range from the
    ''' column info and passes them all to FENSALIXFieldFactory, which builds the control. Without
    ''' column info the lookup strings stay empty, the view ID stays empty, the maximum length stays
    ''' 0 and the typed row stays Nothing.
    ''' </summary>
    Public Overridable Function CreateEditControl(ByVal row As DataRow, ByVal AvailableWidth As Integer) As Control
        Dim col As ICCCAvailableColumn
        col = Me.GetColumnInfo(row)
        Dim coldatatype As Type
        coldatatype = GetColumnDataType(col, row)

        Dim fldtype As FENSALIXFieldType
        fldtype = Me.GetFieldType(col, coldatatype)

        Dim LookupType As LookupType?
        Dim LookupDatabaseLogicalName As String
        LookupDatabaseLogicalName = ""
        Dim LookupDataSourceName As String
        LookupDataSourceName = ""
        Dim LookupDataSourceColumnName As String
        LookupDataSourceColumnName = ""
        Dim LookupDataSourceDataViewID As Guid?
        LookupDataSourceDataViewID = Nothing

        Dim MaxTextLength As Integer
        Dim Format As String
        Format = ""
        Dim AvailableColumnList As ICCCAvailableColumnList
        AvailableColumnList = Nothing
        Dim typedRow As FENSALIXDataRow = Nothing
        Dim DataSourceName As String = ""
        Dim RangeMinValue As String = Nothing
        Dim RangeMaxValue As String = Nothing

        If Not col Is Nothing Then
            ' The lookup helpers below read properties of the column info directly, and this is
            ' the only place in the base class that calls them, always with column info present.
            LookupType = Me.GetLookupType(col)
            LookupDatabaseLogicalName = Me.GetLookupDatabaseLogicalName(col)
            LookupDataSourceName = Me.GetLookupDataSourceName(col)
            LookupDataSourceColumnName = Me.GetLookupDataSourceColumnName(col)
            LookupDataSourceDataViewID = Me.GetLookupDataSourceDataViewID(col)

            If col.MaxTextLength.HasValue Then MaxTextLength = col.MaxTextLength.Value
            Format = FENSALIXFieldLibrary.GetFormat(col)
            ' Whenever column info exists, the row must be a non-null FENSALIXDataRow, because
            ' typedRow.Table is read on the next line.
            typedRow = CType(row, FENSALIXDataRow)

            DataSourceName = typedRow.Table.DataSourceDefinitionRow.DataSourceName
            ' The base class returns Nothing here, so only a derived class that overrides
            ' GetAvailableColumnList gives the factory a list.
            AvailableColumnList = Me.GetAvailableColumnList()
            RangeMinValue = col.RangeMinValue
            RangeMaxValue = col.RangeMaxValue

        ElseIf fldtype >= FENSALIXFieldType.MultiColumnCombo AndAlso fldtype <= FENSALIXFieldType.MultiColumnComboMultiSelect Then
            fldtype = FENSALIXFieldType.CharacterText
        End If

        Dim ctl As Control = FENSALIXFieldFactory.CreateEditControl(Me.ColumnName, fldtype, LookupType,
                                           LookupDatabaseLogicalName, LookupDataSourceName,
                                           LookupDataSourceColumnName,
                                           MaxTextLength, Format, AvailableColumnList, typedRow, DataSourceName, AvailableWidth,
                                           RangeMinValue, RangeMaxValue, m_ViewFromGrid, LookupDataSourceDataViewID)

        Return ctl
    End Function
    ''' <summary>
    ''' Maps a Nothing lookup database name to an empty string so the factory always gets a string;
    ''' the two helpers below do the same for the data source name and column name.
    ''' </summary>
    Protected Overridable Function GetLookupDatabaseLogicalName(ByVal ColumnInfo As ICCCAvailableColumn) As String
        If Not ColumnInfo.LookupDatabaseLogicalName Is Nothing Then
            Return ColumnInfo.LookupDatabaseLogicalName
        Else
            Return ""
        End If
    End Function
    Protected Overridable Function GetLookupDataSourceName(ByVal ColumnInfo As ICCCAvailableColumn) As String
        If Not ColumnInfo.LookupDataSourceName Is Nothing Then
            Return ColumnInfo.LookupDataSourceName
        Else
            Return ""
        End If
    End Function
    Protected Overridable Function GetLookupDataSourceColumnName(ByVal ColumnInfo As ICCCAvailableColumn) As String
        If Not ColumnInfo.LookupDataSourceColumnName Is Nothing Then
            Return ColumnInfo.LookupDataSourceColumnName
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Passes the nullable view ID through unchanged, so an empty value reaches the factory as it
    ''' is.
    ''' </summary>
    Protected Overridable Function GetLookupDataSourceDataViewID(ByVal ColumnInfo As ICCCAvailableColumn) As Guid?
        Return ColumnInfo.LookupDataViewID
    End Function


    Private Sub m_Grid_EndCustomEdit(sender As Object, e As EndCustomEditEventArgs)
        If disposedValue Then Return
        Me.OnGridEndCustomEdit(sender, e)
    End Sub
    ''' <summary>
    ''' Reads the control's value and decides whether the cell changed, setting e.Value to a value
    ''' of the column's data type. Old blank and new not blank: convert and store. Old not blank and
    ''' new blank: store DBNull for Nothing, otherwise the blank value as given. Both blank: no
    ''' change. Both not blank: convert and compare, so a value of 5 in an Integer column edited to
    ''' the text 5 reports no change.
    ''' </summary>
    Protected Overridable Sub OnGridEndCustomEdit(sender As Object, e As EndCustomEditEventArgs)
        If String.Equals(e.Column.Key, Me.ColumnName, StringComparison.OrdinalIgnoreCase) Then
            Dim row As DataRow
            Dim col As ICCCAvailableColumn
            Dim coldatatype As Type
            Dim fldtype As FENSALIXFieldType

            row = FENSALIXJanusGridExLibrary.FindDataRowForGridRow(e.Row)
            col = Me.GetColumnInfo(row)
            coldatatype = GetColumnDataType(col, row)
            fldtype = Me.GetFieldType(col, coldatatype)
            Dim ctlvalue As Object
            ctlvalue = GetEditControlValue(e.EditControl, row, fldtype)

            If FENSALIXBlankLibrary.IsBlank(e.Value) And
                                Not FENSALIXBlankLibrary.IsBlank(ctlvalue) Then
                Try
                    Dim ctlvaluetyped As Object
                    ' A failed conversion reports no change, so the grid keeps the old cell value
                    ' instead of taking one of the wrong type.
                    ctlvaluetyped = FENSALIXDataTypeConverter.Convert(ctlvalue, coldatatype)
                    e.DataChanged = True
                    e.Value = ctlvaluetyped
                Catch ex As Exception
                    e.DataChanged = False
                End Try
            ElseIf Not FENSALIXBlankLibrary.IsBlank(e.Value) And
                                FENSALIXBlankLibrary.IsBlank(ctlvalue) Then
                e.DataChanged = True
                If ctlvalue Is Nothing Then
                    e.Value = DBNull.Value
                Else
                    e.Value = ctlvalue
                End If
            ElseIf FENSALIXBlankLibrary.IsBlank(e.Value) And
                               FENSALIXBlankLibrary.IsBlank(ctlvalue) Then
                e.DataChanged = False
            Else
                Try
                    Dim ctlvaluetyped As Object
                    ctlvaluetyped = FENSALIXDataTypeConverter.Convert(ctlvalue, coldatatype)

                    ' Object.Equals compares the converted value with the stored one, so the
                    ' comparison is between values of the same type rather than between display
                    ' texts.
                    If Object.Equals(e.Value, ctlvaluetyped) Then
                        e.DataChanged = False
                    Else
                        e.DataChanged = True
                        e.Value = ctlvaluetyped
                    End If
                Catch ex As Exception
                    e.DataChanged = False
                End Try
            End If

            ' The control is hidden and queued instead of disposed here; it is disposed at the
            ' start of the next custom edit or when the editor is disposed. Any error while doing
            ' this is ignored so ending the edit still completes.
            If Not e.EditControl Is Nothing Then
                Try
                    UsedControls.Enqueue(e.EditControl)
                    e.EditControl.Hide()

                    Dim c As FENSALIXMultiColumnComboSearchable
                    c = TryCast(e.EditControl, FENSALIXMultiColumnComboSearchable)
                    If Not c Is Nothing Then
                        ' Marks the combo as finished with, a flag that the combo itself reads.
                        c.m_ControlHasBeenFinishedWith = True
                    End If
                Catch ex As Exception

                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' Holds the edit controls given back by EndCustomEdit until DisposeUsedEditControls frees
    ''' them; it is empty between an edit starting and that edit ending.
    ''' </summary>
    Property UsedControls As New Queue(Of Control)
    ''' <summary>
    ''' Empties the queue, disposing each control in turn; an exception from one control is ignored
    ''' so the remaining controls are still disposed.
    ''' </summary>
    Public Sub DisposeUsedEditControls()
        'On laptop (in design time) - was getting all sorts of annoying runtime errors when
        'switching from FENSALIXGridFrame layout designer to normal layout designer.
        'Anyway this seems to fix them.

        Do While UsedControls.Count > 0
            Dim ctl As Control
            ctl = UsedControls.Dequeue
            Try
                ctl.Dispose()
            Catch ex As Exception

            End Try
        Loop
    End Sub
    Protected Overridable Function GetEditControlValue(ByVal ctl As Control,
                                                       ByVal row As DataRow,
                                                       ByVal fldType As FENSALIXFieldType) As Object
        Return FENSALIXFieldFactory.GetControlValue(ctl, fldType)
    End Function
    Protected Overridable Sub SetEditControlValue(ByVal InitialValue As Object,
                                                  ByVal ctl As Control,
                                                  ByVal row As DataRow,
                                                  ByVal ColumnName As String,
                                                  ByVal PlaceCursorAtEnd As Boolean)
        FENSALIXFieldFactory.SetControlValue(ctl, InitialValue, row, ColumnName, PlaceCursorAtEnd)
    End Sub
    ''' <summary>
    ''' Takes the type from the row's own DataTable column of the same name; with no row, no table
    ''' or no such column, the column is treated as text.
    ''' </summary>
    Protected Overridable Function GetColumnDataType(ByVal ColumnInfo As ICCCAvailableColumn,
                                                     ByVal row As DataRow) As Type
        If Not row Is Nothing AndAlso
            Not row.Table Is Nothing AndAlso
            row.Table.Columns.Contains(Me.ColumnName) Then
            Return row.Table.Columns.Item(Me.ColumnName).DataType
        Else
            'Use string by default.
            Return GetType(String)
        End If
    End Function


    Private Sub m_Grid_FormattingRow(sender As Object, e As RowLoadEventArgs)
        If disposedValue Then Return
        OnGridFormattingRow(sender, e)
    End Sub
    ''' <summary>
    ''' Called for each row the grid formats; the base version leaves the cell text as the grid
    ''' shows it.
    ''' </summary>
    Protected Overridable Sub OnGridFormattingRow(ByVal sender As Object, ByVal e As RowLoadEventArgs)
        'nothing required at present - leave for derived classes.
    End Sub
    ''' <summary>
    ''' Feeds CreateEditControl in the base class; Nothing means the factory gets no list of
    ''' available columns.
    ''' </summary>
    Protected Overridable Function GetAvailableColumnList() As ICCCAvailableColumnList
        Return Nothing
    End Function

    Private Sub m_Grid_CellEdited(sender As Object, e As ColumnActionEventArgs)
    End Sub

    Private Sub m_Grid_AddingRecord(sender As Object, e As System.ComponentModel.CancelEventArgs)
    End Sub

    'IDisposable
    Private disposedValue As Boolean = False        ' To detect redundant calls
    ''' <summary>
    ''' After the first call, later calls change nothing. The flag is set even when disposing is
    ''' False, so the grid handlers stop working in that case too. Clearing m_Grid also unwires the
    ''' KeyUp handler because the field is WithEvents.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' Unhook grid events.
                SetUpGridEventHandlers(True)
                DisposeUsedEditControls()
                m_Grid = Nothing
                m_AvailableColumn = Nothing
                m_strColumnName = Nothing
            End If
        End If
        Me.disposedValue = True
    End Sub
#Region " IDisposable Support "
    ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        ' Finalization is suppressed because all clean-up has already run here.
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
''' <summary>
''' Edits a cell whose value is a column name, offering a FENSALIXAvailableColumnComboNew of the
''' available columns in place of the factory-built control, and shows the column's caption in the
''' cell instead of the stored name.
''' </summary>
Public Class FENSALIXGridColumnCustomEditorAvailableColumns
    Inherits FENSALIXGridColumnCustomEditor

    Private m_DataView As FENSALIXDataViewDataSet
    ''' <summary>
    ''' Filled either from a given list or from the data view's own list; it is used both by the
    ''' combo and, when there is no data view, for caption lookup.
    ''' </summary>
    Private m_AvailableColumns As ICCCAvailableColumnList
    ''' <summary>
    ''' Names passed to the combo so that it can leave them out; Nothing when no exclusions were
    ''' given.
    ''' </summary>
    Private m_lstColumnsToExclude As List(Of String)
    ''' <summary>
    ''' Read-only unless the six-argument Initialise sets another mode; passed to the combo and used
    ''' when it checks the chosen column's permissions.
    ''' </summary>
    Private m_AvailableColumnPermissionsMode As AvailableColumnPermissionMode = AvailableColumnPermissionMode.ReadOnly
    ''' <summary>
    ''' Each Initialise overload resets this to the value it was given or to False, so a value set
    ''' before Initialise is overwritten.
    ''' </summary>
    Private m_AllowLinkedDataSources As Boolean

    Public Property AllowLinkedDataSources() As Boolean
        Get
            Return m_AllowLinkedDataSources
        End Get
        Set(ByVal value As Boolean)
            m_AllowLinkedDataSources = value
        End Set
    End Property

    ''' <summary>
    ''' Uses a given list with no data view, so FormatValue falls back to captions from that list.
    ''' The base is given no ViewFromGrid.
    ''' </summary>
    Public Overloads Sub Initialise(ByVal Grid As GridEX,
                                    ByVal ColumnName As String,
                                    ByVal AvailableColumns As ICCCAvailableColumnList)
        MyBase.Initialise(Grid, ColumnName, Nothing)
        m_DataView = Nothing
        m_AvailableColumns = AvailableColumns
        m_lstColumnsToExclude = Nothing
        m_AllowLinkedDataSources = False
    End Sub
    Public Overloads Sub Initialise(ByVal Grid As GridEX,
                                    ByVal ColumnName As String,
                                    ByVal AvailableColumns As ICCCAvailableColumnList,
                                    ByVal ColumnsToExclude As List(Of String))
        MyBase.Initialise(Grid, ColumnName, Nothing)
        m_DataView = Nothing
        m_AvailableColumns = AvailableColumns
        m_lstColumnsToExclude = ColumnsToExclude
        m_AllowLinkedDataSources = False
    End Sub

    Public Overloads Sub Initialise(ByVal Grid As GridEX,
                                    ByVal ColumnName As String,
                                    ByVal DataView As FENSALIXDataViewDataSet,
                                    ByVal ColumnsToExclude As List(Of String))
        ' Delegates with read-only permissions and linked data sources not allowed.
        Initialise(Grid, ColumnName, DataView, ColumnsToExclude, VallaDor.AvailableColumnPermissionMode.ReadOnly, False)
    End Sub
    Public Overloads Sub Initialise(ByVal Grid As GridEX,
                                    ByVal ColumnName As String,
                                    ByVal DataView As FENSALIXDataViewDataSet,
                                    ByVal ColumnsToExclude As List(Of String),
                                    ByVal vAvailableColumnPermissionMode As AvailableColumnPermissionMode,
                                    ByVal AllowLinkedDataSources As Boolean)
        MyBase.Initialise(Grid, ColumnName, Nothing)
        m_DataView = DataView
        ' The data view must not be Nothing, because its list of available columns is read here.
        m_AvailableColumns = DataView.GetAvailableColumnList()
        m_lstColumnsToExclude = ColumnsToExclude
        m_AvailableColumnPermissionsMode = vAvailableColumnPermissionMode
        m_AllowLinkedDataSources = AllowLinkedDataSources

    End Sub

    ''' <summary>
    ''' Ignores the row and the available width; every edit gets a new combo set up from the stored
    ''' list, exclusions, permission mode and linked-source flag. The base OnGridInitCustomEdit
    ''' still applies appearance and the initial value to it.
    ''' </summary>
    Public Overrides Function CreateEditControl(ByVal row As DataRow, ByVal AvailableWidth As Integer) As Control
        Dim c As New FENSALIXAvailableColumnComboNew
        c.Initialise(m_AvailableColumns, m_lstColumnsToExclude, m_AvailableColumnPermissionsMode, m_AllowLinkedDataSources)
        Return c
    End Function

    Protected Overrides Sub SetEditControlValue(ByVal InitialValue As Object,
                                                ByVal ctl As Control,
                                                ByVal row As DataRow,
                                                ByVal ColumnName As String,
                                                ByVal PlaceCursorAtEnd As Boolean)
        ' Selects the cell's value in the combo directly; the cursor flag does not apply to this
        ' control.
        CType(ctl, FENSALIXAvailableColumnComboNew).SelectedValue = InitialValue
    End Sub
    Protected Overrides Function GetEditControlValue(ByVal ctl As Control,
                                                     ByVal row As DataRow,
                                                     ByVal fldType As FENSALIXFieldType) As Object
        Dim c As FENSALIXAvailableColumnComboNew
        c = CType(ctl, FENSALIXAvailableColumnComboNew)
        ' The permission check runs before the selection is read, each time an edit ends; the base
        ' EndCustomEdit then converts the returned value to the column's data type.
        c.ValidateSelectedColumnPermissions()
        Return c.SelectedValue
    End Function

    ''' <summary>
    ''' Replaces the displayed text of this column's cell with the caption for the stored column
    ''' name, leaving the cell's value unchanged; blank values show as empty text.
    ''' </summary>
    Protected Overrides Sub OnGridFormattingRow(ByVal sender As Object, ByVal e As RowLoadEventArgs)
        Dim row As DataRow
        row = FENSALIXJanusGridExLibrary.FindDataRowForGridRow(e.Row)
        If e.Row.Table.Columns.Contains(Me.ColumnName) Then
            Dim c As GridEXCell
            c = e.Row.Cells.Item(Me.ColumnName)
            If Not c Is Nothing Then
                If FENSALIXBlankLibrary.IsBlank(c.Value) Then
                    c.Text = FormatValue(Nothing, row)
                Else
                    c.Text = FormatValue(c.Value, row)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Turns a column name into its caption: the data view is asked first, otherwise the stored
    ''' list, where a column with no caption shows its name. If no caption is found, the name itself
    ''' is shown, so Amount with caption Total amount shows Total amount, and an unknown name shows
    ''' unchanged.
    ''' </summary>
    Public Overridable Function FormatValue(ByVal Value As Object, row As DataRow) As String
        Dim vtext As String
        vtext = CType(Value, String)
        ' A Nothing value gives a Nothing string, whose length is 0, so it formats as an empty
        ' string.
        If Len(vtext) > 0 Then
            Dim colcaption As String = Nothing
            If Not m_DataView Is Nothing Then
                colcaption = m_DataView.GetColumnCaption(vtext)
            ElseIf Not m_AvailableColumns Is Nothing Then
                Dim c As ICCCAvailableColumn
                c = m_AvailableColumns.FindByColumnName(vtext)
                If Not c Is Nothing Then
                    If Len(c.Caption) = 0 Then
                        colcaption = c.ColumnName
                    Else
                        colcaption = c.Caption
                    End If
                End If
            End If
            If Len(colcaption) = 0 Then colcaption = vtext

            Return colcaption
        Else
            Return ""
        End If
    End Function

End Class
