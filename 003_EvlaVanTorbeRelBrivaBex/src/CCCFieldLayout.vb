' Shows the field layouts in a grid grouped by area and sorted by layout order, then by name. In
' development environments the fixed flag is shown, and layouts read from JSON files are merged
' over the grid rows after each grid load; elsewhere fixed layouts are filtered out. The shared
' helpers build one wizard step per enabled layout in an area, and fill a menu with custom
' data-source layouts. Each menu item opens a data-source form when clicked. The file list is read
' once per form instance and then cached.
Imports System.IO
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCFieldLayout
    Inherits CCCbaseForm

    ''' <summary>
    ''' The base load runs before the grid is filled.
    ''' </summary>
    Protected Overrides Sub OnLoadSafe(e As EventArgs)
        MyBase.OnLoadSafe(e)

        LoadGrid()
    End Sub

    Protected Overridable Sub LoadGrid()
        Dim t = grd.GetTable(Of CCC_FieldLayoutDataTable)
        Dim v = grd.GetView(t)
        ' Columns, grouping, filters and sort order are set only when the grid first needs
        ' initialising, so later loads keep the view state as it is.
        If grd.GetNeedsToBeInitialised() Then
            v.Columns.EnsureColumnIsSelected(True, False, t.FieldLayoutAreaColumn).IsGroupingColumn = True
            v.Columns.EnsureColumnsAreSelected(True, False,
                                               t.FieldLayoutNameColumn,
                                               t.IsEnabledColumn,
                                               t.FieldLayoutOrderColumn)
            ' In development the fixed column stays visible; elsewhere fixed layouts are hidden by
            ' filtering on IsFixed = False.
            If (CCCEnvironmentLibrary.IsDevelopmentEnvironment()) Then
                v.Columns.EnsureColumnsAreSelected(True, False,
                                                   t.IsFixedColumn)
            Else
                v.Filters.SetColumnFilter(t.IsFixedColumn, False)
            End If

            ' Sorting is ascending by order, and rows with equal order fall back to name.
            v.SortOrders.SetColumnsSortOrder(SortDirection.Ascending, t.FieldLayoutOrderColumn, t.FieldLayoutNameColumn)
        End If
        grd.SetDataSource(t, v)
    End Sub
    ''' <summary>
    ''' This applies the same setup as LoadGrid but adds the primary key columns first and runs
    ''' without the initialisation check.
    ''' </summary>
    Protected Overridable Sub LoadGridSetupView(t As CCC_FieldLayoutDataTable, v As CCCDataViewDataSet)
        v.Columns.AddPKColumns()
        v.Columns.EnsureColumnIsSelected(True, False, t.FieldLayoutAreaColumn).IsGroupingColumn = True
        v.Columns.EnsureColumnsAreSelected(True, False,
                                           t.FieldLayoutNameColumn,
                                           t.IsEnabledColumn,
                                           t.FieldLayoutOrderColumn)
        If (CCCEnvironmentLibrary.IsDevelopmentEnvironment()) Then
            v.Columns.EnsureColumnsAreSelected(True, False,
                                               t.IsFixedColumn)
        Else
            v.Filters.SetColumnFilter(t.IsFixedColumn, False)
        End If

        v.SortOrders.SetColumnsSortOrder(SortDirection.Ascending, t.FieldLayoutOrderColumn, t.FieldLayoutNameColumn)
    End Sub

    ''' <summary>
    ''' Merges the file-based layouts into the rows the grid has just loaded, when the feature is on
    ''' and the environment is development.
    ''' </summary>
    Private Sub grd_GridLoaded(sender As Object, e As EventArgs) Handles grd.GridLoaded
        Dim t = TryCast(grd.DataTable, CCC_FieldLayoutDataTable)
        If (t Is Nothing) Then
            Exit Sub
        End If
        'If the user is developing then use the files
        If (CCCFeatures.CanEmbedFixedFieldLayoutsInJSON AndAlso CCCEnvironmentLibrary.IsDevelopmentEnvironment) Then
            Dim lstFiles = GetFieldLayoutsFromFiles()
            For Each it In lstFiles
                ' Rows are matched by FieldLayoutID, and a layout with no matching row gets a new
                ' one.
                Dim rRow = t.FindByFieldLayoutID(it.FieldLayoutID)
                If (rRow Is Nothing) Then
                    rRow = t.NewRow()
                    rRow.FieldLayoutID = it.FieldLayoutID
                    t.AddRow(rRow)
                    ' Accepting changes straight after the add marks the new row as unchanged, so
                    ' only the values copied below register as edits.
                    rRow.AcceptChanges()
                End If
                Dim rFLRow = it.FieldLayoutRow

                ' Every column of the grid's table is copied from the file's layout row.
                For Each col As DataColumn In t.Columns
                    rRow.SetItemDataIfChanged(col, rFLRow.GetItemData(col))
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Cache for GetFieldLayoutsFromFiles. It is Nothing until the first call.
    ''' </summary>
    Private m_lst As List(Of CCCFieldLayoutDataSet)

    Protected Overridable Function GetFieldLayoutsFromFiles() As List(Of CCCFieldLayoutDataSet)
        ' Files are read only once per form instance, so later calls return the same list even if
        ' the files change on disk.
        If (m_lst Is Nothing) Then
            Dim lst As New List(Of CCCFieldLayoutDataSet)
            Dim folder = CCCFeatures.GetEmbeddedFieldLayoutFolder()
            ' The search is recursive and picks up every file ending in .cccfl.json under the
            ' embedded folder.
            Dim files = Directory.GetFiles(folder, "*.cccfl.json", SearchOption.AllDirectories)
            For Each filePath In files
                Dim name = Path.GetFileName(filePath)
                Dim parts = name.Split("."c)
                Dim partofname = parts.Where(Function(part) CCCBlankLibrary.IsNotBlank(CCCDataTypeConverter.TryConvert(Of Guid?)(part))).FirstOrDefault
                Dim fl = CCCDataSerializationLibraryJSON.GetValueFromString(Of CCCFieldLayoutDataSet)(File.ReadAllText(filePath), Nothing)
                lst.Add(fl)
            Next
            ' --- ' We have loaded that from files
            m_lst = lst
        End If
        Return m_lst
    End Function

    ''' <summary>
    ''' Adds one step of the given type, created by type name, for each enabled layout in the area.
    ''' It returns True only when at least one such layout was loaded.
    ''' </summary>
    Public Shared Function SetupWizardSteps(Wizard As CCCbaseWizardForm, TypeOfWizardStep As Type, FieldLayoutID As Guid) As Boolean
        Dim t = CCCObjectFactory.CreateObject(Of CCC_FieldLayoutDataTable)()
        Dim v = CCCDataViewDataSet.CreateDataView(t)
        v.Columns.AddAllColumns()
        v.Filters.SetColumnFilter(t.FieldLayoutAreaIDColumn, FieldLayoutID)
        v.Filters.SetColumnFilter(t.IsEnabledColumn, True)

        t.Load(v)

        ' Steps are added in ascending FieldLayoutOrder, with the ordering done in memory after
        ' the load.
        For Each r In t.Select().OrderBy(Function(row) row.FieldLayoutOrder)
            Dim ws = CCCObjectFactory.CreateObject(Of CCCBaseWizardStep)(TypeOfWizardStep.Name, AssemblyType.BrivaBex, Nothing)
            Dim fl = CCCFieldLayoutDataSet.GetFieldLayout(r.FieldLayoutID.GetValueOrDefault(), Nothing)
            SetupWizardStep(ws, fl)
            Wizard.AddWizardStep(ws)
        Next

        Return t.Count > 0
    End Function

    Public Shared Sub SetupWizardStep(WizardStep As CCCBaseWizardStep, FieldLayout As CCCFieldLayoutDataSet)
        ' Name and description come from the first row of the layout's own FieldLayout table.
        Dim fffl = FieldLayout.FieldLayout.Select.FirstOrDefault
        WizardStep.StepName = fffl.FieldLayoutName
        WizardStep.StepDescription = "NOTE: This is a Data Driven Custom Step " & vbCrLf & fffl.ScreenExtraInfo
        Dim ch = CCCFormLibrary.GetAllChildControls(Of CCCFieldLayoutControl)(WizardStep).FirstOrDefault
        ' The step must contain a CCCFieldLayoutControl somewhere among its child controls;
        ' otherwise the check fails before the layout is assigned.
        CCCCheck.CheckNotNothing(ch, "CCCFieldLayoutControl on the Wizard Step '" & WizardStep.GetType.ToString & "'")
        ch.FieldLayout = FieldLayout
    End Sub

    Public Shared Sub AddCustomFieldMenuItems(MenuItem As ToolStripMenuItem)
        ' Clearing first lets the menu be rebuilt on each call without duplicate items.
        MenuItem.DropDownItems.Clear()

        Dim t = CCCObjectFactory.CreateObject(Of CCC_FieldLayoutDataTable)()
        Dim v = CCCDataViewDataSet.CreateDataView(t)
        v.Filters.SetColumnFilter(t.IsEnabledColumn, True)
        v.Filters.SetColumnFilter(t.IsFixedColumn, False)
        ' Only enabled, non-fixed layouts in the custom data source area are listed.
        v.Filters.SetColumnFilter(t.FieldLayoutAreaIDColumn, CCC_FieldLayoutDataTable.CustomDataSourceFieldLayoutAreaID)
        v.Columns.AddAllColumns()
        v.SortOrders.SetColumnsSortOrder(SortDirection.Ascending, t.FieldLayoutOrderColumn, t.FieldLayoutNameColumn)
        t.Load(v)

        For Each r In t.Select(v)
            'This is nice, but really increases the time taken on this form (0.37 seconds).
            Dim canopen = CCCPermissionsLibrary.DoesUserHavePermission(CCCAuthenticationLibrary.GetCurrentUserName(Nothing), r.FieldLayoutID.ToString(), "Open", PermissionObjectType.DataSource, True)
            Dim tsi = MenuItem.DropDownItems.Add(r.FieldLayoutName)
            ' The layout ID is kept in Tag so that CustomFieldMenuItemClick can find the layout
            ' again.
            tsi.Tag = r.FieldLayoutID.Value
            tsi.AutoToolTip = True
            tsi.ToolTipText = "Click to open the form built using the Field Layout Manager."
            If (Len(r.ScreenExtraInfo) > 0) Then
                tsi.ToolTipText &= vbCrLf & r.ScreenExtraInfo
            End If
            ' Items the user cannot open stay visible but disabled, and they get no click handler.
            tsi.Enabled = canopen
            If (canopen) Then
                AddHandler tsi.Click, AddressOf CustomFieldMenuItemClick
            End If
            BrivaBexStandardAppearanceLibrary.SetToolStipItemStyle(tsi)
        Next

        ' When no layout matched, a disabled placeholder item stands in so the menu is never
        ' empty.
        If (t.Select.Count = 0) Then
            Dim tsi = MenuItem.DropDownItems.Add(" - No Custom Details Forms setup from Field Layout Manager -")
            tsi.Enabled = False
        End If

    End Sub

    Protected Shared Sub CustomFieldMenuItemClick(sender As Object, e As EventArgs)
        Dim tsmi = TryCast(sender, ToolStripMenuItem)
        Try
            If (tsmi IsNot Nothing AndAlso tsmi.Tag IsNot Nothing) Then
                ' Any failure while loading or opening the layout is caught below and shown as an
                ' error dialog.
                Dim g = CType(tsmi.Tag, Guid)
                Dim fl = CCCFieldLayoutDataSet.GetFieldLayout(g, Nothing)
                ' --- ' Open Form
                Dim frmDatasource = CCCObjectFactory.CreateObject(Of CCCFieldLayoutDataSource)()
                frmDatasource.Setup(fl)
                CCCFormOpener.OpenFormMDI(frmDatasource)
            End If
        Catch ex As Exception
            CCCMessagePresentation.ShowMessage(ex.Message, "Could Not open Custom Field Layout Form ", Nothing, Nothing, MessageIconType.ErrorMessage, MessageType.DialogMessage)
        End Try

    End Sub

End Class
