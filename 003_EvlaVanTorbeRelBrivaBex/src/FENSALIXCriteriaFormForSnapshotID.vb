''' <summary>
''' Lets the user choose snapshots of one data source in one of three ways: as rows picked in a
''' grid, as the most recent snapshot, or as the last N daily, weekly or monthly snapshots. The
''' choice is stored in the criteria row's Expression2 and Expression2DisplayValues. Initialise sets
''' up the controls and records the data source ID before handing over to the base form.
''' CopyFromCriteriaRowIntoControls binds the grid and calls SelectItems to restore a saved choice,
''' and CopyFromControlsIntoCriteriaRow writes the current choice back. All of these methods share
''' m_blnHasError. InitialiseAsInError sets it, and once it is set the copy, selection, validation
''' and layout steps do nothing.
''' </summary>
Public Class FENSALIXCriteriaFormForSnapshotID
    Inherits CCCbaseCriteriaForm

    ''' <summary>
    ''' Set in CopyFromCriteriaRowIntoControls and Nothing until then. SelectItems uses its
    ''' LookupValueMember to find the grid column to search, and the custom branch of
    ''' CopyFromControlsIntoCriteriaRow passes it on when turning selected rows into key values.
    ''' </summary>
    Private m_lookup As VallaDor.FENSALIXLookup

    Private m_blnHasError As Boolean = False
    ''' <summary>
    ''' Taken from ReportUserViews in Initialise and used as the data source filter when
    ''' CopyFromControlsIntoCriteriaRow builds the list of snapshot IDs.
    ''' </summary>
    Private m_DatasourceID As Guid?

    ''' <summary>
    ''' Absorbs only one kind of error: a message containing the missing-data-source text
    ''' (case-insensitive) while a criteria row exists. In that case the grid and count are replaced
    ''' by an explanation. Any other exception is rethrown, but m_blnHasError stays True either way.
    ''' </summary>
    Protected Overrides Sub InitialiseAsInError(ByVal ex As System.Exception)
        m_blnHasError = True
        Dim blnHasHandledError As Boolean = False

        If CriteriaExpressionRow IsNot Nothing AndAlso _
           ex.Message.IndexOf("Cannot find Data Source for ID", StringComparison.OrdinalIgnoreCase) >= 0 Then

            blnHasHandledError = True
            Me.lblError.Text = "The criteria '" & CriteriaExpressionRow.CriteriaName & "' is based on a lookup on a data source that no longer exists. This was likely a custom data source that has since been deleted"
            lblError.Visible = True
            Me.grdSelectedItems.Visible = False
            Me.lblItemsSelected.Visible = False
        End If

        If Not blnHasHandledError Then
            Throw ex
        End If
    End Sub


    Public Overrides Sub Initialise(ByVal row As VallaDor.CCC_DataView_CriteriaExpressionRow, ByVal ReportUserViews As VallaDor.CCCReportUserViews)
        ' Clearing the flag lets a form that was earlier put in error show its grid and count
        ' again.
        m_blnHasError = False

        m_blnHasError = False
        Me.lblError.Visible = False
        Me.grdSelectedItems.Visible = True
        Me.lblItemsSelected.Visible = True

        m_DatasourceID = ReportUserViews.DataSourceID

        ' The order matters because indexes 0, 1 and 2 are read as Days, Weeks and Months by
        ' SelectItems and by the Select Case in CopyFromControlsIntoCriteriaRow.
        cmbPeriodType.Items.Add("Days")
        cmbPeriodType.Items.Add("Weeks")
        cmbPeriodType.Items.Add("Months")
        cmbPeriodType.SelectedIndex = 0

        ' Every option input starts disabled. FensalixRadioButton2_CheckedChanged enables the
        ' right ones once a radio option becomes checked.
        grdSelectedItems.Enabled = False
        txtNumber.Enabled = False
        cmbPeriodType.Enabled = False

        ' All three radio buttons share one handler, so any change recomputes the enabled state
        ' from all of them at once.
        AddHandler optCustom.CheckedChanged, AddressOf FensalixRadioButton2_CheckedChanged
        AddHandler optMostRecent.CheckedChanged, AddressOf FensalixRadioButton2_CheckedChanged
        AddHandler optPeriod.CheckedChanged, AddressOf FensalixRadioButton2_CheckedChanged

        ' Called last, so anything the base form does with the controls finds the period list
        ' filled and the option handlers attached.
        MyBase.Initialise(row, ReportUserViews)
    End Sub


    Protected Overrides Sub CopyFromCriteriaRowIntoControls()
        If Not m_blnHasError Then

            ' The grid lists snapshots of the current data source in ascending snapshot date
            ' order. SnapshotID 0 is left out; the most-recent option filters on that same value
            ' 0.
            Dim table As VallaDor.FENSALIX_DataSource_OfflineInfoDataTable = grdSelectedItems.GetTable(Of VallaDor.FENSALIX_DataSource_OfflineInfoDataTable)()
            Dim view As VallaDor.FENSALIXDataViewDataSet = grdSelectedItems.GetView(table)
            view.Filters.SetColumnFilter(table.DataSourceIDColumn, ReportUserViews.DataSourceID)
            view.Filters.SetColumnFilter(table.SnapshotIDColumn, 0, VallaDor.FilterOperator.OperatorNotEquals)
            view.Columns.EnsureColumnsAreSelected(False, False, table.SnapshotIDColumn, table.SnapshotDateColumn)
            view.Columns.EnsureColumnIsSelected(True, False, table.SnapshotDescriptionColumn)
            view.SortOrders.SetColumnSortOrder(VallaDor.SortDirection.Ascending, table.SnapshotDateColumn)

            m_lookup = ReportUserViews.GetCriteriaLookup(CriteriaExpressionRow)

            ' The text returned here is appended to lblCriteriaOptions further down, whether or
            ' not a lookup was found.
            Dim strLookupCriteriaText As String = ReportUserViews.ApplyLinkedCriteriaFiltersToCriteriaLookup(m_lookup, CriteriaExpressionRow)

            ' Binding and restoring the selection need a lookup. Without one, the grid is left
            ' unbound but the label logic below still runs.
            If Not m_lookup Is Nothing Then
                Me.BindingContext = New BindingContext

                grdSelectedItems.SetDataSource(table, view)
                grdSelectedItems.EnsureGridIsSetup(True)
                ' Waiting first means RecordCount reflects the loaded rows. With more than 100
                ' records the search panel switches to search mode; exactly 100 leaves it
                ' unchanged.
                grdSelectedItems.WaitForDataToLoad()

                If grdSelectedItems.RecordCount > 100 Then
                    grdSelectedItems.SearchPanelType = FENSALIXWinDataGrid.SearchPanelMode.ModeSearch
                End If

                ' A maximum of exactly 1 turns off multi-select, and SelectItems uses that setting
                ' to choose between its multi-row and single-row paths.
                If CriteriaExpressionRow.MaxValues IsNot Nothing Then
                    If CriteriaExpressionRow.MaxValues.Value = 1 Then
                        grdSelectedItems.AllowMultiSelect = False
                    End If
                End If

                SelectItems()
            End If

            ' The count label is hidden when the criterion is required, has a non-zero minimum, or
            ' has any maximum. Otherwise it is shown, since the flag is always False inside this
            ' block.
            If CriteriaExpressionRow.IsRequired.GetValueOrDefault OrElse
                (CriteriaExpressionRow.MinValues IsNot Nothing AndAlso
                 CriteriaExpressionRow.MinValues.Value <> 0) OrElse CriteriaExpressionRow.MaxValues IsNot Nothing Then
                lblItemsSelected.Visible = False
            Else
                lblItemsSelected.Visible = Not m_blnHasError
            End If

            ' The lookup text is added after any existing options text. The two library calls
            ' handle the vbCrLf separator between the old and new text.
            If Len(strLookupCriteriaText) > 0 Then
                If Len(lblCriteriaOptions.Text) > 0 Then
                    lblCriteriaOptions.Text = VallaDor.CCCStringLibrary.EnsureStringIsEnclosed(lblCriteriaOptions.Text, "", vbCrLf)
                End If

                lblCriteriaOptions.Text &= strLookupCriteriaText
                lblCriteriaOptions.Text = VallaDor.CCCStringLibrary.EnsureStringIsNotEnclosed(lblCriteriaOptions.Text, "", vbCrLf)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Restores the saved choice from the criteria row. Display text without "Last" or "Most" and a
    ''' non-empty Expression2 means custom rows, "Most" means most recent, and "Last" means a
    ''' period. If none of these applies, no option is checked.
    ''' </summary>
    Private Sub SelectItems()
        If Not m_blnHasError Then
            Try
                grdSelectedItems.ShowGridProgressMessage("Highlighting data...", "Please wait, finding and highlighting selected criteria values in the grid.", False)

                Dim SourceGrid As Janus.Windows.GridEX.GridEX = grdSelectedItems.DataGrid
                SourceGrid.SelectedItems.Clear()

                If Len(CriteriaExpressionRow.Expression2) > 0 AndAlso Not CriteriaExpressionRow.Expression2DisplayValues.Contains("Last") AndAlso Not CriteriaExpressionRow.Expression2DisplayValues.Contains("Most") Then
                    optCustom.Checked = True
                    ' Each saved key has its single quotes removed, is converted to the lookup
                    ' column's type, and is then searched for in that column.
                    Dim column As Janus.Windows.GridEX.GridEXColumn = SourceGrid.RootTable.Columns(m_lookup.LookupValueMember)
                    Dim arrKeyValues() As String = VallaDor.FENSALIX_DataView_CriteriaExpressionDataTable.GetCriteriaKeyValues(CriteriaExpressionRow)
                    Dim lst As New List(Of Integer)

                    If SourceGrid.RecordCount > 0 Then
                        For Each strValue As String In arrKeyValues
                            Dim strFullValue As String = VallaDor.CCCStringLibrary.EnsureStringIsNotEnclosed(strValue, "'")
                            Dim objValue As Object = VallaDor.FENSALIXDataTypeConverter.Convert(strFullValue, column.Type)

                            If SourceGrid.Find(column, Janus.Windows.GridEX.ConditionOperator.Equal, objValue, -1, 1) Then
                                lst.Add(SourceGrid.Row)
                            Else
                                ' A value not found among the loaded rows triggers a full load and
                                ' a second search, so keys beyond the first loaded page are still
                                ' found. Keys that are still missing are dropped without notice.
                                grdSelectedItems.EnsureAllDataLoaded()

                                If SourceGrid.Find(column, Janus.Windows.GridEX.ConditionOperator.Equal, objValue, -1, 1) Then
                                    lst.Add(SourceGrid.Row)
                                End If
                            End If
                        Next
                    End If

                    ' With multi-select, every match is selected and the label counts the selected
                    ' rows, which can be fewer than the saved keys. With single select, only the
                    ' first match becomes the current row.
                    If grdSelectedItems.AllowMultiSelect Then
                        For Each intRow As Integer In lst
                            SourceGrid.SelectedItems.Add(intRow)
                        Next

                        Me.lblItemsSelected.Text = SourceGrid.SelectedItems.Count & " items selected"
                    Else
                        If lst.Count > 0 Then
                            Me.lblItemsSelected.Text = "1 item selected"
                            SourceGrid.Row = lst(0)
                        Else
                            Me.lblItemsSelected.Text = "0 items selected"
                        End If
                    End If
                ElseIf CriteriaExpressionRow.Expression2 IsNot Nothing AndAlso CriteriaExpressionRow.Expression2DisplayValues.Contains("Most") Then
                    optMostRecent.Checked = True

                ElseIf CriteriaExpressionRow.Expression2 IsNot Nothing AndAlso CriteriaExpressionRow.Expression2DisplayValues.Contains("Last") Then
                    optPeriod.Checked = True

                    ' The display text follows the "Last N Unit" form written by
                    ' CopyFromControlsIntoCriteriaRow. For "Last 3 Weeks", the spaces are at 4 and
                    ' 6, so Substring(4, 2) gives " 3", which trims to "3".
                    Dim firstSpaceIndex As Integer = CriteriaExpressionRow.Expression2DisplayValues.IndexOf(" ")
                    Dim secondSpaceIndex As Integer = CriteriaExpressionRow.Expression2DisplayValues.IndexOf(" ", firstSpaceIndex + 1)

                    Dim strNumber As String = CriteriaExpressionRow.Expression2DisplayValues.Substring(firstSpaceIndex, secondSpaceIndex - firstSpaceIndex).Trim()

                    txtNumber.Text = strNumber

                    ' Any unit other than Days or Weeks falls through to index 2, Months.
                    If CriteriaExpressionRow.Expression2DisplayValues.Contains("Days") Then
                        cmbPeriodType.SelectedIndex = 0
                    ElseIf CriteriaExpressionRow.Expression2DisplayValues.Contains("Weeks") Then
                        cmbPeriodType.SelectedIndex = 1
                    Else
                        cmbPeriodType.SelectedIndex = 2
                    End If

                End If

            Catch ex As Exception
                Throw

            Finally
                ' Runs on success and on the rethrow path alike, so the progress message never
                ' stays on screen.
                grdSelectedItems.HideGridProgressMessage()
            End Try
        End If
    End Sub


    Protected Overrides Sub CopyFromControlsIntoCriteriaRow()
        If Not m_blnHasError Then
            ' Both the most-recent and period options build a query of offline info rows for the
            ' stored data source, newest LastSnapshotTime first.
            If optCustom.Checked = False Then
                Dim keysTable As VallaDor.FENSALIX_DataSource_OfflineInfoDataTable = VallaDor.FENSALIXObjectFactory.CreateObject(Of VallaDor.FENSALIX_DataSource_OfflineInfoDataTable)()
                Dim keysView As VallaDor.FENSALIXDataViewDataSet = VallaDor.FENSALIXDataViewDataSet.CreateDataView(keysTable)
                keysView.Columns.EnsureColumnsAreSelected(False, False, keysTable.LastSnapshotTimeColumn, keysTable.SnapshotIDColumn, keysTable.DailySnapshotColumn, keysTable.WeeklySnapshotColumn, keysTable.MonthlySnapshotColumn)
                keysView.Filters.SetColumnFilter(keysTable.DataSourceIDColumn, m_DatasourceID)
                keysView.SortOrders.SetColumnSortOrder(VallaDor.SortDirection.Descending, keysTable.LastSnapshotTimeColumn)

                If optMostRecent.Checked Then
                    keysView.Filters.SetColumnFilter(keysTable.SnapshotIDColumn, 0)
                    ' Stores the fixed key "0" and display text containing "Most", which
                    ' SelectItems recognises when the criteria is reopened.
                    CriteriaExpressionRow.Expression2DisplayValues = "Most Recent Snapshot"
                    CriteriaExpressionRow.Expression2 = "0"
                Else
                    ' Decimal.Parse throws on non-numeric text. CInt rounds half to even, so "2.5"
                    ' becomes 2, which is why ValidateCriteria rejects fractions.
                    Dim number As Integer = CInt(Decimal.Parse(txtNumber.Text))

                    ' The selected period type chooses which snapshot flag column, daily, weekly
                    ' or monthly, must equal 1.
                    Select Case Me.cmbPeriodType.SelectedIndex
                        Case 0
                            keysView.Filters.SetColumnFilter(keysTable.DailySnapshotColumn, 1, VallaDor.FilterOperator.OperatorEquals)
                        Case 1
                            keysView.Filters.SetColumnFilter(keysTable.WeeklySnapshotColumn, 1, VallaDor.FilterOperator.OperatorEquals)
                        Case 2
                            keysView.Filters.SetColumnFilter(keysTable.MonthlySnapshotColumn, 1, VallaDor.FilterOperator.OperatorEquals)
                    End Select

                    ' Uses the raw text box value, for example "Last 3 Weeks", in the form
                    ' SelectItems later parses back.
                    CriteriaExpressionRow.Expression2DisplayValues = "Last " & txtNumber.Text & " " & cmbPeriodType.SelectedItem.Text

                    keysTable.TableAdapter.Load(keysTable, keysView)

                    ' Distinct comes before Take so repeated snapshot IDs do not use up the count.
                    ' For IDs 9, 9, 7, 5 with number 2 the result is "9", "7", the most recent
                    ' first, in the LastSnapshotTime descending order set above.
                    Dim objlist As List(Of String) = (From row As VallaDor.CCC_DataSource_OfflineInfoRow In keysTable
                                         Select row.SnapshotID Distinct).Take(number).ToList.ConvertAll(Function(i As Integer?) i.ToString())

                    ' The chosen IDs, newest first, are joined into a single Expression2 string.
                    CriteriaExpressionRow.Expression2 = VallaDor.FENSALIXStringEscapingLibrary.ConcatenateString(objlist.ToArray)
                End If
            Else
                ' Expression2 holds the lookup key values of the selected rows, while the display
                ' values are those rows' SnapshotDescription texts, joined in the same way.
                Dim selectedRows() As VallaDor.FENSALIXDataRow = grdSelectedItems.SelectedRows

                Dim idsList As List(Of String) = New List(Of String)
                For Each row As VallaDor.CCC_DataSource_OfflineInfoRow In selectedRows
                    idsList.Add(row.SnapshotDescription)
                Next

                CriteriaExpressionRow.Expression2 = VallaDor.FENSALIX_DataView_CriteriaExpressionDataTable.GetLookupCriteriaKeyValuesFromRows(selectedRows, m_lookup, CriteriaExpressionRow)

                CriteriaExpressionRow.Expression2DisplayValues = VallaDor.FENSALIXStringEscapingLibrary.ConcatenateString(idsList.ToArray)
            End If

            ' Every branch stores the InList operator, so even the single key "0" is treated as a
            ' list.
            CriteriaExpressionRow._Operator = VallaDor.FilterOperator.OperatorInList
        End If
    End Sub

    Protected Overrides Function ValidateCriteria() As VallaDor.FENSALIXBrokenRulesList
        Dim currentlist As New VallaDor.FENSALIXBrokenRulesList

        If m_blnHasError Then
            Return currentlist
        End If

        ' Shared row validation applies to all three options. The period checks below are added
        ' only when the period option is chosen.
        EvlaVan.TorbeRel.VallaDor.CCCReportDataSet.ValidateCriteriaRow(CriteriaExpressionRow, currentlist)

        If optPeriod.Checked Then
            ' Period Number must be a whole number, at least 1, and has no upper bound. Decimal.Parse
            ' throws on non-numeric text.
            EvlaVan.TorbeRel.VallaDor.FENSALIXValidationLibrary.ValidateDecimalWithinRange(1, Nothing, Decimal.Parse(txtNumber.Text), "Period Number", VallaDor.EnforcementLevel.StrictEnforcement, currentlist)
            ' Mod 1 leaves the fractional part, so 2.5 gives 0.5 and adds the rule, while 3 gives
            ' 0.
            If Decimal.Parse(txtNumber.Text) Mod 1 <> 0 Then
                currentlist.Add("'Period Number' must be a whole number.", VallaDor.EnforcementLevel.StrictEnforcement)
            End If
        End If

        Return currentlist
    End Function


    ''' <summary>
    ''' After the user changes the selection, the label uses the grid's SelectedRecordCount instead
    ''' of the count SelectItems computed.
    ''' </summary>
    Private Sub grdSelectedItems_SelectedRowChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdSelectedItems.SelectedRowChanged
        If Not m_blnHasError Then
            lblItemsSelected.Text = grdSelectedItems.SelectedRecordCount & " items selected"
        End If
    End Sub

    ''' <summary>
    ''' A double-click on a column confirms the form the same way as pressing OK.
    ''' </summary>
    Private Sub grdSelectedItems_DoubleClickColumn(ByVal sender As Object, ByVal e As FENSALIXColumnClickedEventArgs) Handles grdSelectedItems.DoubleClickColumn
        If Not m_blnHasError Then
            OnOKClick()
        End If
    End Sub

    Protected Overrides Sub SetControlPositions(ByVal ClientAreaBottom As Integer)
        ' set the controls on this form to have the correct size etc
        MyBase.SetControlPositions(ClientAreaBottom)

        ' set the size of the grids etc to use the new size of the form
        If Not m_blnHasError Then
            ' The snapshot panel is sized to the client area after the base layout has run. This
            ' is skipped in the error state, when the grid is hidden.
            pnlSnapshot.Height = ClientAreaBottom
        End If
    End Sub

    Private Sub FensalixRadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' The number and period type are usable only with the period option, and the grid only
        ' with custom. The most-recent option leaves all three disabled.
        txtNumber.Enabled = optPeriod.Checked
        cmbPeriodType.Enabled = optPeriod.Checked
        grdSelectedItems.Enabled = optCustom.Checked
    End Sub

End Class
