' Provides a dialog for writing SQL text against one database connection, with pick lists of
' operators, SQL functions and aggregate functions whose values are inserted into the text at the
' caret. Initialise must be called first: it sets the connection, fills the three combos from
' filter-operator metadata and embedded XML resources, and attaches the system-values editor to
' the text box. Validation runs the text through the expression validator against DatabaseInfo. OK
' closes with DialogResult.OK only when no rules are broken, Execute only reports success, and
' Browse validates and then shows the query's rows in a modal grid.
Imports System.Windows.Forms
Imports System.IO
Imports System.Collections.Generic
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXDataSourceManagerSQLEditor

    ''' <summary>
    ''' Connection used for validation and browsing; Initialise sets it, and DatabaseInfo falls back
    ''' to the default connection if it is read while still Nothing.
    ''' </summary>
    Private m_dbinfo As FENSALIXDatabaseConnectInfo
	''' <summary>
	''' These two flags stop the function combos from clearing each other in a loop: each
	''' ValueChanged handler raises the other combo's flag before blanking it, so the re-entrant
	''' ValueChanged on the other combo is ignored.
	''' </summary>
	Private blnIgnoreAggFunctionValueChange As Boolean = False
	Private blnIgnoreFunctionValueChange As Boolean = False

    ''' <summary>
    ''' Returns an empty list when there is no calling form; otherwise the help panel supplies
    ''' default data source IDs for that application context.
    ''' </summary>
    Public Overrides Function GetHelpAdditionalContextDataSourceIDs() As IEnumerable(Of Guid)
        Dim mylist As New List(Of Guid)
        Dim app As ICCCApplicationContext = Me.CallingForm
        If Not app Is Nothing Then
            mylist.AddRange(FENSALIXHelpContextPanel.GetContextDefaultDataSourceIDs(app))
        End If
        Return mylist
    End Function

    Public Overrides Function GetHelpAdditionalContexts() As IEnumerable(Of String)
        Dim mylist As New List(Of String)
        Dim app As ICCCApplicationContext = Me.CallingForm
        If Not app Is Nothing Then
            mylist.AddRange(FENSALIXHelpContextPanel.GetHelpDefaultContexts(app))
        End If
        Return mylist
    End Function


    Public ReadOnly Property DatabaseName() As String
        Get
            Return Me.DatabaseInfo.PhysicalDatabaseName
        End Get
    End Property

    Public ReadOnly Property DatabaseInfo() As FENSALIXDatabaseConnectInfo
        Get
            ' Filled lazily so DatabaseName works even if Initialise was never called.
            If m_dbinfo Is Nothing Then
                m_dbinfo = FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo
            End If
            Return m_dbinfo
        End Get
    End Property

    Public Property SQLText() As String
        Get
            Return txtSQLText.Text
        End Get
        Set(ByVal Value As String)
            txtSQLText.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' Overload for callers with no connection of their own; uses the default connection.
    ''' </summary>
    Public Sub Initialise(ByVal InitialText As String)
        Initialise(InitialText, FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo)
    End Sub

    Public Overridable Sub Initialise(ByVal InitialText As String, ByVal dbinfo As FENSALIXDatabaseConnectInfo)
        ' Must be assigned before DatabaseName is read on the next line, or the text box would
        ' show the default connection's name.
        m_dbinfo = dbinfo

        txtDatabase.Text = Me.DatabaseName
        txtSQLText.Text = InitialText

        Dim dt As FENSALIX_Reference_FilterOperatorDataTable
        dt = FENSALIXMetaData.GetFilterOperators(False)

        ' DataTable.Select filters to operators whose IncludesNegative column is False and binds
        ' the resulting row array; Expression is both shown and inserted.
        cboOperators.SetDataBinding(dt.Select(dt.IncludesNegativeColumn.ColumnName & "=False"), "")
        cboOperators.ValueMember = "Expression"
        cboOperators.DisplayMember = "Expression"

        ' Functions display ExpressionName but insert the Expression value into the SQL text.
        cboFunctions.SetDataBinding(GetExpressionListSQL(), "")
        cboFunctions.ValueMember = "Expression"
        cboFunctions.DisplayMember = "ExpressionName"

        cboAggFunctions.SetDataBinding(GetAggFunctionsListSQL(), "")
        cboAggFunctions.ValueMember = "Expression"
        cboAggFunctions.DisplayMember = "ExpressionName"

        Me.FensalixExpressionFieldEdit_SystemValues1.Initialise(txtSQLText, Nothing)
        btnExecute.Visible = True
        cboAggFunctions.Visible = True
        btnAddAggFunction.Visible = True
        lblAggFunction.Visible = True

        btnExecute.Image = BrivaBexResourcesLibrary.ValidateSmall

    End Sub

    Protected Overridable Function GetExpressionListSQL() As ExpressionListDataSet.DataTableExpressionsDataTable
        Dim dt As New ExpressionListDataSet.DataTableExpressionsDataTable
        ' The list comes from XML bytes held as an embedded resource; subclasses can override this
        ' to supply a different list.
        Dim ms As New IO.MemoryStream(My.Resources.functionsSQL)
        dt.ReadXml(ms)
        Return dt
    End Function

    Protected Overridable Function GetAggFunctionsListSQL() As ExpressionListDataSet.DataTableExpressionsDataTable
        Dim dt As New ExpressionListDataSet.DataTableExpressionsDataTable
        Dim ms As New IO.MemoryStream(My.Resources.AggfunctionsSQL)
        dt.ReadXml(ms)
        Return dt
    End Function

	Private Sub cboFunctions_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFunctions.ValueChanged
		If Not blnIgnoreFunctionValueChange Then
			blnIgnoreAggFunctionValueChange = True
			' Setting Value raises cboAggFunctions_ValueChanged, which the flag suppresses so it
			' does not clear this combo in return.
			cboAggFunctions.Value = Nothing
			blnIgnoreAggFunctionValueChange = False

			'Show the function description
			If cboFunctions.SelectedIndex >= 0 Then
				txtFunctionDesc.Text = CType(cboFunctions.SelectedItem, DataRowView)("ExpressionDescription")
			Else
				txtFunctionDesc.Text = ""
			End If
		End If
	End Sub
	''' <summary>
	''' Mirror of cboFunctions_ValueChanged, keeping only one of the two function combos selected at
	''' a time and the description tied to that selection.
	''' </summary>
	Private Sub cboAggFunctions_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAggFunctions.ValueChanged
		If Not blnIgnoreAggFunctionValueChange Then
			blnIgnoreFunctionValueChange = True
			cboFunctions.Value = Nothing
			blnIgnoreFunctionValueChange = False


			'Show the function description
			If cboAggFunctions.SelectedIndex >= 0 Then
				txtFunctionDesc.Text = CType(cboAggFunctions.SelectedItem, DataRowView)("ExpressionDescription")
			Else
				txtFunctionDesc.Text = ""
			End If
		End If
	End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click

        ' Validation runs first, so blank or failing SQL is never loaded into the grid.
        Dim mybr As FENSALIXBrokenRulesList = ValidateSQLText()
        If Not mybr.IsAllValid Then
			FENSALIXMessagePresentation.ShowValidationMessage(mybr, "SQL Text", Me, btnBrowse)
            Exit Sub
        End If

        Dim myds As FENSALIXAdHocDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIXAdHocDataTable)(Me)
        myds.DBInfo = Me.DatabaseInfo
        myds.TableName = "SQL Text"
        ' Executes SQLText against DatabaseInfo and fills myds with the result rows.
        myds.TableAdapter.LoadFromCommandText(myds, Me.SQLText)

        Dim myview As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(myds)
        myview.Columns.AddAllColumns(True, False)
        Dim dgfrm As FENSALIXBrowseDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIXBrowseDataTable)(Me)
        dgfrm.Initialise(myds, myview, True, True, True, False)

        FENSALIXFormOpener.OpenFormModal(dgfrm, Me)

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' OK and Execute share Validate; the passed control decides whether a successful check
        ' closes the dialog or only shows a message.
        Validate(btnOK)
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnAddOperator_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddOperator.Click
        AddText(cboOperators)
    End Sub

    Private Sub btnAddFunction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddFunction.Click
        AddText(cboFunctions)
    End Sub

    Private Sub btnAddAggFunction_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAddAggFunction.Click
        AddText(cboAggFunctions)
    End Sub

    Private Sub btnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopy.Click
        ' Wraps the database name in square brackets; for example, Sales is copied as [Sales],
        ' ready to paste as a bracketed identifier.
        My.Computer.Clipboard.SetText(String.Format("[{0}]", txtDatabase.Text))
    End Sub

    ''' <summary>
    ''' Replaces the text box selection, or inserts at the caret, with the combo's value, then
    ''' clears the combo. Blank values are ignored, and controls of any other type do nothing.
    ''' </summary>
    Protected Overridable Sub AddText(ByVal ctl As System.Windows.Forms.Control)
        If TypeOf ctl Is Janus.Windows.EditControls.UIComboBox Then
            Dim cbo As Janus.Windows.EditControls.UIComboBox = CType(ctl, Janus.Windows.EditControls.UIComboBox)
            If Not FENSALIXBlankLibrary.IsBlank(cbo.SelectedValue) Then
                txtSQLText.SelectedText = cbo.SelectedValue
                ' Clearing the combo after insertion means the next pick starts from an empty
                ' selection.
                cbo.SelectedValue = Nothing
            End If
            cbo = Nothing
        ElseIf TypeOf ctl Is Janus.Windows.GridEX.EditControls.MultiColumnCombo Then
            Dim cbo As Janus.Windows.GridEX.EditControls.MultiColumnCombo = CType(ctl, Janus.Windows.GridEX.EditControls.MultiColumnCombo)
            If Not FENSALIXBlankLibrary.IsBlank(cbo.Value) Then
                txtSQLText.SelectedText = cbo.Value
                ' For the function combos this raises ValueChanged, whose handlers then clear the
                ' other combo and refresh the description.
                cbo.Value = Nothing
            End If
            cbo = Nothing
        End If
    End Sub

    Private Sub btnExecute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExecute.Click
        Validate(btnExecute)
    End Sub

    ''' <summary>
    ''' On success, only btnOK sets DialogResult.OK and closes the form; any other caller gets an
    ''' information message. On failure, the broken rules are shown against the calling control.
    ''' </summary>
    Protected Overridable Sub Validate(ByVal CallingControl As Control)
        Dim mybr As FENSALIXBrokenRulesList = ValidateSQLText()
        If mybr.IsAllValid Then
            If CallingControl Is btnOK Then
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            Else
				FENSALIXMessagePresentation.ShowMessage("SQL Text successfully validated.", "SQL Text", Me, CallingControl, MessageIconType.InfoMessage)
            End If
        Else
			FENSALIXMessagePresentation.ShowValidationMessage(mybr, "SQL Text", Me, CallingControl)
        End If
    End Sub

    ''' <summary>
    ''' Blank text yields a single broken rule without contacting the database; otherwise the rules
    ''' come from executing the text against DatabaseInfo.
    ''' </summary>
    Protected Overridable Function ValidateSQLText() As FENSALIXBrokenRulesList
        Dim mybr As New FENSALIXBrokenRulesList
        If FENSALIXBlankLibrary.IsBlank(Me.SQLText) Then
            mybr.Add("SQL text cannot be blank")
        Else
            mybr.AppendRules(FENSALIXExpressionValidation.ExecuteExpressionSQL(Me.SQLText, Me.DatabaseInfo, Nothing))
        End If
        Return mybr
    End Function

End Class
