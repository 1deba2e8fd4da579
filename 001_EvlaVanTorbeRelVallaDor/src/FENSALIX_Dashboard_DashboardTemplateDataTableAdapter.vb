' Makes saving a template that is marked as default first set IsDefault to False on the stored
' templates matched by the saved rows' IDs and then run the normal save. It also makes filtered
' deletes remove matching tab template rows. An instance flag stops Save's nested save from
' repeating this work, and the flag is restored on both success and failure.
Imports System.Data.SqlClient

Public Class FENSALIX_Dashboard_DashboardTemplateDataTableAdapter
    Inherits DataAccess.FENSALIXDataTableAdapter

    ''' <summary>
    ''' True when Save should run its default handling; it is cleared while that handling runs, so a
    ''' re-entrant Save on this instance goes straight to the base save.
    ''' </summary>
    Private m_blnAllowSaveToRun As Boolean = True

    Public Overrides Sub Save(data As FENSALIXDataTable, rows As DataRow())
        If Not m_blnAllowSaveToRun Then
            MyBase.Save(data, rows)
            Return
        End If

        m_blnAllowSaveToRun = False

        Try
            Dim blnIsADefaultGettingSet As Boolean = GetIsADefaultBeingSet(rows)

            ' The reset is saved before the incoming rows, so a row with IsDefault True is written
            ' after the matched stored rows were set to False.
            If blnIsADefaultGettingSet Then SetAllItemsToNotDefault(rows)

            MyBase.Save(data, rows)
        Catch ex As Exception
            ' Restore the flag before rethrowing; otherwise one failure would make this adapter
            ' skip default handling on every later save.
            m_blnAllowSaveToRun = True
            Throw
        End Try
        m_blnAllowSaveToRun = True
    End Sub

    Private Function GetIsADefaultBeingSet(rows As DataRow()) As Boolean
        For Each row As FENSALIX_Dashboard_DashboardTemplateRow In rows
            If row.IsDefault.HasValue Then
                If row.IsDefault.Value Then
                    Return True
                End If
            End If
        Next

        Return False
    End Function

    Private Sub SetAllItemsToNotDefault(rows As DataRow())
        Dim tblAllOfType As FENSALIX_Dashboard_DashboardTemplateDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Dashboard_DashboardTemplateDataTable)()
        Dim dsFilter As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(tblAllOfType)

        For Each row As FENSALIX_Dashboard_DashboardTemplateRow In rows
            dsFilter.Filters.AddRow(LogicAndOr.[And],
                                    tblAllOfType.DashboardTemplateIDColumn,
                                    FilterOperator.OperatorEquals,
                                    row.DashboardTemplateID, False)
        Next
        dsFilter.Columns.AddAllColumns(False, True)

        tblAllOfType.TableAdapter.Load(tblAllOfType, dsFilter)

        For Each row As FENSALIX_Dashboard_DashboardTemplateRow In tblAllOfType.Rows
            row.IsDefault = False
        Next

        tblAllOfType.TableAdapter.Save(tblAllOfType)
    End Sub

    Public Overrides Function BuildDeleteCommandForFilter(data As FENSALIXDataTable, filter As FENSALIXDataViewDataSet,
                                                          IncludeChildData As Boolean) As DataAccess.FENSALIXDataCommandParameters
        Dim params As DataAccess.FENSALIXDataCommandParameters = MyBase.BuildDeleteCommandForFilter(data, filter, IncludeChildData)
        Dim Command As String = "DELETE FROM [{0}] {1}"
        Dim SQL As String

        Using tbl As FENSALIX_Dashboard_DashboardTabTemplateDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Dashboard_DashboardTabTemplateDataTable)()
            SQL = String.Format(Command, tbl.DataSourceDefinitionRow.DataSourceName,
                                SQLLanguageWriter.BuildWhereClause(filter, True))
        End Using

        ' The tab template DELETE uses the same filter's WHERE clause and is placed before the
        ' base command text, joined with "; ", so it comes first.
        params.CommandText = SQL & "; " & params.CommandText

        Return params
    End Function
End Class
