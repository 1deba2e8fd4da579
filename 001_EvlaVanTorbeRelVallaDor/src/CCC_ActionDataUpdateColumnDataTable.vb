' Adds behaviour to the typed table of column-update rows. It sets defaults on new rows and blanks
' ValueExpression when related cells change. It validates each row against a data source, appends
' rows, and makes a data view select every column the rows reference. Validation takes the data
' source from the first row of the DataSet's FENSALIX_ActionDataUpdate table and loads its
' metadata with UserProps. Expression columns are test-compiled after the lazily created SQL
' writer replaces their system value tags.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class CCC_ActionDataUpdateColumnDataTable
	Inherits baseCCC_ActionDataUpdateColumnDataTable

	''' <summary>
	''' Direct construction is marked obsolete, so callers get a warning that points them to
	''' CCCObjectFactory. The protected overload below has no attribute, so a derived class can
	''' chain to it without that warning.
	''' </summary>
	<Obsolete("Use CCCObjectFactory to create this DataTable")> _
	Public Sub New()

	End Sub

	Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)

	End Sub

	Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
		MyBase.JustBuiltSelectCommandText(CommandText)

	End Sub

	''' <summary>
	''' Created through CCCObjectFactory on first access and reused after that. In this class, only
	''' the ExpressionColumn check in CustomValidateRow reads it.
	''' </summary>
	Private m_SQLWriter As CCCSQLLanguageWriter
	Private ReadOnly Property SQLWriter() As CCCSQLLanguageWriter
		Get
			If m_SQLWriter Is Nothing Then
				m_SQLWriter = CCCObjectFactory.CreateObject(Of CCCSQLLanguageWriter)()
			End If
			Return m_SQLWriter
		End Get
	End Property

	''' <summary>
	''' New rows start as SQL-only expressions with ValueIsNull False, and these values are set
	''' before the base defaults run.
	''' </summary>
	Public Overrides Sub CustomDefaultValues(ByVal Row As CCC_ActionDataUpdateColumnRow)
		CCCCheck.CheckNotNothing(Row, "Row")

		Row.ValueExpressionType = ColumnType.SQLOnlyExpressionColumn
		Row.ValueIsNull = False

		MyBase.CustomDefaultValues(Row)

	End Sub

	''' <summary>
	''' Handles any UserProps that are not automatically handled by the UserPropers AutoUpdateColumns function.
	''' </summary>
	''' <param name="e"></param>
	Protected Overrides Sub CustomAutoUpdateColumn(ByVal e As CCCDataColumnChangeEventArgs(Of CCC_ActionDataUpdateColumnRow))

		' The handler writes ValueExpression while AllowAutoUpdateColumns is off and turns it back
		' on at the end. Changing the target column or the expression type always blanks the
		' expression. When ValueIsNull is True, setting it or editing the expression also blanks
		' it. For example, with ValueIsNull True, typing 5 into ValueExpression leaves the cell
		' empty. A ValueIsNull with no value leaves the expression as it is.
		AllowAutoUpdateColumns = False

		If e.Column Is DBColumnNameColumn Then
			'this is important for an update in the Join table (CCC_ActionDataUpdateColumns). We must make to made sure to reset this expression when the column changes. 
			e.Row.ValueExpression = ""
		ElseIf e.Column Is ValueExpressionTypeColumn Then
			e.Row.ValueExpression = ""

		ElseIf e.Column Is ValueIsNullColumn Then
			If e.Row.ValueIsNull.HasValue Then
				If e.Row.ValueIsNull.Value Then
					e.Row.ValueExpression = ""
				End If
			End If

		ElseIf e.Column Is ValueExpressionColumn Then
			If e.Row.ValueIsNull.HasValue Then
				If e.Row.ValueIsNull.Value Then
					e.Row.ValueExpression = ""
				End If
			End If
		End If

		AllowAutoUpdateColumns = True

	End Sub

	Public Function SelectOrdered(ByVal Filter As String) As CCC_ActionDataUpdateColumnRow()
		Return Me.Select(Filter)
	End Function

	Friend Overrides Sub CustomValidateRow(ByVal Row As CCCDataRow)

		Dim BrokenRules As CCCBrokenRulesList = Row.BrokenRules
		Dim dr As CCC_ActionDataUpdateColumnRow = CType(Row, CCC_ActionDataUpdateColumnRow)

		' Precondition: the DataSet must hold a FENSALIX_ActionDataUpdate table whose first row
		' has DataSourceID set. Otherwise the cast, the row index or the Value read throws before
		' any rule is added.
		Dim d As CCC_ActionDataUpdateRow = CType(DataSet.Tables("FENSALIX_ActionDataUpdate").Rows(0), CCC_ActionDataUpdateRow)
		Dim DataSourceID As Guid = d.DataSourceID.Value
		Dim cmds As CCCDataSourceDataSet = CCCMetaData.GetDataSource(DataSourceID, UserProps, Nothing)

		' Checks run in stages and stop at the first stage that fails: earlier rules, then a blank
		' column name, then a blank non-null expression, then column existence together with the
		' expression type.
		If CCCBrokenRulesList.GetRulesAreAllValid(BrokenRules) Then

			If CCCBlankLibrary.IsBlank(dr.DBColumnName) Then
				BrokenRules.Add("ColumnName", EnforcementLevel.StrictEnforcement)
			End If
		Else
			Exit Sub
		End If

		If BrokenRules.IsAllValid = False Then
			Exit Sub
		End If

		' ValueIsNull must hold a value here because .Value is read directly. A row marked null
		' may have a blank expression.
		If CCCBlankLibrary.IsBlank(dr.ValueExpression) AndAlso dr.ValueIsNull.Value = False Then
			BrokenRules.Add("The expression may not be blank", EnforcementLevel.StrictEnforcement)
		End If

		If BrokenRules.IsAllValid = False Then
			Exit Sub
		End If

		If cmds.Columns.ContainsColumn(dr.DBColumnName) = False Then
			BrokenRules.Add("The column '" & dr.DBColumnName & "' does not exist in the datasource.", EnforcementLevel.StrictEnforcement)
		End If

		If dr.IsNull(ValueExpressionTypeColumn.ColumnName) = True Then
			BrokenRules.Add("Expression Type cannot be blank for " & dr.DBColumnName, EnforcementLevel.StrictEnforcement)
			Exit Sub
		End If

		If dr.ValueIsNull.Value Then
			Exit Sub
		End If

		If Len(dr.ValueExpression) = 0 Then
			BrokenRules.Add("Value Expression cannot be blank for " & dr.DBColumnName, EnforcementLevel.StrictEnforcement)
			Exit Sub
		End If

		' LinkedColumn, HardCodedValue and SQLOnlyExpressionColumn get no further checks. Only
		' DBColumn and ExpressionColumn are checked against the data source.
		Select Case dr.ValueExpressionType.Value
			Case ColumnType.LinkedColumn

			Case ColumnType.HardCodedValue

			Case ColumnType.DBColumn

				Dim Expression As String = CCCStringLibrary.EnsureStringIsNotEnclosed(dr.ValueExpression, "[", "]")
				Dim DS As CCCDataSourceDataSet = CCCDataSourceDataSet.GetSelectedDataSource(cmds, Nothing, Expression)

				' A missing selected data source and a missing column both produce the same rule.
				If DS Is Nothing OrElse DS.Columns.ContainsColumn(Expression) = False Then
					BrokenRules.Add("Value Expression is not valid for expression type 'Column'. The column '" & Expression & "' does not exist in the data source for " & dr.DBColumnName, EnforcementLevel.StrictEnforcement)
					Exit Sub
				End If

			Case ColumnType.ExpressionColumn

				' The expression is proved by adding it as a computed column, typed like the
				' target column, to an in-memory table built from the data source. Any exception
				' from the column lookup, the tag replacement or System.Data expression parsing
				' becomes a rule that carries its message.
				Dim dtExpressionColumns As CCCDataTable = CCCDataTableFactory.CreateDataTable(cmds, False)
				Try
					Dim t As System.Type = dtExpressionColumns.Columns(dr.DBColumnName).DataType
					Dim sExpression As String = dr.ValueExpression
					sExpression = SQLWriter.ReplaceSystemValueTags(sExpression, FilterOperator.OperatorEquals, False, Nothing)
					dtExpressionColumns.Columns.Add("temp___column", t, sExpression)
				Catch ex As Exception
					BrokenRules.Add(dr.DBColumnName & " is not valid: " & ex.Message, EnforcementLevel.StrictEnforcement)

				End Try

			Case ColumnType.SQLOnlyExpressionColumn

		End Select

	End Sub

	Public Function AddColumnUpdateRow(ByVal Column As CCCDataColumn, ByVal ValueExpressionType As ColumnType?, ByVal ValueExpression As String) As CCC_ActionDataUpdateColumnRow
		' Column supplies only its ColumnName. This overload leaves ValueIsNull as NewRow produced
		' it.
		Dim output As CCC_ActionDataUpdateColumnRow = NewRow()
		output.DBColumnName = Column.ColumnName
		output.ValueExpressionType = ValueExpressionType
		output.ValueExpression = ValueExpression

		Me.Rows.Add(output)

		Return output
	End Function

	Public Function AddColumnUpdateRow(ByVal Column As CCCDataColumn, ByVal ValueExpressionType As ColumnType?, ByVal ValueExpression As String, ByVal ValueIsNull As Boolean) As CCC_ActionDataUpdateColumnRow
		Dim output As CCC_ActionDataUpdateColumnRow = NewRow()
		output.DBColumnName = Column.ColumnName
		output.ValueExpressionType = ValueExpressionType
		output.ValueExpression = ValueExpression
		output.ValueIsNull = ValueIsNull

		Me.Rows.Add(output)

		Return output
	End Function

	Public Overridable Sub EnsureReferencedColumnsAreAddedToView(ByVal v As CCCDataViewDataSet)
		' Each row's target column is selected in the view. DBColumn rows also select the column
		' named by ValueExpression. ExpressionColumn rows select each definite column name found
		' in the expression against the view's available columns. A row with no expression type
		' matches neither branch, because comparing a null Nullable gives Nothing, which If treats
		' as False.
		Dim rows() As CCC_ActionDataUpdateColumnRow = Me.Select()
		For iRow As Integer = 0 To rows.Length - 1
			Dim cr As CCC_ActionDataUpdateColumnRow = rows(iRow)
			v.Columns.EnsureColumnIsSelected(False, False, cr.DBColumnName)
			If cr.ValueExpressionType = ColumnType.DBColumn Then
				v.Columns.EnsureColumnIsSelected(False, False, cr.ValueExpression)
			ElseIf cr.ValueExpressionType = ColumnType.ExpressionColumn Then
				Dim cl As ICCCAvailableColumnList = v.GetAvailableColumnList()
				For Each LinkedColumnName As String In CCCFieldLibrary.GetDefiniteColumnNamesFromExpression(cr.ValueExpression, cl)
					v.Columns.EnsureColumnIsSelected(False, False, LinkedColumnName)
				Next
			End If
		Next

	End Sub

	''' <summary>
	''' Left empty, so this hook puts no metadata defaults on rows of this table.
	''' </summary>
	Public Overrides Sub DefaultValuesFromMetaData(ByVal Row As CCCDataRow)

	End Sub

End Class
