' A window for maintaining data source records, database records and data validation rules, each
' shown in its own grid. The constructor attaches delete commands and starts with OK and Cancel
' hidden. At run time, OnLoad binds the grids, moves to the current context's data source,
' registers the export and import commands and loads the validation rules grid. The radio buttons
' rerun the grid setup methods to switch the fixed or non-fixed filter. The command properties
' create their command on first read, and their setters swap the command in the grid's list and
' rebuild the button menus.
Imports Janus.Windows.GridEX
Imports EvlaVan.TorbeRel.VallaDor
Imports System.ComponentModel
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXObjectFactory

Public Class FENSALIXDataSourceManager

    ''' <summary>
    ''' Delete commands and the extra command button are attached here, before any load.
    ''' Initialise(False) then hides OK and Cancel, so a caller that wants dialog buttons must call
    ''' Initialise(True) afterwards.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        InitialiseCommands()

        ' Add any initialization after the InitializeComponent() call.
        Initialise(False)
    End Sub

    ''' <summary>
    ''' Callers may call this again after construction, because it only changes button visibility,
    ''' default buttons and tab height.
    ''' </summary>
    Public Sub Initialise(ShowOKCancelButtons As Boolean)
        SetupOKCancelButtons(ShowOKCancelButtons)
    End Sub

    ''' <summary>
    ''' Grid binding is skipped at design time. The debug button's visibility is set in both cases.
    ''' </summary>
    Protected Overrides Sub OnLoad(e As System.EventArgs)
        MyBase.OnLoad(e)

        If Not IsDesignTime Then
            SetupDatabasesGrid()
            SetupDataSourcesGrid()

            Dim context As ICCCApplicationContext = FENSALIXApplicationContext.GetCurrentContext

            If context IsNot Nothing Then
                ' The data sources grid must already be bound by SetupDataSourcesGrid, or FindRow
                ' has no rows in which to find the context's data source.
                grdDataSources.FindRow(context.DataSourceID, True)
            End If

            SetupCommands()

            LoadValidationGrid()
            ' The validation rule command menu is attached to the grid here. LoadValidationGrid,
            ' called just before, has already filled it through SetupValidationRulesCommands.
            grdValidationRules.AddCustomButtons(btnOtherValidationRulesCmds)
            grdValidationRules.DeleteCommand = CreateObject(Of FENSALIXValidationRuleDeleteCommand)(Me)

        End If
        btnDesignTime.Visible = FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment() OrElse FENSALIXEnvironmentLibrary.IsDebugBuild()
    End Sub

    ''' <summary>
    ''' Runs on load and again each time a data source radio button is checked. The column layout,
    ''' the temp-table filter and the sort order are applied only while the grid is uninitialised.
    ''' The fixed filter is reapplied on every call.
    ''' </summary>
    Protected Overridable Sub SetupDataSourcesGrid()
        'If a grid is used to manage records only in those situations, then
        'FENSALIXWinDataGrid can be used (provided that through code, the 
        'NewRecord and ViewDetails commands are disabled) BUT
        'if the grid is going to be used to select a record from that grid,
        'FENSALIXDataSelectionGrid must be used
        With grdDataSources
            Dim dtDataSources As FENSALIX_DataSourceDataTable =
                .GetTable(Of FENSALIX_DataSourceDataTable)()

            Dim objDataView As FENSALIXDataViewDataSet = .GetView(dtDataSources)
            If Not .GetHasBeenInitialised Then
                ' Keeps rows whose IsTempTable value is False out of the list.
                objDataView.Filters.AddRow(0, dtDataSources.IsTempTableColumn, FilterOperator.OperatorEquals, False, True)
                'specify some columns that may be hidden in the dataview by default ...
                With dtDataSources
                    objDataView.Columns.EnsureColumnsAreSelected(False, False, {.DataSourceIDColumn, .DataSourceNameColumn})
                    Dim objCaptionColumn As FENSALIX_DataView_ColumnRow = objDataView.Columns.EnsureColumnIsSelected(True, False, .OverriddenCaptionColumn)
                    objCaptionColumn.ColumnWidth = 300
                    objCaptionColumn.Caption = "Caption"


                    Dim objDescriptiveTextColumn As FENSALIX_DataView_ColumnRow = objDataView.Columns.EnsureColumnIsSelected(True, False, .OverriddenDescriptiveTextColumn)
                    objDescriptiveTextColumn.UseIndicatorIcon = True
                    objDescriptiveTextColumn.Caption = "Info"
                    objDescriptiveTextColumn.ColumnWidth = 30

                    ' The width for "Messages?" is used for all three flag columns, so "Reports?",
                    ' "Messages?" and "Imports?" get equal widths. "Messages?" is the longest of
                    ' the three captions.
                    Dim width As Integer = FENSALIXFieldLibrary.GuessColumnWidthForCaption("Messages?")

                    Dim dvcReports As FENSALIX_DataView_ColumnRow = objDataView.Columns.EnsureColumnIsSelected(True, False, .IsAvailableForReportsColumn)
                    dvcReports.Caption = "Reports?"
                    dvcReports.ColumnWidth = width

                    Dim dvcMessages As FENSALIX_DataView_ColumnRow = objDataView.Columns.EnsureColumnIsSelected(True, False, .IsAvailableForMessagesColumn)
                    dvcMessages.Caption = "Messages?"
                    dvcMessages.ColumnWidth = width

                    Dim dvcImports As FENSALIX_DataView_ColumnRow = objDataView.Columns.EnsureColumnIsSelected(True, False, .IsAvailableForImportsColumn)
                    dvcImports.Caption = "Imports?"
                    dvcImports.ColumnWidth = width

                    Dim dvcWasSnap As FENSALIX_DataView_ColumnRow = objDataView.Columns.EnsureColumnIsSelected(True, False, .WasSnapshotCompletedColumn)
                    dvcWasSnap.Caption = "Snapshot OK?"
                    dvcWasSnap.ColumnWidth = FENSALIXFieldLibrary.GuessColumnWidthForCaption("Snapshot OK?")

                    objDataView.Columns.EnsureColumnIsSelected(True, False, .SnapshotSizeColumn)
                    objDataView.Columns.EnsureColumnIsSelected(True, False, .SnapshotDurationColumn)
                    objDataView.Columns.EnsureColumnIsSelected(True, False, .IsFixedColumn)
                    objDataView.SortOrders.SetColumnsSortOrder(SortDirection.Ascending, .OverriddenCaptionColumn())
                End With
            End If

            ' The filter follows the checked radio button. "Show all" removes non-user
            ' expressions, which clears a fixed filter set by an earlier selection.
            If optShowFixedDataSources.Checked Then
                objDataView.Filters.SetColumnFilter(dtDataSources.IsFixedColumn, True)
            ElseIf optShowNonFixedDataSources.Checked Then
                objDataView.Filters.SetColumnFilter(dtDataSources.IsFixedColumn, False)
            Else 'Show all
                objDataView.Filters.RemoveAllNonUserExpressions()
            End If

            ' The view is bound only after all filter and column changes, so the grid shows the
            ' finished view.
            .SetDataSource(dtDataSources, objDataView)
        End With
    End Sub

    ''' <summary>
    ''' A fresh table is created on every call. The grid's existing DataView is reused when one
    ''' exists, so column changes the user made survive a filter switch. A default view with the
    ''' IsFixed column shown is built only on the first call.
    ''' </summary>
    Private Sub SetupDatabasesGrid()
        Dim dtDatabases As FENSALIX_DatabaseDataTable = CreateObject(Of FENSALIX_DatabaseDataTable)(Me)
        Dim dvDatabases As FENSALIXDataViewDataSet = Nothing

        If grdDatabase.DataView IsNot Nothing Then
            dvDatabases = grdDatabase.DataView
        Else
            dvDatabases = FENSALIXDataViewDataSet.CreateDataViewDefault(dtDatabases)
            dvDatabases.Columns.EnsureColumnIsSelected(True, False, dtDatabases.IsFixedColumn)
        End If

        'show only fixed or non-fixed databases according to radio button selections
        If optShowFixedDatabases.Checked Then
            dvDatabases.Filters.SetColumnFilter(dtDatabases.IsFixedColumn, True)
        ElseIf optShowNonFixedDatabases.Checked Then
            dvDatabases.Filters.SetColumnFilter(dtDatabases.IsFixedColumn, False)
        Else 'optShowAllDatabases.Value
            dvDatabases.Filters.RemoveAllNonUserExpressions()
        End If

        grdDatabase.SetDataSource(dtDatabases, dvDatabases)
    End Sub



    ''' <summary>
    ''' Called from the constructor. Only the data sources delete command removes child data as
    ''' well; the database grid gets its own delete command type.
    ''' </summary>
    Protected Overridable Sub InitialiseCommands()
        grdDataSources.DeleteCommand = New FENSALIXDataSourceDeleteCommand

        'NOTE: As we are deleting a single record with this command, then we could
        'and probably should allow the deleting of children data.
        grdDataSources.DeleteCommand.AutoDeleteChildData = True

        grdDatabase.DeleteCommand = New FENSALIXGridDeleteNoneFixedDataCommand

        grdDataSources.AddCustomButtons(btnOtherCmds)
    End Sub

    ''' <summary>
    ''' Runs on load and again from each command property setter. EnsureCommandIsAdded keeps
    ''' repeated calls from adding duplicates. Suspending events wraps the changes so the list is
    ''' updated as a batch.
    ''' </summary>
    Protected Overridable Sub SetupCommands()
        With Commands
            .SuspendEvents = True

            .EnsureCommandIsAdded(ExportDataSourceCommand)
            .EnsureCommandIsAdded(ImportDataSourceCommand)


            ' Reading the properties here creates the commands if they do not yet exist.
            btnOtherCmds.SetCommands(grdDataSources, New ICCCCommand() {ExportDataSourceCommand, ImportDataSourceCommand})
            .SuspendEvents = False
        End With
    End Sub

    ''' <summary>
    ''' The command list belongs to the data sources grid, so commands added here appear on that
    ''' grid.
    ''' </summary>
    Public ReadOnly Property Commands As FENSALIXCommandList
        Get
            Return grdDataSources.GetCommands(True)
        End Get
    End Property

    ''' <summary>
    ''' This field stays Nothing until the property getter or setter first runs.
    ''' </summary>
    Dim m_cmdExportDataSource As FENSALIXExportDataSourceCommand
    <Category("Commands")>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property ExportDataSourceCommand As FENSALIXExportDataSourceCommand
        Get
            ' The command is created on first read through the factory, with this window as its
            ' owner, and marked as a system command.
            If m_cmdExportDataSource Is Nothing Then
                Dim cmd As FENSALIXExportDataSourceCommand = CreateObject(Of FENSALIXExportDataSourceCommand)(Me)
                cmd.IsSystemCommand = True
                m_cmdExportDataSource = cmd

            End If
            Return m_cmdExportDataSource

        End Get
        Set(value As FENSALIXExportDataSourceCommand)
            ' The old command, which may be Nothing, is replaced in the grid's list before the
            ' field changes. SetupCommands then rebinds the button to the new instance.
            Commands.ReplaceCommand(m_cmdExportDataSource, value)
            m_cmdExportDataSource = value
            SetupCommands()
        End Set
    End Property

    Dim m_cmdImportDataSource As FENSALIXImportDataSourceCommand
    <Category("Commands")>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property ImportDataSourceCommand As FENSALIXImportDataSourceCommand
        Get
            If m_cmdImportDataSource Is Nothing Then
                Dim cmd As FENSALIXImportDataSourceCommand = CreateObject(Of FENSALIXImportDataSourceCommand)(Me)
                cmd.IsSystemCommand = True
                m_cmdImportDataSource = cmd

            End If
            Return m_cmdImportDataSource

        End Get
        Set(value As FENSALIXImportDataSourceCommand)
            Commands.ReplaceCommand(m_cmdImportDataSource, value)
            m_cmdImportDataSource = value
            SetupCommands()
        End Set
    End Property


    ''' <summary>
    ''' New data source rows start with IsFixed False. The cast assumes the rows come from the data
    ''' sources grid.
    ''' </summary>
    Private Sub grdDataSources_CustomDefaultValues(ByVal sender As Object, ByVal e As FENSALIXDataRowEventArgs)
        'set the default NOT FIXED because only NOT FIXED records should be deleted, 
        With CType(e.Row, FENSALIX_DataSourceRow)
            .IsFixed = False
        End With
    End Sub

    ''' <summary>
    ''' FENSALIX_DatabaseDataTable.CreateDBInfosFromDatabaseRows is a shared call that rebuilds its
    ''' list from the database rows after every change in this grid.
    ''' </summary>
    Private Sub grdDatabase_DataChanged(sender As Object, e As EventArgs) Handles grdDatabase.DataChanged
        'This method should be called whenever the databases table changes
        'so that the list in FENSALIX_DatabaseDBInfo can be updated
        FENSALIX_DatabaseDataTable.CreateDBInfosFromDatabaseRows()
    End Sub

    ''' <summary>
    ''' Only a cell's display Text changes, never its Value, so sorting and filtering still use the
    ''' raw data. Each column is checked with Contains first because the view may not include it.
    ''' </summary>
    Protected Overridable Sub OnGridFormattingRow(ByVal e As Janus.Windows.GridEX.RowLoadEventArgs)
        If e.Row.Table.Columns.Contains("SnapShotSize") Then
            ' Any conversion error is swallowed, and the cell keeps its default text.
            Try
                If e.Row.Cells("SnapShotSize").Value Is System.DBNull.Value Then
                    e.Row.Cells("SnapShotSize").Text = "n/a"
                ElseIf CInt(e.Row.Cells("SnapShotSize").Value) = 0 Then
                    e.Row.Cells("SnapShotSize").Text = "<1 MB"
                End If
            Catch ex As Exception

            End Try
        End If

        If e.Row.Table.Columns.Contains("SnapShotDuration") Then
            Try
                If e.Row.Cells("SnapShotDuration").Value Is System.DBNull.Value Then
                    e.Row.Cells("SnapShotDuration").Text = "n/a"
                Else
                    ' The stored duration is read as seconds. For example, 90 becomes a TimeSpan
                    ' of 1 minute 30 seconds, which GetDescription then turns into text.
                    Dim spn As TimeSpan = TimeSpan.FromSeconds(CDec(e.Row.Cells("SnapShotDuration").Value))
                    e.Row.Cells("SnapShotDuration").Text = FENSALIXTimeSpanLibrary.GetDescription(spn, True, False)
                End If
            Catch ex As Exception

            End Try

        End If

        If e.Row.Table.Columns.Contains("DataSourceAvailability") Then
            Dim cell As GridEXCell = e.Row.Cells("DataSourceAvailability")

            If cell IsNot Nothing AndAlso Not FENSALIXBlankLibrary.IsBlank(cell.Value) Then
                ' The stored number is mapped to its DataToUse member name and then made readable.
                ' Enum.GetName returns Nothing for a number that is not a defined member.
                Dim strText As String = System.Enum.GetName(GetType(DataToUse), cell.Value)
                strText = FENSALIXStringLibrary.ChangeNameToFriendlyName(strText)
                cell.Text = strText
            End If
        End If

        If e.Row.Table.Columns.Contains("CacheLevel") Then
            Dim cell As GridEXCell = e.Row.Cells("CacheLevel")

            If cell IsNot Nothing AndAlso Not FENSALIXBlankLibrary.IsBlank(cell.Value) Then
                ' This uses the same member-name conversion as above, applied to the CacheLevel
                ' enum.
                Dim strText As String = System.Enum.GetName(GetType(CacheLevel), cell.Value)
                strText = FENSALIXStringLibrary.ChangeNameToFriendlyName(strText)
                cell.Text = strText
            End If
        End If
    End Sub

    ''' <summary>
    ''' Row formatting is delegated to an overridable method, so derived windows can change it.
    ''' </summary>
    Private Sub grdDataSources_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles grdDataSources.FormattingRow
        OnGridFormattingRow(e)
    End Sub

    ''' <summary>
    ''' OK and Cancel both lead here and do the same thing: close the window. A derived class can
    ''' override this method to treat them differently.
    ''' </summary>
    Protected Overridable Sub OnOkOrCancelButtonClicked()
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        OnOkOrCancelButtonClicked()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        OnOkOrCancelButtonClicked()
    End Sub

    ''' <summary>
    ''' With the buttons shown, the tab control stops 6 pixels above OK. With them hidden, it
    ''' stretches to OK's bottom edge. For example, with the tab top at 10, OK top at 400 and OK
    ''' bottom at 423, the height is 384 or 413.
    ''' </summary>
    Protected Overridable Sub SetupOKCancelButtons(ByVal ShowOKCancelButtons As Boolean)
        If ShowOKCancelButtons Then
            btnOK.Visible = True
            btnCancel.Visible = True

            AcceptButton = btnOK
            CancelButton = btnCancel

            tabMain.Height = btnOK.Top - 6 - tabMain.Top
        Else
            btnOK.Visible = False
            btnCancel.Visible = False

            AcceptButton = Nothing
            CancelButton = Nothing

            tabMain.Height = btnOK.Bottom - tabMain.Top
        End If
    End Sub

    ''' <summary>
    ''' Created prevents work while the form is still being built. Unchecking a button also raises
    ''' CheckedChanged, so only the newly checked button triggers the rebuild, and the rebuild runs
    ''' once per switch.
    ''' </summary>
    Private Sub ShowDataSources_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optShowNonFixedDataSources.CheckedChanged, optShowFixedDataSources.CheckedChanged, optShowAllDataSources.CheckedChanged
        If Created Then
            If CType(sender, FENSALIXRadioButton).Checked Then
                SetupDataSourcesGrid()
            End If
        End If
    End Sub

    ''' <summary>
    ''' This follows the same rule as the data source radio buttons, but it rebuilds the databases
    ''' grid.
    ''' </summary>
    Private Sub ShowDatabases_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optShowNonFixedDatabases.CheckedChanged, optShowFixedDatabases.CheckedChanged, optShowAllDatabases.CheckedChanged
        If Created Then
            If CType(sender, FENSALIXRadioButton).Checked Then
                SetupDatabasesGrid()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The validation rule command fields follow the export and import pattern, but they belong to
    ''' the validation rules grid's command list.
    ''' </summary>
    Dim m_cmdValidationRuleImportCommand As FENSALIXValidationRuleImportCommand

    <Category("Commands")>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property ValidationRuleImportCommand As FENSALIXValidationRuleImportCommand
        Get
            If m_cmdValidationRuleImportCommand Is Nothing Then
                Dim cmd As FENSALIXValidationRuleImportCommand = CreateObject(Of FENSALIXValidationRuleImportCommand)(Me)
                cmd.IsSystemCommand = True
                m_cmdValidationRuleImportCommand = cmd

            End If
            Return m_cmdValidationRuleImportCommand
        End Get
        Set(value As FENSALIXValidationRuleImportCommand)
            ' The old command is swapped in the validation grid's list, and the setup then rebinds
            ' the button menu to the new command.
            grdValidationRules.GetCommands(True).ReplaceCommand(m_cmdValidationRuleImportCommand, value)
            m_cmdValidationRuleImportCommand = value
            SetupValidationRulesCommands()

        End Set
    End Property

    Dim m_cmdValidationRuleExportCommand As FENSALIXValidationRuleExportCommand

    <Category("Commands")>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property ValidationRuleExportCommand As FENSALIXValidationRuleExportCommand
        Get
            If m_cmdValidationRuleExportCommand Is Nothing Then
                Dim cmd As FENSALIXValidationRuleExportCommand = CreateObject(Of FENSALIXValidationRuleExportCommand)(Me)
                cmd.IsSystemCommand = True
                m_cmdValidationRuleExportCommand = cmd

            End If
            Return m_cmdValidationRuleExportCommand

        End Get
        Set(value As FENSALIXValidationRuleExportCommand)
            grdValidationRules.GetCommands(True).ReplaceCommand(m_cmdValidationRuleExportCommand, value)
            m_cmdValidationRuleExportCommand = value
            SetupValidationRulesCommands()

        End Set
    End Property

    Dim m_cmdValidationRuleCopyCommand As FENSALIXValidationRuleCopyCommand

    <Category("Commands")>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property ValidationRuleCopyCommand As FENSALIXValidationRuleCopyCommand
        Get
            If m_cmdValidationRuleCopyCommand Is Nothing Then
                Dim cmd As FENSALIXValidationRuleCopyCommand = CreateObject(Of FENSALIXValidationRuleCopyCommand)(Me)
                cmd.IsSystemCommand = True
                m_cmdValidationRuleCopyCommand = cmd

            End If
            Return m_cmdValidationRuleCopyCommand

        End Get
        Set(value As FENSALIXValidationRuleCopyCommand)
            grdValidationRules.GetCommands(True).ReplaceCommand(m_cmdValidationRuleCopyCommand, value)
            m_cmdValidationRuleCopyCommand = value
            SetupValidationRulesCommands()

        End Set
    End Property

    ''' <summary>
    ''' Runs on load and from the validation command setters. EnsureCommandIsAdded avoids
    ''' duplicates, and the button menu is rebuilt from the current three commands.
    ''' </summary>
    Protected Overridable Sub SetupValidationRulesCommands()

        With grdValidationRules.GetCommands(True)

            .SuspendEvents = True

            .EnsureCommandIsAdded(ValidationRuleImportCommand)
            .EnsureCommandIsAdded(ValidationRuleExportCommand)
            .EnsureCommandIsAdded(ValidationRuleCopyCommand)

            Dim objList1 As List(Of ICCCCommand) = New List(Of ICCCCommand)

            objList1.Add(ValidationRuleImportCommand)
            objList1.Add(ValidationRuleExportCommand)
            objList1.Add(ValidationRuleCopyCommand)

            btnOtherValidationRulesCmds.SetCommands(grdValidationRules, objList1)

            .SuspendEvents = False
        End With
    End Sub

    ''' <summary>
    ''' Called from OnLoad. The column layout and sort order are set only on the grid's first use,
    ''' while the table is bound again on each call.
    ''' </summary>
    Protected Overridable Sub LoadValidationGrid()
        With grdValidationRules
            Dim dt As FENSALIX_DataValidationRuleDataTable = .GetTable(Of FENSALIX_DataValidationRuleDataTable)()
            Dim dv As FENSALIXDataViewDataSet = .GetViewDefault(dt)

            If Not .GetHasBeenInitialised Then
                ' The data source caption column is shown so each rule can be read against its
                ' data source, while the ID columns below are hidden.
                dv.Columns.EnsureColumnIsSelected(True, True, dt.DataSourceCaptionColumn)

                With dt
                    'make sure these columns are not displayed bt default
                    dv.Columns.EnsureColumnsAreSelected(False,
                                                     False,
                                                     {
                                                            .DataValidationRuleIDColumn,
                                                            .DataViewIDColumn,
                                                            .DataSourceIDColumn
                                                            })

                    'make sure those columns listed are selected
                    dv.Columns.EnsureColumnsAreSelected(True,
                                                     False,
                                                     {
                                                            .ScreenContextColumn,
                                                            .RuleEnforcementLevelColumn,
                                                            .MessageTextColumn
                                                            })

                    dv.Columns.EnsureColumnIsSelected(True,
                                                   False,
                                                   .IsFixedColumn)
                    dv.SortOrders.SetColumnSortOrder(SortDirection.Ascending, .DataSourceCaptionColumn)
                    dv.SortOrders.SetColumnSortOrder(SortDirection.Ascending, .MessageTextColumn)

                End With

            End If
            ' The grid must be bound before SetupValidationRulesCommands attaches commands to it.
            .SetDataSource(dt, dv)

            SetupValidationRulesCommands()

            ' The regex validation list is initialised with Nothing once the rules grid is ready.
            FensalixRegExValidationList1.Initialise(Nothing)

        End With

    End Sub

    ''' <summary>
    ''' Opens the design-time data sources window as an MDI child. The button that calls this is
    ''' visible only in the development environment or in a debug build.
    ''' </summary>
    Private Sub btnDesignTime_Click(sender As Object, e As EventArgs) Handles btnDesignTime.Click
        FENSALIXFormOpener.OpenFormMDI(New FENSALIXDesignTimeDataSources)
    End Sub
End Class
