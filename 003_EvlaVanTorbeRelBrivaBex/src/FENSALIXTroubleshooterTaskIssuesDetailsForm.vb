' Shows the details of one troubleshooting task's issues. Initialise must be called with a
' non-Nothing issues object: it fills the advice, severity and task name boxes, shows the help
' tooltip and label only when a help topic ID exists, then loads the broken-rules grid. Each rule
' gets a fresh Guid that is stored both in a hidden grid column and in a dictionary. A
' double-click on a row uses that Guid to find the rule again and show its description in a
' dialog.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXTroubleshooterTaskIssuesDetailsForm

    Public Sub Initialise(ByVal Issues As VallaDor.FENSALIXTroubleshootingTaskIssues)
        Call FENSALIXCheck.CheckNotNothing(Issues, "Issues")

        Me.txtAdviceToFix.Text = Issues.AdviceToFix
        ' Any level other than WarningEnforcement is labelled "Potential Issue", the same mapping
        ' the grid rows use.
        If Issues.Severity = EnforcementLevel.WarningEnforcement Then
            Me.txtSeverity.Text = "Warning"
        Else
            Me.txtSeverity.Text = "Potential Issue"
        End If
        Me.txtTaskName.Text = Issues.TaskName

        If Issues.HelpTopicID.HasValue Then
            FensalixTooltip1.Visible = True
            lblHelpAdvice.Visible = True
            ' The numeric help topic ID is passed as text to the tooltip's URL property.
            FensalixTooltip1.HelpTopicURL = Issues.HelpTopicID.Value.ToString

        Else
            FensalixTooltip1.Visible = False
            lblHelpAdvice.Visible = False
        End If

        Me.LoadBrokenRulesGrid(Issues.BrokenRules)

    End Sub
#Region "Broken Rules List"

    ''' <summary>
    ''' Keyed by Guids generated on each load rather than by anything on the rule itself, so only
    ''' rows from the latest load can be looked up.
    ''' </summary>
    Private m_BrokenRules As New Dictionary(Of Guid, FENSALIXBrokenRule)

    Private Sub LoadBrokenRulesGrid(ByVal BrokenRules As FENSALIXBrokenRulesList)
        Dim BrokenRulesResults As FENSALIXAdHocDataTable
        Dim dvData As FENSALIXDataViewDataSet

        BrokenRulesResults = New FENSALIXAdHocDataTable
        BrokenRulesResults.TableName = "Results"
        BrokenRulesResults.Columns.Add("BrokenRulesID", GetType(System.Guid))
        BrokenRulesResults.Columns.Add("Type", GetType(String))
        BrokenRulesResults.Columns.Add("Description", GetType(String))

        BrokenRulesResults.AllowReloadData = False
        BrokenRulesResults.InferMissingMetaData()

        ' Clears old keys, so calling Initialise again does not leave rules from an earlier task
        ' behind.
        m_BrokenRules.Clear()

        For Each Rule As FENSALIXBrokenRule In BrokenRules
            ' A new Guid per rule gives two identical rules distinct rows and distinct dictionary
            ' keys.
            Dim RuleID As Guid = Guid.NewGuid()

            If Rule.RuleEnforcementLevel = EvlaVan.TorbeRel.VallaDor.EnforcementLevel.WarningEnforcement Then
                BrokenRulesResults.Rows.Add(RuleID, "Warning", Rule.Description)
            Else
                BrokenRulesResults.Rows.Add(RuleID, "Potential Issue", Rule.Description)
            End If
            m_BrokenRules.Add(RuleID, Rule)
        Next
        BrokenRulesResults.HasLoadedData = True

        dvData = FENSALIXDataViewDataSet.CreateDataView(BrokenRulesResults)

        ' The first argument is False for the ID column and True for Type and Description below,
        ' so the key column is kept out of the shown selection.
        dvData.Columns.EnsureColumnsAreSelected(False, False, BrokenRulesResults.Columns("BrokenRulesID"))

        dvData.Columns.EnsureColumnsAreSelected(True, False, BrokenRulesResults.Columns("Type"), _
                                                 BrokenRulesResults.Columns("Description"))

        Me.grdIssues.SetDataSource(BrokenRulesResults, dvData)
    End Sub
    Private Sub grdIssues_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdIssues.DoubleClick
        Try
            Dim CurrentRow As FENSALIXDataRow = Me.grdIssues.SelectedRow
            ' There is nothing to look up when no row is selected.
            If CurrentRow Is Nothing Then Exit Sub

            Dim RulesID As Guid = CType(CurrentRow.Item("BrokenRulesID"), Guid)
            ' Rows whose Guid is not in the dictionary are ignored silently.
            If m_BrokenRules.ContainsKey(RulesID) Then
                Dim lrule As FENSALIXBrokenRule = m_BrokenRules.Item(RulesID)
                ' Warnings use the warning icon and everything else the error icon, with titles
                ' matching the grid's Type text.
                If lrule.RuleEnforcementLevel = EnforcementLevel.WarningEnforcement Then
                    FENSALIXMessagePresentation.ShowMessage(lrule.Description, "Warning", Me, grdIssues, MessageIconType.WarningMessage, MessageType.DialogMessage)
                Else
                    FENSALIXMessagePresentation.ShowMessage(lrule.Description, "Potential Issue", Me, grdIssues, MessageIconType.ErrorMessage, MessageType.DialogMessage)
                End If
            End If

        Catch ex As Exception
            'Get on with it
        End Try
    End Sub

#End Region
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub


End Class
