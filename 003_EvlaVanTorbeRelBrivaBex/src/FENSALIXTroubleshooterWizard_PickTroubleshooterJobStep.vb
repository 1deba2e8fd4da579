' Lists every troubleshooter job returned by the job factory in a grid and turns the user's choice
' into a live job on the owning wizard. LoadJobs runs on each arrival at the step. It builds a
' fresh table and gives each job a new Guid, recording in m_Jobs which job type that Guid stands
' for. When the user moves forward, OnWizardValidateStep reads the Guid from the selected row,
' looks up the type in m_Jobs and asks the factory for an instance, which it stores as the
' wizard's SelectedJob. Any failure on that path becomes a strictly enforced broken rule that
' stops navigation.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXTroubleshooterWizard_PickTroubleshooterJobStep

#Region " Declarations "
    ''' <summary>
    ''' Maps each grid row's generated JobID to the job type it was built from; it matches only the
    ''' table built by the latest LoadJobs call.
    ''' </summary>
    Private m_Jobs As New Dictionary(Of Guid, Type)
#End Region

#Region " My Wizard "
    Private ReadOnly Property MyWizard() As FENSALIXTroubleshooterWizard
        Get
            Return CType(MyBase.MyWizard, FENSALIXTroubleshooterWizard)
        End Get
    End Property
#End Region

#Region " Private Methods "
    Private Sub LoadJobs()
        ' Clearing first matters because the IDs are regenerated on every load, so entries left
        ' from an earlier visit would never match a row again.
        m_Jobs.Clear()

        Dim objJobs() As FENSALIXTroubleshooterJobInfo = FENSALIXTroubleshooterJobFactory.GetAllTroubleshooterJobs()

        'create new datatable
        Dim objTable As New FENSALIXAdHocDataTable
        objTable.TableName = "Jobs"
        objTable.Columns.Add("JobID", GetType(Guid))
        objTable.Columns.Add("Troubleshooter", GetType(String))
        objTable.Columns.Add("Description", GetType(String))
        objTable.AllowReloadData = False
        objTable.InferMissingMetaData()

        For Each objJob As FENSALIXTroubleshooterJobInfo In objJobs
            ' The key is a fresh Guid rather than anything taken from the job info, so rows stay
            ' distinct even when two jobs share a name.
            Dim objJobID As Guid = Guid.NewGuid
            'add new row
            objTable.Rows.Add(New Object() {objJobID, objJob.Name, objJob.Description})
            'add to list
            m_Jobs.Add(objJobID, objJob.JobType)
        Next objJob

        objTable.HasLoadedData = True

        'set data view
        Dim objView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(objTable)
        objView.Columns.EnsureColumnsAreSelected(False, False, objTable.Columns("JobID"))
        objView.Columns.EnsureColumnsAreSelected(True, False, objTable.Columns("Troubleshooter"), objTable.Columns("Description"))
        objView.SortOrders.SetColumnSortOrder(SortDirection.Ascending, objTable.Columns("Troubleshooter"))

        Me.grdJobs.SetDataSource(objTable, objView)
    End Sub
#End Region

#Region " Base Wizard Step Overrides "
    Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As WizardArgs)
        MyBase.OnWizardArriveAtStep(sender, e)

        LoadJobs()
    End Sub

    Protected Overrides Sub OnWizardValidateStep(ByVal sender As Object, ByVal e As WizardArgs)
        MyBase.OnWizardValidateStep(sender, e)

        ' Only forward moves are checked; going back adds no broken rule and leaves the wizard's
        ' SelectedJob as it was.
        If e.Direction = NavigationDirection.Forward Then
            'get currently selected job
            Dim objRow As FENSALIXDataRow = grdJobs.SelectedRow
            If objRow IsNot Nothing Then
                Try
                    Dim objJobID As Guid = CType(objRow("JobID"), Guid)
                    'find troubleshooter type
                    If m_Jobs.ContainsKey(objJobID) = True Then
                        'try to instanciate the job
                        Dim objJob As FENSALIXBaseTroubleshootingJob = FENSALIXTroubleshooterJobFactory.CreateSpecificTroubleshooter(m_Jobs(objJobID))
                        If objJob IsNot Nothing Then
                            Me.MyWizard.SelectedJob = objJob
                        Else
                            'could not create job - cannot progress
                            e.BrokenRules.Add("Could not load the selected troubleshooter job", EnforcementLevel.StrictEnforcement)
                        End If
                    Else
                        'could not find job - cannot progress
                        e.BrokenRules.Add("Could not load the selected troubleshooter job", EnforcementLevel.StrictEnforcement)
                    End If
                Catch ex As Exception
                    'could not get ID - cannot progress
                    e.BrokenRules.Add("Could not load the selected troubleshooter job - " & ex.Message, EnforcementLevel.StrictEnforcement)
                End Try
            Else
                'no selected rows - cannot progress
                e.BrokenRules.Add("No troubleshooter job selected", EnforcementLevel.StrictEnforcement)
            End If
        End If
    End Sub
#End Region

End Class
