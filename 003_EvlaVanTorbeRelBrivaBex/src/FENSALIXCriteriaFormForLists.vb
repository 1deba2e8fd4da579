' Lets the user pick values for a list-based report criterion from a lookup grid, then writes the
' picks back to the criteria row as key values, display values and an in-list or not-in-list
' operator. Loading builds the grid from the lookup and SelectItems highlights the values already
' stored, and saving turns the grid's selected rows back into values through the same lookup. The
' m_blnHasError flag is set by InitialiseAsInError and cleared by Initialise, and while it is set
' every other member returns early.
Imports EvlaVan.TorbeRel.VallaDor
Public Class FENSALIXCriteriaFormForLists : Inherits CCCbaseCriteriaForm

    ''' <summary>
    ''' Filled during loading and read again by SelectItems for the value column and by
    ''' CopyFromControlsIntoCriteriaRow to turn rows into key values, so saving depends on loading
    ''' having run first; it can stay Nothing.
    ''' </summary>
    Private m_lookup As FENSALIXLookup

    Private m_blnHasError As Boolean = False   ' Class identifies if has an error in creation, with all properties and methods disabled as a result
    '------------------------------------------------------------------------------------------------------     
    Sub New()

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    '------------------------------------------------------------------------------------------------------     
    ' May override this sub
    '------------------------------------------------------------------------------------------------------     
    Protected Overrides Sub InitialiseAsInError(ex As Exception)
        m_blnHasError = True

        Dim blnKnownError As Boolean = False

        ' Only a "Cannot find Data Source for ID" message, matched as a case-insensitive substring
        ' and only when a criteria row is present, is treated as expected; it gets a label instead
        ' of an exception.
        If (Not Me.CriteriaExpressionRow Is Nothing) AndAlso _
            (ex.Message.IndexOf("Cannot find Data Source for ID", StringComparison.OrdinalIgnoreCase) >= 0) Then
            blnKnownError = True

            Me.lblError.Text = "The criteria '" & CriteriaExpressionRow.CriteriaName _
            & "' is based on a lookup on a data source that no longer exists. " _
            & "This was likely a custom data source that has since been deleted"
            Me.lblError.Visible = True


            ' Hiding the grid and its options leaves only the error label showing;
            ' SetControlPositions also stops moving these controls while the flag is set.
            Me.grdSelectedItems.Visible = False
            Me.grpShowData.Visible = False
            Me.lblItemsSelected.Visible = False
        End If


        ' Any other exception goes back to the caller, but the flag stays set, so the form's other
        ' members still do nothing.
        If Not blnKnownError Then
            Throw ex
        End If
    End Sub
    '------------------------------------------------------------------------------------------------------     
    ' May override this function
    '------------------------------------------------------------------------------------------------------     
    Public Overrides Sub Initialise(ByVal row As FENSALIX_DataView_CriteriaExpressionRow, _
      ByVal ReportUserViews As FENSALIXReportUserViews)

        m_blnHasError = False
        m_blnHasError = False

        ' Brings back the controls that InitialiseAsInError hides, in case the form was last set
        ' up with an error.
        Me.lblError.Visible = False
        Me.grdSelectedItems.Visible = True
        Me.grpShowData.Visible = True
        Me.lblItemsSelected.Visible = True

        MyBase.Initialise(row, ReportUserViews)
    End Sub
    '------------------------------------------------------------------------------------------------------     
    ' May Override this sub
    '------------------------------------------------------------------------------------------------------     
    Protected Overrides Sub CopyFromCriteriaRowIntoControls()
        If m_blnHasError Then Exit Sub

        ' If no lookup is found, the grid is left unloaded, but the visibility, operator and
        ' linked-text steps below still run.
        m_lookup = ReportUserViews.GetCriteriaLookup(CriteriaExpressionRow)

        ' The returned text describes the linked-criteria filters and is added to
        ' lblCriteriaOptions at the end of this method.
        Dim strLinkerCriteriaText As String = ReportUserViews.ApplyLinkedCriteriaFiltersToCriteriaLookup(m_lookup, Me.CriteriaExpressionRow)

        If Not m_lookup Is Nothing Then
            ' Properly initialise/reset the databinding context
            BindingContext = New BindingContext()

            ' set datasource
            Me.grdSelectedItems.SetDataSource(m_lookup.DataTable, m_lookup.DataView)
            ' The grid is set up and its data loaded before RecordCount and SelectItems read it.
            Me.grdSelectedItems.EnsureGridIsSetup(True)
            Me.grdSelectedItems.WaitForDataToLoad()

            ' Lists of more than 100 records get the search panel in search mode.
            If Me.grdSelectedItems.RecordCount > 100 Then
                Me.grdSelectedItems.SearchPanelType = FENSALIXWinDataGrid.SearchPanelMode.ModeSearch
            End If


            ' A maximum of exactly 1 makes the grid single-select, and SelectItems then sets the
            ' current row instead of building a selection.
            If Me.CriteriaExpressionRow.MaxValues.HasValue Then
                If Me.CriteriaExpressionRow.MaxValues.Value = 1 Then
                    'Only one value allowed
                    Me.grdSelectedItems.AllowMultiSelect = False
                End If
            End If


            SelectItems()

        End If
        ' A required criterion, a nonzero minimum or any maximum hides the show-data group and
        ' forces the in-list option. The grid then stretches to the group's bottom edge, e.g. grid
        ' top 10, group top 200, height 40 gives 230, against 190 in the other branch.
        If Me.CriteriaExpressionRow.IsRequired.GetValueOrDefault = True _
                  OrElse (Me.CriteriaExpressionRow.MinValues.HasValue AndAlso Me.CriteriaExpressionRow.MinValues.Value <> 0) _
                    OrElse (Me.CriteriaExpressionRow.MaxValues.HasValue) Then
            'Hide the list of items to select and force user into entering values, 
            'and provide NOT or equal to values
            Me.grpShowData.Visible = False
            Me.lblItemsSelected.Visible = False

            Me.optSelected.Checked = True
            Me.grdSelectedItems.Height = Me.grpShowData.Top + Me.grpShowData.Height - Me.grdSelectedItems.Top

        Else

            Me.grpShowData.Visible = Not m_blnHasError
            Me.lblItemsSelected.Visible = Not m_blnHasError
            Me.grdSelectedItems.Height = Me.grpShowData.Top - Me.grdSelectedItems.Top

            ' The saved operator restores the option buttons. Not-in-list is applied only when its
            ' button is enabled, and any other operator leaves the buttons as they are.
            If Me.CriteriaExpressionRow._Operator = FilterOperator.OperatorInList Then
                Me.optSelected.Checked = True
            ElseIf Me.CriteriaExpressionRow._Operator = FilterOperator.OperatorNotInList AndAlso Me.optNotSelected.Enabled Then
                Me.optNotSelected.Checked = True
            End If
        End If

        If Len(strLinkerCriteriaText) > 0 Then
            If Len(Me.lblCriteriaOptions.Text) > 0 Then
                ' When there is existing options text, vbNewLine is used as the closing delimiter
                ' so the linked text starts on a new line; it is stripped again from the combined
                ' text afterwards.
                Me.lblCriteriaOptions.Text = FENSALIXStringLibrary.EnsureStringIsEnclosed(lblCriteriaOptions.Text, "", vbNewLine)
            End If

            Me.lblCriteriaOptions.Text &= strLinkerCriteriaText
            Me.lblCriteriaOptions.Text = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(Me.lblCriteriaOptions.Text, "", vbNewLine)
        End If

    End Sub

    ''' <summary>
    ''' Matches the key values stored in Expression2 against the lookup's value column and selects
    ''' or focuses the matching grid rows.
    ''' </summary>
    Private Sub SelectItems()
        If m_blnHasError Then Exit Sub

        Try

            Me.grdSelectedItems.ShowGridProgressMessage("Highlighting data...", "Please wait, finding and highlighting selected criteria values in the grid.", False)

            Dim objGrid As Janus.Windows.GridEX.GridEX = Me.grdSelectedItems.DataGrid

            objGrid.SelectedItems.Clear()
            ' An empty Expression2 leaves the grid with nothing selected and the count label
            ' unchanged.
            If Len(Me.CriteriaExpressionRow.Expression2) > 0 Then

                Dim objColLookupID As Janus.Windows.GridEX.GridEXColumn = objGrid.RootTable.Columns(m_lookup.LookupValueMember)

                Dim strValues As String() = FENSALIX_DataView_CriteriaExpressionDataTable.GetCriteriaKeyValues(Me.CriteriaExpressionRow)

                Dim lstListRowsToSelect As New List(Of Integer)

                If objGrid.RecordCount > 0 Then
                    For Each strValue As String In strValues

                        ' Quotes are removed and each value is converted to the column's type, so
                        ' Find compares typed values, not text.
                        strValue = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(strValue, "'")

                        Dim datValue As Object = FENSALIXDataTypeConverter.Convert(strValue, objColLookupID.Type)

                        ' After a successful Find, objGrid.Row holds the matched row's position,
                        ' which is recorded. On a miss, all data is loaded and the search is tried
                        ' once more; values still not found are skipped without notice.
                        If objGrid.Find(objColLookupID, Janus.Windows.GridEX.ConditionOperator.Equal, datValue, -1, 1) Then
                            lstListRowsToSelect.Add(objGrid.Row)
                        Else
                            Me.grdSelectedItems.EnsureAllDataLoaded()

                            'Retry if not found
                            If objGrid.Find(objColLookupID, Janus.Windows.GridEX.ConditionOperator.Equal, datValue, -1, 1) Then
                                lstListRowsToSelect.Add(objGrid.Row)
                            End If
                        End If
                    Next
                End If

                ' With three stored values of which two are found, multi-select shows "2 items
                ' selected"; single-select only makes the first found row current.
                If Me.grdSelectedItems.AllowMultiSelect Then
                    For Each intRow As Integer In lstListRowsToSelect
                        objGrid.SelectedItems.Add(intRow)
                    Next
                    Me.lblItemsSelected.Text = objGrid.SelectedItems.Count & " items selected"
                Else

                    If lstListRowsToSelect.Count > 0 Then
                        Me.lblItemsSelected.Text = "1 item selected"
                        objGrid.Row = lstListRowsToSelect(0)
                    Else
                        Me.lblItemsSelected.Text = "0 items selected"
                    End If
                End If


            End If


        Catch ex As Exception
            ' The Finally clause removes the progress message whether the search succeeds or
            ' fails.
            Throw
        Finally
            grdSelectedItems.HideGridProgressMessage()
        End Try

    End Sub


    '------------------------------------------------------------------------------------------------------     
    ' May Override this sub
    '------------------------------------------------------------------------------------------------------     
    Protected Overrides Sub CopyFromControlsIntoCriteriaRow()
        If m_blnHasError Then Exit Sub

        ' The selected rows are turned into stored key values and display values through m_lookup.
        Dim objSelectedRows() As FENSALIXDataRow = Me.grdSelectedItems.SelectedRows

        Me.CriteriaExpressionRow.Expression2 = FENSALIX_DataView_CriteriaExpressionDataTable.GetLookupCriteriaKeyValuesFromRows(objSelectedRows, m_lookup, Me.CriteriaExpressionRow)
        Me.CriteriaExpressionRow.Expression2DisplayValues = FENSALIX_DataView_CriteriaExpressionDataTable.GetLookupCriteriaDisplayValuesFromRows(objSelectedRows, m_lookup, Me.CriteriaExpressionRow)

        ' If neither option is checked, the row keeps its existing operator.
        If optSelected.Checked Then
            Me.CriteriaExpressionRow._Operator = FilterOperator.OperatorInList
        ElseIf optNotSelected.Checked Then
            Me.CriteriaExpressionRow._Operator = FilterOperator.OperatorNotInList
        End If

    End Sub
    '------------------------------------------------------------------------------------------------------     
    ' May Override this function
    '------------------------------------------------------------------------------------------------------     
    Protected Overrides Function ValidateCriteria() As FENSALIXBrokenRulesList
        Dim objBrokenRules As New FENSALIXBrokenRulesList
        ' In the error state an empty list is returned, so validation passes.
        If m_blnHasError Then Return objBrokenRules

        FENSALIXReportDataSet.ValidateCriteriaRow(Me.CriteriaExpressionRow, objBrokenRules)
        Return objBrokenRules
    End Function

    Private Sub grdSelectedItems_SelectedRowChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdSelectedItems.SelectedRowChanged
        If m_blnHasError Then Exit Sub

        ' Keeps the count label current as the user changes the selection.
        Me.lblItemsSelected.Text = Me.grdSelectedItems.SelectedRecordCount & " items selected"
    End Sub

    Private Sub grdSelectedItems_DoubleClickColumn(ByVal sender As Object, ByVal e As FENSALIXColumnClickedEventArgs) Handles grdSelectedItems.DoubleClickColumn
        If m_blnHasError Then Exit Sub
        ' Double-clicking a column acts as pressing OK.
        Me.OnOKClick()
    End Sub

    Protected Overrides Sub SetControlPositions(ByVal ClientAreaBottom As Integer)
        ' The base layout runs first, then the group is pinned to the bottom with the label 4
        ' pixels below its top, e.g. bottom 300 and height 40 give group top 260 and label top
        ' 264.
        MyBase.SetControlPositions(ClientAreaBottom)
        If m_blnHasError Then Exit Sub

        Me.grpShowData.Top = ClientAreaBottom - Me.grpShowData.Height
        Me.lblItemsSelected.Top = Me.grpShowData.Top + 4
    End Sub


End Class
