' Lets a user build, check and test an expression for a report column in one of three modes: SQL
' Server, simple expression or RDL. After construction, Initialise must be called. It picks the
' mode, stores the column context in fields, fills the pick lists from embedded XML resources and
' lays out the panels. The Add buttons insert the chosen column, operator or function at the caret
' through AddText. Parse, OK and Execute go through ParseExpression or ExecuteExpression, which
' gather broken rules from the validation library according to the mode. OK closes the dialog with
' DialogResult.OK only when the rules pass or the user accepts them.
Option Strict On

#Region "Imports"
Imports EvlaVan.TorbeRel.VallaDor
Imports System.IO
#End Region

Public Class FENSALIXExpressionFieldEdit
    Inherits FENSALIXBaseDialogForm

#Region "Member Variables"

    ''' <summary>
    ''' The mode decides which function lists are bound, how an inserted column reference is written
    ''' and which validator runs.
    ''' </summary>
    Private Enum ExpressionEditMode
        SQL = 0
        SimpleExpression = 1
        RDLExpression = 2
    End Enum
    ''' <summary>
    ''' Set only in Initialise, and every later handler branches on it. Before Initialise runs it
    ''' holds the enum default of 0, which is SQL.
    ''' </summary>
    Private m_ExpressionEditMode As ExpressionEditMode
    ''' <summary>
    ''' May be Nothing. In that case the data source panel is collapsed and DataSourceName can only
    ''' come from m_DataSourceName.
    ''' </summary>
    Private m_AvailableColumns As ICCCAvailableColumnList
    Private m_ExpressionDataType As Type
    Private m_DataSourceName As String
    Private m_GroupByExpressions As String
    ''' <summary>
    ''' Nothing means no aggregate was supplied. A value of None makes the SQL check use the
    ''' expression text itself as the group-by, and with a report present it hides the Execute
    ''' button.
    ''' </summary>
    Private m_ColumnAggregate As AggregateFunction?
    Private m_FieldOperator As FilterOperator
    ''' <summary>
    ''' These two flags let each function combo clear the other without the other's handler firing
    ''' back and wiping the description just shown.
    ''' </summary>
    Private blnIgnoreAggFunctionValueChange As Boolean = False
    Private blnIgnoreFunctionValueChange As Boolean = False
    Private m_dstReport As FENSALIXReportDataSet
    Private m_ColumnCaption As String
    ''' <summary>
    ''' Built on first use by ReportView and cached for the life of the dialog.
    ''' </summary>
    Private m_dstReportDataView As FENSALIXDataViewDataSet

#End Region

#Region "Form Events"

    ''' <summary>
    ''' Returns an empty list when there is no calling context, so callers can always enumerate the
    ''' result.
    ''' </summary>
    Public Overrides Function GetHelpAdditionalContextDataSourceIDs() As IEnumerable(Of Guid)
        Dim lstDataSourceIDs As New List(Of Guid)
        Dim objCallingContext As ICCCApplicationContext = CallingForm
        If objCallingContext IsNot Nothing Then
            lstDataSourceIDs.AddRange(FENSALIXHelpContextPanel.GetContextDefaultDataSourceIDs(objCallingContext))
        End If
        Return lstDataSourceIDs
    End Function

    Public Overrides Function GetHelpAdditionalContexts() As IEnumerable(Of String)
        Dim lstContexts As New List(Of String)
        Dim objCallingContext As ICCCApplicationContext = CallingForm
        If objCallingContext IsNot Nothing Then
            lstContexts.AddRange(FENSALIXHelpContextPanel.GetHelpDefaultContexts(objCallingContext))
        End If
        Return lstContexts
    End Function

    ''' <summary>
    ''' Each call reads the embedded XML into a new typed table, so each binding gets its own copy.
    ''' Simple and RDL modes bind this list.
    ''' </summary>
    Private Function GetExpressionList() As ExpressionListDataSet.DataTableExpressionsDataTable
        Dim dtbExpressionList As New ExpressionListDataSet.DataTableExpressionsDataTable
        Dim objStream = New MemoryStream(My.Resources.functionsADONET)
        dtbExpressionList.ReadXml(objStream)

        Return dtbExpressionList
    End Function
    ''' <summary>
    ''' The scalar function list for SQL mode, loaded the same way from its own resource.
    ''' </summary>
    Private Function GetExpressionListSQL() As ExpressionListDataSet.DataTableExpressionsDataTable
        Dim dtbExpressionList As New ExpressionListDataSet.DataTableExpressionsDataTable
        Dim objStream = New MemoryStream(My.Resources.functionsSQL)
        dtbExpressionList.ReadXml(objStream)

        Return dtbExpressionList
    End Function
    ''' <summary>
    ''' The aggregate function list, bound to cboAggFunctions only in SQL mode.
    ''' </summary>
    Private Function GetAggFunctionsListSQL() As ExpressionListDataSet.DataTableExpressionsDataTable
        Dim dtbExpressionList As New ExpressionListDataSet.DataTableExpressionsDataTable
        Dim objStream = New MemoryStream(My.Resources.AggfunctionsSQL)
        dtbExpressionList.ReadXml(objStream)

        Return dtbExpressionList
    End Function

    ''' <summary>
    ''' An explicit name wins. Len treats Nothing as 0, so Nothing or "" falls through to the column
    ''' list: the caption for an OLE DB source, otherwise the data source name. For example, a
    ''' passed name of "" with a non-OLE DB list named Sales gives "Sales". With neither available
    ''' it returns Nothing.
    ''' </summary>
    Public ReadOnly Property DataSourceName As String
        Get
            If Len(m_DataSourceName) > 0 Then
                Return m_DataSourceName
            ElseIf m_AvailableColumns IsNot Nothing Then
                If m_AvailableColumns.DataSourceDefinition.IsOLEDB Then
                    Return m_AvailableColumns.DataSourceDefinition.DataSourceRow.Caption
                Else
                    Return m_AvailableColumns.DataSourceDefinition.DataSourceRow.DataSourceName
                End If
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Only builds the controls. Initialise must follow before the dialog is usable.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Passes GenerateRDL as False, so the mode is decided by ColumnType alone.
    ''' </summary>
    Public Sub Initialise(ByVal InitialText As String, _
                            ByVal AvailableColumns As ICCCAvailableColumnList, _
                            ByVal ColumnType As ColumnType, _
                            ByVal ExpressionDataType As Type, _
                            ByVal DataSourceName As String, _
                            ByVal Report As FENSALIXReportDataSet, _
                            ByVal ColumnCaption As String, _
                            ByVal ColumnAggregate As AggregateFunction?, _
                            ByVal GroupByExpressions As String, _
                            ByVal FieldOperator As FilterOperator)
        Initialise(InitialText, AvailableColumns, ColumnType, ExpressionDataType, DataSourceName, _
                    Report, ColumnCaption, ColumnAggregate, GroupByExpressions, FieldOperator, False)
    End Sub
    ''' <summary>
    ''' GenerateRDL outranks ColumnType. An ExpressionColumn with GenerateRDL True gives RDL mode,
    ''' an ExpressionColumn alone gives simple mode, and anything else gives SQL mode.
    ''' </summary>
    Public Sub Initialise(ByVal InitialText As String, _
                            ByVal AvailableColumns As ICCCAvailableColumnList, _
                            ByVal ColumnType As ColumnType, _
                            ByVal ExpressionDataType As Type, _
                            ByVal DataSourceName As String, _
                            ByVal Report As FENSALIXReportDataSet, _
                            ByVal ColumnCaption As String, _
                            ByVal ColumnAggregate As AggregateFunction?, _
                            ByVal GroupByExpressions As String, _
                            ByVal FieldOperator As FilterOperator, _
                            ByVal GenerateRDL As Boolean)

        Me.m_AvailableColumns = AvailableColumns
        If GenerateRDL Then
            m_ExpressionEditMode = ExpressionEditMode.RDLExpression
        ElseIf ColumnType = EvlaVan.TorbeRel.VallaDor.ColumnType.ExpressionColumn Then
            m_ExpressionEditMode = ExpressionEditMode.SimpleExpression
        Else
            m_ExpressionEditMode = ExpressionEditMode.SQL
        End If
        Me.m_ExpressionDataType = ExpressionDataType
        Me.m_DataSourceName = DataSourceName
        Me.m_dstReport = Report
        Me.m_ColumnCaption = ColumnCaption
        Me.m_GroupByExpressions = GroupByExpressions
        Me.m_ColumnAggregate = ColumnAggregate
        Me.m_FieldOperator = FieldOperator

        ' Read through the property after the fields are set, so the fallback sees the new column
        ' list and name.
        txtDataSource.Text = Me.DataSourceName

        If Me.m_AvailableColumns IsNot Nothing Then

            ' Ad hoc columns are offered in the column combo only in SQL mode.
            Dim blnShowAdHocColumns As Boolean = (m_ExpressionEditMode = ExpressionEditMode.SQL)

            Me.FensalixAvailableColumnCombo1.Initialise(Me.m_AvailableColumns, Nothing, AvailableColumnPermissionMode.None, blnShowAdHocColumns)

        End If

        Me.txtExpression.Text = InitialText


        ' Only operators whose IncludesNegative value is false are bound.
        Dim dtbFilterOperatorsData As FENSALIX_Reference_FilterOperatorDataTable = FENSALIXMetaData.GetFilterOperators()
        ' Only operators without a negative form are listed. The filter is a DataTable.Select
        ' expression, so the boolean must be in the form Boolean.FalseString gives.
        Me.cboOperators.SetDataBinding(dtbFilterOperatorsData.Select(dtbFilterOperatorsData.IncludesNegativeColumn.ColumnName + "=" + Boolean.FalseString), Nothing)
        Me.cboOperators.ValueMember = "Expression"
        Me.cboOperators.DisplayMember = "Expression"

        If m_ExpressionEditMode = ExpressionEditMode.SimpleExpression Then
            Me.cboFunctions.SetDataBinding(Me.GetExpressionList(), Nothing)
            Me.cboFunctions.ValueMember = "Expression"
            Me.cboFunctions.DisplayMember = "ExpressionName"

            ' The lines below stack the label 5 pixels under the description box and stretch the
            ' expression box down to 6 pixels above Parse. For example, with btnParse.Top at 400
            ' and txtExpression.Top at 200, the height becomes 194.
            Me.Text = "Expression Editor (Simple Expression)"
            Me.pnlCore.Visible = True
            Me.pnlAggFunctions.Visible = True
            Me.txtFunctionDesc.Visible = True

            Me.lblExpression.Top = Me.txtFunctionDesc.Bottom + 5
            Me.txtExpression.Top = lblExpression.Bottom + 1
            Dim intButtonTop As Integer = Me.btnParse.Top - 6
            Me.txtExpression.Height = intButtonTop - Me.txtExpression.Top


        ElseIf m_ExpressionEditMode = ExpressionEditMode.SQL Then

            Me.cboFunctions.SetDataBinding(Me.GetExpressionListSQL(), Nothing)
            Me.cboFunctions.ValueMember = "Expression"
            Me.cboFunctions.DisplayMember = "ExpressionName"

            Me.Text = "Expression Editor (SQL Server Expression)"
            ' Only SQL mode binds the aggregate list. The other modes leave cboAggFunctions
            ' unbound.
            Me.cboAggFunctions.SetDataBinding(Me.GetAggFunctionsListSQL(), Nothing)
            Me.cboAggFunctions.ValueMember = "Expression"
            Me.cboAggFunctions.DisplayMember = "ExpressionName"


            Me.pnlCore.Visible = True
            Me.pnlAggFunctions.Visible = True
            Me.txtFunctionDesc.Visible = True
            Me.lblExpression.Top = Me.txtFunctionDesc.Bottom + 5
            Me.txtExpression.Top = lblExpression.Bottom + 1

            Dim intButtonTop As Integer = Me.btnParse.Top - 6
            Me.txtExpression.Height = intButtonTop - Me.txtExpression.Top

        Else
            ' RDL mode binds the simple-expression list but hides all the function panels, and
            ' moves the label up to where pnlCore sat.
            Me.cboFunctions.SetDataBinding(Me.GetExpressionList, Nothing)
            Me.cboFunctions.ValueMember = "Expression"
            Me.cboFunctions.DisplayMember = "ExpressionName"

            Me.Text = "Expression Editor (RDL Expression)"
            Me.pnlCore.Visible = False
            Me.pnlAggFunctions.Visible = False
            Me.txtFunctionDesc.Visible = False
            Me.lblExpression.Top = Me.pnlCore.Top
            Me.txtExpression.Top = lblExpression.Bottom + 1

            Dim intButtonTop As Integer = Me.btnParse.Top - 6
            Me.txtExpression.Height = intButtonTop - Me.txtExpression.Top
        End If

        ' The system values control is given the expression box it will insert into, plus the
        ' report.
        FensalixExpressionFieldEdit_SystemValues1.Initialise(txtExpression, m_dstReport)

        ' If this is an OLE DB dataset then do not allow column selection
        If m_AvailableColumns Is Nothing Then
            ' The panels move up into the data source panel's slot and are stacked in order: core,
            ' then aggregates, then the description.
            pnlDataSource.Visible = False
            pnlCore.Top = pnlDataSource.Top
            pnlAggFunctions.Top = pnlCore.Top + pnlCore.Height
            txtFunctionDesc.Top = pnlAggFunctions.Top + pnlAggFunctions.Height
        End If

        ' Only remove the 'execute' button if this data is being entered for a data view
        If m_dstReport IsNot Nothing AndAlso ColumnAggregate.HasValue AndAlso ColumnAggregate = AggregateFunction.None Then
            btnExecute.Visible = False
            pnlAggFunctions.Visible = False
            txtFunctionDesc.Top = pnlCore.Top + pnlCore.Height
            ' Cleared because ParseExpression already uses the expression text as the group-by
            ' whenever the aggregate is None.
            m_GroupByExpressions = Nothing
        Else
            ' This overrides the visibility set in the mode branches above: Execute and the
            ' aggregate panel show in every mode except RDL.
            btnExecute.Visible = (m_ExpressionEditMode <> ExpressionEditMode.RDLExpression)
            pnlAggFunctions.Visible = (m_ExpressionEditMode <> ExpressionEditMode.RDLExpression)
        End If

        ' Runs last, so the description box fills whatever gap is left above the label after all
        ' the moves.
        txtFunctionDesc.Height = Me.lblExpression.Top - txtFunctionDesc.Top

        Me.btnParse.Image = BrivaBexResourcesLibrary.ValidateSmall

    End Sub

    ''' <summary>
    ''' OK validates at strict level. Any closing of the dialog happens inside ParseExpression.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Me.ParseExpression(btnOK, EnforcementLevel.StrictEnforcement)
    End Sub

    ''' <summary>
    ''' The text box is the only store for the expression. The validators and the caller both read
    ''' it here.
    ''' </summary>
    Public Property ExpressionText() As String
        Get
            Return txtExpression.Text
        End Get
        Set(ByVal value As String)
            txtExpression.Text = value
        End Set
    End Property

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' In simple and RDL modes a column is inserted as [Amount]. In SQL mode it is qualified with
    ''' DataSourceName, as in [Sales].[Amount]. The combo is cleared afterwards, so the same column
    ''' must be picked again to insert it twice.
    ''' </summary>
    Private Sub btnAddColumn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAddColumn.Click
        If Not FENSALIXBlankLibrary.IsBlank(Me.FensalixAvailableColumnCombo1.SelectedValue) Then
            If m_ExpressionEditMode = ExpressionEditMode.SimpleExpression OrElse m_ExpressionEditMode = ExpressionEditMode.RDLExpression Then
                Me.AddText(String.Format("[{0}]", CStr(FensalixAvailableColumnCombo1.SelectedValue)))
            Else
                Me.AddText(String.Format("[{0}].[{1}]", Me.DataSourceName, CStr(FensalixAvailableColumnCombo1.SelectedValue)))
            End If
            FensalixAvailableColumnCombo1.SelectedValue = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Inserts the operator's Expression text and clears the combo, ready for the next pick.
    ''' </summary>
    Private Sub btnAddOperator_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAddOperator.Click
        If Not FENSALIXBlankLibrary.IsBlank(Me.cboOperators.Value) Then
            Me.AddText(CStr(Me.cboOperators.Value))
            Me.cboOperators.Value = Nothing
        End If
    End Sub

    Private Sub btnAddFunction_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAddFunction.Click
        If Not FENSALIXBlankLibrary.IsBlank(Me.cboFunctions.Value) Then
            Me.AddText(CStr(Me.cboFunctions.Value))
            Me.cboFunctions.Value = Nothing
        End If
    End Sub

    Private Sub btnAddAggFunction_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAddAggFunction.Click
        If Not FENSALIXBlankLibrary.IsBlank(Me.cboAggFunctions.Value) Then
            Me.AddText(CStr(Me.cboAggFunctions.Value))
            Me.cboAggFunctions.Value = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Setting SelectedText replaces any highlighted text, or inserts at the caret when nothing is
    ''' selected.
    ''' </summary>
    Private Sub AddText(ByVal TextToAdd As String)

        Me.txtExpression.SelectedText = TextToAdd

    End Sub

    ''' <summary>
    ''' Picking a function clears the aggregate combo under the guard flag, so
    ''' cboAggFunctions_ValueChanged does not clear this combo in turn. The description comes from
    ''' the ExpressionDescription column of the selected row, and is blanked when nothing is
    ''' selected.
    ''' </summary>
    Private Sub cboFunctions_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboFunctions.ValueChanged
        If blnIgnoreFunctionValueChange = False Then
            blnIgnoreAggFunctionValueChange = True
            cboAggFunctions.Value = Nothing
            blnIgnoreAggFunctionValueChange = False
            If cboFunctions.SelectedIndex >= 0 Then
                txtFunctionDesc.Text = CStr(CType(cboFunctions.SelectedItem, DataRowView).Item("ExpressionDescription"))
            Else
                txtFunctionDesc.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' The mirror of cboFunctions_ValueChanged, with the roles of the two combos and flags swapped.
    ''' </summary>
    Private Sub cboAggFunctions_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboAggFunctions.ValueChanged
        If blnIgnoreAggFunctionValueChange = False Then
            blnIgnoreFunctionValueChange = True
            cboFunctions.Value = Nothing
            blnIgnoreFunctionValueChange = False
            If cboAggFunctions.SelectedIndex >= 0 Then
                txtFunctionDesc.Text = CStr(CType(cboAggFunctions.SelectedItem, DataRowView).Item("ExpressionDescription"))
            Else
                txtFunctionDesc.Text = ""
            End If
        End If
    End Sub

#End Region

#Region "Information Methods"

    ''' <summary>
    ''' Parse validates at warning level and only reports the result. It never closes the dialog.
    ''' </summary>
    Private Sub btnParse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnParse.Click

        Me.ParseExpression(btnParse, EnforcementLevel.WarningEnforcement)

    End Sub

    ''' <summary>
    ''' A SQL BETWEEN field is checked first. If SplitString gives fewer than two values, such as
    ''' for "5", a help message is shown and the method returns before any other validation. After
    ''' that, exactly one branch collects rules: blank text, simple, or SQL. RDL mode gets only the
    ''' blank check, so any non-blank RDL text passes.
    ''' </summary>
    Private Sub ParseExpression(ByVal CallingControl As Control, ByVal RuleEnforcementLevel As EnforcementLevel)

        Dim cbrBrokenRulesList As New FENSALIXBrokenRulesList

        If m_ExpressionEditMode = ExpressionEditMode.SQL AndAlso m_FieldOperator = FilterOperator.OperatorBetween Then
            Dim vstrValues() As String = FENSALIXStringEscapingLibrary.SplitString(ExpressionText)

            If vstrValues Is Nothing OrElse vstrValues.Length < 2 Then

                Dim strHelpFile As String = "8E56D5E5-9B01-4697-B005-1E91A9781671.htm#BetweenOperator"
                FENSALIXMessagePresentation.ShowMessage(String.Format("The BETWEEN operator requires two values separated by a comma. Any other commas or backslashes need to be preceeded by a backslash to work properly. Click ""Help"" (above) for more details"), "Expression Error", Me, CallingControl, MessageIconType.ErrorMessage, MessageType.DialogMessage, FENSALIXMessagePresentation.FENSALIXCustomMessageType.Help, strHelpFile)

                Exit Sub
            End If
        End If

        If FENSALIXBlankLibrary.IsBlank(Me.ExpressionText) Then
            cbrBrokenRulesList.Add("You must enter some text for the Expression")

        ElseIf m_ExpressionEditMode = ExpressionEditMode.SimpleExpression Then

            cbrBrokenRulesList.AppendRules(FENSALIXExpressionValidation.ValidateExpressionADO(Me.ExpressionText, m_ColumnCaption, Me.m_AvailableColumns, Me.m_ExpressionDataType, RuleEnforcementLevel))

        ElseIf m_ExpressionEditMode = ExpressionEditMode.SQL Then

            Dim strDataSourceName As String = Me.DataSourceName
            Dim strGroupBy As String = m_GroupByExpressions

            ' For example, with the aggregate set to None and the text [Sales].[Region], the check
            ' runs with [Sales].[Region] as the group-by instead of m_GroupByExpressions.
            If m_ColumnAggregate.HasValue AndAlso m_ColumnAggregate.Value = AggregateFunction.None Then
                strGroupBy = Me.ExpressionText
            End If

            ' With a report, SQL validation runs inside a transaction scope on the connection
            ' found for the report's data table, and the scope is completed after the call.
            ' Without a report, the same validation is called with no scope.
            If m_dstReport IsNot Nothing Then
                Dim dcnDataConnection As FENSALIXDatabaseConnectInfo = FENSALIXDatabaseConnectInfoList.FindDatabaseConnectInfo(FENSALIXDataTableFactory.CreateDataTable(m_dstReport, False, False), m_dstReport)

                Using conScopeConnect As New FENSALIXTransactionScope(dcnDataConnection)
                    cbrBrokenRulesList.AppendRules(FENSALIXExpressionValidation.ValidateExpressionSQL(Me.ExpressionText, m_ColumnCaption, Me.m_AvailableColumns, Me.m_ExpressionDataType, strDataSourceName, strGroupBy, m_FieldOperator, RuleEnforcementLevel, True, m_dstReport))
                    conScopeConnect.Complete()
                End Using
            Else
                cbrBrokenRulesList.AppendRules(FENSALIXExpressionValidation.ValidateExpressionSQL(Me.ExpressionText, m_ColumnCaption, Me.m_AvailableColumns, Me.m_ExpressionDataType, strDataSourceName, strGroupBy, m_FieldOperator, RuleEnforcementLevel, True, m_dstReport))
            End If

        End If

        ' Which control started the check decides whether success closes the dialog or just shows
        ' a message.
        Dim blnOKPressed As Boolean = (CallingControl Is btnOK)

        If cbrBrokenRulesList.IsAllValid Then
            If blnOKPressed Then
                Me.DialogResult = DialogResult.OK
                Me.Close()
            Else
                FENSALIXMessagePresentation.ShowMessage("Expression syntax successfully validated.", "Expression Text", Me, CallingControl, MessageIconType.InfoMessage)

            End If
        Else
            If blnOKPressed Then
                ' The user may accept the listed rules. The returned list is checked again, and if
                ' it is still invalid the dialog stays open.
                cbrBrokenRulesList = FENSALIXMessagePresentation.CheckValidationRulesWithUser(cbrBrokenRulesList, "Expression Editor", "Expression", Me, btnOK)
                If cbrBrokenRulesList.IsAllValid Then
                    Me.DialogResult = DialogResult.OK
                    Me.Close()
                End If
            Else
                FENSALIXMessagePresentation.ShowValidationMessage(cbrBrokenRulesList, "Expression Text", Me, CallingControl)
            End If
        End If

    End Sub

    Private Sub btnExecute_Click(sender As Object, e As EventArgs) Handles btnExecute.Click
        Me.ExecuteExpression(btnExecute)
    End Sub

    ''' <summary>
    ''' Runs the expression against the data source rather than only checking it. The result is
    ''' shown in a message, and the dialog is never closed.
    ''' </summary>
    Private Sub ExecuteExpression(ByVal CallingControl As Control)

        Dim cbrBrokenRulesList As New FENSALIXBrokenRulesList

        ' RDL expressions cannot be run here, so RDL mode always reports a broken rule.
        If FENSALIXBlankLibrary.IsBlank(Me.ExpressionText) Then
            cbrBrokenRulesList.Add("You must enter some text for the Expression")

        ElseIf m_ExpressionEditMode = ExpressionEditMode.SimpleExpression Then

            cbrBrokenRulesList.AppendRules(FENSALIXExpressionValidation.ExecuteExpressionADO(Me.ExpressionText, m_ColumnCaption, Me.m_AvailableColumns, Me.m_ExpressionDataType))

        ElseIf m_ExpressionEditMode = ExpressionEditMode.SQL Then

            ' Me.ReportView builds the report view on the first run and reuses it afterwards.
            cbrBrokenRulesList.AppendRules(FENSALIXExpressionValidation.ExecuteExpressionSQL(Me.ExpressionText, m_ColumnCaption, Me.m_AvailableColumns, Me.m_ExpressionDataType, Me.DataSourceName, m_dstReport, Me.ReportView, Me.m_FieldOperator))

        ElseIf m_ExpressionEditMode = ExpressionEditMode.RDLExpression Then

            cbrBrokenRulesList.Add("RDL expressions cannot be run against the datasource.")

        End If

        If cbrBrokenRulesList.IsAllValid Then
            FENSALIXMessagePresentation.ShowMessage("Expression ran successfully against the datasource.", "Expression Text", Me, CallingControl, MessageIconType.InfoMessage)
        Else
            FENSALIXMessagePresentation.ShowValidationMessage(cbrBrokenRulesList, "Expression Text", Me, CallingControl)
        End If

    End Sub


    ''' <summary>
    ''' Returns Nothing when there is no report. Otherwise the view is exported with all columns
    ''' added once and then cached, so later changes to m_dstReport are not seen by later
    ''' executions.
    ''' </summary>
    Private ReadOnly Property ReportView() As FENSALIXDataViewDataSet
        Get
            If m_dstReportDataView Is Nothing AndAlso m_dstReport IsNot Nothing Then
                m_dstReportDataView = m_dstReport.ExportViewForReport(True, False, True, True, False)
                m_dstReportDataView.Columns.AddAllColumns(True, False)
            End If

            Return m_dstReportDataView
        End Get
    End Property
#End Region

    Private Sub btnCopy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCopy.Click
        ' Copies the data source box's text wrapped in brackets, for example "[Sales]", for
        ' pasting elsewhere.
        My.Computer.Clipboard.SetText(String.Format("[{0}]", Me.txtDataSource.Text))
    End Sub
End Class
