' Lets the user pick a column from an available-column list, including columns reached through
' data-source links, in a searchable drop-down. Initialise stores the column list, exclusions,
' permission mode and type filter. It then loads the columns of the data source chosen by
' SelectedLink into a Lookup over a filtered data view. Setting a value first finds which data
' source owns the column, points SelectedLink at it and reloads the Lookup, so the base combo can
' find the value. The drop-down reapplies the same filter with the typed text, and
' ValidateSelectedColumnPermissions clears a selection the current user is not permitted to use.
Imports System.ComponentModel
Imports EvlaVan.TorbeRel.VallaDor


Public Class FENSALIXAvailableColumnComboNew
    Inherits FENSALIXMultiColumnComboSearchable


    Private m_AvailableColumns As ICCCAvailableColumnList
    Private m_blnChooseByCategory As Boolean
    Private m_lstColumnsToExclude As List(Of String)
    ''' <summary>
    ''' None turns off permission checks, so every column passes AllowColumnToBeSelected.
    ''' </summary>
    Private m_PermissionMode As AvailableColumnPermissionMode = AvailableColumnPermissionMode.None
    Private m_AllowLinkedDataSources As Boolean
    ''' <summary>
    ''' Left Nothing by the shorter Initialise overloads, which passes no type filter on to
    ''' UpdateViewForDataSourceColumns.
    ''' </summary>
    Private m_TypeToFilterOn As String

    ''' <summary>
    ''' Read only in CreateSearchableListControl, so changing it after the list control exists has
    ''' no effect on that control.
    ''' </summary>
    Private _ShowAllColumnsByDefault As Boolean

    Public Property ShowAllColumnsByDefault() As Boolean
        Get
            Return _ShowAllColumnsByDefault
        End Get
        Set(ByVal value As Boolean)
            _ShowAllColumnsByDefault = value
        End Set
    End Property


    Public Property AllowLinkedDataSources() As Boolean
        Get
            Return m_AllowLinkedDataSources
        End Get
        Set(ByVal value As Boolean)
            m_AllowLinkedDataSources = value
        End Set
    End Property

    ''' <summary>
    ''' Replaces all settings and reloads the columns at once; with no column list or no resolvable
    ''' data source the control ends up disabled.
    ''' </summary>
    Public Sub Initialise(ByVal AvailableColumns As ICCCAvailableColumnList, ByVal ColumnsToExclude As List(Of String), ByVal PermissionMode As AvailableColumnPermissionMode, ByVal AllowLinkedDataSources As Boolean, ByVal TypeToFilterOn As String)
        m_PermissionMode = PermissionMode
        m_AvailableColumns = AvailableColumns
        m_lstColumnsToExclude = ColumnsToExclude
        m_AllowLinkedDataSources = AllowLinkedDataSources
        m_TypeToFilterOn = TypeToFilterOn

        LoadColumnsForSelectedDataSource()
    End Sub

    Public Sub Initialise(ByVal AvailableColumns As ICCCAvailableColumnList, ByVal ColumnsToExclude As List(Of String), ByVal PermissionMode As AvailableColumnPermissionMode, ByVal AllowLinkedDataSources As Boolean)
        Initialise(AvailableColumns, ColumnsToExclude, PermissionMode, AllowLinkedDataSources, Nothing)
    End Sub

    ''' <summary>
    ''' Defaults to no permission filtering, no linked data sources and no type filter.
    ''' </summary>
    Public Sub Initialise(ByVal AvailableColumns As ICCCAvailableColumnList, ByVal ColumnsToExclude As List(Of String))
        Initialise(AvailableColumns, ColumnsToExclude, AvailableColumnPermissionMode.None, False, Nothing)
    End Sub

    ''' <summary>
    ''' Reads the list control's btnAscending.Enabled state; before the list control exists the
    ''' answer is False.
    ''' </summary>
    Public ReadOnly Property UseCategories() As Boolean
        Get
            Dim List As FENSALIXAvailableColumnComboNewList
            List = TryCast(m_List, FENSALIXAvailableColumnComboNewList)
            If Not List Is Nothing Then Return List.btnAscending.Enabled
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The inverse of the show-invisible check box, so before the list control exists invisible
    ''' columns are not hidden.
    ''' </summary>
    Public ReadOnly Property HideInvisibleColumns() As Boolean
        Get
            Dim List As FENSALIXAvailableColumnComboNewList
            List = TryCast(m_List, FENSALIXAvailableColumnComboNewList)
            If Not List Is Nothing Then Return Not List.chkShowInvisible.Checked
            Return False
        End Get
    End Property

    ''' <summary>
    ''' AllowViewableFields accepts anything except hidden fields, AllowEditableFields accepts only
    ''' editable ones, and any other mode accepts all.
    ''' </summary>
    Private Function AllowColumnToBeSelected(ByVal Column As ICCCAvailableColumn) As Boolean
        If m_PermissionMode = AvailableColumnPermissionMode.AllowViewableFields Then
            Return FENSALIXPermissionsLibrary.GetFieldPermissions(FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing), Column, Nothing) <> FieldPermissions.FieldDataHidden
        ElseIf m_PermissionMode = AvailableColumnPermissionMode.AllowEditableFields Then
            Return FENSALIXPermissionsLibrary.GetFieldPermissions(FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing), Column, Nothing) = FieldPermissions.FieldEditable
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Resolves the data source without a link, so it ignores SelectedLink, unlike
    ''' GetSelectedDataSource below.
    ''' </summary>
    Public Function GetMainDataSource() As FENSALIXDataSourceDataSet
        Dim DataSource As FENSALIXDataSourceDataSet = Nothing
        If Not m_AvailableColumns Is Nothing Then
            DataSource = FENSALIXDataSourceDataSet.GetSelectedDataSource(m_AvailableColumns, Nothing, Nothing)
        End If
        Return DataSource
    End Function

    Public Function GetSelectedDataSource() As FENSALIXDataSourceDataSet
        Dim DataSource As FENSALIXDataSourceDataSet = Nothing
        If Not m_AvailableColumns Is Nothing Then
            DataSource = FENSALIXDataSourceDataSet.GetSelectedDataSource(m_AvailableColumns, SelectedLink, Nothing)
        End If
        Return DataSource
    End Function

    ''' <summary>
    ''' Disabling here keeps the user out of a combo with nothing to load; it is re-enabled once a
    ''' data source resolves.
    ''' </summary>
    Public Sub LoadColumnsForSelectedDataSource()
        Dim DataSource As FENSALIXDataSourceDataSet = GetSelectedDataSource()
        If Not DataSource Is Nothing Then
            Enabled = True
            LoadColumnsForDataSource(DataSource)
        Else
            Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Builds a fresh view over the data source's column table, filters it by the current text,
    ''' category mode, visibility, exclusions and type, then keys the new Lookup on the column name.
    ''' </summary>
    Public Sub LoadColumnsForDataSource(ByVal DataSource As FENSALIXDataSourceDataSet)
        Dim DSCDT As FENSALIX_DataSource_ColumnDataTable = DataSource.Columns
        Dim DSDV As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(DSCDT)
        FENSALIXAvailableColumnListNew.UpdateViewForDataSourceColumns(DSCDT, DSDV, False, Me.Text, Me.UseCategories, Me.HideInvisibleColumns, Nothing, m_lstColumnsToExclude, m_TypeToFilterOn)
        Lookup = New FENSALIXLookup(DSCDT, DSDV, DSCDT.DataSourceColumnNameColumn)
    End Sub


    ''' <summary>
    ''' Typing narrows the list by name, and while a search is active categories are flattened so
    ''' matches are not split under headings.
    ''' </summary>
    Protected Friend Overrides Sub LoadDropDownList(ByVal LoadFullList As Boolean, ByVal IsRetrying As Boolean)
        Dim RetainTextSearch As Boolean = (Len(Me.Text) > 0)
        Dim FilterName As String = Me.Text
        Dim ShowAsCategories As Boolean = Me.UseCategories
        ' A full-list request drops both the text filter and the search mode, so categories follow
        ' UseCategories again.
        If LoadFullList Then
            RetainTextSearch = False
            FilterName = ""
        End If
        If RetainTextSearch Then
            ShowAsCategories = False
        End If

        Dim List As FENSALIXAvailableColumnComboNewList = TryCast(Me.List, FENSALIXAvailableColumnComboNewList)

        If Not List Is Nothing Then
            If Not Me.Lookup Is Nothing Then
                With Lookup
                    Dim DV As FENSALIXDataViewDataSet = .DataView
                    Dim DSCDT As FENSALIX_DataSource_ColumnDataTable = TryCast(.DataTable, FENSALIX_DataSource_ColumnDataTable)
                    ' Typing jumps to a caption match rather than a column-name match.
                    List.grdSearch.AutoFindColumn = DSCDT.CaptionColumn

                    FENSALIXAvailableColumnListNew.UpdateViewForDataSourceColumns(DSCDT, DV, False, FilterName, ShowAsCategories, Me.HideInvisibleColumns, Nothing, m_lstColumnsToExclude, m_TypeToFilterOn)

                    MyBase.LoadDropDownList(LoadFullList, IsRetrying)

                    Dim SuppliedRow As FENSALIXDataRow = List.SelectedRow()
                    Dim SelectedColumnRow As FENSALIX_DataSource_ColumnRow = Me.GetSelectedRow(Of FENSALIX_DataSource_ColumnRow)(False)

                    ' If invisible columns are hidden and the row the list shows as selected is
                    ' not the combo's selected column row, the code ticks show-invisible, removes
                    ' the visibility filter and loads the list again so it can contain that row.
                    If Not List.chkShowInvisible.Checked Then
                        If SelectedColumnRow IsNot Nothing Then
                            If SuppliedRow IsNot SelectedColumnRow Then
                                List.chkShowInvisible.Checked = True
                                DV.Filters.RemoveColumnFilter(DSCDT.IsVisibleColumn)
                                MyBase.LoadDropDownList(LoadFullList, IsRetrying)
                            End If
                        End If
                    End If


                End With
            End If
        End If


    End Sub


    ''' <summary>
    ''' While m_IsChangingDataSource is set the call is ignored entirely; otherwise the Lookup is
    ''' switched to the owning data source before the base class looks the value up.
    ''' </summary>
    Public Overloads Overrides Sub SetSelectedValue(ByVal Value As Object)
        If Not m_IsChangingDataSource Then
            EnsureLookupIsForDataSourceColumn(Value)
            MyBase.SetSelectedValue(Value)
        End If
    End Sub

    Public Overloads Overrides Property SelectedValue() As Object
        Get
            Return MyBase.SelectedValue
        End Get
        Set(ByVal value As Object)
            ' Same order as SetSelectedValue, but this setter does not check
            ' m_IsChangingDataSource.
            EnsureLookupIsForDataSourceColumn(value)
            MyBase.SelectedValue = value
        End Set
    End Property

    ''' <summary>
    ''' An empty or Nothing value leaves SelectedLink and the loaded columns as they are.
    ''' </summary>
    Private Sub EnsureLookupIsForDataSourceColumn(ByVal ColumnName As Object)

        Dim strFieldName As String = FENSALIXDataTypeConverter.Convert(Of String)(ColumnName)
        If Len(strFieldName) > 0 Then
            ' DSDS is the data source that owns the named field; SelectedDS is the main data
            ' source reached without a link.
            Dim DSDS As FENSALIXDataSourceDataSet = FENSALIXDataSourceDataSet.GetSelectedDataSource(m_AvailableColumns, Nothing, strFieldName)
            Dim SelectedDS As FENSALIXDataSourceDataSet = FENSALIXDataSourceDataSet.GetSelectedDataSource(m_AvailableColumns, Nothing, Nothing)
            ' A field from another data source is reached through the main data source's link for
            ' that column; a field of the main source, or one no data source owns, clears the
            ' link.
            If Not DSDS Is Nothing AndAlso Not DSDS Is SelectedDS Then
                SelectedLink = SelectedDS.GetColumnLinkDataSourceLink(strFieldName)
            Else
                SelectedLink = Nothing
            End If
            ' Reloads so the Lookup holds the columns of the data source just selected.
            LoadColumnsForSelectedDataSource()
        End If


    End Sub

    Private _SelectedLink As FENSALIX_DataSource_LinkRow
    Public Property SelectedLink() As FENSALIX_DataSource_LinkRow
        Get
            Return _SelectedLink
        End Get
        Set(ByVal value As FENSALIX_DataSource_LinkRow)
            _SelectedLink = value
        End Set
    End Property

    ''' <summary>
    ''' Returns Guid.Empty rather than Nothing when there is no link, so callers get a value in both
    ''' cases.
    ''' </summary>
    Public ReadOnly Property SelectedLinkID() As Guid?
        Get
            If SelectedLink Is Nothing Then Return Guid.Empty
            Return SelectedLink.DataSourceLinkID
        End Get
    End Property


    ''' <summary>
    ''' Set by code outside this class; while True, SetSelectedValue does nothing.
    ''' </summary>
    Protected Friend m_IsChangingDataSource As Boolean

    Protected Overrides Function CreateSearchableListControl() As FENSALIXMultiColumnComboSearchableList
        Dim Control As New FENSALIXAvailableColumnComboNewList()

        ' Applies the default visibility choice once, when the list control is created.
        Control.chkShowInvisible.Checked = ShowAllColumnsByDefault

        Return Control
    End Function

    Protected Overrides Sub InitialiseSearchableListControl(control As FENSALIXMultiColumnComboSearchableList)
        MyBase.InitialiseSearchableListControl(control)

        Dim Control2 As FENSALIXAvailableColumnComboNewList = TryCast(control, FENSALIXAvailableColumnComboNewList)
        ' Gives the list's data-source picker this combo as its owner.
        If Control2 IsNot Nothing Then Control2.InitialiseDataSourcePicker(Me)
    End Sub

    ''' <summary>
    ''' An empty value or a name not found in the column list is left selected; only a found column
    ''' that fails the permission check is cleared.
    ''' </summary>
    Public Sub ValidateSelectedColumnPermissions()
        Dim blnAllowColumn As Boolean = True
        Dim ColumnName As String = FENSALIXDataTypeConverter.Convert(Of String)(SelectedValue)
        Dim objColumn As ICCCAvailableColumn = Nothing
        If Len(ColumnName) > 0 Then
            objColumn = m_AvailableColumns.FindByColumnName(ColumnName)
        End If
        If Not objColumn Is Nothing Then
            blnAllowColumn = AllowColumnToBeSelected(objColumn)
        End If
        If Not blnAllowColumn Then
            ' Captured before the value is cleared, so the message can still name the column.
            Dim ColumnDispName As String = CStr(SelectedValue)
            SelectedValue = Nothing
            ' The edit wording covers AllowEditableFields, since mode None never reaches this
            ' point.
            If m_PermissionMode = AvailableColumnPermissionMode.AllowViewableFields Then
                FENSALIXMessagePresentation.ShowMessage("Could not select column '" & ColumnDispName & "' as you do not have permissions to view this column", "Could not Select Column", Me.FindForm(), Me, MessageIconType.WarningMessage, MessageType.FadingMessage)
            Else
                FENSALIXMessagePresentation.ShowMessage("Could not select column '" & ColumnDispName & "' as you do not have permissions to edit this column", "Could not Select Column", Me.FindForm(), Me, MessageIconType.WarningMessage, MessageType.FadingMessage)
            End If
        End If


    End Sub

    ''' <summary>
    ''' Closes the nested data-source picker's drop-down first, so it does not stay open after the
    ''' main list closes.
    ''' </summary>
    Public Overrides Sub HideDropDownList()
        Dim colFENSALIXList As FENSALIXAvailableColumnComboNewList = TryCast(m_List, FENSALIXAvailableColumnComboNewList)
        If Not colFENSALIXList Is Nothing Then colFENSALIXList.cboDataSourcePicker.HideDropDownList()
        MyBase.HideDropDownList()
    End Sub

    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        ' Shift+F1 shows field information for the selected column, using its caption when one is
        ' set and its column name otherwise.
        If e.Shift AndAlso e.KeyCode = Keys.F1 Then

            Dim SelectedColumn As FENSALIX_DataSource_ColumnRow = Me.GetSelectedRow(Of FENSALIX_DataSource_ColumnRow)()

            Dim ColumnName As String = FENSALIXDataTypeConverter.Convert(Of String)(SelectedValue)

            ' With no selected column the key is not marked handled and passes on unchanged.
            If SelectedColumn IsNot Nothing Then
                e.Handled = True
                e.SuppressKeyPress = True

                Dim DisplayName As String = ColumnName
                If Len(SelectedColumn.Caption) > 0 Then DisplayName = SelectedColumn.Caption

                FENSALIXMessagePresentation.ShowFieldInfo(
                    Me,
                    DisplayName,
                    Nothing,
                    Nothing,
                    SelectedColumn,
                    Nothing,
                    FieldPermissions.FieldEditable,
                    "NOTE: This is information about the Column Selected in this list.")
            End If
        End If

        ' Called for every key, including a handled Shift+F1.
        MyBase.OnKeyDown(e)
    End Sub

End Class
