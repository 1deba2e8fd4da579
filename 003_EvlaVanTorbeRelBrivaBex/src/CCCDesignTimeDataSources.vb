' Provides a design-time editor that lists data source meta data in a grid. From it the user can
' add, sync, flag, validate and delete data sources, and on OK the matching code, XML, TypeScript
' and SQL files are generated or deleted and the meta data is saved. Initialise builds the working
' table in one of two ways: from project files first when XML files are the definitive meta data
' source, or from the database first otherwise; it then sets up the grid view and its highlight
' formats. The HasChanged and IsDeleted flags on each row carry state from the toolbar buttons and
' child forms through to btnOK_Click, which calls UpdateRow, which in turn calls DeleteDataSource
' or PerformGeneration. In XML-definitive mode each row also holds an OriginalDataSource dataset
' that generation reads from and that DataChanged keeps in step with the grid, including both ends
' of any edited link.
Imports System.IO
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCDesignTimeDataSources
    Inherits CCCbaseForm

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        OverrideIsDesignTime = True
        ' KeepHoldOfCCCFixedDataSources is reached through the type name, so it is a Shared member
        ' and setting it here affects every user of CCCMetaData, not only this form.
        EvlaVan.TorbeRel.VallaDor.CCCMetaData.KeepHoldOfCCCFixedDataSources = True
        ' Places the four action buttons in the grid's own button area, so their Click handlers
        ' below act on the grid's current selection.
        grdDataSources.AddCustomButtons(New Control() {btnSetChanged, btnSyncWithDB, btnValidate, btnDataUpdate})
    End Sub

    Private m_blnHasShown As Boolean = False
    Private m_DetailsForm As CCCbaseDetailsForm
    Private m_Table As CCCDataTable
    ''' <summary>
    ''' Read only by DefaultSelectedDataSourceID, which resolves this object's DataSourceName to an
    ''' ID when no ID has been set directly.
    ''' </summary>
    Private m_DataSourceProperties As BrivaBexDesignTimeLibrary.FENSALIXDataSourceProperties

    Protected Overloads Overrides Sub OnShown(ByVal e As System.EventArgs)
        MyBase.OnShown(e)

        ' Runs once: the first Shown event hides the form and re-shows it through the base Show,
        ' and the flag stops that re-show from starting the cycle again.
        If m_blnHasShown = False Then
            m_blnHasShown = True
            Me.Hide()
            MyBase.Show()
        End If
    End Sub
    Private ReadOnly Property WasOpenedIsDesignTime As Boolean
        Get
            Return False
        End Get
    End Property
    Protected Overrides Sub OnLoadSafe(e As EventArgs)
        MyBase.OnLoadSafe(e)
        ' Initialise fills and binds the grid and selects the DefaultSelectedDataSourceID row, and
        ' OnLoad later reads that selection to decide whether to open the details view.
        Initialise()
    End Sub

    Protected Sub Initialise()
        With DataSourceTable
            ' Automatic column updating stays off while rows are loaded and their flags are reset,
            ' and is switched back on further down, only after AcceptChanges and the view setup.
            .AllowAutoUpdateColumns = False
            .IncludeNoneDBColumnsInAutoUpdateColumns = True
            ' Clearing first lets Initialise run again, because both load paths below only append
            ' rows.
            .Clear()

            Dim dbinfo As CCCDatabaseConnectInfo = CCCDatabaseConnectInfo.DefaultDatabaseDBInfo


            'load list from cccdt folder
            If CCCDesignTimeLibrary.UseXMLFilesAsDefinativeSourceOfMetaData Then
                ' When no single table name is selected (zero length), every data source found in
                ' the project files is loaded, not only the selected one.
                Dim blnLoadAllFromProjectFiles As Boolean = (Len(Me.GetSelectedDataTable()) = 0)

                'do NOT do for each dbinfo, since sources from a project are always loaded and not associated with
                'a Database
                .LoadTableFromProjectFiles(GetFiles(), CCCStartupLibrary.SolutionDir, CCCDatabaseConnectInfoList.GetDatabaseConnectInfos(), dbinfo, blnLoadAllFromProjectFiles)

                ' In XML-definitive mode the database rows go into a separate table, so they can
                ' be merged in without overwriting rows already loaded from XML files.
                Dim originaldatatable As New DataSourceAndCodeDataTable
                originaldatatable.AllowReloadData = False
                LoadDataSources(originaldatatable, dbinfo)

                ' Merges by DataSourceID. A database row whose ID is already present from the
                ' project files is skipped, and the others are imported in name order with HasXML
                ' set to False. Example: the XML files give IDs A and B and the database gives A,
                ' B and C, so only C is imported, with HasXML False.
                For Each newrow As DataSourceAndCodeRow In originaldatatable.Select().OrderBy(Function(r) r.DataSourceName)
                    If DataSourceTable.Select().Where(Function(r) r.DataSourceID.GetValueOrDefault() = newrow.DataSourceID.GetValueOrDefault()).FirstOrDefault Is Nothing Then 'this row is not in the project files so has no XML
                        newrow.HasXML = False
                        DataSourceTable.ImportRow(newrow)
                    End If
                Next
            Else

                Try
                    ' In the database-first path, database rows are loaded first and their file
                    ' flags are then cleared, so that UpdateTableFromProjectFiles sets them only
                    ' for rows whose files it finds. A row with no files keeps HasCode and
                    ' HasTableAdapter False and an empty Location.
                    LoadDataSources(DataSourceTable, dbinfo)

                    'Mark all rows as not having code so that the project files can set HasCode to true
                    For Each rcd In DataSourceTable.Select()
                        With CType(rcd, DataSourceAndCodeRow)
                            .HasCode = False
                            .HasTableAdapter = False
                            .Location = ""
                            .IsDeleted = False
                            .HasChanged = False
                        End With
                    Next

                    Dim blnLoadAllFromProjectFiles As Boolean = (Len(Me.GetSelectedDataTable()) = 0)
                    .UpdateTableFromProjectFiles(GetFiles().ToArray(), CCCStartupLibrary.SolutionDir, CCCDatabaseConnectInfoList.GetDatabaseConnectInfos(), dbinfo, blnLoadAllFromProjectFiles)

                Catch ex As Exception
                    Throw
                End Try
            End If

            ' Commits the rows loaded and flags reset above, so the loading steps do not leave
            ' rows in an added or modified DataRow state.
            DataSourceTable.AcceptChanges()

            'define views and associated formatting
            Dim blnCanDeleteDeleteColumn As Boolean = True

            ' In XML-definitive mode the four availability columns are selected with False as the
            ' second argument, while every status column further down passes True.
            If CCCDesignTimeLibrary.UseXMLFilesAsDefinativeSourceOfMetaData Then
                blnCanDeleteDeleteColumn = False
            End If

            ' dvAll is the grid's main view. Column selection and widths, the hidden columns, the
            ' sort by name, the filters and the row formats are all attached to it before
            ' SetDataSource binds it.
            Dim dvAll As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(DataSourceTable)
            dvAll.Columns.EnsureColumnIsSelected(True, False, .DataSourceNameColumn).ColumnWidth = 260
            dvAll.Columns.EnsureColumnIsSelected(True, False, .CaptionColumn).ColumnWidth = 175

            Dim dvcAvailableForReports As CCC_DataView_ColumnRow = dvAll.Columns.EnsureColumnIsSelected(True, blnCanDeleteDeleteColumn, .IsAvailableForReportsColumn)
            dvcAvailableForReports.Caption = "Rpt?"
            dvcAvailableForReports.ColumnWidth = 42

            Dim dvcAvailableForMessages As CCC_DataView_ColumnRow = dvAll.Columns.EnsureColumnIsSelected(True, blnCanDeleteDeleteColumn, .IsAvailableForMessagesColumn)
            dvcAvailableForMessages.Caption = "Msg?"
            dvcAvailableForMessages.ColumnWidth = 42

            Dim dvcAvailableForImports As CCC_DataView_ColumnRow = dvAll.Columns.EnsureColumnIsSelected(True, blnCanDeleteDeleteColumn, .IsAvailableForImportsColumn)
            dvcAvailableForImports.Caption = "Impt?"
            dvcAvailableForImports.ColumnWidth = 42

            Dim dvcAvailableForTriggering As CCC_DataView_ColumnRow = dvAll.Columns.EnsureColumnIsSelected(True, blnCanDeleteDeleteColumn, .IsAvailableForTriggeringColumn)
            dvcAvailableForTriggering.Caption = "Trg?"
            dvcAvailableForTriggering.ColumnWidth = 42

            ' The availability and cache level columns appear only in database-first mode, and
            ' CreateGridColumnCustomEditor supplies enum lookup editors for these two columns.
            If Not (CCCDesignTimeLibrary.UseXMLFilesAsDefinativeSourceOfMetaData) Then
                Dim dvcAvailableAt As CCC_DataView_ColumnRow = dvAll.Columns.EnsureColumnIsSelected(True, blnCanDeleteDeleteColumn, .DataSourceAvailabilityColumn)
                dvcAvailableAt.ColumnWidth = 86

                'remember when you add a column here to add to the column filter if you dont want the column to show from the filter
                Dim dvcCacheLevel As CCC_DataView_ColumnRow = dvAll.Columns.EnsureColumnIsSelected(True, blnCanDeleteDeleteColumn, .CacheLevelColumn)
                dvcCacheLevel.ColumnWidth = 63
            End If

            ' The XML? column appears whenever XML files hold the meta data, whether as the
            ' definitive source or as a stored copy.
            If CCCDesignTimeLibrary.UseXMLFilesAsDefinativeSourceOfMetaData OrElse CCCDesignTimeLibrary.UseXMLFilesToStoreCopyOfMetaData Then
                Dim dvcHasXML As CCC_DataView_ColumnRow = dvAll.Columns.EnsureColumnIsSelected(True, True, .HasXMLColumn)
                dvcHasXML.Caption = "XML?"
                dvcHasXML.ColumnWidth = 42
            End If

            Dim dvcHasCode As CCC_DataView_ColumnRow = dvAll.Columns.EnsureColumnIsSelected(True, True, .HasCodeColumn)
            dvcHasCode.Caption = "Code?"
            dvcHasCode.ColumnWidth = 42

            Dim dvcHasTableAdapter As CCC_DataView_ColumnRow = dvAll.Columns.EnsureColumnIsSelected(True, True, .HasTableAdapterColumn)
            dvcHasTableAdapter.Caption = "Adpt?"
            dvcHasTableAdapter.ColumnWidth = 42

            Dim dvcHasChanged As CCC_DataView_ColumnRow = dvAll.Columns.EnsureColumnIsSelected(True, True, .HasChangedColumn)
            dvcHasChanged.Caption = "Chng?"
            dvcHasChanged.ColumnWidth = 42

            Dim dvcIsDeleted As CCC_DataView_ColumnRow = dvAll.Columns.EnsureColumnIsSelected(True, True, .IsDeletedColumn)
            dvcIsDeleted.Caption = "Del?"
            dvcIsDeleted.ColumnWidth = 42

            Dim dvcLocation As CCC_DataView_ColumnRow = dvAll.Columns.EnsureColumnIsSelected(True, True, .LocationColumn)
            dvcLocation.ColumnWidth = 200

            dvAll.Columns.EnsureColumnsAreSelected(False, False, {.AllowColumnPermissionsColumn, .IncludeInHelpColumn, .IsAvailableForImportsColumn, _
                .IsAvailableForMessagesColumn, .IsAvailableForReportsColumn, .IsAvailableForTriggeringColumn, _
                .DailySnapshotColumn, .WeeklySnapshotColumn, .MonthlySnapshotColumn, .SupportsListsColumn, _
                .SupportsNotesColumn})
            dvAll.Columns.AddDBColumns()

            dvAll.Columns.EnsureColumnsAreSelected(False, False, .EstimatedRowCountColumn)

            dvAll.SortOrders.SetColumnsSortOrder(SortDirection.Ascending, .DataSourceNameColumn)

            ' Two format rules are added. A view filtered on HasChanged=True styles changed rows
            ' with cell colours blended toward the grid highlight colour. A view filtered on
            ' IsDeleted=True leaves the first colour empty and gives deleted rows a second colour
            ' blended between the read-only text and cell colours.
            Dim dvChanged As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(DataSourceTable)
            dvChanged.Filters.SetColumnFilter(DataSourceTable.HasChangedColumn, True)
            Dim backcolor As System.Drawing.Color = CCCHSLColour.BlendColours(BrivaBexStandardAppearanceLibrary.ReadOnlyColourGridCell(), BrivaBexStandardAppearanceLibrary.GridHighlightColour, 1)
            Dim forecolor As System.Drawing.Color = CCCHSLColour.BlendColours(BrivaBexStandardAppearanceLibrary.ReadOnlyColourGridCellText(), BrivaBexStandardAppearanceLibrary.GridHighlightColour, 2)
            dvAll.Formats.AddRow(backcolor, forecolor, False, True, False, dvChanged, "")

            Dim dvDeleted As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(DataSourceTable)
            dvDeleted.Filters.SetColumnFilter(DataSourceTable.IsDeletedColumn, True)
            Dim backcolorordinary As System.Drawing.Color = CCCHSLColour.BlendColours(BrivaBexStandardAppearanceLibrary.ReadOnlyColourGridCellText(), BrivaBexStandardAppearanceLibrary.ReadOnlyColourGridCell(), 2)
            dvAll.Formats.AddRow(System.Drawing.Color.Empty, backcolorordinary, False, True, False, dvDeleted, "")

            ' Deletes made in the grid go through the design-time delete command instead of the
            ' grid's default one.
            grdDataSources.HeaderLines = 2
            grdDataSources.DeleteCommand = New CCCDesignTimeDataSourceDeleteCommand


            DataSourceTable.AllowAutoUpdateColumns = True
            ' Only rows with IsFixed True are shown; SetValues marks every row created through the
            ' add dialog as IsFixed, so new rows pass this filter.
            dvAll.Filters.SetColumnFilter(.IsFixedColumn, True)
            If Not (BrivaBexDesignTimeLibrary.IsCAFApp) Then
                ' For non-CAF apps the view starts filtered to names matching _CCC_*, and
                ' IsUserEditable lets the user change that filter to see other data sources.
                dvAll.Filters.SetColumnFilter(.DataSourceNameColumn, "_CCC_*", FilterOperator.OperatorEquals).IsUserEditable = True 'to speed up non CAF apps as there were loads of items shown
            End If
            grdDataSources.SetDataSource(DataSourceTable, dvAll)

            ' Waits for the grid to finish loading so FindRow can find the default data source
            ' row, and OnLoad compares the selected row against that same ID.
            grdDataSources.WaitForDataToLoad()
            If DefaultSelectedDataSourceID IsNot Nothing Then
                grdDataSources.FindRow(DefaultSelectedDataSourceID, True, True)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Loads meta data rows into t inside a transaction scope on dbinfo, and Complete is reached
    ''' only when the load does not throw. The view adds the database columns, filters on IsFixed
    ''' only when that column exists, narrows to the selected table name when one is given, and
    ''' sorts by name. If the view has no columns, nothing is loaded and t is left as it was.
    ''' </summary>
    Protected Overridable Sub LoadDataSources(t As DataSourceAndCodeDataTable, dbinfo As CCCDatabaseConnectInfo)
        Using tscope As New CCCTransactionScope(dbinfo)

            Dim dv As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(t)
            dv.Columns.AddDBColumns(False, False)
            If dv.Columns.ContainsColumn(t.IsFixedColumn.ColumnName) Then
                dv.Filters.SetColumnFilter(t.IsFixedColumn, True)
            End If
            If Len(Me.GetSelectedDataTable()) > 0 Then
                dv.Filters.SetColumnFilter(t.DataSourceNameColumn, Me.GetSelectedDataTable())
            End If
            dv.SortOrders.SetColumnsSortOrder(SortDirection.Ascending, t.DataSourceNameColumn)

            If dv.Columns.Count > 0 Then
                t.TableAdapter.Load(t, dv)
            End If

            tscope.Complete()
        End Using

    End Sub
    ''' <summary>
    ''' Decides where to search. When DataSourceFolders is set, each comma-separated entry is
    ''' combined with the solution folder, so "Data,Shared" gives SolutionDir\Data and
    ''' SolutionDir\Shared. A folder that throws does not stop the others: its message is collected,
    ''' all messages are shown in one exception dialog, and the files from the folders that worked
    ''' are still returned.
    ''' </summary>
    Protected Function GetFiles() As List(Of String)
        'returns list of .cccdt.vb files in the VS solution folder and all sub-folders
        Dim folder As String = CCCStartupLibrary.SolutionDir
        Dim rules As String = ""
        Dim Files As New List(Of String)
        Dim dir As String = ""

        If Len(CCCDesignTimeLibrary.DataSourceFolders) > 0 Then
            Dim folders() As String = CCCDesignTimeLibrary.DataSourceFolders.Split(","c)
            For Each f In folders
                dir = Path.Combine(folder, f)
                Try
                    Files.AddRange(GetFiles(dir))
                Catch ex As Exception
                    rules &= ex.Message & ControlChars.NewLine
                End Try
            Next
            If Len(rules) > 0 Then
                CCCMessagePresentation.ShowExceptionMessage(New CCCTechnicalException("Errors loading files from folders using CCCDesignTimeLibrary.DataSourceFolders: " & ControlChars.NewLine & rules), Me, Nothing)
            End If
        Else
            Dim newFiles As List(Of String) = GetFiles(folder)

            ' Without configured folders, an empty result from the solution folder triggers one
            ' retry in its parent folder, and nothing above that parent is searched.
            If newFiles.Count = 0 Then
                folder = Directory.GetParent(folder).FullName
                newFiles = GetFiles(folder)
            End If
            Files.AddRange(newFiles)
        End If

        Return Files
    End Function


    ''' <summary>
    ''' Returns a list of files in a folder from .cccdt.vb and .cccdt.xml files
    ''' </summary>
    ''' <param name="Folder"></param>
    ''' <returns></returns>
    Protected Overridable Function GetFiles(Folder As String) As List(Of String)
        ' Both patterns are searched recursively. Every .cccdt.vb file is added first, and a
        ' .cccdt.xml file is then added only when its .vb twin is not already in the list.
        ' Example: A.cccdt.vb, A.cccdt.xml and B.cccdt.xml give A.cccdt.vb and B.cccdt.xml.
        Dim Files As New List(Of String)
        Dim arrFiles() As String
        arrFiles = Directory.GetFiles(Folder, "*.cccdt.vb", SearchOption.AllDirectories)
        For I As Integer = 0 To arrFiles.Length - 1
            If Files.Find(Function(str) String.Equals(str, arrFiles(I).Replace("cccdt.vb", "cccdt.xml"), StringComparison.OrdinalIgnoreCase)) Is Nothing Then
                Files.Add(arrFiles(I))
            End If
        Next
        arrFiles = Directory.GetFiles(Folder, "*.cccdt.xml", SearchOption.AllDirectories)
        For I As Integer = 0 To arrFiles.Length - 1
            If Files.Find(Function(str) String.Equals(str, arrFiles(I).Replace("cccdt.xml", "cccdt.vb"), StringComparison.OrdinalIgnoreCase)) Is Nothing Then 'vb file takes priority so if both vb and xml are found only include the vb.
                Files.Add(arrFiles(I))
            End If
        Next
        Return Files
    End Function

    ''' <summary>
    ''' Lets OnLoad try to open the details form for the default data source on its first run only;
    ''' the flag is set after that first run whatever the outcome.
    ''' </summary>
    Private m_HasLoaded As Boolean = False 'need to load data first

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        'Open the previously selected data source
        'Cant do it in display event so do it in load event (called after initial display)
        If m_HasLoaded = False Then
            ' Opens the details view only when the grid's selected row has the same ID as
            ' DefaultSelectedDataSourceID, which happens when the FindRow in Initialise found that
            ' row.
            Dim row As DataSourceAndCodeRow = TryCast(grdDataSources.SelectedRow(), DataSourceAndCodeRow)
            If row IsNot Nothing Then
                If row.DataSourceID.GetValueOrDefault() = Me.DefaultSelectedDataSourceID.GetValueOrDefault() Then
                    grdDataSources.ViewDetailsCommand.Execute(grdDataSources)
                End If
            End If
        End If
        m_HasLoaded = True
    End Sub

    Private Sub CCCDesignTimeDataSources_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If WasOpenedIsDesignTime Then
            Try
                'will not work in a batch
                CCCStartupLibrary.StoreSettings(Me)
            Catch ex As Exception
            End Try
        End If
    End Sub

    Dim m_DataSources As DataSourceAndCodeDataTable
    ''' <summary>
    ''' A table created here comes from a new DataSourceAndCodeDataSet with AllowReloadData switched
    ''' off, so DataSourceDataSet can reach that dataset through the table's DataSet. If a table
    ''' that does not belong to such a dataset is assigned through the setter, DataSourceDataSet
    ''' returns Nothing.
    ''' </summary>
    Public Property DataSourceTable() As DataSourceAndCodeDataTable
        Get
            If m_DataSources Is Nothing Then
                Dim ds As New DataSourceAndCodeDataSet
                Dim data As DataSourceAndCodeDataTable = ds.DataSource
                ds.AllowReloadData = False
                m_DataSources = data
            End If
            Return m_DataSources
        End Get
        Set(value As DataSourceAndCodeDataTable)
            m_DataSources = value
        End Set
    End Property

    Private ReadOnly Property DataSourceDataSet As DataSourceAndCodeDataSet
        Get
            Return TryCast(DataSourceTable.DataSet, DataSourceAndCodeDataSet)
        End Get
    End Property

    Private m_DefaultSelectedDataSourceID As Guid?
    ''' <summary>
    ''' Set this property if a sub controller dervied from this class wants to force the selection of a data tablein the Imp
    ''' </summary>
    ''' <remarks>If used, set this before this form is initialised. Note that if selected data source is not available on sub controller the user will STILL see this view</remarks>
    Public Property DefaultSelectedDataSourceID() As Guid?
        Get
            ' An explicitly set ID takes priority and is returned unchanged. Otherwise the ID is
            ' looked up from the name in m_DataSourceProperties, after EnsureIsDataSourceName has
            ' normalised it, and is cached; a lookup that yields Nothing is tried again on the
            ' next read.
            If m_DefaultSelectedDataSourceID Is Nothing Then
                If Not m_DataSourceProperties Is Nothing Then
                    If Len(m_DataSourceProperties.DataSourceName) > 0 Then
                        Dim strDataSourceName As String = BrivaBexDesignTimeLibrary.EnsureIsDataSourceName(m_DataSourceProperties.DataSourceName)
                        m_DefaultSelectedDataSourceID = CCCMetaData.FindDataSourceID(strDataSourceName)
                    End If
                End If
            End If
            Return m_DefaultSelectedDataSourceID
        End Get
        Set(value As Guid?)
            m_DefaultSelectedDataSourceID = value
        End Set
    End Property
    Public Function GetSelectedDataTable() As String
        Return ""
    End Function

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' The OK flow prepares each row, regenerates or deletes files for flagged rows, saves the
        ' meta data, resyncs column permissions and then closes. Failures in the save and
        ' permission steps are added to rules instead of stopping the flow, and the form closes
        ' only if those rules are all valid after the warning.
        Try
            With DataSourceTable
                ' Changed rows have their file paths inferred and their meta data updated from the
                ' grid row. Unchanged rows have their pending edits accepted, so they no longer
                ' carry DataRow changes into the save.
                For Each rcd As DataSourceAndCodeRow In .Select
                    If rcd.HasChanged Then
                        DataSourceAndCodeDataTable.InferFilePaths(rcd, CCCStartupLibrary.SolutionDir)
                        rcd.UpdateDataSourceFromRow()
                    Else
                        rcd.AcceptChanges()
                    End If
                Next

                Dim rules As New CCCBrokenRulesList
                ' Picks the rows flagged changed or deleted, sorted by DataSourceName, through a
                ' DataTable.Select filter built from the two flag column names joined with Or.
                Dim rows() As DataSourceAndCodeRow = CType(.Select(.HasChangedColumn.ColumnName & "=True Or " & .IsDeletedColumn.ColumnName & "=True", .DataSourceNameColumn.ColumnName), DataSourceAndCodeRow())
                For I As Integer = 0 To rows.Length - 1
                    UpdateRow(rows(I), rules)
                Next



                Try
                    'Finally save the meta data
                    If CCCDesignTimeLibrary.UseXMLFilesAsDefinativeSourceOfMetaData Then
                        ' In XML-definitive mode there is no dataset save. Instead, a meta data
                        ' SQL script is generated for each non-deleted row and executed directly,
                        ' with link rows taken from that row's OriginalDataSource.
                        Dim writer As DataAccess.CCCSQLLanguageWriter = CCCObjectFactory.CreateObject(Of DataAccess.CCCSQLLanguageWriter)()
                        Dim rows2Done As New List(Of Guid)
                        For I As Integer = 0 To rows.Length - 1
                            If Not rows(I).IsDeleted Then
                                Dim ds As DataSourceAndCodeDataSet = rows(I).OriginalDataSource
                                Dim sql As String
                                ' NOTE: If we already did a Link opposite round only process it once
                                For Each rw As CCC_DataSource_LinkRow In ds.Links.Select()
                                    ' Example: link L joins A and B. A is processed first and
                                    ' keeps L, and B's copy of L is then removed from B's dataset
                                    ' before B's script is generated.
                                    If rows2Done.Contains(rw.DataSourceLinkID.GetValueOrDefault()) = False Then
                                        rows2Done.Add(rw.DataSourceLinkID.GetValueOrDefault())
                                    Else
                                        ds.Links.RemoveRow(rw)
                                    End If
                                Next
                                Dim tablegen As CCCDataTableGenerator = CCCObjectFactory.CreateObject(Of CCCDataTableGenerator)(Me)
                                tablegen.initialise(rows(I))
                                sql = tablegen.GenerateDataTableMetaDataSQL(writer)
                                CCCbaseSharedReplaceableLibrary(Of BrivaBexDesignTimeLibrary).GetInstance().DataCommandLibrary.CommandExecute(New DataAccess.FENSALIXDataCommandParameters(sql, CommandType.Text, "_CCC_DataSource", Nothing))
                            End If
                        Next
                    Else
                        ' In database-first mode the whole dataset is saved in one transaction
                        ' scope on the default database, and the scope is completed only when Save
                        ' does not throw.
                        Using tscope As New CCCTransactionScope(CCCDatabaseConnectInfo.DefaultDatabaseDBInfo)
                            Me.DataSourceDataSet.Save()
                            tscope.Complete()
                        End Using
                    End If
                Catch ex As Exception
                    rules.Add("Error saving meta data for data sources back to database: " & ex.Message)
                End Try

                Try
                    ' Runs even when the meta data save failed, and its own failure is added to
                    ' the same rules list.
                    CCCPermissionsLibrary.ReSynchroniseColumnSpecificPermissionObjectActions()
                Catch ex As Exception
                    rules.Add("Error saving permissions for data source columns: " & ex.Message)
                End Try


                ' With broken rules, the warning is shown and the form closes only if the list it
                ' returns is all valid; with no broken rules, the form closes straight away.
                If Not rules.IsAllValid Then
                    rules = CCCMessagePresentation.ShowWarningMessage(rules, "", "", Me, Nothing)
                    If rules.IsAllValid Then
                        Me.Close()
                    End If
                Else
                    Me.Close()
                End If
            End With
        Catch ex As Exception
            ' Anything thrown outside the inner catches, such as during row preparation or
            ' UpdateRow, is shown here with btnOK as the anchor, and the form stays open.
            CCCMessagePresentation.ShowExceptionMessage(ex, Me, btnOK)
        End Try
    End Sub

    ''' <summary>
    ''' When the row has no OriginalDataSource, builds it from the row plus its child data loaded
    ''' from the database, and resolves DBInfo for the row.
    ''' </summary>
    Private Shared Sub EnsureOriginalDataSource(row As DataSourceAndCodeRow)
        ' Does nothing when OriginalDataSource already exists, so repeated calls from UpdateRow
        ' and DataChanged keep any edits already made to it.
        If row.OriginalDataSource Is Nothing Then
            Dim ds As New DataSourceAndCodeDataSet
            ds.DataSource.ImportRow(row)
            ds.LoadChildDataForDataSourceID(row.DataSourceID.GetValueOrDefault())
            row.OriginalDataSource = ds
            DataSourceAndCodeDataTable.FindDBInfo(row, CCCDatabaseConnectInfoList.GetDatabaseConnectInfos(), CCCDatabaseConnectInfo.DefaultDatabaseDBInfo)
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the row was handled as deleted or changed, even if only broken rules came
    ''' of it, and False when neither flag is set. IsDeleted is checked first, so a row that is both
    ''' deleted and changed is only deleted.
    ''' </summary>
    Public Function UpdateRow(row As DataSourceAndCodeRow, rules As CCCBrokenRulesList) As Boolean
        If row.IsDeleted Then
            rules.AppendRules(DeleteDataSource(row))
            Return True
        ElseIf row.HasChanged Then
            Dim owner As CCCDataSourceDataSetEditable
            ' In XML-definitive mode generation works from OriginalDataSource.
            If CCCDesignTimeLibrary.UseXMLFilesAsDefinativeSourceOfMetaData Then
                EnsureOriginalDataSource(row)
                owner = row.OriginalDataSource
            Else
                owner = row.DataSource
            End If

            ' Generation is skipped and a rule added when the row has no resolved DBInfo, or when
            ' its owner dataset has no data source meta rows; the DBInfo check comes first.
            If row.DBInfo Is Nothing Then
                rules.Add("Not saved: No Database connection information found for Database '" & row.DatabaseName & "'")
            ElseIf owner Is Nothing OrElse owner.DataSource.Count = 0 Then
                rules.Add("Not saved: No meta data found in the database for Data Source '" & row.DataSourceName & "'")
            Else
                rules.AppendRules(PerformGeneration(row))
            End If

            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' The code file deletions share one Try, so the first failing delete skips the remaining
    ''' files. The meta data delete has its own Try and is still attempted, and either failure
    ''' becomes a strict-enforcement rule.
    ''' </summary>
    Public Function DeleteDataSource(row As DataSourceAndCodeRow) As CCCBrokenRulesList
        Dim rules As New CCCBrokenRulesList
        Try
            AttemptToDeleteCode(row.CodePath)
            AttemptToDeleteCode(row.CodeDesignerPath)
            AttemptToDeleteCode(row.TableAdapterDesignerPath)
            AttemptToDeleteCode(row.TableAdapterPath)
            If CCCBlankLibrary.IsNotBlank(row.CodeDesignerPath) Then
                ' The XML path comes from the designer path, so Orders.cccdt.Designer.vb gives
                ' Orders.cccdt.xml; String.Replace matches case exactly.
                AttemptToDeleteCode(row.CodeDesignerPath.Replace(".cccdt.Designer.vb", ".cccdt.xml"))
            End If
        Catch ex As Exception
            rules.Add("Error deleting code files for datatable '" & row.DataSourceName & "': " & ex.Message, EnforcementLevel.StrictEnforcement)
        End Try
        Try
            CCCMetaDataLibrary.DeleteDataSource(row.DataSourceID, True)
        Catch ex As Exception
            rules.Add("Error deleting meta data for datatable '" & row.DataSourceName & "': " & ex.Message, EnforcementLevel.StrictEnforcement)
        End Try
        Return rules
    End Function

    ''' <summary>
    ''' Generates the output files for one row from a CCCDataTableGenerator initialised on that row.
    ''' Which files are written or deleted depends on HasCode, HasTableAdapter, HasXML, the XML meta
    ''' data settings and the resolved micro value. An exception ends generation for the row and
    ''' becomes one strict rule, and files written before it stay on disk.
    ''' </summary>
    Public Function PerformGeneration(row As DataSourceAndCodeRow) As CCCBrokenRulesList
        Dim rules As New CCCBrokenRulesList
        Try
            Dim tablegen As CCCDataTableGenerator = CCCObjectFactory.CreateObject(Of CCCDataTableGenerator)(Me)
            tablegen.initialise(row) 'can throw an exception if the table doesnt have a primary key and other rules like this
            Dim micro As String = ""
            ' Framework tables whose names start with _CCC_ map to CCCMessageStore when their
            ' database is CCCMessageStore and to CCC otherwise, and all other rows use their
            ' MicroService. Example: _CCC_Log in database Main gives CCC.
            If row.DataSourceName.StartsWith("_CCC_") Then
                If String.Equals(row.DatabaseName, "CCCMessageStore") Then
                    micro = "CCCMessageStore"
                Else
                    micro = "CCC"
                End If
            Else
                micro = row.MicroService
            End If

            ' Non-designer code is written only when the file is missing or empty (Never), so hand
            ' edits survive. Designer code is rewritten only when IsCodeTheSame reports a
            ' difference.
            If row.HasCode Then
                AttemptToWriteCode(tablegen.GenerateDataTableCode(), row.CodePath, OverwriteExistingCode.Never, rules)

                AttemptToWriteCode(tablegen.GenerateDataTableDesignerCode(), row.CodeDesignerPath, OverwriteExistingCode.WhenChanged, rules)

                ' The XML copy is written here when micro is set or either XML setting is on. The
                ' XML block below may write it again, and WhenChanged makes that second write a
                ' no-op when the content matches.
                If Not CCCBlankLibrary.IsBlank(micro) _
                        OrElse CCCDesignTimeLibrary.UseXMLFilesAsDefinativeSourceOfMetaData _
                        OrElse CCCDesignTimeLibrary.UseXMLFilesToStoreCopyOfMetaData Then
                    AttemptToWriteCode(tablegen.GenerateDataTableMetaData(), row.CodeDesignerPath.Replace(".cccdt.Designer.vb", ".cccdt.xml"), OverwriteExistingCode.WhenChanged, rules)
                End If
            Else
                ' Clearing HasCode removes both the code file and the designer file.
                AttemptToDeleteCode(row.CodePath)
                AttemptToDeleteCode(row.CodeDesignerPath)
            End If

            'dts fudge to enable it to always work as table queries will break if metadata does not exist on a server
            If CCCDesignTimeLibrary.UseXMLFilesAsDefinativeSourceOfMetaData OrElse CCCDesignTimeLibrary.UseXMLFilesToStoreCopyOfMetaData Then
                ' In either XML mode the XML file follows HasXML, whatever HasCode is: it is
                ' regenerated when HasXML is set and deleted when it is not.
                Dim codepath As String = row.CodeDesignerPath.Replace(".cccdt.Designer.vb", ".cccdt.xml")
                If row.HasXML Then
                    'this ensures XML file is always regenerated when .Designer.vb file changes
                    AttemptToWriteCode(tablegen.GenerateDataTableMetaData(), codepath, OverwriteExistingCode.WhenChanged, rules)
                Else
                    AttemptToDeleteCode(codepath)
                End If
            End If

            ' Table adapter files exist only when both HasCode and HasTableAdapter are set;
            ' otherwise both adapter files are deleted.
            If row.HasCode AndAlso row.HasTableAdapter Then
                AttemptToWriteCode(tablegen.GenerateTableAdapterCode(), row.TableAdapterPath, OverwriteExistingCode.Never, rules)
                AttemptToWriteCode(tablegen.GenerateTableAdapterDesignerCode(), row.TableAdapterDesignerPath, OverwriteExistingCode.WhenChanged, rules)
            Else
                AttemptToDeleteCode(row.TableAdapterDesignerPath)
                AttemptToDeleteCode(row.TableAdapterPath)
            End If

            If row.HasCode Then
                ' I think we always want this file for build checks
                If CCCDesignTimeLibrary.UseXMLFilesAsDefinativeSourceOfMetaData _
                        OrElse CCCDesignTimeLibrary.UseXMLFilesToStoreCopyOfMetaData _
                        OrElse Not CCCBlankLibrary.IsBlank(micro) Then
                    ' The TypeScript file name is the FixName result with underscores removed,
                    ' placed in the code file's folder. For example, if FixName returns
                    ' Order_Line, the files are OrderLine.cccdt.ts and
                    ' OrderLine.cccdt.designer.ts.
                    Dim tableCAFName As String = CCCDesignTimeLibrary.FixName(row.DataSourceName, False)
                    tableCAFName = tableCAFName.Replace("_", "") 'For t tables dont change the name - better all round, some problems in TS

                    Dim tablename As String = Path.GetDirectoryName(row.CodePath)
                    Dim typeScriptPath As String = tablename & "\" & tableCAFName & ".cccdt.ts"
                    Dim typeScriptPathDesigner As String = tablename & "\" & tableCAFName & ".cccdt.designer.ts"
                    If row.HasCode Then
                        If CCCDesignTimeLibrary.UseXMLFilesAsDefinativeSourceOfMetaData _
                        OrElse CCCDesignTimeLibrary.UseXMLFilesToStoreCopyOfMetaData _
                        OrElse Not CCCBlankLibrary.IsBlank(micro) Then
                            AttemptToWriteCode(tablegen.GenerateTypeScriptDataTableCode(), typeScriptPath, OverwriteExistingCode.Never, rules)
                            AttemptToWriteCode(tablegen.GenerateTypeScriptDataTableDesignerCode(), typeScriptPathDesigner, OverwriteExistingCode.WhenChanged, rules)
                        End If
                    Else
                        AttemptToDeleteCode(typeScriptPath)
                        AttemptToDeleteCode(typeScriptPathDesigner)
                    End If
                End If
            End If

            ' AndAlso binds tighter than OrElse here, so the SQL scripts are written when
            ' XML-definitive mode is off and micro is set, or when the KeepSQL setting is on. Two
            ' scripts go beside the code file: .ds.sql built from the main system database info,
            ' and .ds.mysql built from a copy of it.
            If CCCDesignTimeLibrary.UseXMLFilesAsDefinativeSourceOfMetaData = False AndAlso Not CCCBlankLibrary.IsBlank(micro) _
                    OrElse CCCDesignTimeLibrary.UseXMLFilesAsDefinativeSourceOfMetaDataButAlsoKeepSQL Then
                Dim tableCAFName As String = CCCDesignTimeLibrary.FixName(row.DataSourceName, False)

                Dim DataSQLPath As String
                Dim tablename As String = Path.GetDirectoryName(row.CodePath)
                DataSQLPath = tablename & "\" & tableCAFName & ".ds.sql"
                Dim SQLWriter As DataAccess.CCCSQLLanguageWriter = CCCObjectFactory.CreateObject(Of DataAccess.CCCSQLLanguageWriter)()
                SQLWriter.SetDBInfo(CCCDatabaseConnectInfo.MainSystemDatabaseDBInfo)
                AttemptToWriteCode(tablegen.GenerateDataTableMetaDataSQL(SQLWriter), DataSQLPath, OverwriteExistingCode.WhenChanged, rules)

                DataSQLPath = tablename & "\" & tableCAFName & ".ds.mysql"
                Dim SQLWriterMySQL As DataAccess.CCCSQLLanguageWriter = CCCObjectFactory.CreateObject(Of DataAccess.CCCSQLLanguageWriter)()
                Dim mainDBSystemdbinfoMySQL As CCCDatabaseConnectInfo = CCCDatabaseConnectInfo.MainSystemDatabaseDBInfo
                ' A new connect info object is built so that the MySQL provider name and the
                ' Untested status apply only to this writer, not to the shared
                ' MainSystemDatabaseDBInfo.
                Dim newmainDBSystemdbinfoMySQL As New CCCDatabaseConnectInfo(mainDBSystemdbinfoMySQL.LogicalDatabaseName,
                                                                             mainDBSystemdbinfoMySQL.ServerName,
                                                                             mainDBSystemdbinfoMySQL.PhysicalDatabaseName,
                                                                             mainDBSystemdbinfoMySQL.UseTrustedConnection,
                                                                             mainDBSystemdbinfoMySQL.LoginName,
                                                                             mainDBSystemdbinfoMySQL.Password)
                newmainDBSystemdbinfoMySQL.ProviderName = "MySql.Data.MySqlClient"
                newmainDBSystemdbinfoMySQL.DBConnectionStatus = DBConnectionStatus.Untested
                SQLWriterMySQL.SetDBInfo(newmainDBSystemdbinfoMySQL)
                AttemptToWriteCode(tablegen.GenerateDataTableMetaDataSQL(SQLWriterMySQL), DataSQLPath, OverwriteExistingCode.WhenChanged, rules)
            End If
        Catch ex As Exception

            Dim MSG As String = ex.Message
            ' Messages that start with "Access to the path", the .NET wording for denied file
            ' access, get a hint about checking files out in Visual Studio placed in front of
            ' them.
            If MSG.StartsWith("Access to the path") Then
                MSG = "Please make sure you have checked out the file in Visual Studio so the Design Time tool can edit them." & _
                      vbCrLf & MSG
            End If

            rules.Add("Error generating code for datatable '" & row.DataSourceName & "': " & MSG, EnforcementLevel.StrictEnforcement)
        End Try

        Return rules
    End Function

    ''' <summary>
    ''' Applies the write policy. Always writes. Never writes only when the file is missing or
    ''' empty. WhenChanged writes only when IsCodeTheSame finds the old and new text different, and
    ''' a missing file is compared as an empty string. The target folder is created first, even when
    ''' nothing is then written.
    ''' </summary>
    Public Shared Function AttemptToWriteCode(NewCode As String, CodePath As String, OverwriteExistingCodeFile As OverwriteExistingCode, Rules As CCCBrokenRulesList) As Boolean
        Dim blnHasChangedCode As Boolean = False

        'check existing code if it exists
        Dim OldCode As String = ""
        If File.Exists(CodePath) Then
            OldCode = My.Computer.FileSystem.ReadAllText(CodePath)
        End If
        Directory.CreateDirectory(System.IO.Path.GetDirectoryName(CodePath))

        Dim WriteFile As Boolean
        If OverwriteExistingCodeFile = OverwriteExistingCode.Always Then
            WriteFile = True
        ElseIf OverwriteExistingCodeFile = OverwriteExistingCode.Never Then
            If Len(OldCode) > 0 Then
                WriteFile = False
            Else
                WriteFile = True
            End If
        ElseIf OverwriteExistingCodeFile = OverwriteExistingCode.WhenChanged Then
            If IsCodeTheSame(OldCode, NewCode) Then
                WriteFile = False
            Else
                WriteFile = True
            End If
        End If

        If WriteFile Then
            System.IO.File.WriteAllText(CodePath, NewCode)
        End If


        Return blnHasChangedCode
    End Function

    ''' <summary>
    ''' Blank paths and missing files are ignored, so callers can pass optional paths without
    ''' checking them first.
    ''' </summary>
    Private Sub AttemptToDeleteCode(CodePath As String)
        If Len(CodePath) > 0 Then
            If File.Exists(CodePath) Then
                File.Delete(CodePath)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Delegates to CCCDataTableGenerator.IsCodeTheSame, so whatever rule it uses decides whether a
    ''' WhenChanged file is rewritten.
    ''' </summary>
    Public Shared Function IsCodeTheSame(OldCode As String, NewCode As String) As Boolean
        Return CCCDataTableGenerator.IsCodeTheSame(OldCode, NewCode)
    End Function

    ''' <summary>
    ''' Runs after the sync prompt closes with OK. The selection is copied into a list first. Each
    ''' row's columns are then compared with a schema read from the database according to the row's
    ''' object type, and the prompt applies the differences and records them in Changes. Rows with
    ''' at least one change are flagged HasChanged with a text summary in ChangesInfo, so
    ''' btnOK_Click regenerates them.
    ''' </summary>
    Private Sub SyncWithDBOKd(frm As CCCUpdatePromptNew)
        Try
            Dim originalds As DataSourceAndCodeDataSet = DataSourceDataSet
            Dim Rows As New List(Of DataSourceAndCodeRow)
            For Each rcd As DataSourceAndCodeRow In Me.grdDataSources.SelectedRows
                Rows.Add(rcd)
            Next

            For Each Row In Rows

                Dim Changes As New CCCDataSourceChangeList
                originalds = originalds.GetFullDataSourceDataSet(Row)
                Dim ds As DataSourceAndCodeDataTable = originalds.DataSource
                Dim columns As CCC_DataSource_ColumnDataTable = originalds.Columns
                Dim dbSchema As CCCDatabaseSchemaDataSet
                ' Where the schema comes from depends on the object type: SQL text rows use their
                ' SQLText, stored procedures use their name and database, and any other row is
                ' read as a table through its DBInfo.
                If Row.DataSourceObjectType = DataSourceObjectType.SQLText Then
                    dbSchema = CCCbaseSharedReplaceableLibrary(Of CCCDatabaseSchemaLibrary).GetInstance().GetSchemaFromSQLText(Row.SQLText, Row.DataSourceName)
                ElseIf Row.DataSourceObjectType = DataSourceObjectType.StoredProcedure Then
                    dbSchema = CCCbaseSharedReplaceableLibrary(Of CCCDatabaseSchemaLibrary).GetInstance().GetSchemaFromStoredProcedure(Row.DataSourceName, Row.DatabaseName)
                Else
                    dbSchema = New CCCDatabaseSchemaDataSet
                    CCCbaseSharedReplaceableLibrary(Of CCCDatabaseSchemaLibrary).GetInstance().FillDBTable(dbSchema.DBTables, Row.DataSourceName, Row.DBInfo, True)
                    CCCbaseSharedReplaceableLibrary(Of CCCDatabaseSchemaLibrary).GetInstance().FillDBColumns(dbSchema.DBColumns, Row.DataSourceName, Row.DBInfo, True, True)
                End If

                frm.UpdateDataSourceColumns(Row, columns, Changes, dbSchema, True)

                ' Foreign key links are updated only when the prompt's UpdateAddLinks option is
                ' checked, and their changes go into the same Changes list.
                If frm.UpdateAddLinks.Checked Then
                    CCCMetaDataLibrary.UpdateFKs(Row, True, Changes)
                End If

                If Changes.Count > 0 Then
                    Row.HasChanged = True
                    Row.ChangesInfo = Changes.ToString()
                End If
            Next

        Catch ex As Exception
            CCCMessagePresentation.ShowExceptionMessage(ex, Me, btnSyncWithDB)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the sync prompt for the selected rows as a child form; the sync itself runs from
    ''' OnChildFormClosed, and only when the prompt returns OK.
    ''' </summary>
    Private Sub btnSyncWithDB_Click(sender As Object, e As EventArgs) Handles btnSyncWithDB.Click
        Try
            Dim frm As New CCCUpdatePromptNew
            Dim Rows1 As New List(Of DataSourceAndCodeRow)
            Dim originalds As DataSourceAndCodeDataSet = DataSourceDataSet
            For Each rcd As DataSourceAndCodeRow In Me.grdDataSources.SelectedRows
                Rows1.Add(rcd)
                originalds = originalds.GetFullDataSourceDataSet(rcd)
            Next
            frm.Setup(Rows1.ToArray)
            Me.OpenChildForm(frm)

        Catch ex As Exception
            CCCMessagePresentation.ShowExceptionMessage(ex, Me.FindForm(), Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Acts only when the closing child is the sync prompt and its DialogResult is OK.
    ''' </summary>
    Protected Overrides Sub OnChildFormClosed(sender As Object, e As CCCFormClosedEventArgs)
        Dim childform As CCCUpdatePromptNew = TryCast(sender, CCCUpdatePromptNew)
        If childform IsNot Nothing AndAlso childform.DialogResult = System.Windows.Forms.DialogResult.OK Then
            SyncWithDBOKd(childform)
        End If
    End Sub


    ''' <summary>
    ''' Marks the selected rows for regeneration on OK and loads their child meta data into the
    ''' dataset. In XML-definitive mode, rows that have XML are not loaded here, because generation
    ''' reads their OriginalDataSource, which UpdateRow builds through EnsureOriginalDataSource if
    ''' it is missing.
    ''' </summary>
    Private Sub btnSetChanged_Click(sender As Object, e As EventArgs) Handles btnSetChanged.Click
        Try
            For Each rcd As DataSourceAndCodeRow In Me.grdDataSources.SelectedRows
                rcd.HasChanged = True
                If CCCDesignTimeLibrary.UseXMLFilesAsDefinativeSourceOfMetaData Then
                    If rcd.HasXML = False Then
                        Me.DataSourceDataSet.LoadChildDataForRow(rcd)
                    End If
                Else
                    Me.DataSourceDataSet.LoadChildDataForRow(rcd)
                End If
            Next
        Catch ex As Exception
            CCCMessagePresentation.ShowExceptionMessage(ex, Me, btnSetChanged)
        End Try
    End Sub

    ''' <summary>
    ''' Prepares validation once for all data sources, then collects the rules from ValidateRow for
    ''' each selected row. It shows one info message when none broke, and otherwise shows all the
    ''' rules in one validation message.
    ''' </summary>
    Private Sub btnValidate_Click(sender As Object, e As System.EventArgs) Handles btnValidate.Click
        Try
            Dim t As DataSourceAndCodeDataTable = CType(grdDataSources.DataTable(), DataSourceAndCodeDataTable)
            CCCDesignTimeLibrary.ValidateDataSourcePrepareForAllDataSources()
            Dim rules As New CCCBrokenRulesList
            For Each row As DataSourceAndCodeRow In grdDataSources.SelectedRows
                rules.AddRange(t.ValidateRow(row))
            Next
            If rules.IsAllValid Then
                CCCMessagePresentation.ShowMessage("Selected Data Sources successfully validated.", "Validate SQL", FindForm, btnValidate, MessageIconType.InfoMessage)
            Else
                CCCMessagePresentation.ShowValidationMessage(rules, "Data Sources", FindForm(), btnValidate)
            End If
        Catch ex As Exception
            CCCMessagePresentation.ShowExceptionMessage(ex, Me, btnValidate)
        End Try
    End Sub

    ''' <summary>
    ''' The details form is stretched to this form's height when this form is taller than the
    ''' details form's preferred height; otherwise it keeps its own height.
    ''' </summary>
    Private Sub grdDataSources_CreateDetailsForm(sender As Object, e As BrivaBexDetailsFormEventArgs) Handles grdDataSources.CreateDetailsForm
        Dim detailsform As New CCCDataSourceDetailsForm
        If Me.Height > detailsform.PreferredSize.Height Then
            detailsform.Height = Me.Height
        End If
        e.DetailsForm = detailsform
    End Sub

    ''' <summary>
    ''' Only the CacheLevel and DataSourceAvailability columns get enum lookup editors, and every
    ''' other column leaves EditableColumnCustomEditor unset.
    ''' </summary>
    Private Sub grdDataSources_CreateGridColumnCustomEditor(sender As Object, e As CCCCreateGridColumnCustomEditorEventArgs) Handles grdDataSources.CreateGridColumnCustomEditor
        If e.EditableColumnName = DataSourceTable.CacheLevelColumn.ColumnName Then
            Dim editor As FENSALIXGridColumnCustomEditorEnumLookup(Of CacheLevel) = CCCObjectFactory.CreateObject(Of FENSALIXGridColumnCustomEditorEnumLookup(Of CacheLevel))(Me)
            editor.Initialise(e.Grid, e.EditableColumnName)
            e.EditableColumnCustomEditor = editor
        ElseIf e.EditableColumnName = DataSourceTable.DataSourceAvailabilityColumn.ColumnName Then
            Dim editor As FENSALIXGridColumnCustomEditorEnumLookup(Of DataToUse) = CCCObjectFactory.CreateObject(Of FENSALIXGridColumnCustomEditorEnumLookup(Of DataToUse))(Me)
            editor.Initialise(e.Grid, e.EditableColumnName)
            e.EditableColumnCustomEditor = editor
        End If
    End Sub

    ''' <summary>
    ''' Applies in XML-definitive mode only. The selected grid row is refreshed from its
    ''' OriginalDataSource. Each pending link change in that set is then copied into the
    ''' OriginalDataSource of the data source at the other end, and that other row is flagged
    ''' HasChanged so OK regenerates both sides.
    ''' </summary>
    Private Sub grdDataSources_DataChanged(sender As Object, e As EventArgs) Handles grdDataSources.DataChanged
        If CCCDesignTimeLibrary.UseXMLFilesAsDefinativeSourceOfMetaData Then
            Dim grid As CCCWinDataGrid = TryCast(sender, CCCWinDataGrid)
            If grid IsNot Nothing Then
                Dim dsrow As DataSourceAndCodeRow = TryCast(grid.SelectedRow(), DataSourceAndCodeRow)
                If dsrow IsNot Nothing AndAlso dsrow.OriginalDataSource IsNot Nothing Then
                    Dim originalds As DataSourceAndCodeDataSet = dsrow.OriginalDataSource
                    ' Copies each column value from the first data source row of
                    ' OriginalDataSource into the grid row, and SetItemDataIfChanged writes only
                    ' the values that differ.
                    Dim row As DataSourceAndCodeRow = TryCast(originalds.DataSource.Select().FirstOrDefault(), DataSourceAndCodeRow)
                    If row IsNot Nothing Then
                        For Each col In originalds.DataSource.GetCCCColumns(False)
                            dsrow.SetItemDataIfChanged(col.ColumnName, row.GetItemData(col.ColumnName))
                        Next
                    End If
                    Dim datasource As DataSourceAndCodeDataTable = CType(grdDataSources.DataTable(), DataSourceAndCodeDataTable)
                    For Each linkrow As CCC_DataSource_LinkRow In originalds.Links.GetCCCDataRows()
                        If linkrow.RowState = DataRowState.Modified OrElse linkrow.RowState = DataRowState.Added OrElse linkrow.RowState = DataRowState.Deleted Then
                            Dim id As Guid?
                            ' The other end is the child when this row is the parent, and the
                            ' parent when this row is the child. Example: link parent A, child B,
                            ' edited while A is selected, updates B's OriginalDataSource.
                            If linkrow.ParentDataSourceID = dsrow.DataSourceID Then
                                id = linkrow.ChildDataSourceID
                            ElseIf linkrow.ChildDataSourceID = dsrow.DataSourceID Then
                                id = linkrow.ParentDataSourceID
                            End If
                            Dim datasourcerow As DataSourceAndCodeRow = TryCast(datasource.FindByDataSourceID(id.GetValueOrDefault()), DataSourceAndCodeRow)
                            If datasourcerow Is Nothing Then Continue For
                            EnsureOriginalDataSource(datasourcerow)
                            Dim ds As DataSourceAndCodeDataSet = datasourcerow.OriginalDataSource
                            Dim dslinkrow As CCC_DataSource_LinkRow =
                                ds.Links.FindByDataSourceLinkID(linkrow.DataSourceLinkID.GetValueOrDefault())
                            ' A deleted link is deleted in the other set if it is there, an added
                            ' link is imported only if it is not yet there, and a modified link
                            ' has its columns copied over only when the other set has it.
                            If linkrow.RowState = DataRowState.Deleted Then
                                If dslinkrow IsNot Nothing Then
                                    dslinkrow.Delete()
                                End If
                            ElseIf linkrow.RowState = DataRowState.Added AndAlso dslinkrow Is Nothing Then
                                ds.Links.ImportRow(linkrow)
                            ElseIf linkrow.RowState = DataRowState.Modified AndAlso dslinkrow IsNot Nothing Then
                                For Each linkrowcol In ds.Links.GetCCCColumns(False)
                                    dslinkrow.SetItemDataIfChanged(linkrowcol.ColumnName, linkrow.GetItemData(linkrowcol.ColumnName))
                                Next
                            End If
                            datasourcerow.HasChanged = True
                        End If
                    Next
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Picks the default folder for new data sources: the selected row's Location when that row has
    ''' code and a Location, otherwise the first row in grid order that has both.
    ''' </summary>
    Private Function GetDefaultFolder() As String
        Dim defaultfolder As String
        Dim selectedsourcerow As DataSourceAndCodeRow = TryCast(grdDataSources.SelectedRow(), DataSourceAndCodeRow)
        If selectedsourcerow IsNot Nothing AndAlso selectedsourcerow.HasCode AndAlso Len(selectedsourcerow.Location) > 0 Then
            defaultfolder = selectedsourcerow.Location
        Else
            For Each sourcerow As DataSourceAndCodeRow In grdDataSources.AllRows
                If sourcerow.HasCode AndAlso Len(sourcerow.Location) > 0 Then
                    defaultfolder = sourcerow.Location
                    Exit For
                End If
            Next
        End If
        Return defaultfolder
    End Function

    ''' <summary>
    ''' Link rows are rechecked after every child form closes, because details and sync forms can
    ''' add, change or delete links.
    ''' </summary>
    Private Sub CCCDesignTimeDataSources_ChildFormClosed(sender As Object, e As CCCFormClosedEventArgs) Handles Me.ChildFormClosed
        UpdateHasChanged()
    End Sub

    ''' <summary>
    ''' Marks both ends of each added, modified or deleted link as HasChanged and loads their child
    ''' data, so OK regenerates both. For deleted links, an end already marked IsDeleted is skipped,
    ''' so it is not regenerated while it is being deleted.
    ''' </summary>
    Sub UpdateHasChanged()
        For Each linkRow As CCC_DataSource_LinkRow In Me.DataSourceDataSet.Links.Select(DataViewRowState.Added Or DataViewRowState.Deleted Or DataViewRowState.ModifiedCurrent)
            If linkRow.RowState = DataRowState.Modified OrElse linkRow.RowState = DataRowState.Added Then
                Dim trow As DataSourceAndCodeRow = TryCast(DataSourceDataSet.DataSource.FindByDataSourceID(linkRow.ChildDataSourceID.GetValueOrDefault()), DataSourceAndCodeRow)
                If trow IsNot Nothing Then
                    trow.HasChanged = True
                    Me.DataSourceDataSet.LoadChildDataForRow(trow)
                End If
                Dim trow2 As DataSourceAndCodeRow = TryCast(DataSourceDataSet.DataSource.FindByDataSourceID(linkRow.ParentDataSourceID.GetValueOrDefault()), DataSourceAndCodeRow)
                If trow2 IsNot Nothing Then
                    trow2.HasChanged = True
                    Me.DataSourceDataSet.LoadChildDataForRow(trow2)
                End If
            ElseIf linkRow.RowState = DataRowState.Deleted Then
                Dim trow As DataSourceAndCodeRow = TryCast(DataSourceDataSet.DataSource.FindByDataSourceID(linkRow.ChildDataSourceID.GetValueOrDefault()), DataSourceAndCodeRow)
                If trow IsNot Nothing AndAlso Not trow.IsDeleted Then
                    trow.HasChanged = True
                    Me.DataSourceDataSet.LoadChildDataForRow(trow)
                End If
                Dim trow2 As DataSourceAndCodeRow = TryCast(DataSourceDataSet.DataSource.FindByDataSourceID(linkRow.ParentDataSourceID.GetValueOrDefault()), DataSourceAndCodeRow)
                If trow2 IsNot Nothing AndAlso Not trow2.IsDeleted Then
                    trow2.HasChanged = True
                    Me.DataSourceDataSet.LoadChildDataForRow(trow2)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Replaces the grid's new-record action with the add dialog, and e.Cancel stops the default
    ''' new row. On OK, rows are created in one of three ways: one SQL text row, one row per
    ''' selected stored procedure, or one row per selected table with its foreign keys. Each row is
    ''' added to the table before its columns are built from the schema.
    ''' </summary>
    Private Sub grdDataSources_NewRecordCommandExecuting(sender As Object, e As CCCCommandCancelEventArgs) Handles grdDataSources.NewRecordCommandExecuting
        e.Cancel = True
        Try
            Using frm As New CCCDataSourceAdd
            frm.Initialise(Me, GetDefaultFolder())
            frm.CallingForm = Me
            frm.StartPosition = FormStartPosition.CenterParent

            ' PrepareToOpenChildForm runs before the modal ShowDialog, and the Using block
            ' disposes the dialog afterwards.
            PrepareToOpenChildForm(frm, Nothing)
            If frm.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                Dim selectedDatabase As CCCDatabaseConnectInfo = frm.GetSelectedDatabase()

                Dim dbSchema As CCCDatabaseSchemaDataSet
                If frm.optSQL.Checked Then
                    With DataSourceTable()
                        Dim row As DataSourceAndCodeRow = .NewRow
                        row.DatabaseName = selectedDatabase.LogicalDatabaseName
                        row.DataSourceObjectType = DataSourceObjectType.SQLText
                        row.SQLText = frm.txtSQLText.Text
                        row.DataSourceName = frm.txtDataSourceName.Text
                        row.Caption = frm.txtDataSourceName.Text
                        ' DBInfo is resolved from the logical database name set just above, before
                        ' SetValues and AddRow.
                        DataSourceAndCodeDataTable.FindDBInfo(row, CCCDatabaseConnectInfoList.GetDatabaseConnectInfos(), CCCDatabaseConnectInfo.DefaultDatabaseDBInfo)

                        SetValues(row, frm)
                        .AddRow(row)
                        dbSchema = CCCbaseSharedReplaceableLibrary(Of CCCDatabaseSchemaLibrary).GetInstance().GetSchemaFromSQLText(row.SQLText, row.DataSourceName)
                        CreateDataSourceRowFromSchema(row, dbSchema)
                    End With
                ElseIf frm.optSP.Checked Then
                    Dim selectedObjects As System.Data.DataRow() = frm.GetSelectedDBObjects()
                    For Each sp As EvlaVan.TorbeRel.VallaDor.FENSALIXDatabaseSchemaDataSet.DBTablesRow In selectedObjects
                        With DataSourceTable()
                            Dim row As DataSourceAndCodeRow = .NewRow
                            row.DatabaseName = selectedDatabase.LogicalDatabaseName
                            row.DataSourceObjectType = DataSourceObjectType.StoredProcedure
                            row.SQLText = ""
                            row.DataSourceName = sp.ObjectName
                            row.Caption = CCCFieldLibrary.ChangeDBColumnNameToCaption(sp.ObjectName)
                            DataSourceAndCodeDataTable.FindDBInfo(row, CCCDatabaseConnectInfoList.GetDatabaseConnectInfos(), CCCDatabaseConnectInfo.DefaultDatabaseDBInfo)

                            SetValues(row, frm)
                            .AddRow(row)
                            dbSchema = CCCbaseSharedReplaceableLibrary(Of CCCDatabaseSchemaLibrary).GetInstance().GetSchemaFromStoredProcedure(sp.ObjectName, selectedDatabase.LogicalDatabaseName)
                            CreateDataSourceRowFromSchema(row, dbSchema)
                        End With
                    Next

                Else
                    Dim selectedObjects As System.Data.DataRow() = frm.GetSelectedDBObjects()
                    For Each t As EvlaVan.TorbeRel.VallaDor.FENSALIXDatabaseSchemaDataSet.DBTablesRow In selectedObjects
                        With DataSourceTable()
                            Dim row As DataSourceAndCodeRow = .NewRow

                            row.DatabaseName = selectedDatabase.LogicalDatabaseName
                            row.DataSourceName = t.ObjectName
                            ' Framework tables, with names starting _CCC_ in any case, picked from
                            ' the CCCFramework database get a blank DatabaseName.
                            If String.Equals(row.DatabaseName, "CCCFramework", StringComparison.OrdinalIgnoreCase) AndAlso row.DataSourceName.StartsWith("_CCC_", StringComparison.OrdinalIgnoreCase) Then
                                row.DatabaseName = ""
                            End If
                            row.Caption = CCCFieldLibrary.ChangeDBColumnNameToCaption(row.DataSourceName)

                            DataSourceAndCodeDataTable.FindDBInfo(row, CCCDatabaseConnectInfoList.GetDatabaseConnectInfos(), CCCDatabaseConnectInfo.DefaultDatabaseDBInfo)
                            SetValues(row, frm)
                            .AddRow(row)
                            dbSchema = New CCCDatabaseSchemaDataSet
                            CCCbaseSharedReplaceableLibrary(Of CCCDatabaseSchemaLibrary).GetInstance().FillDBTable(dbSchema.DBTables, row.DataSourceName, selectedDatabase, True)
                            CCCbaseSharedReplaceableLibrary(Of CCCDatabaseSchemaLibrary).GetInstance().FillDBColumns(dbSchema.DBColumns, row.DataSourceName, selectedDatabase, True, True)
                            CCCbaseSharedReplaceableLibrary(Of CCCDatabaseSchemaLibrary).GetInstance().FillDBForeignKeys(dbSchema.DBForeignKeys, row.DataSourceName, selectedDatabase, False)
                            CreateDataSourceRowFromSchema(row, dbSchema)
                            ' Only this table branch moves the grid to each newly added row.
                            grdDataSources.FindRow(row)
                        End With
                    Next
                End If
            End If
            End Using
        Catch ex As Exception
            CCCMessagePresentation.ShowExceptionMessage(ex, Me, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' In XML-definitive mode the columns are built into a separate dataset stored as the row's
    ''' OriginalDataSource, and the copied row in it has its code, adapter and XML flags cleared. In
    ''' database-first mode the grid row is updated directly.
    ''' </summary>
    Private Sub CreateDataSourceRowFromSchema(row As DataSourceAndCodeRow, dbSchema As CCCDatabaseSchemaDataSet)
        If CCCDesignTimeLibrary.UseXMLFilesAsDefinativeSourceOfMetaData Then
            Dim dsrow As New DataSourceAndCodeDataSet
            dsrow.DataSource.ImportRow(row)
            row.OriginalDataSource = dsrow
            Dim fakedatasourcerow As DataSourceAndCodeRow = TryCast(dsrow.DataSource.Select().FirstOrDefault(), DataSourceAndCodeRow)
            fakedatasourcerow.HasCode = False
            fakedatasourcerow.HasTableAdapter = False
            fakedatasourcerow.HasXML = False
            CCCMetaDataLibrary.UpdateDataSourceColumns(fakedatasourcerow, dbSchema, True, True, True, True, True, True, True, True, True, True, True)
        Else
            CCCMetaDataLibrary.UpdateDataSourceColumns(row, dbSchema, True, True, True, True, True, True, True, True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Copies the dialog's choices onto a new row and flags it HasChanged so OK generates it. File
    ''' paths are inferred from the chosen code folder only when HasCode is set. IsFixed is set True
    ''' so the row passes the grid's IsFixed filter. IncludeInHelp is True unless the name starts
    ''' with a lowercase t (ordinal), so tCustomer gives False while Customer and TCustomer give
    ''' True.
    ''' </summary>
    Private Sub SetValues(row As DataSourceAndCodeRow, frm As CCCDataSourceAdd)
        With row
            .HasXML = frm.chkHasXML.Checked
            .HasCode = frm.chkHasCode.Checked
            .HasTableAdapter = frm.chkHasTableAdapter.Checked
            .HasChanged = True
            If .HasCode Then
                .Location = frm.txtCodeFolder.Text
                'Go to the folder and infer the actual paths
                DataSourceAndCodeDataTable.InferFilePaths(row, CCCStartupLibrary.SolutionDir)
            End If
            .IsAvailableForReports = frm.chkReports.Checked
            .IsAvailableForMessages = frm.chkMessages.Checked
            .IsAvailableForImports = frm.chkImports.Checked
            .IsAvailableForTriggering = frm.chkTriggers.Checked
            .SupportsNotes = frm.chkSupportsNotes.Checked
            .SupportsLists = frm.chkSupportsLists.Checked
            .CacheLevel = frm.CacheLevel
            .DataSourceAvailability = frm.DataSourceAvailability
            .IsFixed = True
            .IncludeInHelp = True
            If .DataSourceName.StartsWith("t", StringComparison.Ordinal) Then
                .IncludeInHelp = False
            End If
        End With
    End Sub


    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Regenerates the data scripts for the selected rows. Holding Shift while clicking prompts for
    ''' a TenantID, and when the entry converts to a value it is put into UserProps on the table of
    ''' the first selected row before any script is generated.
    ''' </summary>
    Private Sub btnDataUpdate_Click(sender As Object, e As EventArgs) Handles btnDataUpdate.Click
        Dim rules As New CCCBrokenRulesList
        Dim Rows As CCCDataRow() = grdDataSources.SelectedRows
        Dim strMessage As String = ""
        Dim datacat As CCCUserProps
        Dim tenantid As Integer?
        If Control.ModifierKeys = Keys.Shift Then
            tenantid = CCCDataTypeConverter.TryConvert(Of Integer?)(InputBox("Please enter the TenantID you want to enter in the generated data scripts:", "Input TenantID", ""))
        End If
        If tenantid IsNot Nothing AndAlso Rows.Length > 0 Then
            datacat = New CCCUserProps()
            datacat.TenantID = tenantid
            Dim forstatement As CCCDataRow = Rows.FirstOrDefault()
            If forstatement IsNot Nothing Then
                CType(forstatement.Table, CCCBaseDataTable).UserProps = datacat 'gets reset after the first datasource script generates
                'see CCC.DTG.CS.vb UpdateDataScripts so set the UserProps here. 
            End If
        End If
        'here we must loop through and export the data, so any changes are pushed to the data file
        For Each Row As DataSourceAndCodeRow In Rows
            ' Scripts go beside the row's code file, and a row with no code folder falls back to
            ' the solution folder.
            Dim Folder As String = System.IO.Path.GetDirectoryName(Row.CodePath)
            If Len(Folder) = 0 Then 'if no code file, use solution dir
                Folder = CCCStartupLibrary.SolutionDir
            End If
            Dim t As CCCDataTableGenerator = CCCObjectFactory.CreateObject(Of CCCDataTableGenerator)(Me)
            t.initialise(Row)
            Dim updated As String = t.UpdateDataScripts(Row, Folder, rules)
            If Len(updated) > 0 Then
                strMessage &= ControlChars.CrLf
                strMessage &= updated
            End If
        Next
        ' The message counts all the selected rows and adds each non-empty UpdateDataScripts
        ' result on its own line. It is shown only when no rules broke; otherwise the rules are
        ' shown in its place.
        strMessage = "SQL scripts (.data.sql and .data.mysql) for data from the " & Rows.Count.ToString & " selected data source(s) successfully updated." & strMessage
        If rules.IsAllValid Then
            CCCMessagePresentation.ShowMessage(strMessage, "Data Scripts Updated", Me, btnDataUpdate, MessageIconType.InfoMessage)
        Else
            CCCMessagePresentation.ShowValidationMessage(rules, "Data Scripts Updated", Me, btnDataUpdate)
        End If

    End Sub

End Class
