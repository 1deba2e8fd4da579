Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXBrowseDataTable

    Private m_DataSourceDefinition As FENSALIXDataSourceDataSet
    Public ReadOnly Property UserView() As FENSALIXDataViewDataSet
        Get
            Return m_UserView
        End Get
    End Property
    Private m_UserView As FENSALIXDataViewDataSet
    Private m_UseOfflineData As Boolean

    Private m_ReportDefinition As FENSALIXReportDataSet

    Private m_strOriginalView As String


    Public Event DataViewChanged As FENSALIXViewForReportChangedEventArgs.FENSALIXViewForReportChangedEventHandler
    Protected Overridable Sub OnDataViewChanged(ByVal IsViewForReport As Boolean)
        RaiseEvent DataViewChanged(Me, New FENSALIXViewForReportChangedEventArgs(IsViewForReport))
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()
        BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(Me)

        ' Add any initialization after the InitializeComponent() call.
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.SizeGripStyle = Windows.Forms.SizeGripStyle.Show
        ' Closing always returns OK, which matches btnClose.DialogResult; btnClose is also the
        ' CancelButton, so Esc closes the window.
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

#Region " Initialise overloads "

    Private m_blnViewChanged As Boolean

    Public Sub Initialise(ByVal table As FENSALIXDataTable, ByVal UserView As FENSALIXDataViewDataSet, ByVal AllowFiltering As Boolean, ByVal AllowSorting As Boolean, ByVal AllowColumnSelection As Boolean, ByVal AllowSavingLoadingViews As Boolean)

        m_DataSourceDefinition = table.DataSourceDefinition
        m_UseOfflineData = False
        '
        m_UserView = UserView

        ' new code for data snapshotting
        Me.FensalixGroupBox1.Visible = False
        ' The data table overload offers no live/snapshot choice, so those controls are hidden and
        ' the grid fills the form.
        Me.cmbSnapshotList.Visible = False
        Me.OfflineToolTip.Visible = False
        Me.FensalixWinDataGrid1.Dock = DockStyle.Fill

        ' set up warning label
        SetupWarningLabel()

        ' This baseline is captured before the grid is bound, so any later change to the view
        ' shows up in OnClosing.
        m_strOriginalView = m_UserView.GetViewDescriptionForCache()

        With Me.FensalixWinDataGrid1
            .ViewSettingsCommand.AllowFiltering = AllowFiltering
            .ViewSettingsCommand.AllowSorting = AllowSorting
            .ViewSettingsCommand.AllowChangeColumns = AllowColumnSelection
            .ViewSettingsCommand.AllowSavingLoadingViews = AllowSavingLoadingViews
        End With
        FensalixWinDataGrid1.SetDataSource(table, Me.m_UserView)

        Me.lblRowCount.Visible = False

    End Sub

    Public Sub Initialise(ByVal DataSourceDefinition As FENSALIXDataSourceDataSet, ByVal UserView As FENSALIXDataViewDataSet, ByVal UseOfflineData As Boolean, ByVal AllowFiltering As Boolean, ByVal AllowSorting As Boolean, ByVal AllowColumnSelection As Boolean, ByVal AllowSavingLoadingViews As Boolean, ByVal AllowLinkedDataSourceColumns As Boolean)

        Dim blnDataSourceIsConfiguredForOfflineData As Boolean = DataAccess.FENSALIXOfflineDataLibrary.IsOfflineDataOKToUse(DataSourceDefinition)
        m_DataSourceDefinition = DataSourceDefinition
        ' Snapshotted data is used only when the caller asks for it and the data source is also
        ' configured for offline data; otherwise this window starts on live data.
        m_UseOfflineData = blnDataSourceIsConfiguredForOfflineData AndAlso UseOfflineData
        m_UserView = UserView
        m_strOriginalView = m_UserView.GetViewDescriptionForCache()
        SetupWarningLabel()

        With Me.FensalixWinDataGrid1
            .ViewSettingsCommand.AllowFiltering = AllowFiltering
            .ViewSettingsCommand.AllowSorting = AllowSorting
            .ViewSettingsCommand.AllowChangeColumns = AllowColumnSelection
            .ViewSettingsCommand.AllowSavingLoadingViews = AllowSavingLoadingViews
        End With

        Dim table As FENSALIXDataTable = FENSALIXDataTableFactory.CreateDataTable(m_DataSourceDefinition, False)

        FensalixWinDataGrid1.ViewSettingsCommand.AllowLinkedDataSourceColumns = AllowLinkedDataSourceColumns

        ' Checking a radio button below can reach the CheckedChanged handlers, which call LoadGrid
        ' themselves. Those handlers do nothing while m_UserView is Nothing, so m_UserView must
        ' already be set at this point.
        LoadGrid()

        If m_UseOfflineData Then
            optOfflineData.Checked = True
        Else
            optLiveData.Checked = True
            OfflineToolTip.Visible = False
        End If

        ' When the data source is not set up for offline data, the offline option and snapshot
        ' list stay disabled, and the tooltip explains why.
        If Not blnDataSourceIsConfiguredForOfflineData Then
            Me.cmbSnapshotList.Enabled = False
            Me.optOfflineData.Enabled = False
            ' This table is created only to get the data source name for the tooltip.
            OfflineToolTip.Tooltip = "The report's data source '" & table.DataSourceName & "' is set to use live data but the report has been set to use snapshotted data"
            OfflineToolTip.Visible = True
        End If

        LoadLookUp(FENSALIXDataTableFactory.CreateDataTable(m_DataSourceDefinition, False).DataSourceID)
    End Sub

    Public Sub Initialise(ByVal reportDefinition As FENSALIXReportDataSet, ByVal UserView As FENSALIXDataViewDataSet, ByVal AllowFiltering As Boolean, ByVal AllowSorting As Boolean, ByVal AllowColumnSelection As Boolean, ByVal AllowSavingLoadingViews As Boolean)

        FENSALIXCheck.CheckNotNothing(reportDefinition, "reportDefinition")

        m_ReportDefinition = reportDefinition
        m_DataSourceDefinition = reportDefinition.GetDataSourceDefinition()
        m_UseOfflineData = DataAccess.FENSALIXOfflineDataLibrary.ShouldUseOfflineData(reportDefinition)
        m_UserView = UserView


        ' new code for data snapshotting
        Me.FensalixGroupBox1.Visible = False
        Me.cmbSnapshotList.Visible = False
        Me.OfflineToolTip.Visible = False

        m_strOriginalView = m_UserView.GetViewDescriptionForCache()
        Me.FensalixWinDataGrid1.Dock = DockStyle.Fill
        SetupWarningLabel()
        With Me.FensalixWinDataGrid1
            .ViewSettingsCommand.AllowFiltering = AllowFiltering
            .ViewSettingsCommand.AllowSorting = AllowSorting
            .ViewSettingsCommand.AllowChangeColumns = AllowColumnSelection
            .ViewSettingsCommand.AllowSavingLoadingViews = AllowSavingLoadingViews
        End With


        Dim table2 As FENSALIXReportDataTable = FENSALIXDataTableFactory.CreateDataTable(m_ReportDefinition, False, False)
        ' Report data is loaded with a row limit of 1000.
        table2.RowLoadLimit = 1000
        table2.UseOfflineData = m_UseOfflineData
        table2.AllowReloadData = True
        FensalixWinDataGrid1.SetDataSource(table2, Me.m_UserView)


        Dim strReportName As String
        ' Reads the first Report row, so the report dataset must hold at least one row. A null
        ' name is shown as "New Report".
        If m_ReportDefinition.Report(0).IsNull(m_ReportDefinition.Report.ReportNameColumn) Then
            strReportName = "New Report"
        Else
            strReportName = m_ReportDefinition.Report(0).ReportName
        End If

        Me.Text = String.Format("Browse Report data ({0})", strReportName)

        ' Enable the data row count
        Me.lblRowCount.Visible = True

    End Sub

#End Region

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

        MyBase.OnClosing(e)

        ' Pushes the grid's current settings into m_UserView before it is compared with the
        ' original description.
        Me.FensalixWinDataGrid1.SynchroniseViewSettings()

        ' check if view has changed 
        ' for reports, the view was changed (at least partially) hence the view has changed 
        ' (as the data source is orientated to work with data tables and forms)
        ' for data tables, the possibility exists that a user could use the browse lens
        ' as a simple view of table data which has not been changed at all
        Dim strNewView As String = m_UserView.GetViewDescriptionForCache()
        Dim blnIsReportView As Boolean
        ' A change is reported if the grid raised DataViewChanged or if the view description
        ' differs from the one captured in Initialise, ignoring case.
        If m_blnViewChanged OrElse Not String.Equals(strNewView, m_strOriginalView, StringComparison.OrdinalIgnoreCase) Then
            ' m_ReportDefinition is set only by the report overload of Initialise, so this flags
            ' report views only.
            If m_ReportDefinition IsNot Nothing Then blnIsReportView = True
            OnDataViewChanged(blnIsReportView)
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub FensalixWinDataGrid1_DataViewChanged(ByVal sender As Object, ByVal e As FENSALIXDataViewChangedEventArgs) Handles FensalixWinDataGrid1.DataViewChanged
        m_blnViewChanged = True
    End Sub

    Private Sub SetupWarningLabel()
        ' Added for OLEDB file warning message
        Me.lblWarning.Visible = m_DataSourceDefinition IsNot Nothing AndAlso m_DataSourceDefinition.IsOLEDB AndAlso Not m_DataSourceDefinition.DoesOLEDBSourceFileExist()
        Me.lblWarning.Image = BrivaBexResourcesLibrary.ExclamationSmall
    End Sub

    Private Sub lblWarning_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblWarning.Click
        ' The condition is checked again on click because the file may have appeared or
        ' disappeared since the label was set up.
        If m_DataSourceDefinition IsNot Nothing AndAlso m_DataSourceDefinition.IsOLEDB AndAlso Not m_DataSourceDefinition.DoesOLEDBSourceFileExist() Then
            FENSALIXMessagePresentation.ShowMessage("This data source is based on an external file which was not found. " & _
             "Data may not be available or up to date.", "Data May Not Be Available Or Up To Date", Me, Me.lblWarning, MessageIconType.WarningMessage, MessageType.DialogMessage)
        End If
    End Sub

    Private Sub FensalixWinDataGrid1_GridLoaded(ByVal sender As Object, ByVal e As System.EventArgs) Handles FensalixWinDataGrid1.GridLoaded
        ' The label is visible only after the report overload of Initialise.
        If Me.lblRowCount.Visible Then
            ' If the data row count label is enabled, then obtain the grid row count, and
            ' show the value in the bottom left corner of the browse form.
            Dim strDataRowCount As String = Nothing
            strDataRowCount = String.Format("{0:N0}", Me.FensalixWinDataGrid1.RecordCount)
            strDataRowCount += " row"

            ' Example: 0 gives "0 rows", 1 gives "1 row", and 1234 gives "1,234 rows", with
            ' grouping that follows the current culture.
            If (Not Me.FensalixWinDataGrid1.RecordCount = 1) Then
                strDataRowCount += "s"
            End If

            Me.lblRowCount.Text = strDataRowCount
        End If
    End Sub


    Private Sub optOfflineData_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optOfflineData.CheckedChanged
        If m_UserView IsNot Nothing AndAlso optOfflineData.Checked Then
            Me.cmbSnapshotList.Enabled = True

            ' The snapshot filter is added before LoadGrid so that the reloaded grid uses it.
            DataAccess.FENSALIXOfflineDataLibrary.AddOrRemoveFilterOnSnapshotIDAsAppropriate(True, m_DataSourceDefinition, m_UserView)

            m_UseOfflineData = True
            LoadGrid()

        End If
    End Sub

    Private Sub optLiveData_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optLiveData.CheckedChanged

        If m_UserView IsNot Nothing AndAlso optLiveData.Checked Then
            Me.cmbSnapshotList.Enabled = False
            m_UseOfflineData = False

            DataAccess.FENSALIXOfflineDataLibrary.RemoveHiddenSnapshotIDFilter(m_UserView)

            LoadGrid()
            ' Cleared after reloading so the combo no longer shows a snapshot for live data.
            Me.cmbSnapshotList.Text = ""

        End If
    End Sub

    Public Sub LoadGrid()
        Dim table As FENSALIXDataTable = FENSALIXDataTableFactory.CreateDataTable(m_DataSourceDefinition, False)
        table.PreventSavingOfData = True

        If m_UseOfflineData Then

            If table.DataSourceDefinition.FindByColumnName(FENSALIXMetaData.SnapshotIDVirtualDataSourceColumnName) IsNot Nothing Then
                ' make SnapshotID part of the primary key in order to display multiple snapshots

                ' obtain the existing primary keys
                Dim primaryKeyColumns As New List(Of DataColumn)
                ' add to the collection column by column (list does not have an addrange method like a collection does)
                For Each column As DataColumn In table.PrimaryKey
                    primaryKeyColumns.Add(column)
                Next


                ' SnapshotID is added only to an existing key. A table with no primary key is left
                ' without one.
                If primaryKeyColumns.Count > 0 Then

                    ' add the SnapshotID column to the collection and reset the primary key
                    Dim colSnapshotIDColumn As DataColumn = table.Columns(FENSALIXMetaData.SnapshotIDVirtualDataSourceColumnName)
                    If colSnapshotIDColumn IsNot Nothing Then
                        primaryKeyColumns.Add(colSnapshotIDColumn)
                        table.PrimaryKey = primaryKeyColumns.ToArray
                    Else
                        ' Without the SnapshotID column, rows repeated across snapshots would
                        ' clash on the old key, so the key is dropped.
                        table.PrimaryKey = Nothing
                    End If


                End If
            End If

        Else
            ' Removes the 'hidden' SnapshotID filter within the user view,
            ' and disable the snapshot combo box 

            DataAccess.FENSALIXOfflineDataLibrary.RemoveHiddenSnapshotIDFilter(m_UserView)

        End If

        ' Added code to ensure report data has the same behaviour as data tables:
        ' tables which are configured to be snapshotted do not automatically reload
        ' their data for the latest available snapshot on closing the browse lens. 
        ' As a result, we no longer want to allow reports to automatically load their
        ' data on closing the browse lens (this approach was required in 17.1.x as the
        ' report was always set to automatically show the latest data live or offline)
        table.UseOfflineData = m_UseOfflineData
        table.AllowReloadData = True
        FensalixWinDataGrid1.SetDataSource(table, Me.m_UserView)
        ' The title reads, for example, "Browse Live data (Customers)" or "Browse Snapshotted data
        ' (Customers)".
        Me.Text = String.Format("Browse {0} data ({1})", IIf(m_UseOfflineData, "Snapshotted", "Live"), m_DataSourceDefinition.DataSourceRow.Caption)

        ' Disable the data row count
        Me.lblRowCount.Visible = False

    End Sub

    Public Sub LoadLookUp(ByVal DataSourceID As Guid)

        ' Create the combobox source
        Dim TableBuffer As FENSALIX_DataSource_OfflineInfoDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataSource_OfflineInfoDataTable)()

        Dim user_view As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(TableBuffer)

        ' Apply a filter to the table. The selected DataSource.
        user_view.Filters.SetColumnFilter(TableBuffer.DataSourceIDColumn, DataSourceID)

        ' Select columns.
        user_view.Columns.EnsureColumnsAreSelected(False, False, TableBuffer.SnapshotIDColumn, TableBuffer.SnapshotDateColumn)
        ' Only the snapshot date is shown in the combo; SnapshotID is selected but hidden.
        user_view.Columns.EnsureColumnIsSelected(True, False, TableBuffer.SnapshotDateColumn)

        ' Apply sort orders.
        user_view.SortOrders.SetColumnSortOrder(SortDirection.Descending, TableBuffer.SnapshotDateColumn)

        Me.cmbSnapshotList.Lookup = New FENSALIXLookup(TableBuffer, user_view, TableBuffer.SnapshotIDColumn)

    End Sub

    Private Sub cmbSnapshotList_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSnapshotList.ValueChanged
        ' Snapshot selection has changed.

        ' Removes the all snapshots filter within the user view.
        DataAccess.FENSALIXOfflineDataLibrary.RemoveHiddenSnapshotIDFilter(m_UserView)

        ' Adds a hidden filter on the new selected snapshot.
        DataAccess.FENSALIXOfflineDataLibrary.AddOrRemoveFilterOnSnapshotIDAsAppropriate(True, m_DataSourceDefinition, m_UserView, Me.cmbSnapshotList.SelectedValue)

        LoadGrid()
    End Sub

End Class
