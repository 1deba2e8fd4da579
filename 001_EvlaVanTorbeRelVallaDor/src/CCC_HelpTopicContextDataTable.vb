' Extends the base help-topic context table in three ways. It names the help-topic source for
' cache invalidation and narrows the lookups offered for the topic and context columns. It also
' turns a context name into the ID of the first matching help topic by building a filtered, sorted
' view and loading it.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class CCC_HelpTopicContextDataTable
    Inherits baseCCC_HelpTopicContextDataTable

    ''' <summary>
    ''' Marked obsolete so callers are steered to CCCObjectFactory. The protected overload takes an
    ''' unused flag only to offer a constructor signature that carries no obsolete mark.
    ''' </summary>
    <Obsolete("Use CCCObjectFactory to create this DataTable")>
    Public Sub New()
    End Sub

    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
    End Sub

    Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)

        MyBase.JustBuiltSelectCommandText(CommandText)

    End Sub

    Public Overrides Function GetAdditionalDataSourcesForInvalidateCache() As String()

        ' Adds the _CCC_HelpTopic source to the ones whose cache is invalidated for this table,
        ' beyond what the base reports.
        Return {"_CCC_HelpTopic"}

    End Function

    Public Overrides Function CreateLookup(ByVal Column As EvlaVan.TorbeRel.VallaDor.CCCDataColumn, ByVal Row As CCC_HelpTopicContextRow, ByVal ViewFromGrid As EvlaVan.TorbeRel.VallaDor.FENSALIXDataViewDataSet, ByVal LookupDatabaseLogicalName As String) As CCCLookup

        Dim CCCLookup As CCCLookup = MyBase.CreateLookup(Column, Row, ViewFromGrid, LookupDatabaseLogicalName)

        Select Case Column

            Case HelpTopicIDColumn
                ' When system help may not be edited, the topic lookup offers only topics whose
                ' IsDevelOnly is False.
                If Not CCC_HelpTopicDataTable.AllowEditSystemHelp Then
                    Dim t As CCC_HelpTopicDataTable = CCCLookup.DataTable
                    CCCLookup.DataView.Filters.SetColumnFilter(t.IsDevelOnlyColumn, False)
                End If

            Case ContextNameColumn
                ' The context lookup's table is used as a screen table and is filled through
                ' LoadIncludingHelpTopicContext with the lookup's own view.
                Dim t As CCC_ScreenDataTable = CCCLookup.DataTable
                t.TableAdapter.LoadIncludingHelpTopicContext(t, CCCLookup.DataView)

        End Select

        Return CCCLookup

    End Function


    Public Shared Function GetHelpTopicIDFromContext(ContextName As String) As String

        Dim ht As CCC_HelpTopicContextDataTable = CCCObjectFactory.CreateObject(Of CCC_HelpTopicContextDataTable)()
        Dim dv As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(ht)

        dv.Columns.AddAllColumns()

        ' A name that starts with ~ is widened to the text plus its bare form, so "~Main" becomes
        ' "~Main, Main" before it is used as the equals filter.
        If ContextName.StartsWith("~") Then ContextName = ContextName & ", " & ContextName.Substring(1)

        dv.Filters.SetColumnFilter(ht.ContextNameColumn, ContextName, FilterOperator.OperatorEquals)

        ' Sorting by context level and then by title makes the first loaded row the lowest-level
        ' match, alphabetically first among ties.
        dv.SortOrders.SetColumnsSortOrder(SortDirection.Ascending, ht.HelpContextLevelColumn, ht.HelpTopicTitleColumn)

        ht.TableAdapter.Load(ht, dv)

        Dim htRow As CCC_HelpTopicContextRow = ht.Select.FirstOrDefault

        ' Returns the GUID text of the first match, or an empty string when no context row
        ' matches.
        If htRow IsNot Nothing Then
            Return htRow.HelpTopicID.ToString
        Else
            Return ""
        End If

    End Function

End Class
