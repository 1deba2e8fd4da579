Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' The history page of the bulk update form: lists the action logs of one context, newest first,
''' and rolls the chosen one back through FENSALIXActionLogRollback.
''' </summary>
Public Class FENSALIXBulkUpdateHistoryAndUndo
    Inherits UserControl

    Private WithEvents grdHistory As New FENSALIXWinDataGrid With {.Dock = DockStyle.Fill}
    Private WithEvents btnUndo As New Button With {.Text = "Undo Selected Update", .AutoSize = True, .Dock = DockStyle.Right}
    Private ReadOnly pnlButtons As New Panel With {.Dock = DockStyle.Bottom, .Height = 30}

    Public Sub New()
        pnlButtons.Controls.Add(btnUndo)
        Me.Controls.Add(grdHistory)
        Me.Controls.Add(pnlButtons)
    End Sub

    ''' <summary>
    ''' True once an update has been rolled back from this page, so the owner reloads its data.
    ''' </summary>
    <System.ComponentModel.DefaultValue(False)>
    Public Property HasRollbackOccurred As Boolean

    Private m_strContextName As String
    Private m_DataSourceID As Guid

    Public Sub InitialiseBulkUpdateHistoryAndUndo(ByVal ContextName As String, ByVal DataSourceID As Guid)
        m_strContextName = ContextName
        m_DataSourceID = DataSourceID
        Dim t As CCC_ActionLogDataTable = FENSALIXObjectFactory.CreateObject(Of CCC_ActionLogDataTable)(Me)
        Dim v As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(t)
        v.Filters.SetColumnFilter(t.ActionContextColumn, ContextName, FilterOperator.OperatorEquals)
        v.SortOrders.Clear()
        v.SortOrders.SetColumnSortOrder(SortDirection.Descending, t.ActionedDateColumn)
        grdHistory.SetDataSource(t, v, True)
        SetButtons()
    End Sub

    Private Sub SetButtons()
        Dim Row As FENSALIX_ActionLogRow = TryCast(grdHistory.SelectedRow, FENSALIX_ActionLogRow)
        btnUndo.Enabled = Row IsNot Nothing AndAlso Row.ActionLogID.HasValue AndAlso Row.Status <> "Rolled back"
    End Sub

    Private Sub grdHistory_SelectionChanged(sender As Object, e As EventArgs) Handles grdHistory.SelectedRowChanged
        SetButtons()
    End Sub

    Private Sub btnUndo_Click(sender As Object, e As EventArgs) Handles btnUndo.Click
        Dim Row As FENSALIX_ActionLogRow = TryCast(grdHistory.SelectedRow, FENSALIX_ActionLogRow)
        If Row Is Nothing OrElse Not Row.ActionLogID.HasValue Then Exit Sub

        Dim Rollback As New FENSALIXActionLogRollback(Row.ActionLogID.Value)
        Dim Rules As FENSALIXBrokenRulesList = FENSALIXMessagePresentation.CheckValidationRulesWithUser(Rollback.PrepareForRollback(), "Undo Bulk Update", Row.Comments, Me.FindForm, btnUndo)
        If Rules IsNot Nothing AndAlso Not Rules.IsAllValidAllowWarnings Then Exit Sub

        If FENSALIXMessagePresentation.ShowAskQuestion(String.Format("Undo this update? {0} value(s) in {1} row(s) of {2} table(s) will be set back.", Rollback.NumberOfValues, Rollback.NumberOfRows, Rollback.NumberOfTables), "Undo Bulk Update", Me.FindForm, btnUndo) Then
            Rollback.PerformRollback()
            HasRollbackOccurred = True
            InitialiseBulkUpdateHistoryAndUndo(m_strContextName, m_DataSourceID)
        End If
    End Sub

End Class
