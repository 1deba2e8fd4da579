Imports System.ComponentModel
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class CCCbaseAboutBox
    Inherits CCCbaseForm

    ''' <summary>
    ''' Only OnShown reads this, so it must be set before the form is shown to have any effect.
    ''' </summary>
    Private m_blnShowLicencesWhenOpened As Boolean = False
    Public Property ShowLicencesWhenOpened As Boolean
        Get
            Return m_blnShowLicencesWhenOpened
        End Get
        Set(value As Boolean)
            m_blnShowLicencesWhenOpened = value
        End Set
    End Property

    Protected Overrides Sub OnShown(e As EventArgs)
        MyBase.OnShown(e)
        ' This is the same flag SetupLicences uses to show or hide the licences page, so the page
        ' is never selected while its tab is hidden.
        If m_blnShowLicencesWhenOpened AndAlso FENSALIXFeatures.UseLicensing Then
            Me.tabs.SelectedTab = Me.pagLicences
        End If
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)

        ' The placeholder is replaced by the product name and the whole address is lowercased, for
        ' example "ProProduct-help" with product "Alpha" becomes "alpha-help". An address without
        ' the placeholder keeps its case.
        If txtWebSiteAddress.Text.Contains("ProProduct") Then
            txtWebSiteAddress.Text = txtWebSiteAddress.Text.Replace("ProProduct", ProductName).ToLower
        End If

        ' This reports the bitness of the running process, not of Windows, so a 32-bit process on
        ' 64-bit Windows shows "32 Bit Version".
        If System.Environment.Is64BitProcess Then
            lblBit.Text = "64 Bit Version"
        Else
            lblBit.Text = "32 Bit Version"
        End If

        ' The label stays hidden until the licence grid reports a data change or a reactivation
        ' dialog closes with OK.
        lblRestartRequired.Visible = False
        ConfigureDBInfoGridEx()
    End Sub

    Protected Overridable Sub ConfigureDBInfoGridEx()
        ' The database with its server, and IsSystem that the grouping reads, added when the design-time layout (lost with the .resx) gave none.
        If grdDBInfo.RootTable.Columns.Count = 0 Then
            grdDBInfo.RootTable.Columns.Add("FullDatabaseDescription").Caption = "Database"
            grdDBInfo.RootTable.Columns.Add("IsSystem").Visible = False
        End If
        ' The version column is checked separately from the empty-layout case, so it is added even
        ' when the layout already defined other columns. DataValue tooltips show the full text of
        ' a cell whose value is cut off.
        If Not grdDBInfo.RootTable.Columns.Contains("DatabaseVersion") Then
            Dim objColumn As Janus.Windows.GridEX.GridEXColumn
            objColumn = grdDBInfo.RootTable.Columns.Add("DatabaseVersion", Janus.Windows.GridEX.ColumnType.Text)
            objColumn.Visible = True
            objColumn.Caption = "Version"
            objColumn.CellToolTip = Janus.Windows.GridEX.CellToolTip.DataValue
        End If
    End Sub

    Protected Overrides Sub OnActivated(ByVal e As System.EventArgs)
        MyBase.OnActivated(e)
        ' Activated fires each time the window regains focus. SetupScreen relies on its own flag
        ' so grids are not rebound and checkboxes are not reset on later activations.
        SetupScreen()
    End Sub

    ''' <summary>
    ''' m_blnHasSetup is set only at the very end. If any step throws, the flag stays False and the
    ''' whole setup is attempted again on the next activation.
    ''' </summary>
    Protected Overridable Sub SetupScreen()
        If Not m_blnHasSetup Then

            Dim strLogLocation As String
            strLogLocation = FENSALIXApplicationLoggingLibrary.ApplicationLogLocation
            lblLogFileLocation.Text = strLogLocation

            lblVersion.Text = "Version: " & FENSALIXVersionLibrary.GetVersionForAboutBox()

            If FENSALIXVersionLibrary.GetApplicationVersionIsBeta Then
                lblIsBeta.Text = "BETA VERSION"
                lblIsBeta.Visible = True
            Else
                lblIsBeta.Visible = False
            End If

            ToolTip1.SetToolTip(CAFLogo, "Powered by the Calmelix Advanced Framework. Version: " & FENSALIXVersionLibrary.GetCAFVersion.ToString)

            ' A failure to read the user name is logged and leaves the text box as it was, so the
            ' remaining setup still runs.
            Try
                txtUserName.Text = FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing)
            Catch ex As Exception
                FENSALIXApplicationLoggingLibrary.WriteException(ex, "Setting logged on user name", Nothing)
            End Try

            ' Everything in this block reads runtime libraries and data sources, so it is skipped
            ' in the designer. The appearance, timeout and image steps after it run in both cases.
            If Not (FENSALIXEnvironmentLibrary.IsDesignTime() OrElse DesignMode()) Then

                Me.Text = "About - " & GetProductName()

                ' These checkboxes only mirror the current shared trace state here. Their new
                ' values are written back in CCCbaseAboutBox_FormClosing, not when they are
                ' clicked.
                chkSQLCommands.Checked = FENSALIXTrace.LogOpSQLEnabled
                chkOther.Checked = FENSALIXTrace.LogOpOtherEnabled
                chkFeatureUsage.Checked = FENSALIXApplicationLoggingLibrary.ShouldLogFeatureUsage

                ' The checkbox is the inverse of DisableAllCaching. DisplayUpdatedTime then fills
                ' the cache labels for whichever state is current.
                chkCachingEnabled.Checked = Not (FENSALIXDataCache.DisableAllCaching)
                DisplayUpdatedTime()
                ' TotalMinutes is a Double, so a 90-second interval is shown as "1.5 minute(s)".
                btnSyncCache.ToolTipText = "Synchronise cached data with the database." & vbNewLine & "NOTE: This happens automatically every " & FENSALIXDataCache.TimeBetweenCacheSync.TotalMinutes & " minute(s)"

                ' The custom grouping below filters on the bound objects' IsSystem column, which
                ' is why the column must exist in the grid even though it is hidden.
                grdDBInfo.SetDataBinding(FENSALIXDatabaseConnectInfoList.GetDatabaseConnectInfos(), "")

                Dim tbl As Janus.Windows.GridEX.GridEXTable = grdDBInfo.RootTable
                Dim colIsSystem As Janus.Windows.GridEX.GridEXColumn = tbl.Columns("IsSystem")
                ' When the column is missing, only a developer warning is raised. The grid stays
                ' ungrouped and setup carries on.
                If colIsSystem Is Nothing Then
                    ' Dev machine may have cached a different .resx file where the column is missing
                    FENSALIXCheck.DeveloperWarning("'IsSystem' Column is not defined in the DBInfo grid of CCCbaseAboutBox - the .resx file is likely not to have the column in the grid layout")
                Else
                    ' The two condition rows split the connections into a system group (IsSystem =
                    ' True) and a user group (IsSystem = False).
                    Dim groupConditionSys As New Janus.Windows.GridEX.GridEXCustomGroupRow("System Databases", New Janus.Windows.GridEX.GridEXFilterCondition(colIsSystem, Janus.Windows.GridEX.ConditionOperator.Equal, True))
                    Dim groupConditionUser As New Janus.Windows.GridEX.GridEXCustomGroupRow("User Databases", New Janus.Windows.GridEX.GridEXFilterCondition(colIsSystem, Janus.Windows.GridEX.ConditionOperator.Equal, False))
                    Dim group As New Janus.Windows.GridEX.GridEXCustomGroup
                    group.CustomGroupType = Janus.Windows.GridEX.CustomGroupType.Condition
                    group.GroupRows.Add(groupConditionSys)
                    group.GroupRows.Add(groupConditionUser)
                    Dim grouping As New Janus.Windows.GridEX.GridEXGroup(group)
                    tbl.Groups.Add(grouping)
                End If

                ' Operational statistics are bound once. Rows that need attention are flagged
                ' later in grdOperationalStats_GridRefreshed, when the grid reports it has loaded.
                Dim objDataTable As FENSALIX_OperationalStatisticDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_OperationalStatisticDataTable)(Me)
                Dim objDataViewDataSet As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(objDataTable, False)

                objDataViewDataSet.Columns.AddAllColumns(False, False)
                grdOperationalStats.SetDataSource(objDataTable, objDataViewDataSet)

                SetupLicences()

                ' Order matters here. SetupDevelOptions runs after this and overwrites
                ' lblStatusMessage whenever developer startup overrides exist, so those overrides
                ' take precedence over the most recent status message.
                DisplayMostRecentStatusMessage()

                SetupDeployFileLocation()
                SetupCopyright()
                SetupDevelOptions()

            End If

            ' This sits outside the runtime-only block, so the standard appearance is applied in
            ' the designer as well.
            BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(Me)

            ' Defaults are seeded only while the short timeout box is 0. In that case the reports
            ' and long boxes are overwritten too; otherwise all three keep their values. Because
            ' the form is already created by activation time, any value that actually changes
            ' fires its ValueChanged handler, which writes it back to the factory.
            If txtDBTimeout.Value = 0 Then
                txtDBTimeout.Value = FENSALIXDataObjectFactory.DefaultTimeOutShort
                txtDBTimeoutReports.Value = FENSALIXDataObjectFactory.DefaultTimeOutReports
                txtDBTimeoutLong.Value = FENSALIXDataObjectFactory.DefaultTimeOutLong
            End If

            btnRemoteAssistance.Image = BrivaBexResourcesLibrary.Navigate
            btnNavigateWebSite.Image = BrivaBexResourcesLibrary.Navigate
            btnNavigateSupportPortal.Image = BrivaBexResourcesLibrary.Navigate
            btnOpenDeployFolder.Image = BrivaBexResourcesLibrary.Folder
            btnOpenfolder.Image = BrivaBexResourcesLibrary.Folder

            ' Setting the flag last means a partly failed setup is retried rather than marked
            ' complete.
            m_blnHasSetup = True


        End If
    End Sub

    Protected Overridable Sub SetupCopyright()

        lblProductCopyright.Text = FENSALIXCopyrightLibrary.GetProductCopyright(GetProductName(), True)
        lblCAFCopyright.text = FENSALIXCopyrightLibrary.GetCAFCopyright(GetProductName(), True)
        Dim strCopyright As String = FENSALIXCopyrightLibrary.GetAdditionalCopyrightForWindows()

        txtAdditionalCopyright.Text = strCopyright

    End Sub

    Protected Overridable Sub SetupDevelOptions()

        Dim strOptions As String = FENSALIXDevelStartupOptions.GetInstance.GetDevelStartupOverridesDescription("")
        ' Len returns 0 for both Nothing and an empty string, so either case leaves the status
        ' label untouched.
        If Len(strOptions) > 0 Then
            lblStatusMessage.Text = strOptions
            ' Red text marks that developer startup overrides are active. It replaces any status
            ' message shown earlier in setup.
            lblStatusMessage.ForeColor = Color.Red
        End If

    End Sub

    Protected Overridable Sub DisplayMostRecentStatusMessage()
        ' When no status message exists, the label keeps whatever text it already had.
        Dim objStatusMessage As FENSALIXMessageHistoryItem = FENSALIXMessagePresentation.MostRecentStatusMesssage
        If objStatusMessage IsNot Nothing Then
            lblStatusMessage.Text = objStatusMessage.MessageWithTime
        End If
    End Sub

    Protected Overridable Sub OpenStatusMessageForm()
        ' With an empty history, nothing opens. Otherwise the label is refreshed first, then a
        ' modeless history window owned by this form is placed within it.
        If FENSALIXMessagePresentation.StatusMessageHistory.Count > 0 Then
            DisplayMostRecentStatusMessage()

            Dim objForm As FENSALIXStatusMessage = New FENSALIXStatusMessage()
            objForm.StartPosition = FormStartPosition.Manual
            FENSALIXFormLibrary.MoveFormWithinOwner(objForm, Me, AnchorStyles.None, False)
            objForm.Show(Me)
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking the status label is the only way shown here to open the status message
    ''' history.
    ''' </summary>
    Private Sub lblStatusMessage_DoubleClick(sender As Object, e As EventArgs) Handles lblStatusMessage.DoubleClick
        OpenStatusMessageForm()
    End Sub

    Protected Overridable Function GetProductName() As String
        Return FENSALIXEnvironmentLibrary.ApplicationInfo_ProductName
    End Function

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Close()
    End Sub

    Private Sub CCCbaseAboutBox_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Tracing is disabled only when both boxes are unchecked. For example, SQL checked and
        ' Other unchecked gives DisableTracing False, so IsTracingEnabled and
        ' ShouldLogTraceMessages both become True, while only the SQL category stays enabled.
        FENSALIXTrace.DisableTracing = Not chkSQLCommands.Checked AndAlso Not chkOther.Checked
        My.Settings.IsTracingEnabled = Not FENSALIXTrace.DisableTracing
        FENSALIXApplicationLoggingLibrary.ShouldLogTraceMessages = Not FENSALIXTrace.DisableTracing
        FENSALIXTrace.LogOpSQLEnabled = chkSQLCommands.Checked
        FENSALIXTrace.LogOpOtherEnabled = chkOther.Checked
    End Sub

    ''' <summary>
    ''' Guards SetupScreen so its body runs once per form instance.
    ''' </summary>
    Private m_blnHasSetup As Boolean
    Private m_cmdExportLicences As FENSALIXExportLicencesCommand
    <Category("Commands - Licences"), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property ExportLicencesCommand As FENSALIXExportLicencesCommand
        Get
            ' The command is created lazily on first read and marked as a system command. Any
            ' later read, including those inside SetupCommands, returns the same instance until
            ' the setter replaces it.
            If m_cmdExportLicences Is Nothing Then
                Dim objCommand As FENSALIXExportLicencesCommand

                objCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXExportLicencesCommand)(Me)
                objCommand.IsSystemCommand = True

                m_cmdExportLicences = objCommand
            End If
            Return m_cmdExportLicences
        End Get
        Set(value As FENSALIXExportLicencesCommand)
            ' Replacing the command re-registers it, together with the import command, on the
            ' licences grid and its extra-commands button.
            m_cmdExportLicences = value
            SetupCommands(Me.grdLicences)
        End Set
    End Property

    Private m_cmdImportLicences As FENSALIXImportLicencesCommand
    <Category("Commands - Licences"), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property ImportLicencesCommand As FENSALIXImportLicencesCommand
        Get
            ' The import command follows the same lazy pattern as the export command, and its
            ' getter is also reached from SetupCommands.
            If m_cmdImportLicences Is Nothing Then
                Dim objCommand As FENSALIXImportLicencesCommand

                objCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXImportLicencesCommand)(Me)
                objCommand.IsSystemCommand = True

                m_cmdImportLicences = objCommand
            End If
            Return m_cmdImportLicences
        End Get
        Set(value As FENSALIXImportLicencesCommand)
            ' Assigning a new import command re-runs SetupCommands, so the grid and the button
            ' pick up the replacement.
            m_cmdImportLicences = value
            SetupCommands(Me.grdLicences)
        End Set
    End Property

    Protected Overridable Sub SetupCommands(ByVal Grid As FENSALIXWinDataGrid)
        ' Only the licences grid is handled; any other grid passed in is ignored.
        If Grid Is Me.grdLicences Then
            Dim CommandList As FENSALIXCommandList

            CommandList = grdLicences.GetCommands(True)
            ' Events are suspended while both commands are added and resumed afterwards, so the
            ' list does not react to each addition. SetupCommands runs from both property setters
            ' and from every SetupLicences call, which is why commands are added through
            ' EnsureCommandIsAdded.
            CommandList.SuspendEvents = True

            CommandList.EnsureCommandIsAdded(ExportLicencesCommand)
            CommandList.EnsureCommandIsAdded(ImportLicencesCommand)

            Dim lstCommands As List(Of ICCCCommand) = New List(Of ICCCCommand)
            lstCommands.Add(ExportLicencesCommand)
            lstCommands.Add(ImportLicencesCommand)
            ' The same two command instances that were added to the grid's command list are also
            ' handed to the extra-commands button.
            Me.btnOtherLicenceCmds.SetCommands(Me.grdLicences, lstCommands)

            CommandList.SuspendEvents = False
        End If
    End Sub

    Protected Overridable Sub SetupLicences()
        ' With licensing off, the tab is hidden and no licence data is created or bound.
        If FENSALIXFeatures.UseLicensing Then

            Me.pagLicences.TabVisible = True

            Dim objDataTable As FENSALIX_LicenceDataTable
            Dim objDataViewDataSet As FENSALIXDataViewDataSet

            ' A fresh licence table and view are built on every call, including the call made
            ' after a successful reactivation.
            objDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_LicenceDataTable)()
            objDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(objDataTable)

            objDataViewDataSet.Columns.AddPKColumns()
            ' The code columns and the description, key and expiry columns are selected with
            ' different first arguments. Rows are then sorted ascending by module description.
            objDataViewDataSet.Columns.EnsureColumnsAreSelected(False, False, objDataTable.OrganisationCodeColumn, objDataTable.ModuleCodeColumn)
            objDataViewDataSet.Columns.EnsureColumnsAreSelected(True, False, objDataTable.OrganisationDescriptionColumn, objDataTable.FormattedLicenceKeyColumn, objDataTable.ModuleDescriptionColumn, objDataTable.ExpiresColumn)

            objDataViewDataSet.SortOrders.SetColumnSortOrder(SortDirection.Ascending, objDataTable.ModuleDescriptionColumn)

            ' The buttons and commands are attached before the data source is set.
            SetupLicenceGridButtons()

            grdLicences.SetDataSource(objDataTable, objDataViewDataSet)

        Else
            Me.pagLicences.TabVisible = False
        End If
    End Sub

    Private Sub SetupLicenceGridButtons()
        ' Both branches start the reactivate button hidden. The flag only decides whether the
        ' button is placed among the grid's custom buttons.
        If FENSALIXFeatures.ModulesCanBeDeactivatedOrReactivated Then
            grdLicences.AddCustomButtons(btnOtherLicenceCmds, btnReactivate)
            btnReactivate.Visible = False
        Else
            grdLicences.AddCustomButtons(btnOtherLicenceCmds)
            btnReactivate.Visible = False
        End If
        SetupCommands(grdLicences)
    End Sub

    Private Sub grdLicences_CreateDetailsForm(sender As Object, e As BrivaBexDetailsFormEventArgs) Handles grdLicences.CreateDetailsForm
        Dim objForm As FENSALIXLicenceDetailsForm
        ' The grid raises this event to get its details form, which is created here through the
        ' object factory.
        objForm = FENSALIXObjectFactory.CreateObject(Of FENSALIXLicenceDetailsForm)()
        e.DetailsForm = objForm
    End Sub

    Private Sub grdLicences_GridRefreshed(sender As Object, e As EventArgs) Handles grdLicences.GridLoaded

        Dim objDataTable As FENSALIX_LicenceDataTable = grdLicences.DataTable
        Dim objDataView As FENSALIXDataViewDataSet

        ' An empty result triggers one reload with the same view after the shared
        ' IgnorePermissions flag is set to True. Because the flag stays True, a second empty load
        ' does not reload again. The flag is shared by the whole licence table type, not just this
        ' grid.
        If objDataTable.Count = 0 Then
            'NOTE: We may need to reload if we have just retrieved the data and a filter has now been put on this table
            If FENSALIX_LicenceDataTable.IgnorePermissions = False Then
                FENSALIX_LicenceDataTable.IgnorePermissions = True
                objDataView = grdLicences.DataView
                grdLicences.ClearGrid()
                grdLicences.SetDataSource(objDataTable, objDataView)
            End If
        Else


            Dim objRow As FENSALIX_LicenceRow
            For Each objRow In objDataTable
                ' A licence with IsValid False gets a row error naming its status. Rows whose
                ' IsValid has no value are left unmarked.
                If objRow.IsValid.HasValue Then
                    If objRow.IsValid.Value = False Then
                        objRow.RowError = "Licence Status: " & objRow.Status
                    End If
                End If
            Next
        End If

    End Sub

    Private Sub grdLicences_DataChanged(sender As Object, e As EventArgs) Handles grdLicences.DataChanged
        ' Any data change in the licence grid shows the restart notice.
        lblRestartRequired.Visible = True
    End Sub

    ''' <summary>
    ''' btnReactivate_Click attaches this handler. Only an OK result shows the restart notice,
    ''' rebuilds the licence grid and reports success next to the reactivate button.
    ''' </summary>
    Private Sub ReactivateForm_Closed(sender As Object, e As FormClosedEventArgs)
        Dim objForm As FENSALIXReactivateModuleForm
        objForm = TryCast(sender, FENSALIXReactivateModuleForm)
        If objForm IsNot Nothing Then
            If objForm.DialogResult = DialogResult.OK Then
                Me.lblRestartRequired.Visible = True
                SetupLicences()
                FENSALIXMessagePresentation.ShowMessage("Activation complete", "Activation", Me, Me.btnReactivate, MessageIconType.InfoMessage)
            End If
        End If
    End Sub

    Private Sub btnReactivate_Click(sender As Object, e As EventArgs) Handles btnReactivate.Click

        Dim objForm As FENSALIXReactivateModuleForm
        objForm = FENSALIXObjectFactory.CreateObject(Of FENSALIXReactivateModuleForm)(Me)
        AddHandler objForm.FormClosed, AddressOf ReactivateForm_Closed
        ' ShowDialog is modal, so ReactivateForm_Closed has run by the time this call returns.
        objForm.ShowDialog(Me)

    End Sub

    Private Sub btnNavigateWebSite_Click(sender As Object, e As EventArgs) Handles btnNavigateWebSite.Click
        Process.Start(txtWebSiteAddress.Text)
    End Sub

    Private Sub btnSendEmail_Click(sender As Object, e As EventArgs)
        FENSALIXEmailSupportForm.ShowEmailSupportForm(Me)
    End Sub

    Private Sub btnRemoteAssistance_Click(sender As Object, e As EventArgs) Handles btnRemoteAssistance.Click
        StartRemoteAssistance()
    End Sub

    Protected Overridable Sub StartRemoteAssistance()
        Try
            ' Any failure to launch the remote assistance address is shown to the user as a dialog
            ' message instead of propagating.
            Process.Start(FENSALIXFeatures.RemoteAssistanceURL)
        Catch ex As Exception
            FENSALIXMessagePresentation.ShowMessage(ex.Message, "Could Not Start Remote Session", Me, Me.btnRemoteAssistance, MessageIconType.ErrorMessage, MessageType.DialogMessage)
        End Try
    End Sub

    Private Sub grdDBInfo_Click(sender As Object, e As EventArgs) Handles grdDBInfo.Click

        ' Only clicks on a cell in the column keyed "btnTest" start a connection test. Rows whose
        ' bound object is not a connect info are ignored.
        If grdDBInfo.HitTest = Janus.Windows.GridEX.GridArea.Cell Then
            If grdDBInfo.ColumnFromPoint.Key = "btnTest" Then

                Dim objGridEXRow As Janus.Windows.GridEX.GridEXRow
                objGridEXRow = grdDBInfo.GetRow()

                If objGridEXRow IsNot Nothing Then

                    Dim objDatabaseConnect As FENSALIXDatabaseConnectInfo
                    objDatabaseConnect = TryCast(objGridEXRow.DataRow, FENSALIXDatabaseConnectInfo)

                    If objDatabaseConnect IsNot Nothing Then

                        Dim objValidationList As FENSALIXBrokenRulesList = New FENSALIXBrokenRulesList
                        Try
                            ' The wait cursor is restored in Finally, so it is reset even when the
                            ' test throws and the exception propagates.
                            Me.Cursor = Cursors.WaitCursor
                            objValidationList.AppendRules(FENSALIXDatabaseConnectionLibrary.TestDatabaseConnection(objDatabaseConnect))
                        Catch ex As Exception
                            Throw
                        Finally
                            Me.Cursor = Cursors.Default
                        End Try

                        ' An all-valid result gives a success message; otherwise the broken rules
                        ' are shown against the database's description.
                        If objValidationList.IsAllValid Then
                            FENSALIXMessagePresentation.ShowMessage("A test connection to the Database '" & objDatabaseConnect.DatabaseDescription & "' was successfully established using the specified details.", "Connection Verified", Me, Me.grdDBInfo, MessageIconType.InfoMessage)
                        Else
                            FENSALIXMessagePresentation.ShowValidationMessage(objValidationList, "Database settings for '" & objDatabaseConnect.DatabaseDescription & "'", Me, Me.grdDBInfo)
                        End If

                    End If


                End If

            End If


        End If


    End Sub

    Private Sub txtDBTimeout_ValueChanged(sender As Object, e As EventArgs) Handles txtDBTimeout.ValueChanged
        ' The Created check ignores value changes made before the form exists. After that, each
        ' change sets the shared short timeout default at once.
        If Me.Created Then
            FENSALIXDataObjectFactory.DefaultTimeOutShort = Me.txtDBTimeout.Value
        End If
    End Sub

    Private Sub txtDBTimeoutReports_ValueChanged(sender As Object, e As EventArgs) Handles txtDBTimeoutReports.ValueChanged
        ' Updates the shared reports timeout default the same way as the short timeout.
        If Me.Created Then
            FENSALIXDataObjectFactory.DefaultTimeOutReports = Me.txtDBTimeoutReports.Value
        End If
    End Sub

    Private Sub txtDBTimeoutLong_ValueChanged(sender As Object, e As EventArgs) Handles txtDBTimeoutLong.ValueChanged
        ' Updates the shared long timeout default the same way as the short timeout.
        If Me.Created Then
            FENSALIXDataObjectFactory.DefaultTimeOutLong = Me.txtDBTimeoutLong.Value
        End If
    End Sub

    Private Sub grdOperationalStats_GridRefreshed(sender As Object, e As EventArgs) Handles grdOperationalStats.GridLoaded

        Dim objDataTable As FENSALIX_OperationalStatisticDataTable

        objDataTable = grdOperationalStats.DataTable

        Dim objRows() As FENSALIX_OperationalStatisticRow

        ' Each row reported as a cause for concern gets its status as a row error, so the grid
        ' marks it.
        objRows = objDataTable.GetRowsShowingCauseForConcern()

        For Each objRow As FENSALIX_OperationalStatisticRow In objRows
            objRow.RowError = "Cause for concern: " & objRow.Status.ToString
        Next

    End Sub

    Private Sub chkTrace_CheckedChanged(sender As Object, e As EventArgs) Handles chkOther.CheckedChanged
        If Me.Created Then
            ' ShouldLogTraceMessages is updated only in FormClosing, so this message reports the
            ' value from before the change.
            FENSALIXTrace.TraceMessage("Diagnostic Trace messages should be sent to log file=" & FENSALIXApplicationLoggingLibrary.ShouldLogTraceMessages.ToString)
        End If
    End Sub

    Private Sub chkTraceEnabled_CheckedChanged(sender As Object, e As EventArgs) Handles chkSQLCommands.CheckedChanged
        If Me.Created Then
        End If
    End Sub

    Private Sub chkFeatureUsage_CheckedChanged(sender As Object, e As EventArgs) Handles chkFeatureUsage.CheckedChanged
        ' Unlike the trace checkboxes, feature-usage logging is applied at once.
        If Me.Created Then
            FENSALIXApplicationLoggingLibrary.ShouldLogFeatureUsage = chkFeatureUsage.Checked
            FENSALIXTrace.TraceMessage("Feature Usage messages should be sent to log file=" & FENSALIXApplicationLoggingLibrary.ShouldLogFeatureUsage.ToString)
        End If
    End Sub

    Private Sub btnOpenfolder_Click(sender As Object, e As EventArgs) Handles btnOpenfolder.Click
        Dim strPath As String

        ' The log location is a file path. Its containing folder is opened, and an empty location
        ' does nothing.
        strPath = FENSALIXApplicationLoggingLibrary.ApplicationLogLocation
        If Len(strPath) > 0 Then
            strPath = System.IO.Path.GetDirectoryName(strPath)
            Process.Start(strPath)
        End If
    End Sub

    Private Sub btnClearLog_Click(sender As Object, e As EventArgs) Handles btnClearLog.Click
        ' Clears the log, then confirms next to the clear button.
        FENSALIXApplicationLoggingLibrary.ClearApplicationLog()
        FENSALIXMessagePresentation.ShowMessage("Successfully emptied the Log file", "Log Cleared", Me, Me.btnClearLog, MessageIconType.InfoMessage)
    End Sub

    Private Sub btnChangeDBConnection_Click(sender As Object, e As EventArgs) Handles btnChangeDBConnection.Click
        OpenDBConfigFile()
    End Sub

    Private Sub OpenDBConfigFile()

        Dim strAppFolder As String
        Dim strName As String
        Dim strFilePath As String

        strAppFolder = FENSALIXEnvironmentLibrary.GetApplicationLocalLocationFromLauncher()
        strName = FENSALIXEnvironmentLibrary.ApplicationInfo_ProductName

        strFilePath = ""
        ' Only the first *.dbconfig file that GetFiles returns is used. If none is found, the path
        ' stays empty, Process.Start throws, and the catch opens the application folder instead.
        For Each strFile In IO.Directory.GetFiles(strAppFolder, "*.dbconfig")
            strFilePath = strFile
            Exit For
        Next

        Try
            Process.Start(strFilePath)
        Catch ex As Exception
            ' The message names the product's .dbconfig even when the file found has a different
            ' name.
            FENSALIXMessagePresentation.ShowMessage("The " & " Database Connection File (" & strName & ".dbconfig) cannot be opened by using " & "CCCDBConfigEditor.exe. " & vbNewLine & "The folder that contains the Database Connection File (" & strName & ".dbconfig)" & " (In windows explorer) will be opened instead.", "Open " & strName & ".dbconfig File Failed", Me, Me.btnChangeDBConnection)
            Process.Start(strAppFolder)
        End Try

    End Sub

    Private Sub chkCachingEnabled_CheckedChanged(sender As Object, e As EventArgs) Handles chkCachingEnabled.CheckedChanged
        If Me.Created Then
            ' Caching is switched immediately, and the labels are refreshed so they clear or show
            ' statistics to match.
            FENSALIXDataCache.DisableAllCaching = Not chkCachingEnabled.Checked
            DisplayUpdatedTime()
        End If
    End Sub

    Private Sub btnClearCache_Click(sender As Object, e As EventArgs) Handles btnClearCache.Click
        Try

            FENSALIXDataCache.RemoveAllCacheData()

        Catch ex As Exception
            Throw
        Finally
            ' The checkbox re-reads the shared flag in Finally, so it matches the flag whether or
            ' not clearing succeeded.
            chkCachingEnabled.Checked = Not (FENSALIXDataCache.DisableAllCaching)
        End Try

        ' Also remove the locally cached Help files
        Dim objLocalFileLibraryHelp As New FENSALIXLocalFileLibrary("Help")
        ' Cached help files are kept in a separate local folder and are removed after the data
        ' cache.
        objLocalFileLibraryHelp.RemoveFolder("")

        FENSALIXMessagePresentation.ShowMessage("Successfully deleted the local data cache." & vbNewLine & "NOTE: This is data caching for screen data and help topics for the current windows user only.", "Cache Cleared", Me, Me.btnClearCache, MessageIconType.InfoMessage)
    End Sub

    Private Sub btnSyncCache_Click(sender As Object, e As EventArgs) Handles btnSyncCache.Click
        ' After a manual sync, the labels are refreshed so the last-updated time reflects it.
        FENSALIXDataCache.SyncCacheInfoWithDatabase()
        DisplayUpdatedTime()
        FENSALIXMessagePresentation.ShowMessage("Successfully synchronised data cache information with the database server.", "Cache Synchronised", Me, Me.btnSyncCache, MessageIconType.InfoMessage)
    End Sub

    Private Sub DisplayUpdatedTime()

        ' With caching disabled, both labels are blanked instead of showing stale statistics.
        If FENSALIXDataCache.DisableAllCaching Then
            lblCacheUpdated.Text = ""
            lblCacheInfo.Text = ""
        Else
            lblCacheUpdated.Text = "Cache Last Updated: " & vbNewLine & FENSALIXDataCache.TimeCacheLastSynchronised.ToString("dd/MM/yyyy HH:mm:ss")
            ' A zero denominator prints the caption without a number. For example, 45 attempts out
            ' of 60 load commands gives CInt(75.0) = 75%.
            If FENSALIXDataCommandLibrary.CountOfLoadCommandsExecuted = 0 Then
                lblCacheInfo.Text = "Cache Attempt Rate: "
            Else
                lblCacheInfo.Text = "Cache Attempt Rate: " & CInt(FENSALIXDataCache.CountOfAttempts / FENSALIXDataCommandLibrary.CountOfLoadCommandsExecuted * 100) & "%"
            End If
            If FENSALIXDataCache.CountOfAttempts = 0 Then
                lblCacheInfo.Text &= vbNewLine & "Cache Success Rate: "
            Else
                ' CInt rounds halves to even, so 25 successes out of 40 attempts (62.5) shows 62%,
                ' and 30 out of 45 (66.67) shows 67%.
                lblCacheInfo.Text &= vbNewLine & "Cache Success Rate: " & CInt(FENSALIXDataCache.CountOfSuccessfulAttempts / FENSALIXDataCache.CountOfAttempts * 100) & "%"
            End If
        End If

    End Sub

    Public Sub SetupDeployFileLocation()
        lblDeploymentFileLocation.Text = "Deployment Location: " & FENSALIXEnvironmentLibrary.GetDeploymentLocationDescription
        ' The button is enabled only when a deployment file path is found. The click handler
        ' checks the path again before opening it.
        btnOpenDeployFolder.Enabled = (Len(FENSALIXEnvironmentLibrary.FindDeploymentFilePath()) > 0)
    End Sub

    Private Sub btnOpenDeployFolder_Click(sender As Object, e As EventArgs) Handles btnOpenDeployFolder.Click
        Dim strPath As String
        strPath = FENSALIXEnvironmentLibrary.FindDeploymentFilePath
        ' An empty path does nothing, even if the button was left enabled.
        If Len(strPath) > 0 Then
            Process.Start(strPath)
        End If
    End Sub

    Private Sub btnNavigateSupportPortal_Click(sender As Object, e As EventArgs) Handles btnNavigateSupportPortal.Click
        Process.Start(txtSupportPortal.Text)
    End Sub

    Private Sub CAFLogo_DoubleClick(sender As Object, e As EventArgs) Handles CAFLogo.DoubleClick
        ' Double-clicking the logo opens the developer SQL query window as a child form, but only
        ' when that feature is enabled.
        If FENSALIXFeatures.EnableDeveloperSQLQuery Then
            Dim objForm As DeveloperSQLQueryForm
            objForm = FENSALIXObjectFactory.CreateObject(Of DeveloperSQLQueryForm)(Me)
            OpenChildForm(objForm)
        End If
    End Sub

End Class
