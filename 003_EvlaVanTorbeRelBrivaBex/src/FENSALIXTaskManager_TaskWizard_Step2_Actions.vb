' Implements the wizard's actions step, a grid of the configured task's steps that the user can
' add to, delete from and reorder. Both the data set and the current task row come from the owning
' wizard, and the steps are filtered by that row's ConfiguredTaskID. The grid is rebuilt each time
' the user moves forward onto the step, which also applies the wizard's read-only flag to the
' commands, the up/down control and any details form opened from the grid.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXTaskManager_TaskWizard_Step2_Actions
    Inherits FENSALIXBaseWizardStep

    Public Shadows ReadOnly Property MyWizard() As FENSALIXTaskManager_TaskWizard
        Get
            Return CType(MyBase.MyWizard, FENSALIXTaskManager_TaskWizard)
        End Get
    End Property

    Public ReadOnly Property DataSet() As FENSALIXConfiguredTaskDataSet
        Get
            Return MyWizard.DataSet
        End Get
    End Property

    Public ReadOnly Property DataRow() As FENSALIX_Task_ConfiguredTaskRow
        Get
            ' Assumes the wizard's Task table holds at least one row; step one and this step both
            ' work on row 0.
            Return DataSet.Task(0)
        End Get
    End Property

    Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As WizardArgs)
        ' Arriving by going back leaves the grid and command states as they were.
        If e.Direction = NavigationDirection.Forward Then
            'LoadGridDatasource sets the grid datasource. We have chosen to do it here to make sure that the record is updated when the grid is populated
            Me.LoadGridDatasource()
            If MyWizard.IsWizardReadonly() Then
                Me.grdActions.NewRecordCommand.IsEnabled = False
                Me.grdActions.DeleteCommand.IsEnabled = False
            End If
            ' Reordering is blocked in read-only mode, just like adding and deleting.
            Me.ExecutionOrderUpDown.Enabled = Not MyWizard.IsWizardReadonly
        End If
    End Sub

    Private Sub LoadGridDatasource()
        Dim TaskStepDT As FENSALIX_Task_ConfiguredTask_StepDataTable = Me.DataSet.TaskStep
        Dim TaskStepDV As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(TaskStepDT)
        With TaskStepDV
            .Columns.EnsureColumnsAreSelected(True, False, TaskStepDT.ActionTypeColumn,
                                TaskStepDT.ActionDescriptionColumn, TaskStepDT.DescriptionColumn,
                                TaskStepDT.ExecutionOrderColumn,
                                TaskStepDT.IsEnabledColumn
                                )
            .Columns.AddAllColumns(False, False)
            ' Steps are ordered by ExecutionOrder, and ActionType breaks ties between steps with
            ' the same order.
            .SortOrders.SetColumnsSortOrder(SortDirection.Ascending, TaskStepDT.ExecutionOrderColumn, TaskStepDT.ActionTypeColumn)

            .Filters.SetColumnFilter(TaskStepDT.ConfiguredTaskIDColumn, Me.DataRow.ConfiguredTaskID)

            Dim NotEnabledFormat As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(TaskStepDT)
            NotEnabledFormat.Filters.SetColumnFilter(TaskStepDT.IsEnabledColumn, False)
            ' Disabled steps are drawn in the system grey text colour.
            .Formats.AddRow(Drawing.Color.Empty, Drawing.SystemColors.GrayText, False, False, False, NotEnabledFormat, "")
        End With
        TaskStepDT.AllowAutoUpdateColumns = True
        Me.grdActions.SetDataSource(TaskStepDT, TaskStepDV)
    End Sub

    Private Sub ExecutionOrderUpDown_UpDown(ByVal sender As Object, ByVal e As FENSALIXUpDown.FENSALIXUpDownEventArgs) Handles ExecutionOrderUpDown.UpDown
        ' The selection is captured before the orders are recalculated, and the same row objects
        ' are then moved.
        Dim SelectedRows() As DataRow = Me.grdActions.SelectedRows
        Dim DT As FENSALIX_Task_ConfiguredTask_StepDataTable = Me.DataSet.TaskStep

        ' Execution orders across the whole TaskStep table are recalculated first, so
        ' MoveOrderedRows shifts the selected rows within that recalculated sequence in
        ' e.Direction.
        Me.DataSet.TaskStep.RecalculateExecutionOrder()
        FENSALIXDataSetLibrary.MoveOrderedRows(SelectedRows, DT.ExecutionOrderColumn.ColumnName, e.Direction)
    End Sub

    Private Sub grdActions_CreateDetailsForm(sender As Object, e As BrivaBexDetailsFormEventArgs) Handles grdActions.CreateDetailsForm
        Dim Screen As FENSALIXTaskManager_TaskWizard_Step2_Actions_Details = FENSALIXObjectFactory.CreateObject(Of FENSALIXTaskManager_TaskWizard_Step2_Actions_Details)()
        ' The details form for a single action follows the wizard's read-only flag.
        Screen.IsFormReadonly = Me.MyWizard.IsWizardReadonly
        e.DetailsForm = Screen
    End Sub

End Class
