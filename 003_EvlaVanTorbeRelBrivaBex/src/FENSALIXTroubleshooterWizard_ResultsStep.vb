' Shows the outcome of a troubleshooter run held in the wizard's JobResult: one grid row per task
' issue, plus a text box of further things to check. On arrival the step disables the Previous and
' Cancel buttons and then loads the results. Its validation adds a broken rule to any backward
' move, so the user cannot return to earlier steps. Each row carries a generated Guid that
' m_TaskIssues maps back to its issue, and a double-click on the grid uses that Guid to open a
' details form.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXTroubleshooterWizard_ResultsStep

#Region " Declarations "
    ''' <summary>
    ''' Keyed by the Guid stored in each row's TaskIssuesID column; cleared and rebuilt by every
    ''' LoadResults call.
    ''' </summary>
    Private m_TaskIssues As New Dictionary(Of Guid, FENSALIXTroubleshootingTaskIssues)
#End Region

#Region " My Wizard "
    Private ReadOnly Property MyWizard() As FENSALIXTroubleshooterWizard
        Get
            Return CType(MyBase.MyWizard, FENSALIXTroubleshooterWizard)
        End Get
    End Property
#End Region

#Region " Base Wizard Step Overrides "
    Protected Overrides Sub OnWizardValidateStep(ByVal sender As Object, ByVal e As WizardArgs)
        MyBase.OnWizardValidateStep(sender, e)

        If e.Direction = NavigationDirection.Backward Then
            'cannot go back - prevent
            e.BrokenRules.Add("Cannot go back once the job has run")
        End If
    End Sub
#End Region

#Region " Results "
    Private Sub LoadResults(ByVal JobResult As FENSALIXTroubleshootingJobResult)
        'create new datatable
        Dim objTable As New FENSALIXAdHocDataTable
        objTable.TableName = "Results"
        objTable.Columns.Add("TaskIssuesID", GetType(Guid))
        objTable.Columns.Add("Task", GetType(String))
        objTable.Columns.Add("Type", GetType(String))
        objTable.Columns.Add("Description", GetType(String))
        objTable.AllowReloadData = False
        objTable.InferMissingMetaData()

        'load task issues
        m_TaskIssues.Clear()
        For Each objIssue As FENSALIXTroubleshootingTaskIssues In JobResult.Issues
            Dim objTaskIssueID As Guid = Guid.NewGuid
            'add new row
            If objIssue.Severity = EnforcementLevel.WarningEnforcement Then
                objTable.Rows.Add(New Object() {objTaskIssueID, objIssue.TaskName, "Warning", "(Please double click for more details)"})
            Else
                objTable.Rows.Add(New Object() {objTaskIssueID, objIssue.TaskName, "Potential Issue", "(Please double click for more details)"})
            End If
            'add to list
            m_TaskIssues.Add(objTaskIssueID, objIssue)
        Next
        objTable.HasLoadedData = True

        'set data view
        Dim objView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(objTable)
        objView.Columns.EnsureColumnsAreSelected(False, False, objTable.Columns("TaskIssuesID"))
        objView.Columns.EnsureColumnsAreSelected(True, False, objTable.Columns("Task"), objTable.Columns("Type"), objTable.Columns("Description"))

        Me.grdResults.SetDataSource(objTable, objView)

        'load additional advice
        Dim objAdvice As New System.Text.StringBuilder
        For Each strAdvice As String In JobResult.AdditionalThingsToCheck
            If objAdvice.Length > 0 Then
                ' Each item ends with its own line break, and every later item adds two more
                ' before it, so items A and B give A, a line break, two empty lines, then B; with
                ' no items the box is emptied.
                objAdvice.AppendLine().AppendLine()
            End If
            objAdvice.AppendLine(strAdvice)
        Next
        txtAdditionalAdvice.Text = objAdvice.ToString
    End Sub

    Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As WizardArgs)
        MyBase.OnWizardArriveAtStep(sender, e)

        'disable cancel/previous etc.
        MyWizard.WizardPreviousButton.Enabled = False
        MyWizard.WizardCancelButton.Enabled = False

        'load data
        LoadResults(MyWizard.JobResult)
    End Sub

    Private Sub grdResults_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdResults.DoubleClick
        ' Any exception, such as a row whose TaskIssuesID is not a Guid, is swallowed, and an ID
        ' missing from m_TaskIssues is skipped, so a failed double-click simply opens nothing.
        Try
            Dim objRow As FENSALIXDataRow = grdResults.SelectedRow
            If objRow IsNot Nothing Then
                Dim objTaskIssuesID As Guid = CType(objRow("TaskIssuesID"), Guid)
                If m_TaskIssues.ContainsKey(objTaskIssuesID) Then
                    Dim objTaskIssues As FENSALIXTroubleshootingTaskIssues = m_TaskIssues(objTaskIssuesID)

                    'let's show the details
                    Dim objDetails As FENSALIXTroubleshooterTaskIssuesDetailsForm = FENSALIXObjectFactory.CreateObject(Of FENSALIXTroubleshooterTaskIssuesDetailsForm)()
                    objDetails.Initialise(objTaskIssues)
                    Me.OpenChildForm(objDetails)
                End If
            End If
        Catch
            'do nothing
        End Try
    End Sub
#End Region

End Class
