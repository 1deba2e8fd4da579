' Shows one action log's comments in a text box and its data in a grid bound to the passed
' dataset, with buttons to expand or collapse grid records.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXActionDataUpdatesHistoryForm
  Private m_Action As FENSALIXActionLogDataSet
  Public Sub New(Action As FENSALIXActionLogDataSet)
    InitializeComponent()
    m_Action = Action
    ' Row 0 is read next, so the dataset must hold exactly one action log row.
    FENSALIXCheck.CheckCondition(m_Action.FENSALIX_ActionLog.Count = 1, "There must be 1 Action Log row")
    txtComments.Text = m_Action.FENSALIX_ActionLog(0).Comments
    FENSALIXFormLibrary.SetFormIcon(Me, BrivaBexResourcesLibrary.BulkUpdate)
  End Sub

  Protected Overrides Sub OnLoad(e As EventArgs)
    ' Binding before the base call means the grid is bound before any Load event handlers run.
    SetupHistoryGrid()
    MyBase.OnLoad(e)
  End Sub
  Private Sub SetupHistoryGrid()
    Call FENSALIXJanusGridExLibrary.SetDataBindingKeepRowPosition(Grid, m_Action, "FENSALIX_ActionLogRow")
  End Sub
  Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
    Me.Close()
  End Sub
  Private Sub btnExpand_Click(sender As Object, e As EventArgs) Handles btnExpand.Click
    Grid.ExpandRecords()
  End Sub
  Private Sub btnCollapseAll_Click(sender As Object, e As EventArgs) Handles btnCollapseAll.Click
    Grid.CollapseRecords()
  End Sub
End Class
