' Provides a text box that works as a searchable multi-column combo: typed text filters a lookup's
' data view into a drop-down grid list, and leaving or confirming the control resolves that text
' to a key value from the lookup. Each text change starts a debounce timer whose tick calls
' ReloadLookupIfNeeded. While the control is focused, that opens the filtered list; after focus
' has left, it commits the best matching row. The selected key, the cached lookup row and the last
' handled text (m_SelectedValue, m_RowFromLookup, m_PreviousText) are shared by the getters, the
' setters and the reload paths. m_blnTextChangingInCode must be set around every code-driven Text
' change so the TextChanged handler does not start another search. The list window is created
' lazily from the Lookup, placed under the control in screen coordinates, and hidden on
' deactivation, focus loss, Escape, Enter or Tab, or disposed with the control.
Imports EvlaVan.TorbeRel.VallaDor
Imports Janus.Windows.GridEX.EditControls
Imports System.ComponentModel
Imports System.Windows.Forms

''' <summary>
''' Combo Box With Lookup. The Drop down list will filter a data table based on the text in the combo box
''' </summary>
''' <remarks>
''' Extra properties: Properties > Miscellaneous > Behaviour
''' KeepNotInListValueOnLeave
''' 
''' Binding: Data > DataBinding > SelectedValue 
''' Can attach to DataSource
''' </remarks>
<ToolboxItem(True), DesignTimeVisible(True)>
Partial Public Class FENSALIXMultiColumnComboSearchable
    Inherits FENSALIXEditBox
    Implements ICCCLookupControl
    ''' <summary>
    ''' Sets the guard flags and the maintenance helper before InitializeComponent, so any events
    ''' raised while the designer code sets properties already see a defined state.
    ''' </summary>
    Public Sub New()
        m_blnTextChangingInCode = False
        m_ControlHasBeenFinishedWith = False

        m_MaintainDataForComboHelper = New FENSALIXMaintainDataForComboHelper

        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Factory used by the Lookup getter to build the lookup the first time it is read while no
    ''' lookup has been assigned.
    ''' </summary>
    Dim _LookupCreator As FENSALIXLookupCreator

    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property LookupCreator As FENSALIXLookupCreator
        Get
            Return _LookupCreator
        End Get
        Set(value As FENSALIXLookupCreator)
            _LookupCreator = value

        End Set
    End Property

#Region " Initialisation "

    ''' <summary>
    ''' Focusing the control selects all of its text, so typing replaces the current display text
    ''' and starts a new search.
    ''' </summary>
    Public Overrides Function ShouldSelectAllTextWhenFocus() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Reuses a context menu that is already attached so its items are kept, and creates one only
    ''' when none exists; the Lookup setter calls this after each change, so the Refresh item can
    ''' appear once a reloadable lookup is assigned.
    ''' </summary>
    Protected Overridable Sub SetContextMenu()
        Dim mnu As ContextMenuStrip
        If Me.ContextMenuStrip IsNot Nothing Then
            mnu = Me.ContextMenuStrip
        Else
            mnu = New ContextMenuStrip
        End If

        mnu.ShowImageMargin = False

        AddRefreshContextMenuItemIfRequired(mnu)

        Me.ContextMenuStrip = mnu

    End Sub

    ''' <summary>
    ''' The item's Name is set to its Text, "Refresh", so the ContainsKey check stops repeated calls
    ''' from adding a second item. The item is only added while AllowReloadData is true.
    ''' </summary>
    Private Sub AddRefreshContextMenuItemIfRequired(mnu As ContextMenuStrip)
        With mnu.Items
            If Not .ContainsKey("Refresh") AndAlso AllowReloadData Then

                Dim cmnuRefresh As New ToolStripButton("Refresh")
                cmnuRefresh.Name = cmnuRefresh.Text
                cmnuRefresh.Image = BrivaBexResourcesLibrary.Refresh
                cmnuRefresh.ImageAlign = ContentAlignment.MiddleLeft
                cmnuRefresh.TextImageRelation = TextImageRelation.ImageBeforeText
                cmnuRefresh.ToolTipText =
                    "Reload data for the list from the database" & vbCrLf &
                    "NOTE: Also removes any cached data for this Data Source."
                cmnuRefresh.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                cmnuRefresh.Width = 70

                AddHandler cmnuRefresh.Click, AddressOf RefreshClicked
                .Add(cmnuRefresh)

                SetStandardFormAppearance(mnu)
            End If
        End With


    End Sub


    ''' <summary>
    ''' Keeps the current key, drops the cached data for the lookup's table, and forgets the last
    ''' handled text so that the next text comparison treats the text as changed and reloads.
    ''' </summary>
    Protected Overridable Sub RefreshClicked(sender As Object, e As EventArgs)
        If AllowReloadData Then
            Try
                Me.Cursor = Cursors.WaitCursor

                ' Reading SelectedValue may itself resolve the typed text to a row, so the key is
                ' captured before the cache is cleared.
                m_SelectedValue = Me.SelectedValue

                FENSALIXDataCache.RemoveLocalCacheForDataSource(Me.Lookup.DataTable)
                ' With m_PreviousText cleared, GetHasChangedTextSoNeedsUpdating returns true for
                ' any non-blank text, and the timer tick will then reload the list.
                m_PreviousText = Nothing

                ' The reload is only scheduled when the list is open; the short 10 ms timer lets
                ' the menu click finish before the list is rebuilt.
                If Me.List.Visible Then
                    StartTimer(10) 'do this after the current process has completed
                End If


                Me.Cursor = Cursors.Default

            Catch ex As Exception
                ' Restores the cursor before passing the exception on, so a failed refresh does
                ' not leave the wait cursor showing.
                Me.Cursor = Cursors.Default
                Throw
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Backing field for Lookup. Most members read it directly, so they do not trigger the lazy
    ''' creation done in the getter.
    ''' </summary>
    Dim m_Lookup As FENSALIXLookup
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Lookup As EvlaVan.TorbeRel.VallaDor.FENSALIXLookup Implements ICCCLookupControl.Lookup
        Get

            ' Lazily builds the lookup from LookupCreator on first read; it stays Nothing while
            ' neither is set.
            If m_Lookup Is Nothing AndAlso Me.LookupCreator IsNot Nothing Then
                m_Lookup = Me.LookupCreator.CreateLookup
            End If

            Return m_Lookup
        End Get
        Set(value As EvlaVan.TorbeRel.VallaDor.FENSALIXLookup)
            ' Re-entrancy guard: SetSelectedValue and SetContextMenu below can read back into this
            ' control, and a nested set of Lookup during that work is ignored.
            If Not m_LookupIsBeingChanged Then
                m_LookupIsBeingChanged = True

                Try
                    Dim viewHasChanged As Boolean = False
                    Dim currentViewDescription As String = ""
                    ' A view is treated as changed when its cache description differs; a missing
                    ' lookup or view counts as an empty description, so going from none to a view
                    ' with a description is a change.
                    If m_Lookup IsNot Nothing AndAlso m_Lookup.DataView IsNot Nothing Then currentViewDescription = m_Lookup.DataView.GetViewDescriptionForCache
                    Dim dataViewDescription As String = ""
                    If value IsNot Nothing AndAlso value.DataView IsNot Nothing Then dataViewDescription = value.DataView.GetViewDescriptionForCache

                    If dataViewDescription <> currentViewDescription Then
                        viewHasChanged = True
                    End If

                    ' Decides whether the drop-down still needs loading. A cleared lookup blanks
                    ' the text; a table that already has data (or rows) counts as loaded;
                    ' otherwise a change of view marks the list as not yet loaded.
                    If value Is Nothing Then
                        Me.Text = ""
                        m_blnHasLoadedDropDownList = True
                    ElseIf value.DataTable.HasLoadedData OrElse value.DataTable.Rows.Count > 0 Then
                        m_blnHasLoadedDropDownList = True
                        ' Swapping to a different table object forces the view-changed path even
                        ' when both views report the same cache description.
                        If m_Lookup IsNot Nothing AndAlso value IsNot Nothing AndAlso value.DataTable IsNot m_Lookup.DataTable Then
                            viewHasChanged = True
                        End If
                    ElseIf m_Lookup IsNot Nothing AndAlso m_Lookup.DataTable IsNot Nothing AndAlso m_Lookup.DataTable.HasLoadedData Then
                        m_blnHasLoadedDropDownList = False 'it failed to load, but at least it says it has already been loaded
                    ElseIf viewHasChanged Then
                        'we are loading new lookup, so load tyhe drop down
                        m_blnHasLoadedDropDownList = False
                    End If
                    ' The new lookup is stored before SetSelectedValue so the kept key is turned
                    ' into display text from the new lookup's data.
                    m_Lookup = value

                    If viewHasChanged Then
                        ' Re-applies the previous key so the displayed text matches the new
                        ' lookup's rows.
                        SetSelectedValue(m_SelectedValue)
                    End If
                Catch ex As Exception
                    Throw
                Finally
                    m_LookupIsBeingChanged = False
                End Try
                ' Runs outside the try block but still inside the guard, so the Refresh item is
                ' added once the new lookup allows reloading.
                SetContextMenu()
            End If
        End Set
    End Property
    Dim m_LookupIsBeingChanged As Boolean

#End Region

    ''' <summary>
    ''' When true, SelectedValue returns the typed text itself rather than a key from the lookup,
    ''' and the reload paths leave unmatched text in place.
    ''' </summary>
    <DefaultValue(False)>
    <Description("If set to 'False' (Default), and the value is not in the list, the drop down list be changed to 'blank' when the user moves the focus away from the combo box. If Set to True the value will not be set to 'blank' but will be the value typed into the combobox.")>
    Public Property KeepNotInListValueOnLeave As Boolean


    Public Overrides Function GetHasClearButton() As Boolean
        Return HasClearButton
    End Function

    ''' <summary>
    ''' Read only through AllowReloadData: setting it to True forces in-memory searching even when
    ''' the lookup allows reloading.
    ''' </summary>
    <DefaultValue(False)>
    <Description("If False it will see if it's possible to try load and reload search results from the database." &
                 "If True it will load all list and search in-memory." &
                 "Used by the FENSALIXMultiColumnComboSearchableList.ShouldReloadData property.")>
    Public Property PreventReloadData As Boolean

    ''' <summary>
    ''' The drop-down list. It is created on demand by List and disposed in the Disposed handler.
    ''' </summary>
    Protected WithEvents m_List As FENSALIXMultiColumnComboSearchableList

    ''' <summary>
    ''' Creates the list on first use with the standard appearance and no alternating row colours,
    ''' and re-initialises it when the lookup has been replaced. It returns Nothing while there is
    ''' no lookup, so callers that reach List without checking m_Lookup depend on a lookup being
    ''' set.
    ''' </summary>
    Protected ReadOnly Property List As FENSALIXMultiColumnComboSearchableList
        Get
            If m_Lookup IsNot Nothing Then
                If m_List IsNot Nothing Then
                    If m_List.Lookup IsNot m_Lookup Then
                        InitialiseSearchableListControl(m_List)
                    End If
                Else

                    Dim newList As FENSALIXMultiColumnComboSearchableList = CreateSearchableListControl()
                    InitialiseSearchableListControl(newList)
                    SetStandardFormAppearance(newList)
                    newList.grdSearch.UseAlternatingColours = False
                    m_List = newList

                End If
                Return m_List
            Else
                Return Nothing
            End If
        End Get
    End Property
    Protected Overridable Function CreateSearchableListControl() As FENSALIXMultiColumnComboSearchableList
        Return New FENSALIXMultiColumnComboSearchableList
    End Function
    Protected Overridable Sub InitialiseSearchableListControl(control As FENSALIXMultiColumnComboSearchableList)
        control.Initialise(m_Lookup, Me)
    End Sub

    ''' <summary>
    ''' Matches the list's width to this control and places it just below the control on screen. For
    ''' example, a control at screen point (100, 200) that is 21 pixels high puts the list at (100,
    ''' 221). The parent form then keeps the list fully on screen.
    ''' </summary>
    Private Sub UpdateListLocation()
        With Me
            Dim List As FENSALIXMultiColumnComboSearchableList = Me.List

            If List IsNot Nothing Then

                List.UpdateWidth(Me.Width)

                Dim screenLocation As Point = GetLocationOfControlOnScreen(Me)

                ' A Point compared with Nothing is compared with (0, 0), so a control whose screen
                ' location is exactly the origin leaves the list where it was.
                If screenLocation <> Nothing Then
                    screenLocation = New Point(screenLocation.X, screenLocation.Y + Me.Height)

                    List.Location = screenLocation
                End If
            End If

            Dim possibleParentForm As Form = GetParentForm()
            If possibleParentForm IsNot Nothing AndAlso List IsNot Nothing Then

                EnsureWholeFormIsVisibleOnEdgeOfControl(possibleParentForm, List, Me)
            End If
        End With
    End Sub

    ''' <summary>
    ''' The drop-down button toggles the list. Opening from the button loads the full, unfiltered
    ''' list; nothing happens when the control is read-only, disabled or has no lookup.
    ''' </summary>
    Private Sub FENSALIXMultiColumnComboSearch_ButtonClick(sender As Object, e As EventArgs) Handles Me.ButtonClick
        If Not Me.ReadOnly AndAlso Me.Enabled AndAlso m_Lookup IsNot Nothing Then

            If Not List?.Visible Then
                LoadDropDownList(True)
            Else
                HideDropDownList()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hiding the control closes its list, except while LoadDropDownList is running, when showing
    ''' the list can change visibility.
    ''' </summary>
    Private Sub FENSALIXMultiColumnComboSearch_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Not Me.Visible AndAlso Not m_IsLoadingDropDownList Then
            HideDropDownList()
        End If
    End Sub

    ''' <summary>
    ''' Stops any pending debounce tick first, so a queued reload cannot reopen the list right after
    ''' it is hidden.
    ''' </summary>
    Public Overridable Sub HideDropDownList()
        DataLoadTimer.Stop()

        If m_List IsNot Nothing AndAlso m_List.Visible Then
            m_List.Visible = False
        End If
    End Sub


    ''' <summary>
    ''' True only when the owning form is a CCCbaseForm that reports itself as a floating window;
    ''' otherwise false.
    ''' </summary>
    Private ReadOnly Property IsInFloatingWindow As Boolean
        Get
            Dim blnFloatingWin As Boolean = False
            Dim baseForm As CCCbaseForm = TryCast(Me.FindForm, CCCbaseForm)
            If baseForm IsNot Nothing Then
                blnFloatingWin = baseForm.IsFloatingWindow
            End If
            Return blnFloatingWin
        End Get
    End Property
    ''' <summary>
    ''' Chooses the form whose focus and movement decide when the list hides or moves: for a normal
    ''' window, the application's main form (or this control's own form if there is no main form);
    ''' for a floating window, the form that opened it.
    ''' </summary>
    Private Function GetParentForm() As Form
        Dim MyParentForm As Form

        If Not IsInFloatingWindow Then
            MyParentForm = BrivaBexLibrary.MainForm
            If MyParentForm Is Nothing Then MyParentForm = Me.FindForm
        Else

            MyParentForm = TryCast(Me.FindForm, CCCbaseForm).FindOriginalCallingForm

        End If

        Return MyParentForm

    End Function

    ''' <summary>
    ''' Reloading is allowed only when a lookup exists, the lookup allows it, and PreventReloadData
    ''' is off.
    ''' </summary>
    Public ReadOnly Property AllowReloadData As Boolean
        Get
            If m_Lookup IsNot Nothing AndAlso m_Lookup.AllowReloadData Then
                If Me.PreventReloadData Then
                    Return False
                Else
                    Return True
                End If
            Else
                Return False
            End If
        End Get
    End Property
    ''' <summary>
    ''' Passes on the lookup's own ShouldReloadData, but only when AllowReloadData is true.
    ''' </summary>
    Public ReadOnly Property ShouldReloadData As Boolean
        Get
            If AllowReloadData Then
                Return m_Lookup.ShouldReloadData
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Compares the last handled text with the current text, trimmed and case-insensitive; for
    ''' example " abc" and "ABC" match, and Nothing matches an empty box because Trim returns an
    ''' empty string for Nothing.
    ''' </summary>
    Private ReadOnly Property ListHasBeenLoadedForSearchText As Boolean
        Get

            Return String.Equals(Trim(m_PreviousText), Trim(Me.Text), StringComparison.OrdinalIgnoreCase)

        End Get
    End Property
    Dim m_PreviousText As String
    Public ReadOnly Property PreviousText As String
        Get
            Return m_PreviousText
        End Get
    End Property

    ''' <summary>
    ''' Set while LoadDropDownList runs, so focus and visibility events raised by showing the list
    ''' do not hide it or start a reload.
    ''' </summary>
    Private m_IsLoadingDropDownList As Boolean

    Protected Sub LoadDropDownList(LoadFullList As Boolean)
        LoadDropDownList(LoadFullList, False)
    End Sub

    ''' <summary>
    ''' Builds and shows the list for the current text. A search filter is applied only when there
    ''' is text and LoadFullList is false. Both guard flags stay set until the end so that focus
    ''' moves and Text changes made here are not handled as user actions.
    ''' </summary>
    Protected Friend Overridable Sub LoadDropDownList(LoadFullList As Boolean, IsRetrying As Boolean)

        DataLoadTimer.Stop()
        m_IsLoadingDropDownList = True

        m_blnTextChangingInCode = True
        m_blnHasLoadedDropDownList = True

        ' Records the text this load was made for; ListHasBeenLoadedForSearchText and the change
        ' checks compare against it.
        m_PreviousText = Me.Text

        Dim useSearchFilter As Boolean = Len(m_PreviousText) > 0
        If LoadFullList Then useSearchFilter = False

        ' The container form's events are wired by Handles through the WithEvents field; the main
        ' form's handlers are removed before they are added so that repeated loads never subscribe
        ' twice.
        ContainerForm = FENSALIXContainerForm.GetContainerForm(Me.FindForm)
        MainForm = GetParentForm()
        If MainForm IsNot Nothing Then
            RemoveHandler MainForm.LostFocus, AddressOf MainForm_LostFocus
            AddHandler MainForm.LostFocus, AddressOf MainForm_LostFocus
            RemoveHandler MainForm.Move, AddressOf MainForm_Move
            AddHandler MainForm.Move, AddressOf MainForm_Move
        End If


        With List

            Dim View As FENSALIXDataViewDataSet = .Lookup.DataView
            Dim Table As FENSALIXDataTable = .Lookup.DataTable

            ' Search and user expressions left by the previous load are cleared, so an unfiltered
            ' load shows every row the view allows.
            View.Filters.RemoveAllSearchExpressions()
            View.Filters.RemoveAllUserExpressions()
            If useSearchFilter Then AddSearchColumns(Table, View, m_PreviousText)

            ' The list is refreshed, positioned and shown only when a parent form was found;
            ' without one, the view filters are still updated but nothing is displayed.
            If MainForm IsNot Nothing Then
                .GridRefresh()
                UpdateListLocation()

                ' Either control may be disposed during the refresh; the guard flags are reset
                ' before leaving so the control does not stay in code-change mode.
                If .IsDisposed OrElse Me.IsDisposed Then
                    m_IsLoadingDropDownList = False
                    m_blnTextChangingInCode = False
                    Exit Sub
                End If

                If Not .Visible Then
                    ' Shown with the container form as owner, so that form's Deactivate and
                    ' LostFocus handlers can close it.
                    .Show(ContainerForm)
                    .Refresh()

                End If
                ' With a search filter the first (best matching) row is selected; without one, the
                ' grid is moved to the current key instead.
                If useSearchFilter Then .Grid.MoveToNearestRow(0)

            End If

            If Not useSearchFilter Then
                If Not IsBlank(Me.SelectedValue) Then
                    .SelectedValue = Me.SelectedValue
                End If
            End If

            ' A filtered load leaves focus in the text box so the user can keep typing; full-list
            ' loads from the button or Ctrl+Down do not reclaim focus.
            If Not LoadFullList Then
                Me.Focus()
            End If

        End With

        m_IsLoadingDropDownList = False
        m_blnTextChangingInCode = False

    End Sub

    ''' <summary>
    ''' Collects the visible view columns, in view column order, that exist in the table as
    ''' FENSALIXDataColumn and that the table allows as search columns, then applies the search text
    ''' to all of them in one call.
    ''' </summary>
    Private Sub AddSearchColumns(Table As FENSALIXDataTable, View As FENSALIXDataViewDataSet, SearchText As String)
        Dim SearchColumns = New List(Of FENSALIXDataColumn)
        For Each Row In View.Columns.OrderBy(Function(r) r.DataViewColumnOrder)
            If Row.IsVisible Then
                Dim Column As FENSALIXDataColumn = TryCast(Table.Columns.Item(Row.DataViewColumnName), FENSALIXDataColumn)
                If Column IsNot Nothing AndAlso Table.AllowAddingAsSearchColumn(Column) Then
                    SearchColumns.Add(Column)
                End If
            End If
        Next

        View.Filters.AddSearchColumns(SearchColumns, SearchText, True)
    End Sub

    ''' <summary>
    ''' Adds a tooltip that describes clearing and its Ctrl+X shortcut to the button created by the
    ''' base class.
    ''' </summary>
    Protected Friend Overrides Function GetClearButton() As FENSALIXButton
        Dim lbl As FENSALIXButton = MyBase.GetClearButton()
        lbl.ToolTipText = "Clear Text (Will Load all the Lookup Data when you have the Drop Down List open)" & vbCrLf &
        "(Shortcut Keys: Ctl + x)"
        Return lbl
    End Function


    ''' <summary>
    ''' After the base class has cleared the text, ReloadLookupIfNeeded sees the change. If the
    ''' control is focused and the list is open, it reloads the full list; otherwise it clears the
    ''' selection. The first row is then highlighted.
    ''' </summary>
    Protected Overrides Sub OnClearButtonClicked(e As CancelEventArgs)
        MyBase.OnClearButtonClicked(e)
        ReloadLookupIfNeeded()
        If m_Lookup IsNot Nothing Then
            Me.List.Grid.MoveToNearestRow(0)
        End If

    End Sub

    ''' <summary>
    ''' ContainerForm's events are bound with Handles; MainForm's LostFocus and Move handlers are
    ''' added manually in LoadDropDownList and removed on disposal.
    ''' </summary>
    Private WithEvents ContainerForm As Form
    Private WithEvents MainForm As Form


    Private Sub ContainerForm_Deactivate(sender As Object, e As EventArgs) Handles ContainerForm.Deactivate
        HideDropDownList()

    End Sub
    ''' <summary>
    ''' Ignored while the list is loading, because showing the list can take focus away from the
    ''' container form.
    ''' </summary>
    Private Sub ContainerForm_LostFocus(sender As Object, e As EventArgs) Handles ContainerForm.LostFocus
        If Not m_IsLoadingDropDownList Then HideDropDownList()

    End Sub
    Private Sub MainForm_LostFocus(sender As Object, e As EventArgs)
        HideDropDownList()
    End Sub

    ''' <summary>
    ''' When the user leaves the control, it resolves its text. Inside a floating window this is
    ''' delayed by 100 ms through the timer; otherwise it runs at once. It is skipped during loads,
    ''' code-driven text changes, and when the control is read-only or disabled.
    ''' </summary>
    Private Sub FENSALIXMultiColumnComboSearch_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus
        If Not m_IsLoadingDropDownList AndAlso Not m_blnTextChangingInCode AndAlso
            Not Me.ReadOnly AndAlso Me.Enabled Then
            If IsInFloatingWindow Then
                StartTimer(100)
            Else
                DataLoadTimer.Stop()
                ReloadLookupIfNeeded()
            End If
        End If
    End Sub
    ''' <summary>
    ''' The region-change, move and resize handlers all re-place the list so that it stays attached
    ''' under the control.
    ''' </summary>
    Private Sub ContainerForm_RegionChanged(sender As Object, e As EventArgs) Handles ContainerForm.RegionChanged
        UpdateListLocation()
    End Sub

    Private Sub ContainerForm_Move(sender As Object, e As EventArgs) Handles ContainerForm.Move
        UpdateListLocation()
    End Sub

    Private Sub ContainerForm_Resize(sender As Object, e As EventArgs) Handles ContainerForm.Resize
        UpdateListLocation()
    End Sub
    Private Sub MainForm_Move(sender As Object, e As EventArgs)
        UpdateListLocation()
    End Sub

    ''' <summary>
    ''' The list is never added to this control's Controls here, so it is disposed explicitly. The
    ''' main form's handlers are also detached, because that form can outlive the control. Any
    ''' exception during this clean-up is ignored.
    ''' </summary>
    Private Sub FENSALIXMultiColumnComboSearch_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        Try

            If m_List IsNot Nothing Then
                m_List.Dispose()
                m_List = Nothing
            End If

            If MainForm IsNot Nothing Then
                RemoveHandler MainForm.LostFocus, AddressOf MainForm_LostFocus
                RemoveHandler MainForm.Move, AddressOf MainForm_Move
            End If
        Catch ex As Exception

        End Try
    End Sub

#Region " Properties and Methods you can use with this control "

#Region " Properties you can get and set "

#Region " SelectedValue "

    ''' <summary>
    ''' Cached key of the current selection. The getters and setters compare against it to decide
    ''' whether SelectedValueChanged must be raised.
    ''' </summary>
    Public m_SelectedValue As Object

#Region " Properties you can get - SelectedValue "

    ''' <summary>
    ''' With KeepNotInListValueOnLeave the typed text is the value. Otherwise blank text gives
    ''' Nothing. If the list was not loaded for this text, or no key is cached yet, the best-scoring
    ''' lookup row for the text is found and its key is cached, so reading the property can query
    ''' the data.
    ''' </summary>
    Public Overridable Property SelectedValue As Object Implements ICCCLookupControl.SelectedValue
        Get
            If KeepNotInListValueOnLeave Then
                Return Me.Text
            Else

                If Len(Me.Text) = 0 Then
                    Return Nothing
                Else
                    If Not ListHasBeenLoadedForSearchText OrElse IsBlank(m_SelectedValue) Then
                        'this is filtering on Text that has been typed in as it assumes it is a unique value
                        Dim rowSelected As FENSALIXDataRow = GetSelectedRowUsingSearchText()
                        m_RowFromLookup = rowSelected

                        m_SelectedValue = GetSelectedKey(rowSelected)

                    End If
                    Return m_SelectedValue
                End If
            End If

        End Get
        Set(Value As Object)
            ' The setter stores the key first, then shows that key's lookup text while the guard
            ' flag stops the resulting TextChanged from starting a search. It raises
            ' SelectedValueChanged only when the key actually differs.
            Dim selectedValueHasChanged As Boolean = (Not FENSALIXDataTypeConverter.IsEqual(m_SelectedValue, Value))
            m_SelectedValue = Value

            If Me.m_Lookup IsNot Nothing Then

                m_blnTextChangingInCode = True

                Me.Text = FENSALIXLookup.GetTextForLookup(Me.m_Lookup, Value, m_BoundColumnName, m_MainRowFromDetailsForm)
                ' Recording the shown text as handled makes the change checks treat it as already
                ' searched.
                m_PreviousText = Text
                m_RowFromLookup = Nothing

                m_blnTextChangingInCode = False
            End If

            If selectedValueHasChanged Then
                OnSelectedValueChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The text is always returned trimmed, so every comparison and search in the control ignores
    ''' leading and trailing spaces.
    ''' </summary>
    Public Overrides Property Text As String Implements ICCCLookupControl.Text
        Get
            Return Trim(MyBase.Text)
        End Get
        Set(value As String)
            MyBase.Text = value
        End Set
    End Property

    Public Shadows Property SelectedText As String
        Get
            Return MyBase.SelectedText
        End Get
        Set(value As String)
            MyBase.SelectedText = value
        End Set
    End Property
#End Region

#Region " Settor "
    ''' <summary>
    ''' m_RowFromLookup caches the row behind the current key, so GetSelectedRow can skip a lookup;
    ''' it is cleared whenever the key or text changes.
    ''' </summary>
    Public m_RowFromLookup As FENSALIXDataRow
    Dim m_MainRowFromDetailsForm As FENSALIXDataRow
    Dim m_BoundColumnName As String
    Dim m_blnTextChangingInCode As Boolean
    Dim m_blnHasLoadedDropDownList As Boolean

    ''' <summary>
    ''' Commits the row highlighted in the list. With KeepNotInListValueOnLeave, the list's text
    ''' completes a matching prefix: typing "lon" with "London" highlighted gives "London", while
    ''' "lx" stays "lx".
    ''' </summary>
    Public Overloads Sub SetSelectedValue()
        If Not m_blnTextChangingInCode Then
            m_RowFromLookup = List.SelectedRow()
            Dim newValue As Object
            If KeepNotInListValueOnLeave Then
                Dim typedText As String = Me.Text
                Dim listText As String = FENSALIXDataTypeConverter.Convert(Of String)(List.SelectedValue)
                If Len(listText) > Len(typedText) AndAlso String.Equals(typedText, listText.Substring(0, Len(typedText)), StringComparison.OrdinalIgnoreCase) Then
                    typedText = listText
                End If
                newValue = typedText
            Else
                newValue = List.SelectedValue
            End If
            SetSelectedValue(newValue)
        End If
    End Sub
    ''' <summary>
    ''' Stores the details-form row and bound column used by GetTextForLookup before applying the
    ''' value, so the display text is resolved in that context.
    ''' </summary>
    Public Overloads Sub SetSelectedValue(Value As Object, MainRowFromDetailsForm As FENSALIXDataRow, BoundColumnName As String)
        If Not m_blnTextChangingInCode Then
            m_MainRowFromDetailsForm = MainRowFromDetailsForm
            m_BoundColumnName = BoundColumnName
            SetSelectedValue(Value)
        End If
    End Sub
    ''' <summary>
    ''' Hides the list before the guard check, so even a call made during a code-driven text change
    ''' closes it. When the key differs, the guard is set, the cached row is cleared and the key is
    ''' stored. The display text is derived from the key (or is the value itself with
    ''' KeepNotInListValueOnLeave).
    ''' </summary>
    Public Overridable Overloads Sub SetSelectedValue(Value As Object)
        DataLoadTimer.Stop()
        HideDropDownList()

        If m_blnTextChangingInCode Then Exit Sub


        Dim selectedValueHasChanged As Boolean = (Not FENSALIXDataTypeConverter.IsEqual(m_SelectedValue, Value))
        If selectedValueHasChanged Then
            m_RowFromLookup = Nothing
            m_blnTextChangingInCode = True
            m_SelectedValue = Value
        End If

        Dim Text As String
        If KeepNotInListValueOnLeave Then
            Text = FENSALIXDataTypeConverter.Convert(Of String)(Value)
        Else
            Text = FENSALIXLookup.GetTextForLookup(m_Lookup, m_SelectedValue, m_BoundColumnName, m_MainRowFromDetailsForm)
        End If
        Dim textHasChanged As Boolean = False
        ' The event is also raised when an unchanged key gets different text. For example, key 5
        ' shown after the user typed "smi" now displays "Smith", so both texts are non-blank and
        ' differ, and handlers still run.
        If Len(Text) > 0 AndAlso Len(m_PreviousText) > 0 AndAlso Not FENSALIXDataTypeConverter.IsEqual(Text, m_PreviousText) Then textHasChanged = True
        m_PreviousText = Text

        Me.Text = Text

        ' The guard is cleared before the event is raised, so text changes made by handlers are
        ' treated as user edits.
        m_blnTextChangingInCode = False

        If selectedValueHasChanged OrElse textHasChanged Then 'fire it an extra time so that it works when typing values
            OnSelectedValueChanged()
        End If


    End Sub

    ''' <summary>
    ''' Commits the list's highlighted row and replaces the typed text with that row's lookup text.
    ''' </summary>
    Public Overloads Sub SetSelectedRow()
        If Not m_blnTextChangingInCode Then
            Dim rowSelected As FENSALIXDataRow = List.SelectedRow()
            SetSelectedRow(rowSelected, True)
        End If
    End Sub
    ''' <summary>
    ''' Stores the row's key and the row itself. With UpdateText false, the user's typed text is
    ''' kept; the in-grid reload path uses this while the user is still typing.
    ''' </summary>
    Public Overloads Sub SetSelectedRow(RowFromLookup As FENSALIXDataRow, UpdateText As Boolean)
        If Not m_blnTextChangingInCode Then
            Dim newValue As Object

            newValue = GetSelectedKey(RowFromLookup)

            Dim selectedValueHasChanged As Boolean = (Not FENSALIXDataTypeConverter.IsEqual(m_SelectedValue, newValue))
            m_SelectedValue = newValue
            m_RowFromLookup = RowFromLookup

            m_blnTextChangingInCode = True
            If UpdateText Then
                m_PreviousText = FENSALIXLookup.GetTextForLookup(m_Lookup, RowFromLookup)
                Me.Text = m_PreviousText
            End If

            ' The event is raised while the guard is still set, so Text changes made by handlers
            ' do not start a new search.
            If selectedValueHasChanged Then OnSelectedValueChanged()
            m_blnTextChangingInCode = False
        End If
    End Sub


#End Region

#Region " Getter "
    Public Function GetSelectedRow() As FENSALIXDataRow
        Return GetSelectedRow(True)
    End Function
    ''' <summary>
    ''' The selected row as the caller's row type; Nothing where none is selected or it is another type.
    ''' </summary>
    Public Function GetSelectedRow(Of R As FENSALIXDataRow)(Optional AllowLoadLookup As Boolean = True) As R
        Return TryCast(GetSelectedRow(AllowLoadLookup), R)
    End Function
    ''' <summary>
    ''' Blank text always gives Nothing. Otherwise the cached row is used, or the row is looked up
    ''' from the lookup by the cached key; AllowLoadLookup controls whether that lookup may load
    ''' data.
    ''' </summary>
    Public Function GetSelectedRow(AllowLoadLookup As Boolean) As FENSALIXDataRow
        Dim rowSelected As FENSALIXDataRow = Nothing

        If Len(Me.Text) > 0 Then
            rowSelected = m_RowFromLookup
            If rowSelected Is Nothing AndAlso Me.Lookup IsNot Nothing Then
                rowSelected = Me.Lookup.GetRowForLookup(m_SelectedValue, AllowLoadLookup)
            End If
        End If
        Return rowSelected
    End Function
    ''' <summary>
    ''' Reads the lookup's value-member column from the row; a missing row gives Nothing, which
    ''' clears the selection.
    ''' </summary>
    Private Function GetSelectedKey(RowFromLookup As FENSALIXDataRow) As Object
        Dim newValue As Object = Nothing
        If RowFromLookup IsNot Nothing Then
            newValue = RowFromLookup(m_Lookup.LookupValueMember)

        End If
        Return newValue
    End Function
#End Region

#Region " Events "

    Public Event SelectedValueChanged As EventHandler
    Protected Overridable Sub OnSelectedValueChanged()
        RaiseEvent SelectedValueChanged(Me, New EventArgs)
    End Sub
    ''' <summary>
    ''' Only user edits start the debounced search; code-driven changes are filtered out by the
    ''' guard flag.
    ''' </summary>
    Private Sub FENSALIXMultiColumnComboSearchable_TextChanged(sender As Object, e As EventArgs) Handles Me.TextChanged
        If Not m_blnTextChangingInCode Then
            EnsureListIsLoadedForText()
        End If
    End Sub

    ''' <summary>
    ''' The debounce delay is 1000 ms when data is reloaded from the database, when the table holds
    ''' more than 500 rows, or when there is no lookup; otherwise it is 200 ms. For example, 300
    ''' rows searched in memory wait 200 ms.
    ''' </summary>
    Private ReadOnly Property TimeInMsToWaitForUserToStopTyping As Integer
        Get
            If m_Lookup IsNot Nothing Then
                If ShouldReloadData Then
                    Return 1000
                Else

                    If Lookup.DataTable.Rows.Count > 500 Then ' Use bigger wait time when we have lots of data
                        Return 1000
                    Else
                        Return 200 'good response time for searching in memory
                    End If
                End If
            Else
                Return 1000
            End If
        End Get
    End Property

    ''' <summary>
    ''' Called for each user text change. It stops the pending tick and restarts it only when the
    ''' text really differs, so the reload runs once typing has paused for the debounce delay.
    ''' </summary>
    Public Sub EnsureListIsLoadedForText()
        DataLoadTimer.Stop()

        Dim newText As String = Me.Text

        If GetHasChangedTextSoNeedsUpdating(newText) Then
            'Wait till user has stopped typing and then reload the lookup in the dropdownlist
            m_RowFromLookup = Nothing

            StartTimer(TimeInMsToWaitForUserToStopTyping)

            'And if the value does not exist in list and is now blank then set to Nothing
            If Len(newText) = 0 OrElse KeepNotInListValueOnLeave Then
                'we have finished editing so clear the selected value and raise a change event
                m_blnTextChangingInCode = True
                OnSelectedValueChanged()
                m_blnTextChangingInCode = False
                m_blnUserHasJustSetTextBlank = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Without a lookup the timer is left stopped, so no reload can be scheduled.
    ''' </summary>
    Private Sub StartTimer(Interval As Integer)
        DataLoadTimer.Stop()
        If m_Lookup IsNot Nothing Then
            DataLoadTimer.Interval = Interval
            DataLoadTimer.Start()
        End If
    End Sub

    ''' <summary>
    ''' The timer is stopped at once so each debounce produces a single reload.
    ''' </summary>
    Private Sub DataLoadTimer_Tick(sender As Object, e As EventArgs) Handles DataLoadTimer.Tick
        DataLoadTimer.Stop()
        ReloadLookupIfNeeded()
    End Sub

    ''' <summary>
    ''' Text counts as changed when it differs from the last handled text, trimmed and
    ''' case-insensitive; two blanks never count.
    ''' </summary>
    Private Function GetHasChangedTextSoNeedsUpdating(Text As String) As Boolean

        Dim newText As String = Trim(Text)
        Dim oldText As String = Trim(m_PreviousText)
        Dim textHasChanged As Boolean = False
        If Len(oldText) = 0 AndAlso Len(newText) = 0 Then
            textHasChanged = False
        Else
            textHasChanged = Not String.Equals(oldText, newText, StringComparison.OrdinalIgnoreCase)

        End If

        'if the control does not live in the grid
        If Not Me.DoesControlLiveInGrid AndAlso m_RowFromLookup IsNot Nothing AndAlso m_RowFromLookup.RowState <> DataRowState.Detached AndAlso Not textHasChanged Then
            'work out current text from lookup row to compare with previous text
            Dim newRowText As String = Nothing
            If m_Lookup IsNot Nothing Then
                newRowText = Trim(FENSALIXLookup.GetTextForLookup(m_Lookup, m_RowFromLookup))
            End If

            textHasChanged = Not String.Equals(oldText, newRowText, StringComparison.OrdinalIgnoreCase)
        End If

        Return textHasChanged
    End Function

    ''' <summary>
    ''' Entry point for the timer tick, focus loss and clear button; it reloads only as far as the
    ''' text change requires.
    ''' </summary>
    Public Sub ReloadLookupIfNeeded()
        Dim newText As String = Me.Text
        Dim textHasChanged As Boolean = GetHasChangedTextSoNeedsUpdating(newText)
        ReloadLookupInner(textHasChanged)
    End Sub
    ''' <summary>
    ''' Marks the table as not loaded and forces the changed-text path, so the list is rebuilt even
    ''' when the text is unchanged.
    ''' </summary>
    Public Sub ReloadLookup()
        'make sure data is loaded
        If m_Lookup IsNot Nothing Then
            m_Lookup.DataTable.HasLoadedData = False
        End If
        ReloadLookupInner(True)
    End Sub
    ''' <summary>
    ''' Two paths. While the control or its open list has focus, it refreshes the list for the text.
    ''' Once focus has gone, it turns the text into a final selection and closes the list.
    ''' </summary>
    Private Sub ReloadLookupInner(UserHasChangedTextSoNeedsUpdating As Boolean)
        DataLoadTimer.Stop()
        If m_Lookup IsNot Nothing AndAlso Not Me.IsDisposed Then

            ' The open list counts as focus too, so clicking into the list does not commit or
            ' close it.
            Dim controlHasFocus As Boolean = (Me.Focused AndAlso Me.Visible) OrElse
                                             (m_List IsNot Nothing AndAlso m_List.Visible AndAlso
                                              (m_List.Focused OrElse Form.ActiveForm Is m_List))
            Dim newText As String = Text
            ' Marks the current text as handled before either path runs, so later change checks
            ' compare against it.
            m_PreviousText = newText
            If controlHasFocus Then
                If UserHasChangedTextSoNeedsUpdating Then
                    m_RowFromLookup = Nothing
                    m_SelectedValue = Nothing

                    ' Blank text only reloads the full list when it is already open; non-blank
                    ' text opens the filtered list.
                    If IsBlank(newText) Then
                        If List.Visible Then LoadDropDownList(True)
                    Else
                        LoadDropDownList(False)

                        ' Inside a grid the top match is taken as the value without changing the
                        ' typed text. The blank flag stops an empty edit from re-selecting a row.
                        If Not KeepNotInListValueOnLeave AndAlso DoesControlLiveInGrid() Then
                            Dim rowSelected As FENSALIXDataRow = List.SelectedRow()

                            If m_blnHasLoadedDropDownList AndAlso rowSelected IsNot Nothing Then
                                'if text given or the user hasnt just set the text to blank
                                If Len(newText) > 0 OrElse Not m_blnUserHasJustSetTextBlank Then

                                    SetSelectedRow(rowSelected, False)

                                End If
                            End If

                        End If
                    End If
                End If
            Else
                ' After focus has left: blank text takes the list's highlighted row if the list is
                ' open and the user did not just blank the text, and otherwise clears the
                ' selection. Non-blank text is matched to the best-scoring row when it changed, or
                ' the list's row is taken.
                If IsBlank(newText) Then
                    If List.Visible AndAlso Not m_blnUserHasJustSetTextBlank Then
                        SetSelectedValue()
                    Else
                        m_RowFromLookup = Nothing
                        m_SelectedValue = Nothing
                        m_PreviousText = Nothing
                    End If
                Else
                    If Not KeepNotInListValueOnLeave Then
                        If UserHasChangedTextSoNeedsUpdating Then
                            SetSelectedRowUsingSearchText()
                        Else
                            If List.Visible Then SetSelectedValue()
                        End If
                    End If
                End If
                HideDropDownList()
            End If

            ' Public flag set from outside; when set, the list is always closed after a reload.
            If m_ControlHasBeenFinishedWith Then
                HideDropDownList()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Finds the single best match for the typed text. When reloading is allowed, an empty clone of
    ''' the table is loaded from a filtered copy of the view and the row with the highest search
    ''' score is taken. Otherwise rows in memory are scored and sorted by score, then by the view's
    ''' sort order.
    ''' </summary>
    Private Function GetSelectedRowUsingSearchText() As FENSALIXDataRow
        Dim rowSelected As FENSALIXDataRow = Nothing

        If AllowReloadData() Then
            Dim Table As FENSALIXDataTable = TryCast(Me.Lookup.DataTable.Clone, FENSALIXDataTable)
            Dim View As FENSALIXDataViewDataSet = Me.Lookup.DataView.Copy("TempLookupSearch", True, False, True, True, False)
            AddSearchColumns(Table, View, Me.Text)

            Table.Load(View)
            If Table.Rows.Count > 0 Then
                rowSelected = TryCast(Table.Select("", FENSALIXDataTable.SearchScoreColumnName & " DESC", DataViewRowState.CurrentRows).FirstOrDefault, FENSALIXDataRow)
            End If
        Else


            Dim Table As FENSALIXDataTable = Me.Lookup.DataTable

            Dim View As FENSALIXDataViewDataSet = Me.Lookup.DataView.Copy("TempLookupSearch", False, False, True, True, False)
            AddSearchColumns(Table, View, Me.Text)

            Table.UpdateSearchScore(View)

            Dim SortOrderString As String = DataAccess.CCCSQLLanguageWriter.CreateSQLWriterForADONET.BuildOrderByClause(View, False)
            If Len(SortOrderString) > 0 Then SortOrderString = ", " & SortOrderString

            SortOrderString = FENSALIXDataTable.SearchScoreColumnName & " DESC" & SortOrderString

            ' Ties in search score fall back to the view's own order. For example, two rows that
            ' both score highest give the one the view sorts first.
            Dim SortedView As New DataView(Table, "", SortOrderString, DataViewRowState.CurrentRows)
            If SortedView.Count > 0 Then
                rowSelected = TryCast(SortedView(0).Row, FENSALIXDataRow)
            End If
        End If

        Return rowSelected
    End Function

    ''' <summary>
    ''' Replaces the typed text with the matched row's lookup text; with no match, the key becomes
    ''' Nothing and the text is whatever GetTextForLookup returns for no row.
    ''' </summary>
    Private Sub SetSelectedRowUsingSearchText()
        Dim rowSelected As FENSALIXDataRow = GetSelectedRowUsingSearchText()

        m_blnTextChangingInCode = True
        m_RowFromLookup = rowSelected

        Dim newValue As Object = GetSelectedKey(rowSelected)
        Dim selectedValueHasChanged As Boolean = (Not FENSALIXDataTypeConverter.IsEqual(m_SelectedValue, newValue))
        m_SelectedValue = newValue
        Me.Text = FENSALIXLookup.GetTextForLookup(Me.m_Lookup, rowSelected)
        m_PreviousText = Me.Text

        If selectedValueHasChanged Then
            OnSelectedValueChanged()
        End If
        m_blnTextChangingInCode = False
    End Sub
#End Region

#End Region

#Region " Setting Data Values in ComboBox "

    'Data in the combobox comes from the list item you have selected. The error provider will reference this

    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property MaintainDataForComboHelper As FENSALIXMaintainDataForComboHelper
        Get
            ' Created again if the constructor's instance was cleared, so callers never get
            ' Nothing.
            If m_MaintainDataForComboHelper Is Nothing Then m_MaintainDataForComboHelper = New FENSALIXMaintainDataForComboHelper
            Return m_MaintainDataForComboHelper
        End Get
    End Property

    Dim m_MaintainDataForComboHelper As FENSALIXMaintainDataForComboHelper

    Public Sub MaintainDataForCombo(MaintenanceForm As CCCbaseForm, OptionalTextToFind As String)
        MaintainDataForCombo(MaintenanceForm, OptionalTextToFind, Nothing)
    End Sub
    ''' <summary>
    ''' Sets the helper's combo back-reference to this control before delegating, so the helper acts
    ''' on the control it was called from.
    ''' </summary>
    Public Sub MaintainDataForCombo(MaintenanceForm As CCCbaseForm, OptionalTextToFind As String, OptionalColumnToFindOn As String) Implements ICCCLookupControl.MaintainDataForCombo
        MaintainDataForComboHelper.combo = Me
        MaintainDataForComboHelper.MaintainDataForCombo(MaintenanceForm, OptionalTextToFind, OptionalColumnToFindOn)
    End Sub


#End Region

#End Region

#End Region

    ''' <summary>
    ''' Set when the user's text change leaves the box blank or uses KeepNotInListValueOnLeave.
    ''' Navigation keys clear it; the reload paths read it to avoid re-selecting a row.
    ''' </summary>
    Dim m_blnUserHasJustSetTextBlank As Boolean
    Public m_ControlHasBeenFinishedWith As Boolean


    ''' <summary>
    ''' Keyboard handling for an editable control with a lookup. Down opens or moves through the
    ''' list. Ctrl+Down opens the full list. Up, PageDown and PageUp move only while the list is
    ''' open. Tab commits the highlighted row. Letters and digits are marked as handled.
    ''' </summary>
    Private Sub FENSALIXMultiColumnComboSearchable_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        If Not Me.ReadOnly AndAlso Me.Enabled AndAlso m_Lookup IsNot Nothing Then

            If e.KeyCode = Keys.Down Then
                ' When the list is open but was loaded for older text, Down reloads it for the
                ' current text instead of moving.
                If List.Visible Then
                    If ListHasBeenLoadedForSearchText Then
                        List.Grid.MoveNext()
                    Else
                        LoadDropDownList(False)
                    End If
                    e.Handled = True
                Else
                    If e.Control Then
                        LoadDropDownList(True)
                    Else
                        LoadDropDownList(False)
                    End If
                End If
                m_blnUserHasJustSetTextBlank = False
            ElseIf e.KeyCode = Keys.Up Then

                If List.Visible Then
                    List.Grid.MovePrevious()
                    e.Handled = True
                End If
                m_blnUserHasJustSetTextBlank = False
            ElseIf e.KeyCode = Keys.PageDown Then
                If List.Visible Then
                    List.Grid.MoveNextPage()
                    e.Handled = True
                End If
                m_blnUserHasJustSetTextBlank = False
            ElseIf e.KeyCode = Keys.PageUp Then

                If List.Visible Then
                    List.Grid.MovePreviousPage()
                    e.Handled = True
                End If
                m_blnUserHasJustSetTextBlank = False
            ElseIf e.KeyCode = Keys.Tab Then

                ' Tab commits the list's highlighted row and closes the list before focus moves
                ' on.
                SetSelectedRow()

                HideDropDownList()

            ElseIf e.Shift AndAlso e.KeyCode = Keys.F1 Then

                ' Shift+F1 shows field info only when the direct parent is not exactly
                ' FENSALIXField. Subclasses of it still get the info.
                If Not e.Handled AndAlso Me.Parent IsNot Nothing AndAlso Me.Parent.GetType IsNot GetType(FENSALIXField) Then

                    e.Handled = True
                    e.SuppressKeyPress = True

                    FENSALIXMessagePresentation.ShowFieldInfo(Me, "", Me.SelectedValue, Nothing, Nothing, Lookup, FieldPermissions.FieldDataHidden, Nothing)

                End If

            Else

                ' The key code is converted to a character and upper-cased, so letters and digits
                ' are recognised whatever the Shift state.
                Dim k As Char = UCase(Chr(e.KeyCode))

                If (k >= "A" AndAlso k <= "Z") OrElse (k >= "0" AndAlso k <= "9") Then
                    e.Handled = True
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Processes a command key.
    ''' Extra functionality is provided as FENSALIXMultiColumnComboSearchableList is a toolstrip - with FENSALIXContextMenuStrip
    ''' 
    ''' To test checks that this function is implementing do these things:
    ''' 1) With an a complete list of values in this combo & the list dropdown open
    ''' 2) Press Escape
    ''' 3) Press Enter - check back here with F and processing VK_Return (13)
    ''' 4) Click elsewhere on the form
    ''' Then:
    ''' 5) Click within the combo
    ''' 6) Use up and down arrow keys to change the value in the combo
    ''' 7) Click elsewhere on the form
    ''' Then:
    ''' 8) Click within the combo
    ''' 9) Type in some text
    ''' 10) Click elsewhere on the form to set text
    ''' </summary>
    ''' <param name="msg">The Windows <see cref="T:System.Windows.Forms.Message" /> to process.</param>
    ''' <param name="keyData">One of the <see cref="T:System.Windows.Forms.Keys" /> values that represents the key to process.</param>
    ''' <returns>
    ''' true if the character was processed by the control; otherwise, false.
    ''' </returns>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        ' Escape, and Enter while the list is open, are consumed here so the form does not act on
        ' them; Enter commits the highlighted row. Alt+Left or Alt+Right resolves the text and
        ' closes the list before the keys pass on. Ctrl+A selects all text.
        If keyData = Keys.Escape Then
            If List IsNot Nothing AndAlso List.Visible Then
                Me.HideDropDownList()
                Return True
            Else
                Return MyBase.ProcessCmdKey(msg, keyData)
            End If

        ElseIf keyData = Keys.Enter Then
            If List IsNot Nothing AndAlso List.Visible Then
                Me.SetSelectedRow()
                HideDropDownList()
                Return True
            Else
                Return MyBase.ProcessCmdKey(msg, keyData)
            End If


        ElseIf keyData = (Keys.Right Or Keys.Alt) Or
            keyData = (Keys.Left Or Keys.Alt) Then
            ReloadLookupIfNeeded()
            Me.HideDropDownList()
            Return MyBase.ProcessCmdKey(msg, keyData)
        ElseIf keyData = (Keys.A Or Keys.Control) Then
            MyBase.SelectAll()
            Return True
        Else
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If
    End Function

    ''' <summary>
    ''' With the list open, the wheel scrolls it: a standard notch (delta 120) moves the top row by
    ''' 6. With the list closed and the control editable, the wheel either opens the full list (when
    ''' reloading) or steps the value through the lookup's rows in view order.
    ''' </summary>
    Private Sub FENSALIXMultiColumnComboSearchable_MouseWheel(sender As Object, e As MouseEventArgs) Handles Me.MouseWheel
        Dim List As FENSALIXMultiColumnComboSearchableList = Me.List

        If List IsNot Nothing Then

            If List.Visible Then
                List.grdSearch.DataGrid.FirstRow -= CInt(e.Delta / 20)

            ElseIf Not Me.ReadOnly Then

                If ShouldReloadData Then
                    LoadDropDownList(True)
                Else
                    Dim Lookup As FENSALIXLookup = Me.Lookup

                    List.GridRefresh()

                    ' Reading SelectedValue can resolve typed text to a key before the current row
                    ' position is searched for.
                    Dim currentKey As Object = Me.SelectedValue

                    Dim SortOrderString As String = DataAccess.CCCSQLLanguageWriter.CreateSQLWriterForADONET.BuildOrderByClause(Lookup.DataView, False, False, Nothing, Nothing)
                    Dim DataRows() As DataRow = Lookup.DataTable.Select("", SortOrderString)

                    Dim currentIndex As Integer = 0
                    Dim newIndex As Integer?

                    For Each row As FENSALIXDataRow In DataRows
                        Dim newKey As Object = row.GetItemData(Lookup.LookupValueMemberColumn)
                        If FENSALIXDataTypeConverter.IsEqual(currentKey, newKey) Then
                            newIndex = currentIndex
                            Exit For
                        End If
                        currentIndex += 1
                    Next

                    ' Wheel down (negative delta) moves to the next row and wheel up to the
                    ' previous one. An unmatched key starts at the first row on wheel down, or the
                    ' last row on wheel up. For example, keys 10, 20, 30 with 20 selected and a
                    ' wheel-down go to 30.
                    If newIndex IsNot Nothing Then
                        If e.Delta < 0 Then
                            newIndex += 1
                        Else
                            newIndex -= 1
                        End If
                    Else
                        If e.Delta < 0 Then
                            newIndex = 0
                        Else
                            newIndex = DataRows.Count - 1
                        End If
                    End If

                    ' Stepping past either end clears the index, so the value stays put; for
                    ' example, at 30 a wheel-down gives index 3, beyond the last index 2.
                    If newIndex IsNot Nothing Then
                        If newIndex < 0 Then
                            newIndex = Nothing
                        ElseIf newIndex > DataRows.Count - 1 Then
                            newIndex = Nothing
                        End If
                    End If

                    If newIndex IsNot Nothing Then
                        Dim keyValue As Object = TryCast(DataRows(newIndex.Value), FENSALIXDataRow).GetItemData(Lookup.LookupValueMemberColumn)
                        Me.SelectedValue = keyValue
                        MyBase.SelectAll()
                    End If

                End If
            End If
        End If
    End Sub


End Class
