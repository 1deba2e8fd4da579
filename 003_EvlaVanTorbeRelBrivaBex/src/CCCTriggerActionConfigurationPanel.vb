' Configures a trigger action by choosing a database that is enabled and supports tasks, then an
' application trigger held in that database. Initialise fills the database lookup. The base
' InitialisePanel then calls CopyValuesFromActionDataIntoControls, which selects the saved
' database, loads that database's triggers and selects the saved trigger. Changing the database
' later raises the change event and reloads the trigger list. CopyValuesFromControlsIntoActionData
' writes both selections back into the typed action data.
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCTriggerActionConfigurationPanel
    Inherits CCCbaseActionConfigurationPanel(Of CCCTriggerActionData)


    Public Sub New()
        InitializeComponent()

    End Sub


    Public Overrides Sub Initialise(ByVal TaskStepRow As TorbeRel.VallaDor.FENSALIX_Task_ConfiguredTask_StepRow)
        Call MyBase.Initialise(TaskStepRow)

        Dim DBT As CCC_DatabaseDataTable = TorbeRel.VallaDor.FENSALIXObjectFactory.CreateObject(Of CCC_DatabaseDataTable)(Me)
        Dim DBDV As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataViewDefault(DBT)
        DBDV.Filters.SetColumnFilter(DBT.SupportsTasksColumn, True)
        DBDV.Filters.SetColumnFilter(DBT.IsEnabledColumn, True)
        DBT.TableAdapter.Load(DBT, DBDV)
        DBT.LoadWithSystemDatabases(False, False, False, True)

        Dim DBL As CCCLookup = New CCCLookup(DBT, DBDV, DBT.LogicalDatabaseNameColumn)
        cboDatabase.Lookup = DBL

        ' A read-only panel disables both combos. LoadApplicationTasks may still disable the
        ' trigger combo later, even when the panel is editable.
        cboApplicationTriggerID.Enabled = Not IsPanelReadonly
        cboDatabase.Enabled = Not IsPanelReadonly
    End Sub

    Protected Overrides Sub CopyValuesFromActionDataIntoControls()
        cboDatabase.SelectedValue = ActionData.DatabaseName
        ' Triggers must be loaded for the selected database before the saved trigger can be
        ' selected. Guid.Empty means no trigger was stored, so the selection is left alone.
        LoadApplicationTasks()
        If Not ActionData.ApplicationTriggerID = Guid.Empty Then cboApplicationTriggerID.SelectedValue = ActionData.ApplicationTriggerID
    End Sub


    Protected Overrides Sub CopyValuesFromControlsIntoActionData()
        ActionData.DatabaseName = CCCDataTypeConverter.Convert(Of String)(cboDatabase.Value)
        ActionData.ApplicationTriggerID = CCCDataTypeConverter.Convert(Of Guid)(cboApplicationTriggerID.SelectedValue)
    End Sub

    Private Sub cboDatabase_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboDatabase.SelectedValueChanged
        ' This is skipped before the control exists and while the base panel is initialising.
        ' During initialisation, CopyValuesFromActionDataIntoControls already loads the triggers,
        ' and filling controls must not count as an edit.
        If Me.Created AndAlso Not IsInitialising Then
            OnActionDataChanged()
            LoadApplicationTasks()
        End If
    End Sub
    Private Sub LoadApplicationTasks()
        If cboDatabase.SelectedValue IsNot Nothing Then
            Dim ATT As CCC_Task_ApplicationTriggerDataTable = TorbeRel.VallaDor.FENSALIXObjectFactory.CreateObject(Of CCC_Task_ApplicationTriggerDataTable)(Me)
            Dim dv As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(ATT)
            dv.Columns.EnsureColumnsAreSelected(True, False, ATT.DescriptionColumn)
            dv.SortOrders.SetColumnSortOrder(VallaDor.SortDirection.Ascending, ATT.DescriptionColumn)
            dv.Columns.AddPKColumns()
            ' Only triggers whose DataSourceID is blank are listed.
            dv.Filters.SetColumnFilter(ATT.DataSourceIDColumn, Nothing, FilterOperator.OperatorIsBlank)

            Try
                ' The selected database value is used to find its connection details. Trigger rows
                ' are then read from that database rather than the default connection.
                Dim ConnectInfo As CCCDatabaseConnectInfo = CCCDatabaseConnectInfoList.FindDatabaseConnectInfo(cboDatabase.SelectedValue.ToString)
                ATT.TableAdapter.LoadFromOtherDatabase(ATT, dv, ConnectInfo)
                Dim ATL As CCCLookup = New CCCLookup(ATT, dv)
                cboApplicationTriggerID.Lookup = ATL
                ' The new lookup replaces the old one, and the combo's loaded flag is cleared
                ' along with it.
                cboApplicationTriggerID.HasLoadedDropDownList = False
                cboApplicationTriggerID.Enabled = Not IsPanelReadonly
            Catch ex As Exception
                ' An unreachable database disables the trigger list and clears the chosen trigger instead of raising an error.
                cboApplicationTriggerID.SelectedValue = Nothing
                cboApplicationTriggerID.Enabled = False
            End Try

        Else
            ' With no database selected, the trigger combo is disabled, but its lookup and
            ' selection are kept.
            cboApplicationTriggerID.Enabled = False
        End If

        Dim blnEnable As Boolean = cboApplicationTriggerID.Enabled
    End Sub

    ''' <summary>
    ''' Every trigger change is reported. The base OnActionDataChanged drops the event while
    ''' initialising.
    ''' </summary>
    Private Sub cboConfiguredTaskID_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboApplicationTriggerID.SelectedValueChanged
        OnActionDataChanged()
    End Sub


End Class
