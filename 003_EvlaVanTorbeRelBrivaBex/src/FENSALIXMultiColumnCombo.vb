Imports System.ComponentModel
Imports EvlaVan.TorbeRel.VallaDor
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports System.Runtime.InteropServices

''' <summary>
''' Janus MultiColumnCombo whose rows come from a FENSALIXLookup that is loaded on first need
''' (focus, drop-down, typing, arrow keys). Until the rows are loaded, the value is held in
''' m_SelectedValue.
''' </summary>
<ToolboxItem(True)>
<DesignTimeVisible(True)>
Public Class FENSALIXMultiColumnCombo : Inherits MultiColumnCombo
    Implements ICCCLookupControl

    ''' <summary>
    ''' Shadows: handlers attached through a MultiColumnCombo reference get the base event, not
    ''' this one.
    ''' </summary>
    Public Shadows Event SelectedValueChanged As EventHandler

    Public Sub New()
        MyBase.New()

        ' Created empty so SetContextMenu can reuse it and add the Refresh item later.
        Me.ContextMenuStrip = New ContextMenuStrip
    End Sub

    ''' <summary>
    ''' If you get a value not in the list then changing the value to some
    ''' lookup control can cause the value in the control to revert back to the
    ''' first value in the lookup list.
    ''' </summary>
    ''' <remarks>
    ''' This is a feature of the connection between the dropdown list and the 
    ''' underlying combo itself (which doesn't contain the underlying values).
    ''' If you request a value not in the list you would want the combo to 
    ''' revert back to the last selected value. However, Janus reverts back to
    ''' the first value instead. It is likely this was implemented by Janus to
    ''' protect newbies from having an empty combo box when the first time they
    ''' put a value into the combo it came from a data row that had a value 
    ''' that did not exist in the combo. However, it causes problems if you 
    ''' redefine a value to a list and that value has been used in one of the
    ''' rows in the grid and can result in the grid viewing as blank even though
    ''' the value exists.
    '''
    ''' By default (when this value is set to False) the MultiColumnCombo we
    ''' use will fall back to the first value in the list. However, by setting
    '''  this value to true, if you request a value not in the list then selecting
    ''' another control will keep the value you entered previously. 
    ''' </remarks>
    <DefaultValue(False)>
    Public Property KeepNotInListValueOnLeave As Boolean

    ''' <summary>
    ''' NotInList is judged only once the list has been loaded. Errors while clearing are
    ''' ignored so the base OnLeave always runs.
    ''' </summary>
    Protected Overrides Sub OnLeave(e As EventArgs)
        If Not Me.IsDisposed AndAlso HasLoadedDropDownList Then
            Try
                If NotInList Then
                    If Not KeepNotInListValueOnLeave Then
                        ' DBNull rather than Nothing, so bound data receives a database null.
                        Value = System.DBNull.Value
                    End If
                End If
            Catch ex As Exception
            End Try
        End If

        MyBase.OnLeave(e)
    End Sub

    Protected Overrides Sub OnKeyUp(e As KeyEventArgs)

        If e.KeyCode = Keys.Down OrElse e.KeyCode = Keys.Up Then
            If Not Me.ReadOnly AndAlso Enabled Then
                'Get Lookup Data if not already loaded (as we are about to use it here)
                If HasDropDownListThatNeedsLoading Then
                    ' KeepText True keeps what the user typed. The arrow step is then applied
                    ' to the freshly loaded rows, and an index past either end is swallowed by
                    ' the catch.
                    EnsureDropDownListIsLoaded(True)

                    Try
                        If e.KeyCode = Keys.Up Then
                            SelectedIndex -= 1
                        ElseIf e.KeyCode = Keys.Down Then
                            SelectedIndex += 1
                        End If
                    Catch ex As Exception
                        'ignore - do nothing
                    End Try

                End If
                ' With rows present and nothing chosen, an arrow key selects the first row.
                If Value Is Nothing AndAlso DropDownList.RecordCount > 0 Then
                    SelectedIndex = 0
                End If
            End If
        ElseIf e.KeyCode = Keys.Delete Then
            If Not Me.ReadOnly AndAlso Enabled Then
                ' Both are reset so no item stays selected.
                SelectedItem = Nothing
                SelectedIndex = -1
            End If
        End If

        MyBase.OnKeyUp(e)
    End Sub

#Region "Lookup Creator"

    ''' <summary>
    ''' Used at design time so the user can create the lookup object here.
    ''' Used at run time to create the lookup from a form.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property LookupCreator As FENSALIXLookupCreator
#End Region

#Region "Lookup"

    Private m_Lookup As FENSALIXLookup

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Lookup As FENSALIXLookup Implements ICCCLookupControl.Lookup
        Get
            ' Created on first read only. A later change to LookupCreator does not replace an
            ' existing lookup.
            If m_Lookup Is Nothing AndAlso Not LookupCreator Is Nothing Then
                m_Lookup = LookupCreator.CreateLookup
            End If
            Return m_Lookup
        End Get
        Set(ByVal Value As FENSALIXLookup)
            ' A lookup whose table already holds data is always treated as changed, so
            ' whatever replaces it is reloaded on next use.
            If m_Lookup IsNot Nothing AndAlso
                m_Lookup.DataTable IsNot Nothing AndAlso
                m_Lookup.DataTable.HasLoadedData Then
                m_blnHasLoadedDropDownList = False
            Else
                Dim strExistingView As String = ""
                'If combo has a lookup but no table loaded then there is only the
                'configured DataView which might be something then the combo is 
                'loaded (disabling permissions programatically) and the View changes
                'to something more specific. The combo should reload data but
                'm_Lookup.DataTable will still have the last loaded data so the 
                'checks above will fail (because the Description returned is the
                'last loaded one, not the configured DataView). Instead of using 
                '.Description we need to check the laziest DataView.  GetViewDescriptionForCache
                'does not return any permissions disabled because the extra permissions 
                'are not defined in the DataView, they are done programatically later.
                If m_Lookup IsNot Nothing AndAlso m_Lookup.DataView IsNot Nothing Then
                    strExistingView = m_Lookup.DataView.GetViewDescriptionForCache
                End If
                Dim strNewView As String = ""
                If Value IsNot Nothing AndAlso Value.DataView IsNot Nothing Then
                    strNewView = Value.DataView.GetViewDescriptionForCache
                End If
                ' Only a change in cache description forces a reload. For example, assigning
                ' Nothing over Nothing compares "" with "" and keeps the loaded flag.
                If strNewView <> strExistingView Then
                    m_blnHasLoadedDropDownList = False
                End If
            End If

            m_Lookup = Value
            ' Rebuilt because the Refresh item depends on the new lookup's AllowReloadData.
            ' Once added the item is never removed, and RefreshClicked checks AllowReloadData
            ' again.
            Me.SetContextMenu()
        End Set
    End Property

    Protected Overridable Sub SetContextMenu()
        Dim mnu As ContextMenuStrip = If(Me.ContextMenuStrip, New ContextMenuStrip)
        mnu.ShowImageMargin = False

        AddRefreshContextMenuItemIfRequired(mnu)

        ' An empty strip is not assigned, so the strip from the constructor stays.
        If mnu.Items.Count > 0 Then
            'Only add the context menu if it had things added to it
            Me.ContextMenuStrip = mnu
        End If
    End Sub

    Private Sub AddRefreshContextMenuItemIfRequired(mnu As ContextMenuStrip)
        With mnu.Items
            ' The key "Refresh" matches the Name set below, so repeated calls from Lookup and
            ' list loading add the item once.
            If Not .ContainsKey("Refresh") AndAlso
            Not Lookup Is Nothing AndAlso
            Not Lookup.DataTable Is Nothing AndAlso
            Lookup.DataTable.AllowReloadData Then
                Dim cmdRefresh As ToolStripButton = New ToolStripButton("Refresh")
                ' Name must stay "Refresh" for the ContainsKey check above.
                cmdRefresh.Name = cmdRefresh.Text
                cmdRefresh.Image = BrivaBexResourcesLibrary.Refresh
                cmdRefresh.ImageAlign = ContentAlignment.MiddleLeft
                cmdRefresh.TextImageRelation = TextImageRelation.ImageBeforeText
                cmdRefresh.ToolTipText = "Reload data for the list from the database" & vbNewLine &
                                     "NOTE: Also removes any cached data for this Data Source."
                cmdRefresh.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                cmdRefresh.Width = 70
                AddHandler cmdRefresh.Click, AddressOf RefreshClicked
                .Add(cmdRefresh)
                BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(mnu)
            End If
        End With
    End Sub

    Protected Overridable Sub RefreshClicked(sender As Object, e As System.EventArgs)
        If Not Lookup Is Nothing AndAlso
        Not Lookup.DataTable Is Nothing AndAlso
        Lookup.DataTable.AllowReloadData Then
            Try
                Cursor = Cursors.WaitCursor
                ' Read before ClearList. Once the list is cleared, SelectedValue returns
                ' m_SelectedValue instead of the current value, and the reload restores the
                ' selection from this field.
                m_SelectedValue = SelectedValue
                ' True also removes the local data cache for this source, so the reload is not
                ' served from cached data.
                ClearList(True)
                EnsureDropDownListIsLoaded(False)
                ' The cursor is reset on both paths, and the exception is rethrown unchanged.
                Cursor = Cursors.Default

            Catch ex As Exception
                Cursor = Cursors.Default
                Throw
            End Try
        End If
    End Sub

    ''' <summary>
    ''' If you to clear the cached list (eg because values have been added from another
    ''' form then re-call it the datatable is cleared and HasLoadedData is set to false.
    ''' </summary>
    ''' <remarks>This means EnsureDropDownListIsLoaded will reload the list from the cache
    ''' (or reask the database if not in the cache)</remarks>
    Public Sub ClearList(ByVal AlsoClearCache As Boolean)

        m_blnHasLoadedDropDownList = False
        If Not Lookup Is Nothing AndAlso Not Lookup.DataTable Is Nothing Then
            'We have data to remove
            m_blnTextChangingInCode = True
            If AlsoClearCache Then
                FENSALIXDataCache.RemoveLocalCacheForDataSource(Lookup.DataTable)
            End If
            Lookup.DataTable.Clear()
            Lookup.DataTable.HasLoadedData = False
            m_blnTextChangingInCode = False
        End If

    End Sub
#End Region

#Region "Dropdown Loading"
    Private m_blnHasLoadedDropDownList As Boolean

    ''' <summary>
    ''' The dropdown isn't populated with the data from the Lookup until the drop down is clicked.
    ''' However, the text searching takes place and sorting/selection (see FENSALIXMaintainDataForComboHelper) 
    ''' works on data rows by storing the row where that is possible. This won't work until the 
    ''' dropdown is populated so in that circumstance we need to ensure that the dropdown is 
    ''' populated even though the user hasn't explicitly clicked the dropdown button.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public Property HasLoadedDropDownList As Boolean
        Get
            Return m_blnHasLoadedDropDownList
        End Get
        Set(value As Boolean)
            m_blnHasLoadedDropDownList = value
        End Set
    End Property
#End Region

#Region "Dropdown"

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Protected ReadOnly Property HasDropDownListThatNeedsLoading() As Boolean
        Get
            ' Needs loading when not yet loaded and a lookup exists or can be created.
            If Not m_blnHasLoadedDropDownList AndAlso
                (m_Lookup IsNot Nothing OrElse Not LookupCreator Is Nothing) Then
                Return True
            End If

            ' This getter has a side effect. When ValueMember is "Value" outside a text
            ' change, it drops m_Lookup, so the next Lookup read rebuilds it from
            ' LookupCreator and the list counts as needing a load.
            If Not IsSelectedValueChange AndAlso ValueMember = "Value" Then
                If m_Lookup Is Nothing OrElse m_Lookup.DataTable.DataSourceName = "User Defined Field Lookup Values" Then
                    m_Lookup = Nothing
                    Return True
                End If

            End If
            Return False
        End Get
    End Property

    'Added to fix the later code that checks whether to change the text of the control. When
    'we are in a SelectedValue change then the control needs to change. If the user changes the
    'text then the text should not change the control.
    Protected Property IsSelectedValueChange As Boolean = False
#End Region

#Region "OnDropDown"
    Protected Overrides Sub OnDropDown(ByVal e As System.EventArgs)
        ' Loads before the base opens the list, then widens the columns to fit the loaded
        ' data.
        EnsureDropDownListIsLoaded(False)
        FENSALIXJanusGridExLibrary.ExpandDropDownColumnsToFit(Me)
        MyBase.OnDropDown(e)
    End Sub
#End Region

#Region "FormattingRow"
    ''' <summary>
    ''' Attached on each load. Masks every column DoesColumnNeedBlankingOut reports with the
    ''' same "******" used for NoView values.
    ''' </summary>
    Private Sub FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs)
        For Each col As GridEXColumn In e.Row.Table.Columns
            If FENSALIXWinDataGrid.DoesColumnNeedBlankingOut(col) Then
                e.Row.Cells(col).Text = "******"
            End If
        Next
    End Sub
#End Region

#Region "Permissions"
    ''' <summary>
    ''' Always True in this class; derived controls may override it.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public Overridable ReadOnly Property ShouldUsePermissionsForLookupDropdown As Boolean
        Get
            Return True
        End Get
    End Property
#End Region

#Region "EnsureInListValueIsCorrectlySet"
    ''' <summary>
    ''' Row context from the last SetSelectedValue call that had a row. The SelectedValue and
    ''' interface setters pass Nothing, which turns off masking and row descriptions in
    ''' EnsureTextIsDisplayedToUser.
    ''' </summary>
    Private m_Row As DataRow
    Private m_BoundColumnName As String

    ''' <summary>
    ''' Shows the value blanked out when the current user has no view permission
    ''' on the main column of the lookup.
    ''' </summary>
    ''' <param name="Row">The row from which the value was derived</param>
    ''' <param name="BoundColumnName">The Column Name that the value is bound to</param>
    Protected Overridable Sub BlankDropDownIfNoViewPermissions(ByVal Row As DataRow, ByVal BoundColumnName As String)
        Dim objColumn As FENSALIXDataColumn =
            TryCast(FENSALIXLookup.FindMainColumnForLookup(BoundColumnName, Row, Lookup), FENSALIXDataColumn)
        If Not objColumn Is Nothing AndAlso
            FENSALIXPermissionsLibrary.GetFieldPermissions(FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing), objColumn) = FieldPermissions.FieldDataHidden Then
            ' The value is kept; only the displayed text is masked.
            SetSelectedValue(FENSALIXBlankLibrary.NoBlank(SelectedValue, Nothing), "******")
        End If
    End Sub
#End Region
#Region "EnsureIamLoaded"
    ''' <summary>
    ''' Does nothing when no load is needed. KeepText True restores the user's text with the
    ''' caret at the end, so typing is not replaced by the restored selection.
    ''' </summary>
    Public Overridable Sub EnsureDropDownListIsLoaded(ByVal KeepText As Boolean)
        If Not HasDropDownListThatNeedsLoading Then
        Else
            If Not Lookup Is Nothing Then
                Try
                    ' Text changes made by LoadComboBox and by the value restore must not
                    ' re-enter this method through OnTextChanged.
                    m_blnTextChangingInCode = True
                    Dim strCurrentValue As String = Me.Text

                    FENSALIXLookupFieldLibrary.LoadComboBox(Me, Lookup)
                    AddHandler DropDownList.FormattingRow, AddressOf Me.FormattingRow
                    ' A stored value wins. The text-only form is used when no value is held
                    ' but not-in-list text is. Example: m_SelectedValue Nothing and
                    ' m_SelectedValueTextOnly "abc" give Text "abc".
                    If m_SelectedValue IsNot Nothing OrElse m_SelectedValueTextOnly Is Nothing Then
                        Value = m_SelectedValue
                    Else
                        Me.Text = m_SelectedValueTextOnly
                    End If
                    m_blnTextChangingInCode = False
                    ' The loaded flag is set only after the stored value is restored.
                    ' OnValueChanged during the restore therefore sees an unloaded list and
                    ' does not raise SelectedValueChanged.
                    m_blnHasLoadedDropDownList = True
                    If KeepText Then
                        Me.Text = strCurrentValue
                        SelectionStart = Len(strCurrentValue)
                    End If
                    Me.Refresh()
                    SetContextMenu()
                Catch ex As Exception
                    m_blnTextChangingInCode = False
                    ' In the designer the error is shown instead of thrown, so the designer
                    ' keeps running.
                    If FENSALIXEnvironmentLibrary.IsDesignTime Then
                        'Just show this message to the user. Otherwise it is possible that the
                        'designer will shut down! Highlighted in ticket #6279/NO_FIX_6279
                        FENSALIXMessagePresentation.ShowExceptionMessage(ex, Nothing, Nothing)
                    Else
                        Throw
                    End If
                End Try
            End If
        End If
    End Sub
#End Region

#Region "Control Values"
    ''' <summary>
    ''' m_SelectedValue holds the value while the list is unloaded. m_SelectedValueTextOnly
    ''' holds display text for values not in the list.
    ''' </summary>
    Private m_SelectedValue As Object
    Private m_SelectedValueTextOnly As String

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public Property SelectedValue As Object
        Get
            ' Before loading, the held value is returned. After loading, text that matches no
            ' row yields Nothing, since typed text is not a value.
            If HasDropDownListThatNeedsLoading Then
                Return m_SelectedValue
            ElseIf NotInList Then
                Return Nothing
            Else
                Return Value
            End If
        End Get
        Set(Value As Object)
            SetSelectedValue(Value, Nothing, Nothing)
        End Set
    End Property

    Public Sub SetSelectedValue(ByVal Value As Object, Row As DataRow, BoundColumnName As String)
        m_Row = Row
        m_BoundColumnName = BoundColumnName
        ' Unloaded: the base has no rows to match, so the value is held here and the event
        ' raised directly. Loaded: the base Value is set and OnValueChanged decides on the
        ' event.
        If HasDropDownListThatNeedsLoading Then
            m_SelectedValue = Value
            OnSelectedValueChanged()
        Else
            'Table not loaded - can't do lists and must use MyBase.value
            'to keep it in sync as MyBase.value is updated OnTextChanged
            'in Base.
            Me.Value = Value
        End If
        ' Before the first paint, OnPaint does this instead.
        If m_blnHasBeenPainted Then
            EnsureTextIsDisplayedToUser
        End If
    End Sub

    ''' <summary>
    ''' Example: value 5 with text "" after the first paint loads the list to find the
    ''' description, while value 5 with text "Red" shows "Red" without loading.
    ''' </summary>
    Public Sub SetSelectedValue(ByVal Value As Object, ByVal TextToDisplay As String)
        If HasDropDownListThatNeedsLoading Then
            m_SelectedValue = Value
            m_SelectedValueTextOnly = TextToDisplay
            OnSelectedValueChanged()
        Else
            'Table not loaded - can't do lists and must use MyBase.value
            'to keep it in sync as MyBase.value is updated OnTextChanged
            'in Base.
            Me.Value = Value
        End If
        If m_blnHasBeenPainted AndAlso Not FENSALIXBlankLibrary.IsBlank(Value) AndAlso
        Len(TextToDisplay) = 0 Then
            EnsureDropDownListIsLoaded(False)
        End If
        'The control also has a manual editbox that has to be edited directly
        If Not m_blnHasLoadedDropDownList OrElse Len(TextToDisplay) > 0 Then
            m_blnTextChangingInCode = True
            If FENSALIXBlankLibrary.IsBlank(Value) Then
                Me.Text = Nothing
            Else
                Me.Text = TextToDisplay
            End If
            m_blnTextChangingInCode = False
        End If
    End Sub

    Protected Overrides Sub OnValueChanged(e As System.EventArgs)
        MyBase.OnValueChanged(e)

        If KeepNotInListValueOnLeave Then
            'If this option is set we are not connected to a datasource (so not bound)!
            '(work is being done in OnTextChanged)
            m_SelectedValueTextOnly = Me.Text
            m_SelectedValue = MyBase.Value
        Else
            ' Not in list: only the text is kept, and m_SelectedValue still holds the last
            ' value that matched. Text is preferred, and the base value is converted to a
            ' string only when Text is Nothing.
            If NotInList Then
                If Not Me.Text Is Nothing Then
                    m_SelectedValueTextOnly = Me.Text
                ElseIf Not MyBase.Value Is Nothing Then
                    m_SelectedValueTextOnly = FENSALIXDataTypeConverter.Convert(Of String)(MyBase.Value)
                End If
            Else
                m_SelectedValue = MyBase.Value
            End If
        End If

        'Strange coding to avoid recursive calls. This method is called under SetSelectedValue
        'If SelectedValueChanged is called a second time before the first has ended then
        'the control goes round the loop again and can sometimes get into an endless loop.
        'm_SelectedValue has the correct value the third time through so we don't do anything
        'the first twice which avoids the loop
        If (Not m_blnTextChangingInCode AndAlso Me.KeepNotInListValueOnLeave) OrElse
        (m_blnHasLoadedDropDownList AndAlso Not NotInList) Then
            OnSelectedValueChanged()
        End If
    End Sub
#End Region

#Region "Bug Fix - Set Text when Value changed before DropDown Loaded"
    'BUG FIX (Inheritance changed multicolumncombo . combobase) 5-Apr-2011
    'Inheriting from ComboBase means you can only set value from the list in the
    'dropdown, if the dropdown isn't populated you cannot get values. In the 
    'inherited class FENSALIXSelectStyleCombo this ensures the list is populated. 
    'However, if you set the value before the list is populated then this 
    'control doesn't ensure correct population. This code checks whether the 
    'selected value has changed before and makes 
    'sure the text is shown.
    Private m_blnTextChangingInCode As Boolean = False

    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
        ' While True, HasDropDownListThatNeedsLoading skips its ValueMember check, so a text
        ' change does not discard the lookup.
        IsSelectedValueChange = True
        If Not m_blnTextChangingInCode Then
            ' User typing loads the list and keeps the typed text, so text matching has rows
            ' to search.
            EnsureDropDownListIsLoaded(True)
        End If

        MyBase.OnTextChanged(e)
        IsSelectedValueChange = False
    End Sub
#End Region

#Region "OnPaint"
    Private m_blnHasBeenPainted As Boolean

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        m_blnHasBeenPainted = True
        ' Covers values set before the control was first painted. After that, SetSelectedValue
        ' updates the text itself.
        If HasDropDownListThatNeedsLoading AndAlso Not SelectedValue Is Nothing AndAlso Len(Me.Text) = 0 Then
            EnsureTextIsDisplayedToUser()
        End If
    End Sub

    ''' <summary>
    ''' Focus loads the list so typing can match rows.
    ''' </summary>
    Private Sub FENSALIXMultiColumnCombo_GotFocus(sender As Object, e As EventArgs) Handles Me.GotFocus
        EnsureDropDownListIsLoaded(False)
    End Sub

    ''' <summary>
    ''' Masking is checked before any text is shown, so a value the user may not view never
    ''' reaches the edit box. A blank value clears the text unless KeepNotInListValueOnLeave is
    ''' set.
    ''' </summary>
    Public Overridable Sub EnsureTextIsDisplayedToUser()
        If Not FENSALIXBlankLibrary.IsBlank(SelectedValue) Then
            Dim objColumn As FENSALIXDataColumn = Nothing
            If Not m_BoundColumnName Is Nothing AndAlso
            Not m_Row Is Nothing Then
                objColumn =
                TryCast(FENSALIXLookup.FindMainColumnForLookup(m_BoundColumnName, m_Row, Lookup), FENSALIXDataColumn)
            End If
            If Not objColumn Is Nothing AndAlso
                FENSALIXPermissionsLibrary.GetFieldPermissions(FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing), objColumn) = FieldPermissions.FieldDataHidden Then
                SetSelectedValue(FENSALIXBlankLibrary.NoBlank(SelectedValue, Nothing), "******")
            Else
                If HasDropDownListThatNeedsLoading OrElse NotInList Then
                    Dim strLookupDescription As String = Nothing
                    If Not objColumn Is Nothing AndAlso Not m_Row Is Nothing Then
                        strLookupDescription = FENSALIXDataTypeConverter.Convert(Of String)(FENSALIXDataSetLibrary.GetRowItemData(m_Row, objColumn))
                    End If
                    Dim colBound As DataColumn = Nothing
                    If Len(m_BoundColumnName) > 0 AndAlso Not m_Row Is Nothing Then
                        colBound = m_Row.Table.Columns(m_BoundColumnName)
                    End If
                    If Not colBound Is Nothing AndAlso FENSALIXDataSetLibrary.HasColumnValueChanged(m_Row, colBound) Then
                        'Row value has been changed so we must load the DropDownList before we 
                        'change the value. To avoid wiping out the not in list value, need to manually
                        'set the text in the control.
                        EnsureDropDownListIsLoaded(False)
                    ElseIf Len(strLookupDescription) > 0 Then
                        ' The row already holds the main column's description, so it is shown
                        ' without loading the list.
                        m_SelectedValueTextOnly = strLookupDescription
                        m_blnTextChangingInCode = True
                        Me.Text = m_SelectedValueTextOnly
                        m_blnTextChangingInCode = False
                    ElseIf KeepNotInListValueOnLeave Then
                        ' Example: m_SelectedValue 42 with no row description shows "42".
                        m_SelectedValueTextOnly = FENSALIXDataTypeConverter.Convert(Of String)(m_SelectedValue)
                        m_blnTextChangingInCode = True
                        Me.Text = m_SelectedValueTextOnly
                        m_blnTextChangingInCode = False
                    Else
                        EnsureDropDownListIsLoaded(False)
                    End If
                Else
                    ' Loaded and in list: the list supplies the text, so the text-only copy is
                    ' dropped.
                    m_SelectedValueTextOnly = Nothing
                End If
            End If
        ElseIf Not Me.KeepNotInListValueOnLeave Then
            'Clear the value
            m_blnTextChangingInCode = True
            Me.Text = ""
            m_blnTextChangingInCode = False
        Else
            'Leave it as is 
        End If

    End Sub

#End Region
#Region "OnSelectedValueChanged"

    Protected Overridable Sub OnSelectedValueChanged()
        RaiseEvent SelectedValueChanged(Me, New System.EventArgs)
    End Sub
#End Region

#Region "Maintain Data For Combo"
    Private m_MaintainDataForComboHelper As FENSALIXMaintainDataForComboHelper =
        New FENSALIXMaintainDataForComboHelper
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property MaintainDataForComboHelper As FENSALIXMaintainDataForComboHelper
        Get
            'This would appear to be redundant however it is needed when creating
            'a descendent of this class and I don't know why
            If m_MaintainDataForComboHelper Is Nothing Then
                m_MaintainDataForComboHelper =
                    New FENSALIXMaintainDataForComboHelper
            End If
            Return m_MaintainDataForComboHelper
        End Get
    End Property

    Public Sub MaintainDataForCombo(ByVal MaintenanceForm As CCCbaseForm,
            ByVal OptionalTextToFind As String)
        MaintainDataForCombo(MaintenanceForm, OptionalTextToFind, Nothing)
    End Sub

    Public Sub MaintainDataForCombo(ByVal MaintenanceForm As CCCbaseForm,
                    ByVal OptionalTextToFind As String,
                    ByVal OptionalColumnToFindOn As String) Implements ICCCLookupControl.MaintainDataForCombo
        ' Set on every call so the helper acts on this combo.
        MaintainDataForComboHelper.combo = Me
        MaintainDataForComboHelper.MaintainDataForCombo(MaintenanceForm, OptionalTextToFind, OptionalColumnToFindOn)
    End Sub
#End Region

#Region "ICCCLookupControl Methods"
    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Private Property TextInterface As String Implements ICCCLookupControl.Text
        Get
            Return Me.Text
        End Get
        Set(value As String)
            Me.Text = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Private Property SelectedValueInterface As Object Implements ICCCLookupControl.SelectedValue
        Get
            Return Me.SelectedValue
        End Get
        Set(value As Object)
            'Added for compatibility with FENSALIXDropDownStyleCombo
            If Not Lookup Is Nothing Then
                ' ClearList resets the loaded flag, so SetSelectedValue stores the value in
                ' m_SelectedValue and raises SelectedValueChanged. The next load rereads the
                ' table while the data cache is kept.
                ClearList(False)
            End If
            'Row and BoundColumnName set to nothing as don't have row or bound column name
            SetSelectedValue(value, Nothing, Nothing)
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Base scaling runs first; the control is flagged as scaled only afterwards.
    ''' </summary>
    Protected Overrides Sub ScaleControl(factor As SizeF, specified As BoundsSpecified)
        MyBase.ScaleControl(factor, specified)
        ControlExtensions.SetHasControlBeenScaled(Me, True)
    End Sub

    Private Sub FENSALIXMultiColumnCombo_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' The parent type is compared exactly, so a FENSALIXField subclass as parent still
        ' shows info here. Handled and SuppressKeyPress keep Shift+F1 from the base control.
        If e.Shift AndAlso e.KeyCode = Keys.F1 AndAlso
                    Not Me.Parent Is Nothing AndAlso
                    Not Me.Parent.GetType Is GetType(FENSALIXField) Then
            e.Handled = True
            e.SuppressKeyPress = True
            ' SelectedValue returns the held value if the list is not yet loaded.
            FENSALIXMessagePresentation.ShowFieldInfo(Me, "", SelectedValue, Nothing, Nothing, Me.Lookup, Nothing, Nothing)
        End If
    End Sub
End Class
