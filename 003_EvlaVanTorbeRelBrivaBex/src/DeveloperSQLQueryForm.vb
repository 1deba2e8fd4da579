' A developer tool form that lets a logged-in user run SQL against one of the configured system
' databases and shows the rows in a grid. Loading fills the database list and that database's
' table list, and showing the form opens a login child form. When the login form closes, its
' authentication and full-access flags are stored here, and those flags decide whether queries may
' run at all and whether only SELECT is allowed. Every query, whether typed or built from a chosen
' table, passes through ValidateSQLIsAllowed before the nested CCCSQLLibrary adapter runs it.
Imports EvlaVan.TorbeRel.VallaDor

Public Class DeveloperSQLQueryForm

    ''' <summary>
    ''' Combo item wrapping a connection info so the list shows it as "[server].[database]", for
    ''' example "[S1].[D1]".
    ''' </summary>
    Private Class FENSALIXComboDBInfo
        Property DBInfo As FENSALIXDatabaseConnectInfo
        Private m_strDescription As String = Nothing
        Public Overrides Function ToString() As String
            ' The text is built on the first call and cached, since Len of Nothing is 0.
            If Len(m_strDescription) = 0 Then m_strDescription = String.Format("[{0}].[{1}]", DBInfo.ServerName, DBInfo.PhysicalDatabaseName)
            Return m_strDescription
        End Function
    End Class

    Private m_blnIsAuthenticated As Boolean = False
    Private m_blnAllowDeveloperSQLQueryFullAccess As Boolean = False

    Protected Overrides Sub OnLoadSafe(e As EventArgs)
        MyBase.OnLoadSafe(e)

        Try
            LoadDBInfoCombo()
            LoadTablesCombo(True)

            ' The handler is attached only after loading, so setting SelectedIndex inside
            ' LoadDBInfoCombo does not reload tables a second time with ThrowException False; load
            ' errors instead reach the Catch below and close the form.
            AddHandler cboDBInfoList.SelectedIndexChanged, AddressOf cboDBInfoList_SelectedIndexChanged

        Catch ex As Exception
            FENSALIXMessagePresentation.ShowMessage(ex.Message, "Error", Me, Me, MessageIconType.ErrorMessage, MessageType.DialogMessage)
            Me.Close()
            Exit Sub
        End Try
    End Sub

    Protected Overrides Sub OnShown(e As EventArgs)
        MyBase.OnShown(e)
        Try
            Dim frm As DeveloperSQLQueryLoginForm = FENSALIXObjectFactory.CreateObject(Of DeveloperSQLQueryLoginForm)(Me)
            Me.OpenChildForm(frm)
        Catch ex As Exception
            FENSALIXMessagePresentation.ShowMessage(ex.Message, "Error", Me, Me, MessageIconType.ErrorMessage, MessageType.DialogMessage)
            Me.Close()
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Only the login child form is handled here; it fixes both permission flags for the rest of
    ''' the form's life.
    ''' </summary>
    Public Overrides Sub ChildFormHasClosed(frm As System.Windows.Forms.Form, e As System.Windows.Forms.FormClosedEventArgs)
        MyBase.ChildFormHasClosed(frm, e)
        Dim frmLogin As DeveloperSQLQueryLoginForm = TryCast(frm, DeveloperSQLQueryLoginForm)
        If Not frmLogin Is Nothing Then
            m_blnIsAuthenticated = frmLogin.IsAuthenticated
            m_blnAllowDeveloperSQLQueryFullAccess = frmLogin.AllowDeveloperSQLQueryFullAccess

            If m_blnAllowDeveloperSQLQueryFullAccess Then
                Me.lblInfo.Text = "The following query is unrestricted and can update or delete data - Be careful!"
                Me.lblInfo.ForeColor = Color.Red
            Else
                Me.lblInfo.Text = "The following query is restricted and cannot update or delete data. Only SELECT statements are allowed"
                Me.lblInfo.ForeColor = Color.Black
            End If

            ' The label is set before this check, and an unauthenticated login closes the whole
            ' query form.
            If m_blnIsAuthenticated = False Then
                Me.Close()
            End If
        End If
    End Sub

    Private Sub CheckIsAuthenticated()
        FENSALIXCheck.CheckCondition(m_blnIsAuthenticated, "Not Authenticated")
    End Sub

    Private Sub btnExecute_Click(sender As Object, e As EventArgs) Handles btnExecute.Click
        Try
            ' Execution is gated on the flag stored when the login form closed, and any exception
            ' from this check is shown by the Catch below.
            CheckIsAuthenticated()
            If optSelectFromTableOrView.Checked Then
                'Select From Table or View
                ExecuteSelectFromTableOrView()
            Else
                'Run Raw SQL
                Dim DBInfo As FENSALIXDatabaseConnectInfo = SelectedDBInfo
                ' The main system database is a fallback only when the list is empty; if the list
                ' has entries but none is selected, the "No database selected" message is shown
                ' instead.
                If (DBInfo Is Nothing) AndAlso (cboDBInfoList.Items.Count = 0) Then DBInfo = FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo
                If Not DBInfo Is Nothing Then
                    ExecuteRawSQL(DBInfo, txtSQL.Text)
                    Exit Sub
                Else
                    FENSALIXMessagePresentation.ShowMessage("No database selected", "Select Database", Me, btnExecute, MessageIconType.ErrorMessage, MessageType.DialogMessage)
                End If
            End If
        Catch ex As Exception
            FENSALIXMessagePresentation.ShowMessage(ex.Message, "Error", Me, btnExecute, MessageIconType.ErrorMessage, MessageType.DialogMessage)
        End Try
    End Sub

    Private Sub ExecuteSelectFromTableOrView()
        Dim strTableOrView As String = ""
        If Not (Me.cboTables.SelectedValue Is Nothing OrElse Me.cboTables.SelectedValue Is DBNull.Value) Then strTableOrView = CType(Me.cboTables.SelectedValue, String)
        If Len(strTableOrView) > 0 Then
            Dim DBInfo As FENSALIXDatabaseConnectInfo = SelectedDBInfo
            If Not DBInfo Is Nothing Then
                ' Closing brackets are doubled so the name stays one bracketed identifier, for
                ' example "My]Table" becomes "SELECT * FROM [My]]Table]".
                Dim strSQL As String = String.Format("SELECT * FROM [{0}]", strTableOrView.Replace("]", "]]"))
                ExecuteRawSQL(DBInfo, strSQL)

            Else
                FENSALIXMessagePresentation.ShowMessage("No database selected", "Select Database", Me, btnExecute, MessageIconType.ErrorMessage, MessageType.DialogMessage)
            End If
        Else
            FENSALIXMessagePresentation.ShowMessage("No table or view selected", "Select Table or View", Me, btnExecute, MessageIconType.ErrorMessage, MessageType.DialogMessage)
        End If
    End Sub

    ''' <summary>
    ''' Runs the shared security checker and reports only the first broken rule's description as an
    ''' exception.
    ''' </summary>
    Private Sub CheckOtherIssues(SQL As String)
        Dim objBrokenRules As FENSALIXBrokenRulesList = CCCSQLSecurityChecker.ValidateSQLIsSafe(SQL, Nothing)
        If objBrokenRules.Count > 0 Then
            Throw New Exception("SECURITY ERROR: " & objBrokenRules(0).Description)
        End If
    End Sub

    ''' <summary>
    ''' Trims the text, requires it to start with SELECT, then looks at what follows. "select * from
    ''' t" gives "* from t" and returns True, "SELECT INTO x" gives "INTO x" and returns False,
    ''' "UPDATE t" returns False, and empty or blank text returns True.
    ''' </summary>
    Private Function IsSQLASelectStatement(SQL As String) As Boolean
        SQL = Trim(SQL)
        If Len(SQL) > 0 Then
            If SQL.StartsWith("SELECT", StringComparison.OrdinalIgnoreCase) Then
                SQL = Trim(SQL.Remove(0, Len("SELECT")))
                If Len(SQL) = 0 OrElse (Not SQL.StartsWith("INTO", StringComparison.OrdinalIgnoreCase)) Then
                    Return True
                End If
            End If
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' The security checker always runs; the SELECT-only rule is added only when full access was
    ''' not granted at login.
    ''' </summary>
    Private Sub ValidateSQLIsAllowed(SQL As String)
        CheckOtherIssues(SQL)
        If (m_blnAllowDeveloperSQLQueryFullAccess = False) AndAlso (Not IsSQLASelectStatement(SQL)) Then
            Throw New Exception("SECURITY ERROR: Currently configured to only allow SELECT queries (Note: SELECT INTO is also not allowed)")
        End If
    End Sub

    ''' <summary>
    ''' Shared by both execution paths, so validation, the query and the grid refresh all happen in
    ''' one place.
    ''' </summary>
    Private Sub ExecuteRawSQL(DBInfo As FENSALIXDatabaseConnectInfo, SQL As String)
        Me.pnlLoading.Visible = True
        Me.grdResults.ClearGrid()
        ' Lets the loading panel and the cleared grid paint before the query blocks the UI thread.
        Application.DoEvents()

        Try
            ValidateSQLIsAllowed(SQL)

            ' Security exceptions from ValidateSQLIsAllowed and database errors both land in the
            ' Catch and are shown as "SQL Error".
            Dim tbl As FENSALIXDataTable = FENSALIXObjectFactory.CreateObject(Of CCCSQLLibrary)(Me).RunQuery(DBInfo, SQL)
            Dim objFENSALIXDataViewDataSet As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(tbl)
            objFENSALIXDataViewDataSet.Columns.AddAllColumns()
            Me.grdResults.SetDataSource(tbl, objFENSALIXDataViewDataSet)

            Exit Sub
        Catch ex As Exception
            FENSALIXMessagePresentation.ShowMessage(ex.Message, "SQL Error", Me, btnExecute, MessageIconType.ErrorMessage, MessageType.DialogMessage)
        Finally
            ' Runs on success too, because Exit Sub inside Try still passes through Finally.
            Me.pnlLoading.Visible = False
        End Try
    End Sub

    Private Sub LoadDBInfoCombo()
        cboDBInfoList.Items.Clear()
        Dim intItemIndex_CSC As Integer = -1
        For Each objDBInfo As FENSALIXDatabaseConnectInfo In FENSALIXDatabaseConnectInfoList.GetDatabaseConnectInfos()
            ' Only system, enabled and fixed connections are listed. The main database is
            ' preselected, and if several match, the last one wins.
            If objDBInfo.IsSystem AndAlso objDBInfo.IsEnabled AndAlso objDBInfo.IsFixed Then
                If objDBInfo.IsCAFMainDataBase() Then
                    intItemIndex_CSC = Me.cboDBInfoList.Items.Add(New FENSALIXComboDBInfo() With {.DBInfo = objDBInfo}).Index
                Else
                    Me.cboDBInfoList.Items.Add(New FENSALIXComboDBInfo() With {.DBInfo = objDBInfo})
                End If
            End If
        Next
        If intItemIndex_CSC >= 0 Then cboDBInfoList.SelectedIndex = intItemIndex_CSC

        ' With no databases listed, table mode cannot work, so the form switches to typed SQL.
        If Me.cboDBInfoList.Items.Count = 0 Then
            optSelectFromTableOrView.Enabled = False
            optEnterSQLQuery.Checked = True
        End If
    End Sub

    Private ReadOnly Property SelectedDBInfo() As FENSALIXDatabaseConnectInfo
        Get
            ' Returns Nothing when the selected value is not a FENSALIXComboDBInfo.
            Dim objSelectedItem As FENSALIXComboDBInfo = TryCast(cboDBInfoList.SelectedValue, FENSALIXComboDBInfo)
            Dim DBInfo As FENSALIXDatabaseConnectInfo = Nothing
            If Not (objSelectedItem Is Nothing) Then DBInfo = objSelectedItem.DBInfo
            Return DBInfo
        End Get
    End Property

    ''' <summary>
    ''' ThrowException is True during load, so errors rethrow to OnLoadSafe. On later database
    ''' changes it is False, so errors are shown and the table list is left cleared and disabled.
    ''' </summary>
    Private Sub LoadTablesCombo(ThrowException As Boolean)
        cboTables.Items.Clear()

        Dim DBInfo As FENSALIXDatabaseConnectInfo = SelectedDBInfo
        If (DBInfo Is Nothing) Then
            cboTables.Enabled = False
            Exit Sub
        End If

        ' Still filled when typed-SQL mode is active, but only enabled in table mode.
        cboTables.Enabled = Me.optSelectFromTableOrView.Checked

        Try
            ' Lists base tables and views of the catalog named by the connection's physical
            ' database name, with single quotes doubled for the string literal.
            Dim SQL As String = "SELECT [TABLE_NAME] FROM INFORMATION_SCHEMA.TABLES WHERE ([TABLE_TYPE] = 'BASE TABLE' OR [TABLE_TYPE]='VIEW') AND [TABLE_CATALOG]='" & Replace(DBInfo.PhysicalDatabaseName, "'", "''") & "' ORDER BY [TABLE_NAME] ASC"
            Dim objSQLLibrary As CCCSQLLibrary = FENSALIXObjectFactory.CreateObject(Of CCCSQLLibrary)(Me)
            Dim tbl As New DataTable
            ' The column is declared up front so row("TABLE_NAME") resolves even when the query
            ' returns no rows.
            tbl.Columns.Add("TABLE_NAME", GetType(String))
            objSQLLibrary.ExecuteFillDataTable(DBInfo, SQL, tbl)

            Dim objDataRows() As DataRow = tbl.Select()
            For Each row As DataRow In objDataRows
                Me.cboTables.Items.Add(CType(row("TABLE_NAME"), String))
            Next
        Catch ex As Exception
            If ThrowException Then Throw
            cboTables.Items.Clear()
            cboTables.Enabled = False
            FENSALIXMessagePresentation.ShowMessage(ex.Message, "Could Not Load Tables", Me, Me, MessageIconType.ErrorMessage, MessageType.DialogMessage)
        End Try
    End Sub

    ''' <summary>
    ''' Nested adapter that points the data command library at the chosen connection via SetDBInfo
    ''' before each command runs.
    ''' </summary>
    Private Class CCCSQLLibrary
        Inherits DataAccess.FENSALIXDataTableAdapter

        Public Sub ExecuteFillDataTable(DBInfo As FENSALIXDatabaseConnectInfo, SQL As String, tbl As DataTable)
            FENSALIXCheck.CheckNotNothing(DBInfo, "DBInfo")
            FENSALIXCheck.CheckNotNothing(tbl, "tbl")
            SetDBInfo(DBInfo)

            Dim objDataCommandParameters As New DataAccess.FENSALIXDataCommandParameters(SQL, CommandType.Text, "", Nothing)
            Me.DataCommandLibrary.CommandExecuteFillDataTable(objDataCommandParameters, tbl)
        End Sub

        Public Function RunQuery(DBInfo As FENSALIXDatabaseConnectInfo, SQL As String) As FENSALIXDataTable
            FENSALIXCheck.CheckNotNothing(DBInfo, "DBInfo")
            SetDBInfo(DBInfo)

            ' The result table carries its DBInfo, and reload is switched off after filling, so it
            ' holds one ad hoc result set.
            Dim tbl As New FENSALIXAdHocDataTable()
            tbl.DBInfo = DBInfo

            Dim objDataCommandParameters As New DataAccess.FENSALIXDataCommandParameters(SQL, CommandType.Text, "", Nothing)
            Me.DataCommandLibrary.CommandExecuteFillDataTable(objDataCommandParameters, tbl)
            tbl.AllowReloadData = False
            ' Metadata is inferred from the filled columns so the grid's default view can show
            ' every column.
            tbl.InferMissingMetaData()

            Return tbl
        End Function
    End Class

    Private Sub cboDBInfoList_SelectedIndexChanged(sender As Object, e As EventArgs)
        LoadTablesCombo(False)
    End Sub

    Private Sub optSelectFromTableOrView_CheckedChanged(sender As Object, e As EventArgs) Handles optSelectFromTableOrView.CheckedChanged
        ' Table mode enables the table list and makes the SQL text box read-only; typed mode does
        ' the reverse.
        cboTables.Enabled = optSelectFromTableOrView.Checked
        txtSQL.ReadOnly = optSelectFromTableOrView.Checked
    End Sub
End Class
