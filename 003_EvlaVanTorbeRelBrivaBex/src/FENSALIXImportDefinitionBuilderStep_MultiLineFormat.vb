' Implements the import-definition wizard step where the user lists, names and orders the import
' destinations (line formats) held in the wizard's LineFormats table. Arriving at the step sorts
' that table and binds it to grdLineFormats through a data view ordered by LineFormatOrder.
' Up/down events and grid edits change that order and re-sort the table. Forward navigation runs
' the validation chain, and only a fully valid result applies the default import behaviour.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXImportDefinitionBuilderStep_MultiLineFormat
    Inherits FENSALIXBaseWizardStep

    ''' <summary>
    ''' Shadows the base wizard with the import-builder interface; CType throws if the hosting
    ''' wizard does not implement it.
    ''' </summary>
    Public ReadOnly Property MyWizard() As ICCCImportDefinitionBuilderWizard
        Get
            Return CType(MyBase.MyWizard, ICCCImportDefinitionBuilderWizard)
        End Get
    End Property
    ''' <summary>
    ''' Read through the wizard on every access, so the grid, validation and reordering all work on
    ''' the same shared data set.
    ''' </summary>
    Public ReadOnly Property MyImportDefinition() As TorbeRel.VallaDor.FENSALIXFileImportDefinitionDataSet
        Get
            Return MyWizard.ImportDefinition
        End Get
    End Property

    Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As WizardArgs)
        ' Sorting before the grid is built keeps the table order in step with LineFormatOrder when
        ' the user first sees it.
        MyImportDefinition.LineFormats.Sort()
        SetupGrid()
    End Sub

    Private ReadOnly Property IsOLEDBType() As Boolean
        Get
            ' Only the first ImportDefinition row is read, so that row must exist; a null source
            ' type falls back to the enum default.
            Return FENSALIXImportSession.CheckIsImportSourceTypeOLEDBType(MyImportDefinition.ImportDefinition.Item(0).ImportSourceType.GetValueOrDefault())
        End Get
    End Property

    ''' <summary>
    ''' Each matching pair adds its own message, so three rows named "A" give three messages, for
    ''' pairs (0,1), (0,2) and (1,2).
    ''' </summary>
    Private Sub ValidateNoDuplicateLineFormatDescriptions(ByVal rules As TorbeRel.VallaDor.FENSALIXBrokenRulesList)
        FENSALIXCheck.CheckNotNothing(rules, "rules")

        Dim BaseDT As TorbeRel.VallaDor.FENSALIX_FileImportDefinition_LineFormatDataTable = Me.MyImportDefinition.LineFormats
        Dim rowData() = BaseDT.SelectOrdered()
        Dim rowData1 As TorbeRel.VallaDor.CCC_FileImportDefinition_LineFormatRow
        Dim rowData2 As TorbeRel.VallaDor.CCC_FileImportDefinition_LineFormatRow

        ' With zero or one row the outer loop does not run and nothing is added.
        For i As Integer = 0 To rowData.Length - 2
            Dim j As Integer = i + 1
            For k As Integer = j To rowData.Length - 1
                rowData1 = rowData(i)
                rowData2 = rowData(k)

                ' Blank descriptions are left out here because the required-name check in
                ' OnWizardValidateStep reports them.
                If Len(rowData1.Description) > 0 AndAlso Len(rowData2.Description) > 0 AndAlso rowData1.Description = rowData2.Description Then
                    rules.Add(String.Format("Duplicate Import Destination name '{0}'", rowData1.Description))
                End If
            Next
        Next
    End Sub

    Protected Overrides Sub OnWizardValidateStep(ByVal sender As Object, ByVal e As WizardArgs)
        ' Going back never blocks, so a half-finished step can always be left backwards.
        If e.Direction <> NavigationDirection.Forward Then Exit Sub

        If grdLineFormats.RecordCount = 0 Then e.BrokenRules.Add("At least one Import Destination must be specified for the Import.", TorbeRel.VallaDor.EnforcementLevel.StrictEnforcement)

        ' Stays False when earlier rules already failed, so the "all ignored" message only appears
        ' once the per-row checks have run.
        Dim AllRowsIgnoreImportData As Boolean = False

        If e.BrokenRules.IsAllValid Then
            'Ensure each line, as defined by line delimeters contains a line format specifier. line specifiers are not required for import source types that
            'are non Direct CSV/Text types (Eg XML)
            AllRowsIgnoreImportData = True
            Dim rowData() = Me.MyImportDefinition.LineFormats.Select()
            Dim row As TorbeRel.VallaDor.CCC_FileImportDefinition_LineFormatRow
            For i = 0 To rowData.Length - 1
                row = rowData(i)
                If row.RowState <> DataRowState.Deleted Then
                    ' A row with no IgnoreLine value counts as imported.
                    If Not row.IgnoreLine.HasValue OrElse Not row.IgnoreLine.Value Then AllRowsIgnoreImportData = False

                    ' The ElseIf chain reports at most one problem per row: a missing line format
                    ' for text sources, else a missing name, else a missing source table for OLE
                    ' DB sources.
                    If FENSALIXImportSession.CheckIsImportSourceTypeTextType(MyImportDefinition.ImportDefinition.Item(0).ImportSourceType.GetValueOrDefault()) AndAlso Len(row.LineFormat) = 0 Then
                        e.BrokenRules.Add(String.Format("No Line Format Expression defined for one or more Import Destinations (For imports with multiple Import Destinations, each Destination must have a line format expression)", row.DataSourceName))
                    ElseIf Len(row.Description) = 0 Then
                        e.BrokenRules.Add(String.Format("No Line/Table format name defined for '{0}' (For imports with multiple line/table formats, each line/table must have a line/table format name defined)", row.DataSourceName))
                    ElseIf FENSALIXImportSession.CheckIsImportSourceTypeOLEDBType(MyImportDefinition.ImportDefinition.Item(0).ImportSourceType.GetValueOrDefault()) AndAlso Len(row.OLEDBSource) = 0 Then
                        e.BrokenRules.Add(String.Format("No Source Table defined for '{0}' (Source must be specified for Multi-Table formats)", row.DataSourceName))
                    End If
                End If
            Next
        End If

        ' Duplicate names are checked only when nothing else failed, so a blank name is not also
        ' reported as a duplicate.
        If e.BrokenRules.IsAllValid Then ValidateNoDuplicateLineFormatDescriptions(e.BrokenRules)

        ' The table-level Validate results are added whatever happened above.
        e.BrokenRules.AddRange(MyImportDefinition.LineFormats.Validate())
        e.BrokenRules.AddRange(MyImportDefinition.Fields.Validate())

        If AllRowsIgnoreImportData Then
            e.BrokenRules.Add("There must be at least one Import Destination that is not set as 'Ignore Line'")
        ElseIf MyImportDefinition.LineFormats.SelectOrdered().Length > 1 Then
            ' A Nothing result is taken to mean the destinations mix temp and non-temp tables,
            ' which is rejected only when more than one line format exists.
            If MyImportDefinition.ShouldUseTempTables() Is Nothing Then
                e.BrokenRules.Add("You are using Multi-Import Destination imports, however some destination tables are temp tables whilst others are not", TorbeRel.VallaDor.EnforcementLevel.StrictEnforcement)
            End If
        End If

        If e.BrokenRules.IsAllValid Then
            ' Defaults are written only after a clean validation, so a rejected step leaves the
            ' definition's behaviour settings untouched.
            MyImportDefinition.SetDefaultForImportBehaviour()
        End If

    End Sub

    Private Sub SetupGrid()
        Dim BaseDT As TorbeRel.VallaDor.FENSALIX_FileImportDefinition_LineFormatDataTable = Me.MyImportDefinition.LineFormats
        Dim dv As TorbeRel.VallaDor.FENSALIXDataViewDataSet = TorbeRel.VallaDor.FENSALIXDataViewDataSet.CreateDataView(BaseDT)

        dv.Columns.AddPKColumns()

        dv.Columns.EnsureColumnIsSelected(False, False, BaseDT.DataSourceCaptionColumn)
        dv.Columns.EnsureColumnIsSelected(True, False, BaseDT.DescriptionColumn).Caption = "Import Destination Name"

        If FENSALIXImportSession.CheckIsImportSourceTypeTextType(MyImportDefinition.ImportDefinition.Item(0).ImportSourceType.GetValueOrDefault()) Then
            ' The line format expression column is added only for text source types, the same
            ' types whose validation requires it.
            dv.Columns.EnsureColumnsAreSelected(True, False, BaseDT.DescriptionColumn, BaseDT.LineFormatColumn)
        End If
        dv.Columns.EnsureColumnsAreSelected(False, False, BaseDT.DescriptionColumn, BaseDT.LineFormatOrderColumn)

        ' Sorting on LineFormatOrder makes the grid's row order match the order values that the
        ' up/down moves rewrite.
        dv.SortOrders.SetColumnSortOrder(TorbeRel.VallaDor.SortDirection.Ascending, BaseDT.LineFormatOrderColumn)
        Me.grdLineFormats.SetDataSource(BaseDT, dv)
    End Sub

    Protected Overridable Sub UpDownFileFormat(ByVal Direction As TorbeRel.VallaDor.CCCDataSetLibrary.CCCMoveOrderedRows)
        ' The move works on the grid's selected rows by changing their LineFormatOrder values, not
        ' by reordering the table.
        FENSALIXJanusGridExLibrary.MoveOrderedSelectedRows(Me.grdLineFormats.DataGrid, Me.MyImportDefinition.LineFormats.LineFormatOrderColumn.ColumnName, Direction)
    End Sub

    Private Sub ColumnUpDown_UpDown(ByVal sender As Object, ByVal e As FENSALIXUpDown.FENSALIXUpDownEventArgs) Handles ColumnUpDown.UpDown
        UpDownFileFormat(e.Direction)
    End Sub

    Private Sub grdLineFormats_DataChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdLineFormats.DataChanged
        ' Re-sorting after every grid change keeps SelectOrdered and the table order in step with
        ' the user's edits and moves.
        MyImportDefinition.LineFormats.Sort()
    End Sub

End Class
