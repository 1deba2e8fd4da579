' A dialog where the user picks a database and then either selects tables, views or stored
' procedures from a grid or types SQL text, along with cache, availability and code-folder
' options. Initialise fills the database list and sets the defaults. Changing the database, the
' object type, the search text or the FENSALIX checkbox calls RefreshObjectList, which rebuilds
' the grid's data binding and filters. OK or a grid double-click goes through CloseAndSave, and
' the caller reads the choices afterwards through the public functions and properties.
Imports EvlaVan.TorbeRel.VallaDor
Imports Janus.Windows.GridEX

Public Class FENSALIXDataSourceAdd
    Inherits CCCbaseForm

    ''' <summary>
    ''' Shadows hides the base Initialise, so a caller holding only a CCCbaseForm reference runs the
    ''' base version, not this one. Len treats a Nothing DefaultFolder as length 0, so both Nothing
    ''' and "" leave the code folder text unchanged.
    ''' </summary>
    Public Shadows Sub Initialise(ByVal Parent As CCCbaseForm, ByVal DefaultFolder As String)
        cboDatabase.Items.Clear()
        For Each DatabaseInfo As FENSALIXDatabaseConnectInfo In FENSALIXDatabaseConnectInfoList.GetDatabaseConnectInfos
            cboDatabase.Items.Add(DatabaseInfo.LogicalDatabaseName, DatabaseInfo)
        Next
        cboDatabase.SelectedValue = FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo
        chkSupportsNotes.Checked = True
        chkSupportsLists.Checked = True
        If Len(DefaultFolder) > 0 Then
            txtCodeFolder.Text = DefaultFolder
        End If

    End Sub

    ''' <summary>
    ''' In SQL mode only the panels change. In every other mode the schema is reloaded into a new
    ''' dataset on each call, so each search keystroke or option change queries the database again.
    ''' </summary>
    Private Sub RefreshObjectList()
        If optSQL.Checked Then
            grdDBObjects.Visible = False
            pnlSQLText.Visible = True
            txtSQLText.Enabled = True
            Label3.Enabled = True
            Label3.ForeColor = BrivaBexStandardAppearanceLibrary.EditableColourFieldText
        Else
            grdDBObjects.Visible = True
            pnlSQLText.Visible = False
            ' TryCast yields Nothing when no database is selected or the value has another type,
            ' which falls through to clearing the grid binding below.
            Dim DatabaseInfo As FENSALIXDatabaseConnectInfo = TryCast(cboDatabase.SelectedValue, FENSALIXDatabaseConnectInfo)
            If DatabaseInfo IsNot Nothing Then
                Dim FENSALIXDatabaseSchemaDataSet As New FENSALIXDatabaseSchemaDataSet
                ' When neither optSP nor any of the IsView options below applies, the "*" table
                ' fill is used. In stored procedure mode no IsView clause is added, because
                ' optTables and optViews are both unchecked.
                If optSP.Checked Then
                    CCCbaseSharedReplaceableLibrary(Of FENSALIXDatabaseSchemaLibrary).GetInstance().FillStoredProcedures(FENSALIXDatabaseSchemaDataSet.DBTables, DatabaseInfo)
                Else
                    CCCbaseSharedReplaceableLibrary(Of FENSALIXDatabaseSchemaLibrary).GetInstance().FillDBTable(FENSALIXDatabaseSchemaDataSet.DBTables, "*", DatabaseInfo, True)
                End If
                ' The type, search and FENSALIX settings are combined into one DataView row
                ' filter. The 'dtproperties' row is always left out, whatever the other options
                ' are.
                Dim FilterString As String = "NOT ObjectName = 'dtproperties'"
                If optTables.Checked Then
                    FilterString += " AND IsView=False"
                ElseIf optViews.Checked Then
                    FilterString += " AND IsView=True"
                End If
                If chkShowFENSALIX.Checked = False Then
                    ' In a DataView filter only * and % are wildcards, so the leading underscore
                    ' is matched literally. Only names starting with "_FENSALIX" are hidden.
                    FilterString += " AND NOT ObjectName LIKE '_FENSALIX%'"
                End If
                Dim FENSALIXDataView As New DataView(FENSALIXDatabaseSchemaDataSet.DBTables, FilterString, "ObjectName", DataViewRowState.CurrentRows)
                grdDBObjects.SetDataBinding(FENSALIXDataView, "")

                ' The search text is applied as a grid filter condition rather than through the
                ' DataView row filter, so it matches any part of ObjectName. The list holds at
                ' most one condition, so these two branches cover every case, and an empty search
                ' clears a filter left from an earlier search.
                Dim GridFilters As List(Of GridEXFilterCondition) = New List(Of GridEXFilterCondition)
                If Len(txtSearch.Text) > 0 Then
                    Dim GridColumn As GridEXColumn = grdDBObjects.RootTable.Columns("ObjectName")
                    GridFilters.Add(New Janus.Windows.GridEX.GridEXFilterCondition(GridColumn, ConditionOperator.Contains, txtSearch.Text))
                End If

                If GridFilters.Count = 0 Then
                    grdDBObjects.RootTable.FilterCondition = Nothing
                ElseIf GridFilters.Count = 1 Then
                    grdDBObjects.RootTable.FilterCondition = GridFilters(0)
                End If
            Else
                grdDBObjects.SetDataBinding(Nothing, "")
            End If
        End If

    End Sub

    Private Sub cboDatabase_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDatabase.SelectedValueChanged
        Try
            RefreshObjectList()
        Catch ex As Exception
            FENSALIXMessagePresentation.ShowExceptionMessage(ex, Me, cboDatabase)
        End Try
    End Sub

    Private Sub chkShowFENSALIX_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowFENSALIX.CheckedChanged
        ' Created is False while the form is still being built, so setting the initial check state
        ' neither refreshes the list nor shows the warning.
        If Me.Created Then
            Try
                RefreshObjectList()
                ' The warning appears only when the box is switched on, after the list already
                ' includes the FENSALIX objects.
                If chkShowFENSALIX.Checked Then
                    FENSALIXMessagePresentation.ShowMessage("WARNING: This is only needed by developers within CAF, products shouldn't add CAF tables to their own meta data, typed CAF tables already exist in the VallaDor DLL and already have their own metadata embedded into the CAF DLLs", "CAF Team only", Me, chkShowFENSALIX, MessageIconType.InfoMessage)
                End If
            Catch ex As Exception
                FENSALIXMessagePresentation.ShowExceptionMessage(ex, Me, chkShowFENSALIX)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' One handler serves all three type options, so each switch between them rebuilds the list and
    ''' the panels.
    ''' </summary>
    Private Sub optTables_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optTables.CheckedChanged, optViews.CheckedChanged, optSQL.CheckedChanged
        Try
            RefreshObjectList()
        Catch ex As Exception
            FENSALIXMessagePresentation.ShowExceptionMessage(ex, Me.FindForm, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The returned rows come from whatever the grid is currently bound to and are narrowed by its
    ''' active filter and selection.
    ''' </summary>
    Public Function GetSelectedDBObjects() As DataRow()
        Return FENSALIXJanusGridExLibrary.GetDataRowsFromSelectedItems(grdDBObjects.SelectedItems)
    End Function

    ''' <summary>
    ''' CType returns Nothing when nothing is selected and throws if the selected value is some
    ''' other type.
    ''' </summary>
    Public Function GetSelectedDatabase() As FENSALIXDatabaseConnectInfo
        Return CType(cboDatabase.SelectedValue, FENSALIXDatabaseConnectInfo)
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        CloseAndSave()
    End Sub

    Private Sub grdDBObjects_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grdDBObjects.MouseDoubleClick
        CloseAndSave()
    End Sub

    ''' <summary>
    ''' Only SQL mode is validated: both the name and the SQL text must be non-blank. In the other
    ''' modes the dialog closes with OK without checking that any grid row is selected.
    ''' </summary>
    Private Sub CloseAndSave()
        Dim FENSALIXBrokenRulesList As New FENSALIXBrokenRulesList
        If optSQL.Checked Then
            FENSALIXValidationLibrary.ValidateNotBlank(txtDataSourceName.Text, "Data Source Name", EnforcementLevel.StrictEnforcement, FENSALIXBrokenRulesList)
            FENSALIXValidationLibrary.ValidateNotBlank(txtSQLText.Text, "SQL Text", EnforcementLevel.StrictEnforcement, FENSALIXBrokenRulesList)
        End If
        If FENSALIXBrokenRulesList.IsAllValid Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Else
            FENSALIXMessagePresentation.ShowValidationMessage(FENSALIXBrokenRulesList, Me, Nothing)
        End If

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Try
            Dim SolutionDir As String = FENSALIXStartupLibrary.SolutionDir
            ' A path whose root is longer than one character, such as "C:\" or a network share,
            ' counts as absolute and is used as is. Relative text such as "Code\Data" has an empty
            ' root, and "\Code" has root "\" of length 1, so both are appended to SolutionDir.
            If Len(txtCodeFolder.Text) > 0 AndAlso System.IO.Path.GetPathRoot(txtCodeFolder.Text).Length > 1 Then
                FolderBrowserDialog1.SelectedPath = txtCodeFolder.Text
            ElseIf Len(txtCodeFolder.Text) > 0 Then
                FolderBrowserDialog1.SelectedPath = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(SolutionDir, "", "\") & FENSALIXStringLibrary.EnsureStringIsEnclosed(txtCodeFolder.Text, "\", "")
            Else
                FolderBrowserDialog1.SelectedPath = SolutionDir
            End If
            If FolderBrowserDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Dim SelectedDir As String = FolderBrowserDialog1.SelectedPath
                ' The SolutionDir prefix is removed only at a directory boundary. With SolutionDir
                ' "C:\Sol", "C:\Sol\Code" becomes "\Code" and "C:\Sol" becomes "". "C:\Solution2"
                ' is kept whole, because the character after the prefix is "u", not a separator.
                If SelectedDir.StartsWith(SolutionDir, StringComparison.OrdinalIgnoreCase) AndAlso (SelectedDir.Length = SolutionDir.Length OrElse SolutionDir.EndsWith(System.IO.Path.DirectorySeparatorChar) OrElse SelectedDir.Chars(SolutionDir.Length) = System.IO.Path.DirectorySeparatorChar) Then
                    SelectedDir = SelectedDir.Substring(SolutionDir.Length)
                End If
                txtCodeFolder.Text = SelectedDir
            End If
        Catch ex As Exception
            FENSALIXMessagePresentation.ShowExceptionMessage(ex, Me.FindForm, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Never is the fallback whenever neither of the other two cache options is checked.
    ''' </summary>
    Public ReadOnly Property CacheLevel() As VallaDor.CacheLevel
        Get
            If optCacheLevelAlways.Checked Then
                Return VallaDor.CacheLevel.Always
            ElseIf optCacheLevelEmptyResults.Checked Then
                Return VallaDor.CacheLevel.OnlyEmptyResults
            Else
                Return VallaDor.CacheLevel.Never
            End If
        End Get
    End Property

    ''' <summary>
    ''' OfflineOrOnline is the fallback whenever neither the online nor the offline option is
    ''' checked.
    ''' </summary>
    Public ReadOnly Property DataSourceAvailability() As DataToUse
        Get
            If optDataSourceOnline.Checked Then
                Return DataToUse.OnlineOnly
            ElseIf optDataSourceOffline.Checked Then
                Return DataToUse.OfflineOnly
            Else
                Return DataToUse.OfflineOrOnline
            End If
        End Get
    End Property

    Public Overloads Overrides Function GetScreenCaption() As String
        Return "Data Source Add"
    End Function

    Private Sub txtSearch_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearch.TextChanged
        ' The clear button is shown only while there is text to clear, and each change re-runs the
        ' full refresh.
        If Me.Created Then
            Try
                If Len(txtSearch.Text) > 0 Then
                    txtSearch.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.TextButton
                Else
                    txtSearch.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.NoButton
                End If
                RefreshObjectList()
            Catch ex As Exception
                FENSALIXMessagePresentation.ShowExceptionMessage(ex, Me.FindForm, Nothing)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Clearing Text raises txtSearch_TextChanged, which hides the button again and removes the
    ''' grid filter on its next refresh.
    ''' </summary>
    Private Sub txtSearch_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearch.ButtonClick
        txtSearch.Text = ""
        txtSearch.SelectionStart = 0
    End Sub
End Class
