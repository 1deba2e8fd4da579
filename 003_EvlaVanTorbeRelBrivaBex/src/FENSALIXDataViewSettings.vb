' Sets up a form for editing a data view's settings. It decides which sections are on: filter,
' sort order, column selection, conditional formatting, and saving or loading views. Initialise
' and InitialiseForReportDataView take these flags as arguments, while
' InitialiseFormForDataRowCore takes them from a stored view row. Both initialisers run
' InitialiseCore, then edit a copy of the view dataset whose OriginalDataSet points back at the
' caller's dataset. They then call InitialiseFormForDataRow, which calls SetupForRow to build
' every tab from the m_Allow* fields, so those fields must be set before it runs. Column lists are
' built on first use and then cached.
Imports System.ComponentModel
Imports EvlaVan.TorbeRel.VallaDor
Imports System.Linq

Partial Public Class FENSALIXDataViewSettings
    Inherits FENSALIXDataViewSettingsInner

#Region " FENSALIX - Programmer Code "

    ''' <summary>
    ''' SetupForRow drives each tab page's TabVisible from the m_Allow* fields; pagInfo and
    ''' pagViewSettingDetails are both tied to m_AllowSavingViews.
    ''' </summary>
    Public WithEvents pagFilter As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents pagSortOrder As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents pagConditionalFormatting As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents pagViews As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents pagInfo As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents pagViewSettingDetails As Janus.Windows.UI.Tab.UITabPage
    Public WithEvents FensalixTooltipOKInfo As FENSALIXTooltip
    Public WithEvents grpDetailsFormLayout As FENSALIXGroupBox
    Public WithEvents FensalixField1 As FENSALIXField

    ''' <summary>
    ''' SetupForRow reads the backing field to show pagDefaultViews; Initialise and
    ''' InitialiseForReportDataView overwrite it with their AllowToUseDefaultView argument.
    ''' </summary>
    Friend Property AllowToUseDefaultView() As Boolean
        Get
            Return m_blnAllowToUseDefaultView
        End Get
        Set(ByVal Value As Boolean)
            m_blnAllowToUseDefaultView = Value
        End Set
    End Property

    Public Property DataViewSaveOptions As DataViewSaveOptions = DataViewSaveOptions.SaveForBothAllAndCurrent

    ''' <summary>
    ''' Hidden from the designer's property grid and not serialized into designer code.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DefaultValue(False)>
    Public Property ForceLoadDataEvenAtDesignTime As Boolean = False

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' InitialiseCore sets the same icon again, so it is also reapplied whenever an initialiser
        ' runs.
        FENSALIXFormLibrary.SetFormIcon(Me, BrivaBexResourcesLibrary.ViewSettings)


        btnDataSourceBrowse.Image = BrivaBexResourcesLibrary.Grid
        btnCopySQL.Image = BrivaBexResourcesLibrary.Copy


        'Add Any Initialization after the InitializeComponent() call.
        grdSavedViews.AddCustomButtons(New Control() {btnCommands, FensalixDataViewInfo1})

    End Sub

    ''' <summary>
    ''' Runs at the end of every InitialiseFormForDataRow. With command events suspended, it ensures
    ''' the import and export commands are on the grid's command list, then hands the same two
    ''' commands to btnCommands.
    ''' </summary>
    Protected Overridable Sub SetupSavedViewCommands()
        With grdSavedViews.GetCommands(True)
            .SuspendEvents = True

            .EnsureCommandIsAdded(ImportDataViewCommand)
            .EnsureCommandIsAdded(ExportDataViewCommand)

            Dim lstCMDs As New List(Of ICCCCommand)
            lstCMDs.Add(Me.ExportDataViewCommand)
            lstCMDs.Add(Me.ImportDataViewCommand)
            btnCommands.SetCommands(grdSavedViews, lstCMDs)

            .SuspendEvents = False
        End With
    End Sub

    ''' <summary>
    ''' Returns a one-element array holding the row's data source ID, or Nothing rather than an
    ''' empty sequence when the row has none.
    ''' </summary>
    Public Overrides Function GetHelpAdditionalContextDataSourceIDs() As IEnumerable(Of Guid)
        If DataRow.DataSourceID.HasValue Then
            Return {DataRow.DataSourceID.Value}
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' A form-specific help key is chosen only while filtering is allowed and the filter tab is
    ''' selected; which key depends on m_GridAllowReloadData. Otherwise the base class decides.
    ''' </summary>
    Public Overrides Function GetHelpAdditionalContexts() As IEnumerable(Of String)
        If m_AllowFiltering AndAlso TabControl.SelectedTab Is pagFilter Then
            If m_GridAllowReloadData Then
                Return {
                    "FENSALIXDataViewSettings.AllowReloadDataFilterUsingSQLServer"}
            Else
                Return {
                    "FENSALIXDataViewSettings.NoReloadDataFilterUsingADO_NET"}
            End If
        Else
            Return MyBase.GetHelpAdditionalContexts()
        End If
    End Function

    ''' <summary>
    ''' A new (Added) row turns on every section except criteria. An existing row is reloaded from
    ''' storage by its DataViewID, and its Include* flags decide the sections.
    ''' </summary>
    Public Overrides Sub InitialiseFormForDataRowCore(Row As Object, MakeFieldsReadOnly As Boolean)
        Dim viewRow As FENSALIX_DataViewRow = TryCast(Row, FENSALIX_DataViewRow)

        ' Row must be a FENSALIX_DataViewRow. A new row turns on every section except criteria.
        If viewRow.RowState = DataRowState.Added Then
            m_AllowFiltering = True
            m_AllowCriteria = False
            m_AllowSorting = True
            m_AllowColumnSelection = True
            m_AllowConditionalFormatting = True
            m_AllowSavingViews = True
            m_blnSaveDataViewOnClose = True
        Else

            ' GetValueOrDefault passes 0 when DataViewID is null. On success viewRow is replaced
            ' by the loaded main row, so the base call receives the stored version. When the load
            ' returns Nothing, the section flags keep their earlier values.
            Dim ds As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.LoadDataView(viewRow.DataViewID.GetValueOrDefault, Nothing)
            If ds IsNot Nothing Then
                viewRow = ds.GetMainDataViewRow
                ' A null Include* flag counts as False, so that section is hidden.
                m_AllowFiltering = viewRow.IncludesFilter.GetValueOrDefault()
                m_AllowCriteria = False
                m_AllowSorting = viewRow.IncludesSortOrder.GetValueOrDefault()
                m_AllowColumnSelection = viewRow.IncludesColumns.GetValueOrDefault()
                m_AllowConditionalFormatting = viewRow.IncludesConditionalFormatting.GetValueOrDefault()
                m_ContextName = viewRow.ViewContext
            End If

            ' These are set whether or not the load succeeded: saving is on, loading saved views
            ' is off.
            m_AllowSavingViews = True
            m_AllowLoadingViews = False
            m_GridAllowReloadData = True
            m_blnSaveDataViewOnClose = True

        End If

        'We never want to make a view read only
        MakeFieldsReadOnly = False

        ' The caller's MakeFieldsReadOnly value is ignored; the base always receives False.
        MyBase.InitialiseFormForDataRowCore(viewRow, MakeFieldsReadOnly)
    End Sub

    Public ReadOnly Property CanSaveBackToViewDataSet() As Boolean
        Get
            ' True only when the form edits a copy whose OriginalDataSet was set, as Initialise
            ' and InitialiseForReportDataView do. DirectCast throws if DataSet is not a
            ' FENSALIXDataSet.
            Return Me.DataSet IsNot Nothing AndAlso DirectCast(Me.DataSet, FENSALIXDataSet).OriginalDataSet IsNot Nothing
        End Get
    End Property

    ''' <summary>
    ''' The linked data source view is loaded by ID only when none is set yet.
    ''' InitialiseForReportDataView sets its own copy first, so that copy is kept.
    ''' </summary>
    Public Overrides Sub InitialiseFormForDataRow(ByVal Row As FENSALIX_DataViewRow, ByVal MakeFieldsReadOnly As Boolean)
        If Me.EditableCopyOfViewAdvancedDataSource Is Nothing Then
            If Row.LinkedDataSourceDataViewID.HasValue Then
                EditableCopyOfViewAdvancedDataSource = FENSALIXDataViewDataSet.LoadDataView(Row.LinkedDataSourceDataViewID.Value, Nothing)
            End If
        End If


        MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)
        ' SetupForRow reads the m_Allow* fields and DataSet, so it runs after the base
        ' initialisation.
        SetupForRow()

        ' Title fallback order: NameOfViewOwner, then the report name when the row has a ReportID,
        ' then the data source caption. For example, an empty owner name and a report named Sales
        ' give "View Settings (Sales)".
        Dim strName As String = Me.NameOfViewOwner
        If Len(strName) = 0 Then
            If Row.ReportID.HasValue Then
                Dim rptDS As FENSALIXReportDataSet = Me.DataSet.GetReportDefinition


                If rptDS IsNot Nothing Then
                    strName = rptDS.ReportRow.ReportName
                End If
            End If
            If Len(strName) = 0 Then
                Dim dsDS As FENSALIXDataSourceDataSet = DataSet.GetDataSourceDefinition
                strName = dsDS.DataSourceRow.Caption
            End If
        End If
        Me.Text = $"View Settings ({strName})"


        ' Runs after SetupForRow so the OK button reflects the tabs as built.
        UpdateOKButton()

        SetupSavedViewCommands()
    End Sub

    ''' <summary>
    ''' True when at least one filter row's second expression is an SQL-only expression column.
    ''' </summary>
    Protected Overridable Function NeedsToValidateSQL() As Boolean
        Dim rows = DataSet.Filters.Select
        Dim rowsWithAdvSQL = rows.Where(Function(r) r.Expression2Type = ColumnType.SQLOnlyExpressionColumn).ToArray
        Return rowsWithAdvSQL.Length > 0
    End Function

    Public Property ViewPicker As FENSALIXDataViewPickerControl

    Public Property EditableCopyOfViewAdvancedDataSource() As FENSALIXDataViewDataSet
        Get
            Return m_viewEditableCopyAdvancedDataSource
        End Get
        Set(ByVal Value As FENSALIXDataViewDataSet)
            m_viewEditableCopyAdvancedDataSource = Value
        End Set
    End Property

    ''' <summary>
    ''' Empty in this class; derived forms override it.
    ''' </summary>
    Protected Overridable Sub SetAsEdited()
    End Sub

    Public ReadOnly Property IsForReport() As Boolean
        Get
            Return DataRow.ReportID.HasValue
        End Get
    End Property

    Public Property AllowLinkedDataSourceColumns As Boolean = True

    ''' <summary>
    ''' Both conditions are needed: with AllowLinkedDataSourceColumns True but GridAllowReloadData
    ''' False, the result is False.
    ''' </summary>
    Protected Friend Overridable ReadOnly Property GetAllowLinkedDataSourceColumns() As Boolean
        Get
            Return m_GridAllowReloadData AndAlso AllowLinkedDataSourceColumns
        End Get
    End Property

    ''' <summary>
    ''' Built from DataSet on first access and cached; later changes to DataSet do not rebuild it.
    ''' </summary>
    Protected ReadOnly Property AvailableColumnsForColumnSelection() As FENSALIX_DataView_ColumnDataTable
        Get
            If m_AvailableColumnsForColumnSelection Is Nothing Then
                m_AvailableColumnsForColumnSelection = DataSet.GetAvailableColumnList.GetColumnsAsTable(False, DataSet)
            End If
            Return m_AvailableColumnsForColumnSelection
        End Get
    End Property

    ''' <summary>
    ''' For a Standard report, report columns whose ShowByDefault is False or null are dropped,
    ''' while rows whose AvailableColumn is not a report column are kept. Any other case, including
    ''' no report, keeps the full list. The result is cached like
    ''' AvailableColumnsForColumnSelection.
    ''' </summary>
    Protected ReadOnly Property AvailableColumns() As FENSALIX_DataView_ColumnDataTable
        Get
            If m_AvailableColumns Is Nothing Then
                Dim rptDS As FENSALIXReportDataSet = DataSet.GetReportDefinition
                If rptDS IsNot Nothing AndAlso rptDS.ReportRow.ReportTypeID.GetValueOrDefault = ReportType.Standard Then
                    Dim tbl As FENSALIX_DataView_ColumnDataTable = DataSet.GetAvailableColumnList.GetColumnsAsTable(False, DataSet)
                    ' DataTable.Select() returns an array of the rows, so removing rows inside the
                    ' loop does not disturb the iteration.
                    For Each colRow As FENSALIX_DataView_ColumnRow In tbl.Select
                        Dim rptCol As FENSALIX_Report_ColumnRow = TryCast(colRow.AvailableColumn, FENSALIX_Report_ColumnRow)
                        If rptCol IsNot Nothing Then
                            If Not rptCol.ShowByDefault.GetValueOrDefault Then
                                tbl.RemoveRow(colRow)
                            End If
                        End If
                    Next
                    m_AvailableColumns = tbl
                Else
                    m_AvailableColumns = DataSet.GetAvailableColumnList.GetColumnsAsTable(False, DataSet)
                End If
            End If
            Return m_AvailableColumns
        End Get
    End Property

    Protected Overrides Sub OnLoadSafe(ByVal e As EventArgs)
        MyBase.OnLoadSafe(e)
        ' After the base load, the filter grid's current row is positioned according to whether it
        ' holds any records.
        If GridFilter.RecordCount = 0 Then
            GridFilter.Row = -3
        Else
            GridFilter.Row = 0
        End If
    End Sub

    Protected Sub SetupForRow()
        ' Links each available-columns search grid to its allocated grid through the allocation
        ' controls.
        ctlAllocColumns.SetAvailableAllocatedGrids(GridColumnSelectionAvailableColumns.grdSearch, grdSelectedColumns, True, True)
        ctlAllocSort.SetAvailableAllocatedGrids(GridSortOrderAvailableColumns.grdSearch, grdSortOrder, True, True)

        pagColumnSelection.TabVisible = m_AllowColumnSelection
        pagFilter.TabVisible = m_AllowFiltering
        pagSortOrder.TabVisible = m_AllowSorting
        pagConditionalFormatting.TabVisible = m_AllowConditionalFormatting
        pagViews.TabVisible = m_AllowLoadingViews
        pagDefaultViews.TabVisible = m_blnAllowToUseDefaultView
        pagViewSettingDetails.TabVisible = m_AllowSavingViews
        pagInfo.TabVisible = m_AllowSavingViews

        chkLoadSaveColumnSelection.Visible = m_AllowColumnSelection
        chkLoadSaveFilter.Visible = m_AllowFiltering
        chkLoadSaveCriteria.Visible = m_AllowCriteria
        chkLoadSaveSortOrder.Visible = m_AllowSorting
        chkLoadSaveConditionalFormatting.Visible = m_AllowConditionalFormatting

        ' Each hidden section's check box widens the gap it leaves by moving the check boxes
        ' before it right by its width. The moves add up: every initialiser here sets
        ' m_AllowCriteria to False, so the column selection and filter boxes always move right by
        ' at least the criteria box's width.
        If Not m_AllowConditionalFormatting Then
            chkLoadSaveColumnSelection.Left += chkLoadSaveConditionalFormatting.Width
            chkLoadSaveCriteria.Left += chkLoadSaveConditionalFormatting.Width
            chkLoadSaveFilter.Left += chkLoadSaveConditionalFormatting.Width
            chkLoadSaveSortOrder.Left += chkLoadSaveConditionalFormatting.Width
        End If
        If Not m_AllowSorting Then
            chkLoadSaveColumnSelection.Left += chkLoadSaveSortOrder.Width
            chkLoadSaveCriteria.Left += chkLoadSaveSortOrder.Width
            chkLoadSaveFilter.Left += chkLoadSaveSortOrder.Width
        End If
        If Not m_AllowCriteria Then
            chkLoadSaveColumnSelection.Left += chkLoadSaveCriteria.Width
            chkLoadSaveFilter.Left += chkLoadSaveCriteria.Width
        End If
        If Not m_AllowFiltering Then
            chkLoadSaveColumnSelection.Left += chkLoadSaveFilter.Width
        End If

        IncludesColumnsFENSALIXField.Enabled = m_AllowColumnSelection
        IncludesFilterFENSALIXField.Enabled = m_AllowFiltering
        IsFilterFixedFensalixField.Enabled = m_AllowFiltering
        IncludesSortOrderFENSALIXField.Enabled = m_AllowSorting
        IncludesConditionalFormattingFENSALIXField.Enabled = m_AllowConditionalFormatting

        ' Enabled before the Setup* calls that fill the filter and other tabs.
        DataSet.Filters.AllowAutoUpdateColumns = True

        SetupColumnSelection()
        SetupFilter()
        SetupSortOrder()
        SetupConditionalFormatting()
        SetupViewSettingDetails_Read()
        SetupSavedViewsTab()
        SetupInfo()
        SetupAdvancedButton()
        SetupControls()

        GridFilter.Refresh()

        ' Commits any row changes made by the Setup* calls, so the dataset starts with no pending
        ' changes; only then is m_HasBeenSetup set.
        DataSet.AcceptChanges()
        m_HasBeenSetup = True
    End Sub

    ''' <summary>
    ''' The AllowCriteria argument is ignored and criteria stay off. Saving is on if either
    ''' AllowSavingLoadingViews or SaveDataViewOnClose is True, but loading needs
    ''' AllowSavingLoadingViews. For example, False and True give the settings-detail and info tabs
    ''' but no saved-views tab.
    ''' </summary>
    Public Overridable Sub Initialise(ByVal view As FENSALIXDataViewDataSet, ByVal DataCaption As String, ByVal AllowFiltering As Boolean, ByVal AllowCriteria As Boolean, ByVal AllowSorting As Boolean, ByVal AllowColumnSelection As Boolean, ByVal AllowSavingLoadingViews As Boolean, ByVal AllowConditionalFormatting As Boolean, ByVal SaveDataViewOnClose As Boolean, ByVal ContextName As String, ByVal GridAllowReloadData As Boolean, ByVal AllowToUseDefaultView As Boolean, ByVal AllowLinkedDataSourceColumns As Boolean)
        m_AllowFiltering = AllowFiltering
        m_AllowCriteria = False
        m_AllowSorting = AllowSorting
        m_AllowColumnSelection = AllowColumnSelection
        m_AllowConditionalFormatting = AllowConditionalFormatting
        m_AllowSavingViews = AllowSavingLoadingViews OrElse SaveDataViewOnClose
        m_AllowLoadingViews = AllowSavingLoadingViews
        m_GridAllowReloadData = GridAllowReloadData
        m_blnSaveDataViewOnClose = SaveDataViewOnClose
        m_blnAllowToUseDefaultView = AllowToUseDefaultView
        m_ContextName = ContextName
        Me.AllowLinkedDataSourceColumns = AllowLinkedDataSourceColumns
        NameOfViewOwner = DataCaption

        InitialiseCore()

        ' The form edits a copy. OriginalDataSet keeps the caller's dataset, which
        ' CanSaveBackToViewDataSet checks.
        Dim dsCopy As FENSALIXDataViewDataSet = view.Copy
        dsCopy.OriginalDataSet = view
        Dim row As FENSALIX_DataViewRow
        For Each tbl As Object In dsCopy.Tables
            Dim fensalixTable As FENSALIXDataTable = TryCast(tbl, FENSALIXDataTable)
            If fensalixTable IsNot Nothing Then
                ' Each typed table is marked as loaded and its rows accepted, so the copy starts
                ' without pending changes.
                fensalixTable.HasLoadedData = True
                fensalixTable.AcceptChanges()
            End If
        Next
        row = dsCopy.GetMainDataViewRow

        InitialiseFormForDataRow(row, False)
    End Sub

    Public Property ReportViewBelongsTo As FENSALIXReportDataSet

    ''' <summary>
    ''' Differs from Initialise in four ways. Saving follows AllowSavingLoadingViews only.
    ''' ContextName, NameOfViewOwner and AllowLinkedDataSourceColumns are left as they were. The
    ''' data source view copy is set before InitialiseFormForDataRow runs.
    ''' </summary>
    Public Overridable Sub InitialiseForReportDataView(ByVal ReportDataView As FENSALIXDataViewDataSet, ByVal DataSourceDataView As FENSALIXDataViewDataSet, ByVal AllowFiltering As Boolean, ByVal AllowCriteria As Boolean, ByVal AllowSorting As Boolean, ByVal AllowColumnSelection As Boolean, ByVal AllowSavingLoadingViews As Boolean, ByVal AllowConditionalFormatting As Boolean, ByVal SaveDataViewOnClose As Boolean, ByVal GridAllowReloadData As Boolean, ByVal AllowToUseDefaultView As Boolean)
        m_AllowFiltering = AllowFiltering
        m_AllowCriteria = False
        m_AllowSorting = AllowSorting
        m_AllowColumnSelection = AllowColumnSelection
        m_AllowConditionalFormatting = AllowConditionalFormatting
        m_AllowSavingViews = AllowSavingLoadingViews
        m_AllowLoadingViews = AllowSavingLoadingViews
        m_GridAllowReloadData = GridAllowReloadData
        m_blnSaveDataViewOnClose = SaveDataViewOnClose
        m_blnAllowToUseDefaultView = AllowToUseDefaultView

        InitialiseCore()

        ' This copy also keeps its source in OriginalDataSet, and its tables are then marked
        ' loaded and accepted like the report view copy below.
        EditableCopyOfViewAdvancedDataSource = DataSourceDataView.Copy
        EditableCopyOfViewAdvancedDataSource.OriginalDataSet = DataSourceDataView

        Dim reportCopy As FENSALIXDataViewDataSet
        Dim row As FENSALIX_DataViewRow
        Dim fensalixTable As FENSALIXDataTable
        For Each tbl As Object In EditableCopyOfViewAdvancedDataSource.Tables
            fensalixTable = TryCast(tbl, FENSALIXDataTable)
            If fensalixTable IsNot Nothing Then
                fensalixTable.HasLoadedData = True
                fensalixTable.AcceptChanges()
            End If
        Next

        reportCopy = ReportDataView.Copy
        reportCopy.OriginalDataSet = ReportDataView
        For Each tbl As Object In reportCopy.Tables
            Dim reportTable As FENSALIXDataTable = TryCast(tbl, FENSALIXDataTable)
            If reportTable IsNot Nothing Then
                reportTable.HasLoadedData = True
                reportTable.AcceptChanges()
            End If
        Next
        ' The form's row comes from the report view copy, not the data source view copy.
        row = reportCopy.GetMainDataViewRow

        InitialiseFormForDataRow(row, False)
    End Sub

    Protected Overridable Sub InitialiseCore()
        ' The system-view option is shown only in the development environment.
        If FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment Then
            optSystemView.Visible = True
        Else
            optSystemView.Visible = False
        End If

        FENSALIXFormLibrary.SetFormIcon(Me, BrivaBexResourcesLibrary.ViewSettings)
        btnDataSourceView.Image = BrivaBexResourcesLibrary.ViewSettings
    End Sub

    ''' <summary>
    ''' Raises DataViewChanged, passing whether the view now belongs to a report.
    ''' </summary>
    Protected Overridable Sub OnDataViewChanged(ByVal IsViewForReport As Boolean)
        RaiseEvent DataViewChanged(Me, New FENSALIXViewForReportChangedEventArgs(IsViewForReport))
    End Sub

#End Region


End Class
