' Completes the statistical column wizard by writing the user's choices into the report column
' row. On forward arrival it shows the wizard's summary and, if the name box is empty, proposes a
' name from the aggregate and source. On forward validation it sets the row's caption, order,
' expression type, SQL text and data type. The SQL is a parenthesised subquery that BuildSQL
' builds inside a transaction scope from the link, filter and aggregate chosen in earlier steps.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXStatColumnWizard_FinalStep
    Inherits FENSALIXDataEntryWizardFinalStep

    Public Shadows ReadOnly Property MyWizard() As FENSALIXStatColumnWizard
        Get
            Return CType(MyBase.MyWizard, FENSALIXStatColumnWizard)
        End Get
    End Property

    Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As WizardArgs)
        MyBase.OnWizardArriveAtStep(sender, e)
        ' Only forward arrival refreshes the summary and proposes a name, so coming back to this
        ' step leaves the text box as the user left it.
        If e.Direction = NavigationDirection.Forward Then
            ' Arriving from the previous step; summarise the decisions made so far
            UpdateSummary()

            ' Pick a default report column name
            If Len(txtReportColumnName.Text) = 0 Then
                If MyWizard.AggregateFunction = VallaDor.AggregateFunction.Count Then
                    txtReportColumnName.Text = "Count of " & MyWizard.Filter.GetDataSourceDefinition.DataSourceRow.Caption
                Else
                    ' Enum.GetName gives the member name, so SumValueOf_Distinct_Column on a
                    ' column captioned Amount gives "SumValueOf_Distinct_Column of Amount".
                    Dim aggregateFunctionDesc As String = System.Enum.GetName(GetType(VallaDor.AggregateFunction), MyWizard.AggregateFunction)
                    txtReportColumnName.Text = aggregateFunctionDesc & " of " & MyWizard.Column.Caption
                End If
            End If
        End If
    End Sub

    Protected Overrides Sub OnWizardValidateStep(ByVal sender As Object, ByVal e As WizardArgs)
        If e.Direction = NavigationDirection.Forward Then
            Dim row As EvlaVan.TorbeRel.VallaDor.FENSALIX_Report_ColumnRow = MyWizard.DataRow
            row.Caption = txtReportColumnName.Text
            ' The new column is placed after the existing ones by taking the table's next order
            ' value.
            row.ReportColumnOrder = row.Table.GetNextReportColumnOrder
            row.ColumnExpressionType = VallaDor.ColumnType.SQLOnlyExpressionColumn
            row.ColumnExpressionText = BuildSQL(MyWizard.Column, MyWizard.AggregateFunction, MyWizard.Filter, MyWizard.ReportDefinition)

            ' Count and SumValueOf_Distinct_Column are stored as Int32, while every other
            ' aggregate keeps the type of the column it aggregates.
            If MyWizard.AggregateFunction = VallaDor.AggregateFunction.Count _
            OrElse MyWizard.AggregateFunction = VallaDor.AggregateFunction.SumValueOf_Distinct_Column Then
                row.CodeDataType = GetType(Int32).FullName
            Else
                row.CodeDataType = MyWizard.Column.CodeDataType
            End If
        End If
        MyBase.OnWizardValidateStep(sender, e)
    End Sub

    Protected Overrides Sub OnWizardLeaveStep(ByVal sender As Object, ByVal e As CancelWizardArgs)
        MyBase.OnWizardLeaveStep(sender, e)

    End Sub

    Private Shared Function BuildSQL(ByVal Column As EvlaVan.TorbeRel.VallaDor.CCCDataSourceLinkedAvailableColumn _
                                     , ByVal AggregateFunction As EvlaVan.TorbeRel.VallaDor.AggregateFunction _
                                     , ByVal Filter As EvlaVan.TorbeRel.VallaDor.FENSALIXDataViewDataSet _
                                     , ByVal ReportDefinition As EvlaVan.TorbeRel.VallaDor.CCCReportDataSet _
                                     ) As String
        Dim datasourceDefn As EvlaVan.TorbeRel.VallaDor.CCCDataSourceDataSet = ReportDefinition.GetDataSourceDefinition
        Dim sb As New System.Text.StringBuilder()
        ' The scope is completed only after the whole text is built, so an exception leaves it
        ' uncompleted when Using disposes it.
        Using scope As EvlaVan.TorbeRel.VallaDor.FENSALIXTransactionScope = ReportDefinition.CreateTransactionScope() ' Certain CDT methods seem to need access to other CDTs
            Dim languageWriter As EvlaVan.TorbeRel.VallaDor.DataAccess.CCCSQLLanguageWriter = FENSALIXObjectFactory.CreateObject(Of EvlaVan.TorbeRel.VallaDor.DataAccess.CCCSQLLanguageWriter)()
            Dim aggrFunc As String = VallaDor.DataAccess.CCCSQLLanguageWriter.GetAggregateFunction(AggregateFunction, VallaDor.DataFilteringType.SQLServer_Database)
            Dim aggrFuncExpr As String = VallaDor.DataAccess.CCCSQLLanguageWriter.GetAggregateFunctionExpression(AggregateFunction, VallaDor.DataFilteringType.SQLServer_Database)
            Dim targetColumn As String
            ' Count needs no column, so its target is *. Other aggregates target the bracketed
            ' column name, so a column named Amount gives [Amount].
            If AggregateFunction = EvlaVan.TorbeRel.VallaDor.AggregateFunction.Count Then
                targetColumn = "*"
            Else
                Filter.Columns.EnsureColumnIsSelected(False, False, Column.LinkedAvailableColumn) ' Ensure the column is in the select list (otherwise it won't appear in the FROM/WHERE clauses generated below)
                targetColumn = "[" & Column.LinkedAvailableColumn.ColumnName & "]"
            End If

            ' Generate entire SELECT statement
            Dim dataView As EvlaVan.TorbeRel.VallaDor.CCCDataTable = EvlaVan.TorbeRel.VallaDor.FENSALIXDataTableFactory.CreateDataTable(Filter.GetDataSourceDefinition())
            Dim mainTableAlias As String = languageWriter.GetDBObjectAlias(datasourceDefn)
            Dim childTableAlias As String = languageWriter.GetDBObjectAlias(dataView.DataSourceDefinition)
            Dim joinStatement As String = languageWriter.BuildJoinClauseForLink(mainTableAlias, childTableAlias, Column.Link, False)

            ' Make sure our key fields are present in the query
            Dim keyFields() As String = Column.Link.ChildKeyFields.Split(","c)
            For Each keyField As String In keyFields
                Filter.Columns.EnsureColumnIsSelected(False, False, keyField.Trim())
            Next

            ' Generate the select query for the CDT
            Dim selectQuery As String = languageWriter.BuildSelectQuerySQL(dataView, dataView.DataSourceDefinition, Filter, False, 0)

            sb.AppendLine("(SELECT " & aggrFunc & "(" & aggrFuncExpr & targetColumn & ") ")
            ' Only the text from the first "FROM " onward is kept, which drops the generated
            ' select list in favour of the aggregate line above.
            sb.AppendLine(selectQuery.Substring(selectQuery.IndexOf("FROM ")).Trim())
            ' When the filter holds conditions for the main data view, the generated query is
            ' taken to already contain a WHERE, so the join is added with AND. Otherwise the join
            ' starts the WHERE clause.
            If Filter.Filters.SelectOrdered(Filter.GetMainDataViewRow).Count > 0 Then
                sb.AppendLine("AND (" & joinStatement & ")")
            Else
                sb.AppendLine("WHERE (" & joinStatement & ")")
            End If
            ' The closing parenthesis matches the one opened before SELECT, so the whole text is
            ' one subquery usable as an SQL-only column expression.
            sb.AppendLine(")")
            scope.Complete()
        End Using
        Return sb.ToString()

    End Function


    Private Sub UpdateSummary()
        lblSummary.Text = MyWizard.GetSummary()
    End Sub

End Class
