' Loads, deletes and post-processes data-view definitions through stored procedures and generated
' SQL. Load is the main path: it first rewrites the SQL expressions of the three default-view flag
' columns for the current user, then runs the base load. After that it can add a system-view row
' and a custom-view row, with search scores, fills ReplaceOption from the four Includes flags and
' can append a default-view description to names. Save removes definition data for rows deleted
' through an API datarow request before the base save runs, and FillDataViewDataSet fills a whole
' view definition for one DataViewID.
Imports EvlaVan.TorbeRel
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class FENSALIX_DataViewDataTableAdapter
    Inherits EvlaVan.TorbeRel.VallaDor.DataAccess.FENSALIXDataTableAdapter

    ''' <summary>
    ''' Fills seven tables of dstView from one stored procedure call, keyed by DataViewID and the
    ''' dataset's current user name. MainDataViewID is set after the transaction scope closes, so it
    ''' is set only when the fill did not throw.
    ''' </summary>
    Public Sub FillDataViewDataSet(ByVal dstView As FENSALIXDataViewDataSet, ByVal DataViewID As Guid)
        Using tsAllChanges As New EvlaVan.TorbeRel.VallaDor.FENSALIXTransactionScope(FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo)
            Dim cmd As New FENSALIXDataCommandParameters("_FENSALIX_DataViewDefinitionGet", CommandType.StoredProcedure, "_FENSALIX_DataView", Me.UserProps)
            cmd.AddParameter("@DataViewID", DataViewID)
            cmd.AddParameter("@UserName", dstView.GetCurrentUserName())
            DataCommandLibrary.CommandExecuteFillDataSet(cmd, dstView, New DataTable() {dstView.View, dstView.Columns, dstView.Filters, dstView.SortOrders, dstView.Criteria, dstView.Formats, dstView.CriteriaLinks})

            ' Complete is reached only when the fill succeeds, so a failed fill leaves the scope
            ' uncompleted.
            tsAllChanges.Complete()
        End Using
        dstView.View.MainDataViewID = DataViewID
    End Sub

    ''' <summary>
    ''' For deleted rows in an API datarow request, definition data is removed first with
    ''' DeleteMainRow False, which also skips the audit record in DeleteDataView. MyBase.Save then
    ''' still runs on all rows.
    ''' </summary>
    Public Overrides Sub Save(ByVal data As FENSALIXDataTable, ByVal rows() As DataRow)
        If rows IsNot Nothing AndAlso rows.Length > 0 Then
            For Each row As DataRow In rows
                ' The context lookups run only for deleted rows because of AndAlso, and the Length
                ' check keeps index 0 from failing when there is no current context.
                If row.RowState = DataRowState.Deleted AndAlso _
                        FENSALIXExecutionContext.GetCurrentContexts().Length > 0 AndAlso _
                        FENSALIXExecutionContext.GetCurrentContexts()(0).Contains("/api/") AndAlso _
                        FENSALIXExecutionContext.GetCurrentContexts()(0).Contains("/_FENSALIX_DataView/datarow") Then
                    ' Rows of any other row type are skipped and left to the base save.
                    Dim dataRow As FENSALIX_DataViewRow = TryCast(row, FENSALIX_DataViewRow)
                    If dataRow IsNot Nothing Then
                        DeleteDataView(dataRow, False)
                    End If
                End If
            Next
        End If

        MyBase.Save(data, rows)
    End Sub

    ''' <summary>
    ''' Runs the delete stored procedure in its own transaction scope with no user properties. An
    ''' audit-trail delete record is added only when DeleteMainRow is True and auditing of these
    ''' tables is on.
    ''' </summary>
    Public Overridable Sub DeleteDataView(ByVal Row As FENSALIX_DataViewRow, ByVal DeleteMainRow As Boolean)
        Using tsAllChanges As New FENSALIXTransactionScope
            ' cmd is declared outside the Try so the error formatter can receive it. It is still
            ' Nothing if the constructor itself throws.
            Dim cmd As FENSALIXDataCommandParameters = Nothing
            Try
                cmd = New FENSALIXDataCommandParameters("_FENSALIX_DataViewDefinitionDelete", CommandType.StoredProcedure, "_FENSALIX_DataView", Nothing)
                ' A row without a DataViewID sends Guid.Empty through GetValueOrDefault.
                cmd.AddParameter("@DataViewID", Row.DataViewID.GetValueOrDefault())
                cmd.AddParameter("@DeleteMainRow", DeleteMainRow)
                DataCommandLibrary.CommandExecute(cmd)
            Catch ex As Exception
                Throw CCCSQLErrorFormatter.CreateMeaningfulException(ex, Row.Table, Nothing, cmd)
            End Try

            If DeleteMainRow AndAlso FENSALIXAuditTrail.RecordAuditTrailForCAFTables AndAlso Row IsNot Nothing Then
                tsAllChanges.AuditTrail.AddAuditTrailRecord(Row, AuditTrailChangeType.Delete, False)
            End If

            ' An exception from the Catch skips Complete, so none of this scope's changes are
            ' completed.
            tsAllChanges.Complete()
        End Using
    End Sub

    Public Overrides Sub Load(ByVal data As FENSALIXDataTable, ByVal dataView As FENSALIXDataViewDataSet, ByVal cmd As FENSALIXDataCommandParameters, ByVal StartRowIndex As Integer?, ByVal MaximumNumberOfRows As Integer?)
        Dim tblMain As FENSALIX_DataViewDataTable = TryCast(data, FENSALIX_DataViewDataTable)

        ' The expressions are rewritten only when the table is a data-view table and the requested
        ' columns select at least one of the three default-view flags. Otherwise the base load
        ' runs unchanged.
        If tblMain IsNot Nothing AndAlso dataView.Columns.Select().Where(Function(r As FENSALIX_DataView_ColumnRow) r.DataViewColumnName = tblMain.IsMyDefaultViewColumn.ColumnName OrElse r.DataViewColumnName = tblMain.IsDefaultViewColumn.ColumnName OrElse r.DataViewColumnName = tblMain.IsFixedDefaultViewColumn.ColumnName).Count() > 0 Then
            Dim dsDataSource As FENSALIXDataSourceDataSet
            tblMain.InferMissingMetaData()
            dsDataSource = tblMain.DataSourceDefinition
            Dim DBFormatter As CCCSQLLanguageFormatter = CCCSQLLanguageFormatter.CreateLanguageFormatter(FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo)
            ' When a current user name exists, the value of data(True) is used as the user GUID.
            ' Otherwise Guid.Empty is used, so the subqueries then match only rows stored with an
            ' empty SystemUserID.
            Dim cUserGuid As Guid = If(Not FENSALIXBlankLibrary.IsBlank(data.GetCurrentUserName), data(True), Guid.Empty)
            Dim FoundColumn As FENSALIX_DataSource_ColumnRow = dsDataSource.Columns.FindByDataSourceColumnName(tblMain.IsMyDefaultViewColumn.DataSourceColumnInfo.ColumnName)
            If FoundColumn IsNot Nothing Then
                ' Making sure the column is selected and linked to its data-source column means
                ' the flag is loaded even when the view did not list it.
                dataView.Columns.EnsureColumnIsSelected(False, False, FoundColumn).AvailableColumn = FoundColumn
                ' IsMyDefaultView is 1 only when a default-view row exists for this view and
                ' exactly the current user GUID.
                FoundColumn.ColumnExpressionText = "CAST(CASE WHEN EXISTS (SELECT * FROM _FENSALIX_DataView_DefaultView DVDV " & DBFormatter.SQLServerNOLOCKHint & " WHERE DVDV.DataViewID = _FENSALIX_DataView.DataViewID And DVDV.SystemUserID = '" & (cUserGuid).ToString & "') THEN 1 ELSE 0 END AS BIT)"
            End If
            FoundColumn = dsDataSource.Columns.FindByDataSourceColumnName(tblMain.IsDefaultViewColumn.DataSourceColumnInfo.ColumnName)
            If FoundColumn IsNot Nothing Then
                dataView.Columns.EnsureColumnIsSelected(False, False, FoundColumn).AvailableColumn = FoundColumn
                ' Unlike IsMyDefaultView, this also matches rows stored against
                ' FENSALIX_SystemUserDataTable.SystemUserID.
                FoundColumn.ColumnExpressionText = "CAST(CASE WHEN EXISTS (SELECT * FROM _FENSALIX_DataView_DefaultView DVDV " & DBFormatter.SQLServerNOLOCKHint & " WHERE DVDV.DataViewID = _FENSALIX_DataView.DataViewID AND (DVDV.SystemUserID = '" & (FENSALIX_SystemUserDataTable.SystemUserID).ToString & "' OR DVDV.SystemUserID = '" & (cUserGuid).ToString & "')) THEN 1 ELSE 0 END AS BIT)"
            End If
            FoundColumn = dsDataSource.Columns.FindByDataSourceColumnName(tblMain.IsFixedDefaultViewColumn.DataSourceColumnInfo.ColumnName)
            If FoundColumn IsNot Nothing Then
                dataView.Columns.EnsureColumnIsSelected(False, False, FoundColumn).AvailableColumn = FoundColumn
                ' IsFixedDefaultView takes the highest IsFixed among matching rows for the current
                ' user or the system user. For example, rows with 0 and 1 give 1, and no rows give
                ' NULL, which ISNULL turns into 0.
                FoundColumn.ColumnExpressionText = "CAST(ISNULL((SELECT MAX(CAST(IsFixed AS INT)) FROM _FENSALIX_DataView_DefaultView DVDV " & DBFormatter.SQLServerNOLOCKHint & " WHERE DVDV.DataViewID = _FENSALIX_DataView.DataViewID And (DVDV.SystemUserID = '" & (cUserGuid).ToString & "' OR DVDV.SystemUserID = '" & (FENSALIX_SystemUserDataTable.SystemUserID).ToString & "')),0) AS BIT)"
            End If
        End If

        ' The expression edits above are made before the base load so they are in place when it
        ' runs.
        MyBase.Load(data, dataView, cmd, StartRowIndex, MaximumNumberOfRows)

        If tblMain IsNot Nothing AndAlso tblMain.AddSystemViewToList Then
            ' The system view is added with no ReportID. It gets a search score only when the
            ' table has a score column and the view yields filter texts.
            Dim datarowSystemView As FENSALIX_DataViewRow = AddSystemViewToList(tblMain, Nothing)
            If datarowSystemView.Table.Columns.Contains(FENSALIXDataTable.SearchScoreColumnName) Then
                Dim FilterTexts As List(Of FENSALIXDataTable.SearchProperty) = FENSALIXDataTable.GetFilterTexts(tblMain, dataView)
                If FilterTexts IsNot Nothing AndAlso FilterTexts.Count > 0 Then
                    Dim oScore As Decimal = FENSALIXDataTable.GetSearchScore(datarowSystemView, FilterTexts)
                    datarowSystemView.Item(FENSALIXDataTable.SearchScoreColumnName) = oScore
                End If
            End If
        End If

        If tblMain IsNot Nothing AndAlso tblMain.AddCustomViewToList Then
            ' The custom view row uses the fixed uidCUSTOM identifier. The call can return
            ' Nothing, which is why it is checked before scoring.
            Dim datarowCustomView As FENSALIX_DataViewRow = tblMain.EnsureCustomisedViewRowExists(FENSALIXDataViewDataSet.uidCUSTOM, Nothing, tblMain.AddCustomViewToListViewName, Nothing)
            If datarowCustomView IsNot Nothing AndAlso datarowCustomView.Table.Columns.Contains(FENSALIXDataTable.SearchScoreColumnName) Then
                Dim FilterTexts As List(Of FENSALIXDataTable.SearchProperty) = FENSALIXDataTable.GetFilterTexts(tblMain, dataView)
                If FilterTexts IsNot Nothing AndAlso FilterTexts.Count > 0 Then
                    Dim oScore As Decimal = FENSALIXDataTable.GetSearchScore(datarowCustomView, FilterTexts)
                    datarowCustomView.Item(FENSALIXDataTable.SearchScoreColumnName) = oScore
                End If
            End If
        End If

        ' ReplaceOption is filled after any extra rows are added, so those rows are included.
        UpdateDataViewDescription(tblMain)

        If tblMain IsNot Nothing AndAlso tblMain.AddDefaultViewDescriptionToDataViewName Then
            AppendDefaultViewDescription(tblMain)
        End If
    End Sub

    ''' <summary>
    ''' DataSourceID is written into the SQL as text. A DataSourceID without a value gives an empty
    ''' string there. LoadFromCommandText fills tbl with the result.
    ''' </summary>
    Public Sub AddExtraScreensForView(ByVal tbl As FENSALIX_ScreenDataTable, ByVal DataSourceID As Guid?)
        ' Returns one screen per distinct non-empty ViewContext that has no matching
        ' _FENSALIX_Screen. ScreenID is the smallest DataViewID compared as text.
        Dim CommandText As String = "Select [ViewContext] As ScreenName, [ViewContext] As ScreenCaption, [ViewContext] As [Screen], MIN(CAST(DataViewID As VARCHAR(40))) As ScreenID, '" + DataSourceID.ToString + "' As MainDataSourceID" +
        " FROM [dbo].[_FENSALIX_DataView]" +
        " WHERE LEN([ViewContext]) > 0 AND DataSourceID = '" + DataSourceID.ToString() + "'" +
        " AND NOT EXISTS(SELECT * FROM _FENSALIX_Screen S WHERE S.ScreenName = [_FENSALIX_DataView].[ViewContext])" +
        " GROUP BY [ViewContext] "

        LoadFromCommandText(tbl, CommandText)
    End Sub

#Region " DataView IncludesXXXX Calculation When Saving "

    ''' <summary>
    ''' Does nothing unless all four Includes columns were loaded. A row is then handled when the
    ''' ReplaceOption column is not loaded at all, when its ReplaceOption is empty, or when the row
    ''' is added or modified.
    ''' </summary>
    Private Sub UpdateDataViewDescription(ByVal DataViewTable As FENSALIX_DataViewDataTable)
        If DataViewTable.IncludesColumnsColumn.IsColumnLoaded AndAlso DataViewTable.IncludesFilterColumn.IsColumnLoaded AndAlso DataViewTable.IncludesSortOrderColumn.IsColumnLoaded AndAlso DataViewTable.IncludesConditionalFormattingColumn.IsColumnLoaded Then
            For Each DataViewRow As FENSALIX_DataViewRow In DataViewTable.Rows()
                If (Not DataViewTable.ReplaceOptionColumn.IsColumnLoaded AndAlso Not DataViewTable.ReplaceOptionColumn.IsColumnLoadedIgnore) OrElse Len(DataViewRow.ReplaceOption) = 0 OrElse DataViewRow.RowState = DataRowState.Modified OrElse DataViewRow.RowState = DataRowState.Added Then
                    With DataViewRow
                        ' A row named "[System View]", or one with all four flags set, always gets
                        ' "All".
                        If .DataViewName = "[System View]" OrElse (.IncludesColumns.GetValueOrDefault AndAlso .IncludesFilter.GetValueOrDefault AndAlso .IncludesSortOrder.GetValueOrDefault AndAlso .IncludesConditionalFormatting.GetValueOrDefault) Then
                            DataViewRow.ReplaceOption = "All"
                        Else
                            Dim ReplaceOption As String = String.Empty

                            If .IncludesColumns.GetValueOrDefault Then
                                ReplaceOption &= "Columns,"
                            End If
                            If .IncludesFilter.GetValueOrDefault Then
                                ReplaceOption &= "Filter,"
                            End If
                            If .IncludesSortOrder.GetValueOrDefault Then
                                ReplaceOption &= "Sort,"
                            End If
                            If .IncludesConditionalFormatting.GetValueOrDefault Then
                                ReplaceOption &= "Format,"
                            End If

                            If Len(ReplaceOption) > 0 Then
                                ' Drops the trailing comma. For example, IncludesColumns and
                                ' IncludesSortOrder give "Columns,Sort," and then "Columns,Sort".
                                ReplaceOption = Left(ReplaceOption, ReplaceOption.Length - 1)

                                If ReplaceOption.Contains(",") Then
                                    ' Splits at the last comma and joins the two parts with a
                                    ' comma, so "Columns,Sort" stays "Columns,Sort".
                                    ReplaceOption = String.Format("{0},{1}", ReplaceOption.Substring(0, ReplaceOption.LastIndexOf(",")), ReplaceOption.Substring(ReplaceOption.LastIndexOf(",") + 1))
                                End If
                            End If

                            'Do not overwrite an existing change
                            If Len(ReplaceOption) > 0 Then
                                DataViewRow.ReplaceOption = ReplaceOption
                            End If
                        End If
                    End With
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Makes sure the system view row exists for ReportID. It is marked default only when no stored
    ''' default exists for the same data source and report. ExtraRowsAddedAfterLoad is set to 1.
    ''' </summary>
    Public Function AddSystemViewToList(ByVal tblDataView As FENSALIX_DataViewDataTable, ByVal ReportID? As Guid) As FENSALIX_DataViewRow
        Dim newViewRow As FENSALIX_DataViewRow = tblDataView.EnsureSystemViewRowExists(Nothing, ReportID)
        newViewRow.IsDefaultView = Not Me.CheckIfAnyViewSetASDefaultView(tblDataView, ReportID)
        tblDataView.ExtraRowsAddedAfterLoad = 1
        Return newViewRow
    End Function

    ''' <summary>
    ''' Returns False without querying when the table is empty. Otherwise it counts stored
    ''' default-view rows for the first row's DataSourceID. A null ReportID matches only views whose
    ''' ReportID is also null, so a count of 2 gives True and 0 gives False.
    ''' </summary>
    Private Function CheckIfAnyViewSetASDefaultView(ByVal tblDataView As FENSALIX_DataViewDataTable, ByVal ReportID As Guid?) As Boolean
        Dim HasDefaultViewSet As Boolean = False
        If tblDataView.Rows.Count() <> 0 Then
            Dim SQLString As String = "SELECT COUNT(DefaultViewID) FROM _FENSALIX_DataView_DefaultView DVDV WITH (NOLOCK)" &
                " INNER JOIN _FENSALIX_DataView V WITH (NOLOCK) ON V.DataViewID = DVDV.DataViewID" &
                " WHERE V.DataSourceID = @DataSourceID AND ((@ReportID IS NULL AND V.ReportID IS NULL) OR V.ReportID = @ReportID)"

            Dim CheckIfAnyViewsAreMarkedDefault As New FENSALIXDataCommandParameters(SQLString, CommandType.Text, "_FENSALIX_DataView_DefaultView", Me.UserProps)
            CheckIfAnyViewsAreMarkedDefault.AddParameter("@DataSourceID", tblDataView(0).DataSourceID)
            CheckIfAnyViewsAreMarkedDefault.AddParameter("@ReportID", ReportID)

            ' This table is created only for its DataSourceDefinitionRow, which picks the
            ' connection used by the transaction scope.
            Dim tblDefaultView As FENSALIX_DataViewDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataViewDataTable)(Me)
            Using tsAllChanges As New FENSALIXTransactionScope(FENSALIXDatabaseConnectInfoList.FindDatabaseConnectInfo(tblDefaultView.DataSourceDefinitionRow, True))
                HasDefaultViewSet = (DataCommandLibrary.CommandExecuteScalar(Of Integer)(CheckIfAnyViewsAreMarkedDefault) <> 0)
                tsAllChanges.Complete()
            End Using
        End If

        Return HasDefaultViewSet
    End Function

#End Region

    ''' <summary>
    ''' For each row marked default, the default-view type description is looked up. An empty
    ''' description clears the flag, and any other description is appended, so "Sales" with "Team"
    ''' becomes "Sales (Team)".
    ''' </summary>
    Public Shared Sub AppendDefaultViewDescription(ByVal tblDataView As FENSALIX_DataViewDataTable)
        For Each rowDataView As FENSALIX_DataViewRow In tblDataView.Rows
            ' Rows whose DataSourceID is null or equal to uidDEFAULTSYSTEM are left unchanged.
            If (rowDataView.DataSourceID <> FENSALIXDataViewDataSet.uidDEFAULTSYSTEM) AndAlso rowDataView.IsDefaultView AndAlso rowDataView.DataSourceID.HasValue Then
                Dim defaultDescn As String = FENSALIX_DataView_DefaultViewDataTable.GetDefaultViewTypeDescn(rowDataView.DataViewID, rowDataView.DataSourceID)
                If Len(defaultDescn) = 0 Then
                    rowDataView.IsDefaultView = False
                Else
                    rowDataView.DataViewName &= " (" & defaultDescn & ")"
                End If
            End If
        Next
    End Sub
End Class
