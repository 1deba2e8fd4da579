''' <summary>
''' Abstract task that reports when the service chosen by a subclass is marked paused. ExecuteCore
''' reads that service's paused-state row and adds a broken rule if the service is paused or its
''' state cannot be read, worded with TypeOfServiceDescription.
''' </summary>
Public MustInherit Class FENSALIXBaseTroubleshootingTask_PausedService
    Inherits FENSALIXBaseTroubleshootingTask

#Region " Abstract Properties "

    ''' <summary>
    ''' Subclasses pick the service; ExecuteCore also uses its value as the ServicePausedID to
    ''' filter on.
    ''' </summary>
    Public MustOverride ReadOnly Property TypeOfServiceToCheck() As ServiceType

#End Region

#Region " Overriden Properties "

    Public Overrides ReadOnly Property TaskName() As String
        Get
            Return "Check whether the " & Me.TypeOfServiceDescription & " is paused"
        End Get
    End Property

#End Region

#Region " Private Helper Methods "

    Private ReadOnly Property TypeOfServiceDescription() As String
        Get
            ' Any value other than Email, SMS or Envelope falls through to the task/script
            ' wording.
            If Me.TypeOfServiceToCheck = ServiceType.Email Then
                Return "Email Service"
            ElseIf Me.TypeOfServiceToCheck = ServiceType.SMS Then
                Return "SMS Service"
            ElseIf Me.TypeOfServiceToCheck = ServiceType.Envelope Then
                Return "Envelope Service"
            Else
                Return "Task/Script Service"
            End If
        End Get
    End Property

#End Region

#Region " Constructor "

    Protected Sub New()
        MyBase.New()
    End Sub

#End Region

#Region " Execute Tests "

    Protected Overrides Sub ExecuteCore(ByVal Issues As FENSALIXTroubleshootingTaskIssues)

        'Get paused job
        Dim dt As FENSALIX_ServicePausedDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_ServicePausedDataTable)()
        Dim dv As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dt)
        dv.Columns.AddAllColumns()
        ' The enum value serves directly as the row key for the paused-state table.
        dv.Filters.SetColumnFilter(dt.ServicePausedIDColumn, Me.TypeOfServiceToCheck)
        dt.TableAdapter.Load(dt, dv)
        ' No rows, several rows, or one row with a null TaskPaused all give the "could not
        ' determine" rule; a single row with TaskPaused False adds nothing.
        If dt.Count = 1 AndAlso dt(0).TaskPaused.HasValue Then
            If dt(0).TaskPaused.Value = True Then
                Issues.BrokenRules.Add("The " & Me.TypeOfServiceDescription & " is paused")
                Exit Sub
            End If
        Else
            Issues.BrokenRules.Add("Could not determine whether the " & Me.TypeOfServiceDescription & " is paused")
        End If

    End Sub

#End Region

End Class
