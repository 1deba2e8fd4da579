' Hosts a three-step wizard for creating or editing a configured task: task details, actions, and
' a final step. The wizard owns the FENSALIXConfiguredTaskDataSet, and both steps and the caption
' read the task from its first Task row. It offers help contexts based on the trigger type chosen
' on step one. It copies ScreenContext from the calling details screen and reloads the row's
' linked column values after a successful finish.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXTaskManager_TaskWizard
    Inherits FENSALIXBaseDataEntryWizardForm

    Public Sub New()
        MyBase.New
        Me.InitializeComponent
    End Sub

    Public Overrides Function GetHelpAdditionalContexts() As System.Collections.Generic.IEnumerable(Of String)
        Dim Results As New List(Of String)
        Dim Screen As FENSALIXTaskManager_TaskWizard_Step1_TaskDetails = TryCast(Me.CurrentStep, FENSALIXTaskManager_TaskWizard_Step1_TaskDetails)
        ' Help context is added only while step one is current and a trigger type is chosen,
        ' giving for example "FENSALIXTaskManager_TaskWizard." followed by the trigger type's
        ' text; otherwise the list is empty.
        If Screen IsNot Nothing AndAlso Screen.myDataRow IsNot Nothing AndAlso Screen.myDataRow.TriggerTypeID.HasValue Then
            Results.Add($"FENSALIXTaskManager_TaskWizard.{Screen.myDataRow.TriggerTypeID.Value.ToString()}")
        End If

        Return Results
    End Function

    Public Overrides Function GetHelpAdditionalContextDataSourceIDs() As System.Collections.Generic.IEnumerable(Of System.Guid)
        Dim Results As New List(Of Guid)
        Dim Screen As FENSALIXTaskManager_TaskWizard_Step1_TaskDetails = TryCast(Me.CurrentStep, FENSALIXTaskManager_TaskWizard_Step1_TaskDetails)
        If Screen IsNot Nothing AndAlso Screen.myDataRow IsNot Nothing Then
            ' If TriggerTypeID is Nothing, this nullable comparison yields Nothing, which If
            ' treats as False, so no data source ID is added.
            If Screen.myDataRow.TriggerTypeID = TaskTriggerType.Scheduled Then
                If Screen.myDataRow.TriggerDataSourceID.HasValue Then Results.Add(Screen.myDataRow.TriggerDataSourceID.Value)
            End If
        End If

        Return Results
    End Function

    ''' <summary>
    ''' Shadows the base DataSet with the concrete type that OnCreateDataSet supplies, so steps can
    ''' reach Task and TaskStep directly.
    ''' </summary>
    Public Shadows ReadOnly Property DataSet() As FENSALIXConfiguredTaskDataSet
        Get
            Return CType(MyBase.DataSet, FENSALIXConfiguredTaskDataSet)
        End Get
    End Property

    Public Property ScreenContext() As String

    Public Property IsWizardReadonly As Boolean = False

    Public Overrides Sub SetGridNavigator(ByVal FormDataMode As FormDataMode, ByVal DataGridNavigator As ICCCDataGridNavigator)
        MyBase.SetGridNavigator(FormDataMode, DataGridNavigator)

        'Store off the ScreenContext from the grid if present
        Dim ConfigurationScreen As FENSALIXDataSourceManagerDetails = TryCast(DataGridNavigator.FindForm(), FENSALIXDataSourceManagerDetails)
        ' ScreenContext is copied only when the navigator sits on a
        ' FENSALIXDataSourceManagerDetails form; otherwise it keeps its current value.
        If ConfigurationScreen IsNot Nothing Then Me.ScreenContext = ConfigurationScreen.ScreenContext
    End Sub

    Protected Overrides Sub OnCreateDataSet(ByVal e As TorbeRel.BrivaBex.CCCCreateDataSetEventArgs)
        e.DataSet = FENSALIXObjectFactory.CreateObject(Of FENSALIXConfiguredTaskDataSet)
    End Sub

    Public Overrides Sub OnWizardInitialise()
        ' The order of these calls sets the order of the steps, and the final step must stay last.
        Me.AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXTaskManager_TaskWizard_Step1_TaskDetails)())
        Me.AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXTaskManager_TaskWizard_Step2_Actions)())
        Me.AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXDataEntryWizardFinalStep)())

        ' Runs after the steps are added; outside NewRecord mode it reads Task(0), so the data set
        ' must already hold the task row.
        Me.SetFormCaption()
    End Sub

    Protected Overridable Sub SetFormCaption()
        'Change the form title
        If Me.FormDataMode = BrivaBex.FormDataMode.NewRecord Then
            Me.Text = "New"
        Else
            Me.Text = Me.DataSet.Task(0).GetRowDescription
        End If
        ' Wraps the earlier text, giving for example "Configured Task Details (New)" for a new
        ' record.
        Me.Text = $"Configured Task Details ({Me.Text})"
    End Sub

    Public Overrides Sub OnWizardFinish(ByVal Sender As Object, ByVal e As System.EventArgs)
        ' The base finish runs first, so the reload below works on the row after it has been
        ' saved.
        MyBase.OnWizardFinish(Sender, e)

        'Update the datasource following the save since DataBinding is disconnected
        If Me.DataGridNavigator IsNot Nothing Then
            If Me.DataSet IsNot Nothing Then
                ' Guards the Task(0) access when the table is empty.
                If Me.DataSet.Task.Rows.Count > 0 Then
                    Me.DataSet.Task.SetLinkedColumnValuesFromDatabase(Me.DataSet.Task(0), False, ColumnsToLoad.ReloadAllColumns)
                End If
            End If
        End If
    End Sub
End Class
