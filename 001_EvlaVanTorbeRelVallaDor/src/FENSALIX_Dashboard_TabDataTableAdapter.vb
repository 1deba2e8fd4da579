' Extends the base adapter's filtered delete so that one command batch also clears a column and
' deletes rows in related tables before the base statement runs. The base command is built first.
' Four more statements are then composed from table names taken from factory-created typed tables
' and from WHERE clauses written by SQLLanguageWriter. They are placed in front of the base
' command text in a fixed order. Tab-template IDs come from the caller's first filter row and are
' normalized by QuotedGuidList both before and after the related-ID lookup.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class FENSALIX_Dashboard_TabDataTableAdapter
    Inherits FENSALIXDataTableAdapter


    Public Overrides Function BuildDeleteCommandForFilter(
                   data As FENSALIXDataTable, filter As FENSALIXDataViewDataSet,
                   IncludeChildData As Boolean) As DataAccess.FENSALIXDataCommandParameters

        'Get the base function's output
        Dim Parameters As FENSALIXDataCommandParameters = MyBase.BuildDeleteCommandForFilter(data, filter, IncludeChildData)

        ' {1} appears twice so the same column is both assigned and tested, and the trailing "; "
        ' lets the next statement be appended directly.
        Dim updateTabIDSQL As String = "UPDATE [{0}] SET [{1}] = Null WHERE [{1}] IN ({2}); "

        ' Assumes the filter has at least one row and that its Expression2 is a comma-separated ID
        ' list; the lookup result is quoted again below, so it is treated as the same kind of
        ' list, and a non-GUID item makes Guid.Parse throw before any SQL is built.
        Dim MyTabTemplateIDs As String = FENSALIX_Dashboard_TabDataTable.GetTabTemplateIDsForTabTemplatesToBeDeleted(QuotedGuidList(filter.Filters(0).Expression2))
        Dim MyTabTemplateIDscsv As String = QuotedGuidList(MyTabTemplateIDs)

        Dim updateTabIDSQLCommandText As String
        Using tabTemplate As FENSALIX_Dashboard_TabDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Dashboard_TabDataTable)()
            ' When the lookup yields no IDs, both this update and the DashboardTabTemplate delete
            ' stay empty, but the "; " separators in the final concatenation are still emitted.
            If Not FENSALIXBlankLibrary.IsBlank(MyTabTemplateIDs) Then
                'We are deleting from the FENSALIX_Dashboard_Tab table so set the TabTemplateID to null to clear the child record processing
                updateTabIDSQLCommandText = String.Format(updateTabIDSQL,
                                                          tabTemplate.DataSourceDefinitionRow.DataSourceName,
                                                          tabTemplate.OriginalTabTemplateIDColumn.ColumnName,
                                                          MyTabTemplateIDscsv)
            Else
                updateTabIDSQLCommandText = ""
            End If
        End Using

        'Next create the FENSALIX_Dashboard_DashboardTabTemplate delete
        Dim deleteDashboardTabTemplateSQL As String = "DELETE FROM [{0}] {1}"
        Dim deleteDashboardTabTemplateSQLCommandText As String

        Dim deleteTabTemplateGroupSQL As String = "DELETE FROM [{0}] {1}"
        Dim deleteTabTemplateGroupSQLCommandText As String

        Dim deleteTabTemplateSQL As String = "DELETE FROM [{0}] {1}"
        Dim deleteTabTemplateSQLCommandText As String

        Using DashboardTable As FENSALIX_Dashboard_WidgetDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Dashboard_WidgetDataTable)()
            ' Reuses the caller's filter unchanged, with the widget table's data source name as
            ' the target.
            deleteTabTemplateGroupSQLCommandText = String.Format(deleteTabTemplateGroupSQL,
                                                                 DashboardTable.DataSourceDefinitionRow.DataSourceName,
                                                                 SQLLanguageWriter.BuildWhereClause(filter, True))
        End Using

        Using DashboardTabTemplateTable As FENSALIX_Dashboard_DashboardTabTemplateDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Dashboard_DashboardTabTemplateDataTable)()
            If Not FENSALIXBlankLibrary.IsBlank(MyTabTemplateIDs) Then
                ' A fresh filter on TabTemplateID with an IN-list operator, so a value such as
                ' 'x','y' matches rows holding either ID.
                Dim deleteDashboardTabTemplateFilter As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(DashboardTabTemplateTable)
                deleteDashboardTabTemplateFilter.Filters.SetColumnFilter(DashboardTabTemplateTable.TabTemplateIDColumn, MyTabTemplateIDscsv, FilterOperator.OperatorInList)

                deleteDashboardTabTemplateSQLCommandText = String.Format(deleteDashboardTabTemplateSQL,
                                                                 DashboardTabTemplateTable.DataSourceDefinitionRow.DataSourceName,
                                                                 SQLLanguageWriter.BuildWhereClause(deleteDashboardTabTemplateFilter, True))
            Else
                deleteDashboardTabTemplateSQLCommandText = ""
            End If
        End Using

        Using myTable As FENSALIX_Dashboard_TabTemplateDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Dashboard_TabTemplateDataTable)()

            deleteTabTemplateSQLCommandText = String.Format(deleteTabTemplateSQL,
                                                            myTable.DataSourceDefinitionRow.DataSourceName,
                                                            SQLLanguageWriter.BuildWhereClause(filter, True))
        End Using

        ' Final order: clear the column, delete from the widget table, delete DashboardTabTemplate
        ' rows, delete tab templates, then the base statement, all in one command text.
        Parameters.CommandText = updateTabIDSQLCommandText & deleteTabTemplateGroupSQLCommandText & "; " & deleteDashboardTabTemplateSQLCommandText & "; " & deleteTabTemplateSQLCommandText & "; " & Parameters.CommandText


        Return Parameters
    End Function

    ''' <summary>
    ''' Normalizes a list such as " x , 'y' " into "'x','y'", with each item re-printed by
    ''' Guid.ToString in lowercase hyphenated form. Blank parts and Nothing input are skipped, and
    ''' an unparsable part throws FormatException, so only GUID text reaches the SQL.
    ''' </summary>
    Private Shared Function QuotedGuidList(ByVal values As String) As String
        Dim ids As New System.Collections.Generic.List(Of String)
        If values IsNot Nothing Then
            For Each part As String In values.Split(","c)
                Dim item As String = part.Trim().Trim("'"c).Trim()
                If item.Length > 0 Then
                    ids.Add(Guid.Parse(item).ToString())
                End If
            Next
        End If
        Return "'" & String.Join("','", ids) & "'"
    End Function

End Class
