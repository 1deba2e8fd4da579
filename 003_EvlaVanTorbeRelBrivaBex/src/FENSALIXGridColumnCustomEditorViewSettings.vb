' Edits and displays the value cell of a settings row, such as a filter expression or data-update
' row, where the editor, the stored value and the display text depend on three sibling cells in
' the same row: the expression type, the filter operator and the name of another column.
' Initialise records those sibling column names and checks them against the grid's data table.
' CreateEditControl then picks an edit control from the other column's metadata or from the
' operator, SetEditControlValue loads the converted cell value into it, and GetEditControlValue
' reads the edited value back and converts it for storage. OnGridFormattingRow and FormatValue
' turn the stored value into readable text or a colour swatch, and GetExpressionType, GetOperator
' and GetOtherColumnName read the sibling cells, supplying defaults when a name is empty or a cell
' is null.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXGridColumnCustomEditorViewSettings
	Inherits FENSALIXGridColumnCustomEditor

	''' <summary>
	''' Column metadata, looked up by the other column's name to get its type, lookup, date, range
	''' and format settings; Initialise requires it to be non-null.
	''' </summary>
	Private m_AvailableColumns As ICCCAvailableColumnList
	''' <summary>
	''' Name of the row column that holds the expression type; GetExpressionType returns Unspecified
	''' while it is empty.
	''' </summary>
	Private m_strColumnTypeColumnName As String
	''' <summary>
	''' Name of the row column that holds the filter operator; it may be empty, in which case
	''' GetOperator always returns OperatorNone and Initialise skips its existence check.
	''' </summary>
	Private m_strOperatorColumnName As String
	''' <summary>
	''' Name of the row column that holds the other column's name, which drives most of the editor
	''' and formatting choices.
	''' </summary>
	Private m_strOtherColumnColumnName As String
	''' <summary>
	''' Passed to the field factory as the table name; CreateEditControl passes Nothing when it is
	''' empty.
	''' </summary>
	Private m_strTableName As String
	''' <summary>
	''' Copied onto every FENSALIXAvailableColumnComboNew editor that CreateEditControl creates.
	''' </summary>
	Private m_AllowLinkedDataSources As Boolean
	''' <summary>
	''' Report definition handed to expression-field editors; the shorter Initialise overload leaves
	''' it Nothing.
	''' </summary>
	Private m_OptionalReport As FENSALIXReportDataSet

	''' <summary>
	''' Forwards to the full overload with no table name and no report.
	''' </summary>
	Public Overloads Sub Initialise(ByVal Grid As Janus.Windows.GridEX.GridEX, ByVal ColumnName As String, ByVal ColumnTypeColumnName As String, ByVal OperatorColumnName As String, ByVal OtherColumnColumnName As String, ByVal AvailableColumns As ICCCAvailableColumnList, ByVal AllowLinkedDataSources As Boolean, ByVal ViewFromGrid As FENSALIXDataViewDataSet)
		Call Me.Initialise(Grid, ColumnName, ColumnTypeColumnName, OperatorColumnName, OtherColumnColumnName, AvailableColumns, AllowLinkedDataSources, Nothing, ViewFromGrid, Nothing)
	End Sub

	Public Overloads Sub Initialise(ByVal Grid As Janus.Windows.GridEX.GridEX, ByVal ColumnName As String, ByVal ColumnTypeColumnName As String, ByVal OperatorColumnName As String, ByVal OtherColumnColumnName As String, ByVal AvailableColumns As ICCCAvailableColumnList, ByVal AllowLinkedDataSources As Boolean, ByVal TableName As String, ByVal ViewFromGrid As FENSALIXDataViewDataSet, ByVal Report As FENSALIXReportDataSet)

		' Checked before anything is stored, so a missing column list fails before the base editor
		' is initialised.
		Call FENSALIXCheck.CheckNotNothing(AvailableColumns, "AvailableColumns")


		Call MyBase.Initialise(Grid, ColumnName, ViewFromGrid)

		m_AvailableColumns = AvailableColumns
		m_AllowLinkedDataSources = AllowLinkedDataSources
		m_strColumnTypeColumnName = ColumnTypeColumnName
		m_strOperatorColumnName = OperatorColumnName
		m_strOtherColumnColumnName = OtherColumnColumnName
		m_strTableName = TableName
		m_OptionalReport = Report

		' The grid source may be a DataView or a DataTable, and the columns are checked on the
		' underlying table; any other kind of source skips all the column checks.
		Dim tblToCheck As DataTable = Nothing
		Dim dv As DataView = TryCast(Grid.DataSource, DataView)
		If (dv IsNot Nothing) Then
			tblToCheck = dv.Table
		Else
			tblToCheck = TryCast(Grid.DataSource, DataTable)
		End If

		If (tblToCheck IsNot Nothing) Then
			' The type and other-column names must exist in the table, because every later method
			' reads them from each row.
			Call FENSALIXCheck.CheckCondition(tblToCheck.Columns.Contains(m_strColumnTypeColumnName), "Data Source Table must contain column ColumnTypeColumnName: '{0}'", m_strColumnTypeColumnName)
			Call FENSALIXCheck.CheckCondition(tblToCheck.Columns.Contains(m_strOtherColumnColumnName), "Data Source Table must contain column OtherColumnColumnName: '{0}'", m_strOtherColumnColumnName)
			' The operator column is optional and is validated only when a name was given.
			If (Len(m_strOperatorColumnName) > 0) Then
				Call FENSALIXCheck.CheckCondition(tblToCheck.Columns.Contains(m_strOperatorColumnName), "Data Source Table must contain column OperatorColumnName: '{0}'", m_strOperatorColumnName)
			End If
		End If


	End Sub


	''' <summary>
	''' Finds the report column whose caption equals the available column's ColumnName, using the
	''' report definition of the row's dataset. It returns Nothing when col is Nothing, the row is
	''' not a filter expression row, or the row's table has no DataSet. Callers use the result only
	''' to test IsReportColumnExpressionTextSet.
	''' </summary>
	Protected Overridable Function FindReportColumnRowFromOtherColumn(ByVal row As DataRow, ByVal col As ICCCAvailableColumn) As FENSALIX_Report_ColumnRow
		If (col Is Nothing) Then
			Return Nothing
		End If
		Dim rptDS As FENSALIXReportDataSet = Nothing
		Dim vfeRow As FENSALIX_DataView_FilterExpressionRow = TryCast(row, FENSALIX_DataView_FilterExpressionRow)
		If (vfeRow IsNot Nothing) Then
			If (vfeRow.Table.DataSet IsNot Nothing) Then
				rptDS = vfeRow.Table.DataSet.GetReportDefinition
			End If
		End If
		Dim rptColumn As FENSALIX_Report_ColumnRow = Nothing
		If (rptDS IsNot Nothing) Then
			' The match is on caption, not on column name.
			rptColumn = rptDS.Columns.FindByCaption(col.ColumnName)
		End If
		Return rptColumn
	End Function


	''' <summary>
	''' Picks the editor in one of three ways: when the row names another column, from that column's
	''' metadata; otherwise Exists or NotExists gives a linked-data-source or sent-messages editor
	''' and InList gives a search-query editor. Any other operator without another column name
	''' returns Nothing.
	''' </summary>
	Public Overrides Function CreateEditControl(ByVal row As DataRow, ByVal AvailableWidth As Integer) As Control

		Dim strTableName As String = Nothing
		If (Len(m_strTableName) > 0) Then
			strTableName = m_strTableName
		End If

		'' this function is called when a cell is clicked
		Dim ColumnName As String = Me.GetOtherColumnName(row)
		Dim ExpressionType = Me.GetExpressionType(row)
		Dim FilterOperator = Me.GetOperator(row)
		' Stays Nothing when the other column is not in the list or the report column carries
		' expression text, so no lookup editor is built.
		Dim DefaultLookupType? As LookupType
		If (Len(ColumnName) <> 0) Then
			Dim ColInfo = m_AvailableColumns.FindByColumnName(ColumnName)
			Dim reportColumnRow As FENSALIX_Report_ColumnRow = Me.FindReportColumnRowFromOtherColumn(row, ColInfo)
			' A report column with expression text overrides the metadata: the field type becomes
			' String, no lookup is used and the control stays Text.
			Dim bIsReportColumnExpressionTextSet As Boolean = reportColumnRow IsNot Nothing AndAlso reportColumnRow.IsReportColumnExpressionTextSet
			Dim fldType As Type = Nothing
			If (bIsReportColumnExpressionTextSet = True) Then
				fldType = GetType(String)
			ElseIf (ColInfo IsNot Nothing) Then
				fldType = FENSALIXFieldLibrary.GetFieldType(ColInfo)
			End If
			Dim dtOptions As DateTimeOptions = DateTimeOptions.Unspecified

			Dim DefaultLookupDatabaseLogicalName As String = ""
			Dim DefaultLookupDataSourceName As String = ""
			Dim DefaultLookupDataSourceColumnName As String = ""
			Dim RangeMinValue As String = Nothing
			Dim RangeMaxValue As String = Nothing
			' When the other column is not found, the lookup strings stay empty, the range values
			' stay Nothing and the date options stay Unspecified.
			If (ColInfo IsNot Nothing) Then
				If (ColInfo.DateTimeOptions.HasValue = True) Then
					dtOptions = ColInfo.DateTimeOptions
				End If
				If (bIsReportColumnExpressionTextSet = True) Then
					DefaultLookupType = Nothing
				Else
					DefaultLookupType = ColInfo.LookupType
					If (Len(ColInfo.LookupDatabaseLogicalName) > 0) Then
						DefaultLookupDatabaseLogicalName = ColInfo.LookupDatabaseLogicalName
					End If
					If (Len(ColInfo.LookupDataSourceName) > 0) Then
						DefaultLookupDataSourceName = ColInfo.LookupDataSourceName
					End If
					If (Len(ColInfo.LookupDataSourceColumnName) > 0) Then
						DefaultLookupDataSourceColumnName = ColInfo.LookupDataSourceColumnName
					End If
				End If
				RangeMinValue = ColInfo.RangeMinValue
				RangeMaxValue = ColInfo.RangeMaxValue
			End If

			Dim DefaultControlType As FENSALIXFieldType = FENSALIXFieldType.Text
			If (Not bIsReportColumnExpressionTextSet) Then
				' The control type depends on field type, date options, lookup, operator and
				' expression type together; the expression type is converted straight from the row
				' cell here rather than through GetExpressionType.
				DefaultControlType = FENSALIXFieldLibrary.GetControlType(fldType, dtOptions, DefaultLookupType, Me.GetOperator(row), FENSALIXDataTypeConverter.Convert(Of ColumnType)(row(Me.m_strColumnTypeColumnName)))
			End If

			Dim fmt As String = ""
			If (Not bIsReportColumnExpressionTextSet) Then
				fmt = FENSALIXFieldLibrary.GetFormat(ColInfo)
			End If
			' None means the value is not editable, so a read-only coloured label is returned so
			' that the cell still has a control.
			If (DefaultControlType <> FENSALIXFieldType.None) Then
				Dim ctl = FENSALIXFieldFactory.CreateEditControl(ColumnName, DefaultControlType, DefaultLookupType, DefaultLookupDatabaseLogicalName, DefaultLookupDataSourceName, DefaultLookupDataSourceColumnName, 0, fmt, m_AvailableColumns, Nothing, strTableName, AvailableWidth, RangeMinValue, RangeMaxValue, ViewFromGrid)
				' Settings that only some controls have are applied after creation, by testing the
				' control's actual type.
				Dim acc = TryCast(ctl, FENSALIXAvailableColumnComboNew)
				If (acc IsNot Nothing) Then
					acc.AllowLinkedDataSources = Me.m_AllowLinkedDataSources
				End If
				Dim eft = TryCast(ctl, FENSALIXExpressionField)
				If (eft IsNot Nothing) Then
					eft.ReportDefinition = Me.m_OptionalReport
					eft.FilterOperator = FilterOperator
				End If
				Return ctl
			Else
				Dim lbl As New System.Windows.Forms.Label
				lbl.BackColor = BrivaBexStandardAppearanceLibrary.ReadOnlyColourField
				lbl.AutoSize = False
				Return lbl
			End If
		ElseIf (FilterOperator = FilterOperator.OperatorExists) Or (FilterOperator = FilterOperator.OperatorNotExists) Then
			Dim ControlType As FENSALIXFieldType = FENSALIXFieldType.None
			' LinkedColumn gives a linked-data-source editor and DataUsedInMessage a sent-messages
			' editor; any other expression type falls through to the read-only label.
			Select Case ExpressionType
				Case ColumnType.LinkedColumn
					ControlType = FENSALIXFieldType.LinkedDataSource
				Case ColumnType.DataUsedInMessage
					ControlType = FENSALIXFieldType.SentMessagesCondition
				Case ColumnType.DataUsedInMessage
					ControlType = FENSALIXFieldType.SentMessagesCondition
				Case Else
					'' do nothing
			End Select
			If (ControlType <> FENSALIXFieldType.None) Then
				' The row is passed only when it is a FENSALIXDataRow; otherwise the factory
				' receives Nothing.
				Return FENSALIXFieldFactory.CreateEditControl(ColumnName, ControlType, Nothing, "", "", 0, "", m_AvailableColumns, TryCast(row, FENSALIXDataRow), strTableName, Nothing, Nothing, Nothing, ViewFromGrid)
			Else
				Dim lbl As New System.Windows.Forms.Label
				lbl.BackColor = BrivaBexStandardAppearanceLibrary.ReadOnlyColourField
				lbl.AutoSize = False
				Return lbl
			End If
		ElseIf (FilterOperator = FilterOperator.OperatorInList) Then
			Dim ControlType As FENSALIXFieldType = FENSALIXFieldType.None
			ControlType = FENSALIXFieldType.SearchQuery
			' InList always gets a search-query editor, whatever the expression type.
			Dim vcEditFlds As Control = FENSALIXFieldFactory.CreateEditControl(ColumnName, ControlType, Nothing, "", "", 0, "", m_AvailableColumns, TryCast(row, FENSALIXDataRow), strTableName, Nothing, Nothing, Nothing, ViewFromGrid)
			Dim expFld = TryCast(vcEditFlds, FENSALIXExpressionField)
			If (expFld IsNot Nothing) Then
				expFld.ReportDefinition = Me.m_OptionalReport
				expFld.FilterOperator = FilterOperator
			End If
			Return vcEditFlds
		Else
			' No editor is offered for any other operator when no other column is named.
			Return Nothing
		End If

	End Function

	''' <summary>
	''' Follows the same branches as CreateEditControl, so a value is loaded only into controls that
	''' it built as editors and never into the read-only label. The value is converted first and
	''' then passed to the base, with the other column name in place of ColumnName and
	''' PlaceCursorAtEnd forced to False.
	''' </summary>
	Protected Overrides Sub SetEditControlValue(InitialValue As Object, ctl As Control, row As DataRow, ColumnName As String, PlaceCursorAtEnd As Boolean)

		'' this function is called when a cell is clicked

		Dim otherColumnName As String = Me.GetOtherColumnName(row)
		Dim expressionType As ColumnType = Me.GetExpressionType(row)
		Dim filterOperator = Me.GetOperator(row)
		Dim DefaultLookupType? As LookupType
		If (Len(otherColumnName) <> 0) Then
			Dim ColInfo = m_AvailableColumns.FindByColumnName(otherColumnName)
			Dim reportColumnRow As FENSALIX_Report_ColumnRow = Me.FindReportColumnRowFromOtherColumn(row, ColInfo)
			Dim bIsReportColumnExpressionTextSet As Boolean = reportColumnRow IsNot Nothing AndAlso reportColumnRow.IsReportColumnExpressionTextSet
			Dim fldType As Type = Nothing
			If (bIsReportColumnExpressionTextSet = True) Then
				fldType = GetType(String)
			ElseIf (ColInfo IsNot Nothing) Then
				fldType = FENSALIXFieldLibrary.GetFieldType(ColInfo)
			End If
			' The conversion needs the field type, which is String when the report column carries
			' expression text.
			InitialValue = Me.ConvertInitialValue(fldType, row, InitialValue)
			Dim dtOptions As DateTimeOptions = DateTimeOptions.Unspecified
			If (ColInfo IsNot Nothing) Then
				If (ColInfo.DateTimeOptions.HasValue = True) Then
					dtOptions = ColInfo.DateTimeOptions
				End If
				DefaultLookupType = ColInfo.LookupType
			End If

			Dim DefaultControlType As FENSALIXFieldType = FENSALIXFieldLibrary.GetControlType(fldType, dtOptions, DefaultLookupType, Me.GetOperator(row), FENSALIXDataTypeConverter.Convert(Of ColumnType)(row(Me.m_strColumnTypeColumnName)))
			' None means CreateEditControl returned a label, so nothing is loaded.
			If (DefaultControlType <> FENSALIXFieldType.None) Then
				MyBase.SetEditControlValue(InitialValue, ctl, row, otherColumnName, False)
			End If

			Return

		ElseIf (filterOperator = FilterOperator.OperatorExists) Or (filterOperator = FilterOperator.OperatorNotExists) Then
			' No type is passed because, for these operators, ConvertInitialValue converts only
			' LinkedColumn values, and those always go to Guid.
			InitialValue = Me.ConvertInitialValue(Nothing, row, InitialValue)
			Dim ControlType As FENSALIXFieldType = FENSALIXFieldType.None
			Select Case expressionType
				Case ColumnType.LinkedColumn
					ControlType = FENSALIXFieldType.LinkedDataSource
				Case ColumnType.DataUsedInMessage
					ControlType = FENSALIXFieldType.SentMessagesCondition
				Case ColumnType.DataUsedInMessage
					ControlType = FENSALIXFieldType.SentMessagesCondition
				Case Else
					'' do nothing
			End Select
			If (ControlType <> FENSALIXFieldType.None) Then
				MyBase.SetEditControlValue(InitialValue, ctl, row, otherColumnName, False)
			End If
		ElseIf (filterOperator = FilterOperator.OperatorInList) Then
			' InList loads its value unconditionally, matching the search-query editor that is
			' always created.
			InitialValue = Me.ConvertInitialValue(Nothing, row, InitialValue)

			MyBase.SetEditControlValue(InitialValue, ctl, row, otherColumnName, False)
		End If

	End Sub

	''' <summary>
	''' Converts the stored cell value into the type the editor expects, based on the row's operator
	''' and expression type. Exists or NotExists with LinkedColumn gives a Guid; HardCodedValue with
	''' a direct-comparison operator gives DataType, or String when none is given; DBColumn gives a
	''' String column name. DBNull passes through, every other combination is returned unchanged,
	''' and a failed conversion keeps the original value.
	''' </summary>
	Protected Overridable Function ConvertInitialValue(ByVal DataType As Type, ByVal row As DataRow, ByVal CurrentInitialValue As Object) As Object
		'' this cannot be done until the column type and operator are known (in particualr you cannot do it when the
		'' Other Column Name is set)

		Dim newInitialValue As Object = CurrentInitialValue
		Dim expressionType As ColumnType = Me.GetExpressionType(row)

		Dim filterOperator = Me.GetOperator(row)
		If (filterOperator = FilterOperator.OperatorExists OrElse filterOperator = FilterOperator.OperatorNotExists) Then
			If (expressionType = ColumnType.LinkedColumn) Then
				If (newInitialValue IsNot System.DBNull.Value) Then
					Try
						newInitialValue = FENSALIXDataTypeConverter.Convert(newInitialValue, GetType(Guid))
					Catch ex As Exception
						' do nothing
					End Try
				End If
			End If
		Else
			If (expressionType = ColumnType.HardCodedValue) Then
				If (newInitialValue IsNot System.DBNull.Value) Then
					' Operators that make no direct comparison keep the raw value, so it is not
					' forced into the column's type.
					If (FENSALIX_DataView_FilterExpressionDataTable.DoesFilterOperatorMakeDirectComparisons(filterOperator) = True) Then
						Try
							' For example, callers in the Exists and InList branches pass Nothing,
							' which becomes String here.
							If (DataType Is Nothing) Then
								DataType = GetType(String)
							End If
							newInitialValue = FENSALIXDataTypeConverter.Convert(newInitialValue, DataType)
						Catch ex As Exception
							' do nothing
						End Try
					End If
				End If
			ElseIf (expressionType = ColumnType.DBColumn) Then
				If (newInitialValue IsNot System.DBNull.Value) Then
					Try
						newInitialValue = FENSALIXDataTypeConverter.Convert(newInitialValue, GetType(String))
					Catch ex As Exception
						' do nothing
					End Try
				End If
			End If
		End If

		Return newInitialValue
	End Function


	''' <summary>
	''' Reads the control and converts its value for storage. HardCodedValue with a
	''' direct-comparison operator is converted to the other column's type, with dates stored as
	''' strings, and a failure gives Nothing. DBColumn stores the combo's selected column name after
	''' a permission check, and any other expression type is converted to the base column type with
	''' no exception handling.
	''' </summary>
	Protected Overrides Function GetEditControlValue(ByVal ctl As Control, ByVal row As DataRow, ByVal fldType As FENSALIXFieldType) As Object

		Dim newValue As Object = FENSALIXFieldFactory.GetControlValue(ctl, fldType)

		' The base column type is the default target, used unless the other column supplies a
		' better one.
		Dim columnInfo As ICCCAvailableColumn = Me.GetColumnInfo(row)
		Dim dt As Type
		' reset dt to be the type of the expression as well as the type of the column
		dt = MyBase.GetColumnDataType(columnInfo, row)
		Dim dtOptions As DateTimeOptions = DateTimeOptions.Unspecified
		Dim otherColumnName As String = Me.GetOtherColumnName(row)
		Dim expressionType As ColumnType = Me.GetExpressionType(row)
		Dim filterOperator = Me.GetOperator(row)
		' HardCodedValue rows whose operator makes no direct comparison keep the control value
		' unconverted.
		If (expressionType = ColumnType.HardCodedValue) Then
			If (FENSALIX_DataView_FilterExpressionDataTable.DoesFilterOperatorMakeDirectComparisons(filterOperator)) Then
				If (Len(otherColumnName) <> 0) Then
					Dim ColInfo As ICCCAvailableColumn = m_AvailableColumns.FindByColumnName(otherColumnName)
					Dim reportColumnRow As FENSALIX_Report_ColumnRow = Me.FindReportColumnRowFromOtherColumn(row, ColInfo)
					Dim bIsReportColumnExpressionTextSet As Boolean = reportColumnRow IsNot Nothing AndAlso reportColumnRow.IsReportColumnExpressionTextSet
					If (bIsReportColumnExpressionTextSet = True) Then
						dt = GetType(String)
					Else
						' The field type goes through its string form and back; when ColInfo is
						' Nothing or the string is empty, dt keeps the base type.
						Dim otherColumnType As String = Convert.ToString(FENSALIXFieldLibrary.GetFieldType(ColInfo))
						If (ColInfo IsNot Nothing) AndAlso (Len(otherColumnType) > 0) Then
							dt = FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(otherColumnType)
							If (ColInfo.DateTimeOptions.HasValue = True) Then
								dtOptions = ColInfo.DateTimeOptions
							End If
						End If
					End If
				End If
				Try
					newValue = FENSALIXDataTypeConverter.Convert(newValue, dt)
					' A converted date is stored as a string formatted with the column's date-time
					' options, or with Unspecified when the column has none.
					If (newValue IsNot Nothing) AndAlso (dt Is GetType(Date)) Then
						newValue = FENSALIXDataTypeConverter.ConvertDateToString(DirectCast(newValue, Date?), dtOptions)
					End If
				Catch ex As Exception
					' if there is an invalid value, do not try to set the value => if the type is incorrect it will crash, as we have already checked the type of the value
					newValue = Nothing
				End Try
			End If
		ElseIf (expressionType = ColumnType.DBColumn) Then
			' For Field expressions the control must be a FENSALIXAvailableColumnComboNew, or
			' DirectCast throws. Permissions are validated before the selected column name is
			' read.
			Dim ctrlFENSALIX = DirectCast(ctl, FENSALIXAvailableColumnComboNew)
			ctrlFENSALIX.ValidateSelectedColumnPermissions()
			newValue = ctrlFENSALIX.SelectedValue
		Else
			' Conversion failures here are not caught and reach the caller.
			newValue = FENSALIXDataTypeConverter.Convert(newValue, dt)
		End If

		Return newValue
	End Function

	''' <summary>
	''' Runs as each grid row is formatted. It finds the settings row behind the grid row, then
	''' either paints the cell background with the colour held in the value or sets the cell text
	''' from FormatValue.
	''' </summary>
	Protected Overrides Sub OnGridFormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs)

		Dim drSettings As DataRow = FENSALIXJanusGridExLibrary.FindDataRowForGridRow(e.Row)
		If (drSettings IsNot Nothing) Then

			Dim gcColumn As Janus.Windows.GridEX.GridEXCell = e.Row.Cells(Me.ColumnName)
			If (gcColumn IsNot Nothing) Then
				Dim ColInfo As ICCCAvailableColumn = Nothing
				Dim otherColumnName As String = Me.GetOtherColumnName(drSettings)
				If (Len(otherColumnName) > 0) Then
					ColInfo = m_AvailableColumns.FindByColumnName(otherColumnName)
				End If

				' Defaults to HardCodedValue when the row is neither known type; the type comes
				' from the typed row property rather than from the configured type column.
				Dim exprType As Nullable(Of ColumnType) = ColumnType.HardCodedValue
				'' this is a bit complicated but it will see if the row we are using is a normal one or a data update one and 
				'' then get the correct data type
				'' (each has the data type stored in a slightly different column => implementing a common interface could
				''  simplify this)
				If (drSettings IsNot Nothing) Then
					Dim rowExpr As FENSALIX_DataView_FilterExpressionRow = TryCast(drSettings, FENSALIX_DataView_FilterExpressionRow)
					If (rowExpr IsNot Nothing) Then
						exprType = rowExpr.Expression2Type
					Else
						Dim rowDU As FENSALIX_ActionDataUpdateColumnRow = TryCast(drSettings, FENSALIX_ActionDataUpdateColumnRow)
						If (rowDU IsNot Nothing) Then
							exprType = rowDU.ValueExpressionType
						End If
					End If
				End If

				Dim IsCriteriaValue As Boolean = exprType.HasValue AndAlso (exprType = ColumnType.HardCodedValue)
				' Resolves to True only when the expression type has a value, is HardCodedValue
				' and the other column was found; every other case gives False.
				Dim bUseColour As Boolean? = If(
					Not exprType.HasValue, False,
					If(
					IsCriteriaValue = False, False,
					If(
					ColInfo Is Nothing, False,
					IsCriteriaValue)))

				If ((bUseColour Is Nothing) OrElse (bUseColour = True)) Then
					If ((FENSALIXDataViewJanusGridExLibrary.IsColumnAColourColumn(ColInfo) = True) AndAlso (bUseColour IsNot Nothing)) Then

						' Text is cleared so that only the background colour shows for colour
						' columns.
						gcColumn.Text = ""

						If (FENSALIXBlankLibrary.IsBlank(gcColumn.Value) = True) Then
							gcColumn.FormatStyle = Nothing
						Else
							Try
								If (gcColumn.FormatStyle Is Nothing) Then
									gcColumn.FormatStyle = New Janus.Windows.GridEX.GridEXFormatStyle
								End If
								' The value is read as an ARGB integer; for example, -65536
								' (&HFFFF0000) gives opaque red, and an unconvertible value drops
								' the style instead of throwing.
								gcColumn.FormatStyle.BackColor = System.Drawing.Color.FromArgb(FENSALIXDataTypeConverter.Convert(Of Integer)(gcColumn.Value))
							Catch ex As Exception
								gcColumn.FormatStyle = Nothing
							End Try
						End If

						' Colour cells skip text formatting.
						Return

					End If
				End If

				' Blank values of any kind reach FormatValue as Nothing.
				If (FENSALIXBlankLibrary.IsBlank(gcColumn.Value) = True) Then
					gcColumn.Text = Me.FormatValue(Nothing, drSettings)
				Else
					gcColumn.Text = Me.FormatValue(gcColumn.Value, drSettings)
				End If

			End If

		End If

	End Sub

	''' <summary>
	''' Builds the cell's display text from the expression type, and most branches return an empty
	''' string for blank values. The LinkedColumn and sent-messages branches also turn a failed
	''' conversion into an empty string.
	''' </summary>
	Public Overridable Function FormatValue(ByVal Value As Object, ByVal row As DataRow) As String
		Dim str As String
		If (row Is Nothing) Then
			str = ""
		Else
			Dim OtherColumnName As String = Me.GetOtherColumnName(row)

			Dim ExpressionType = Me.GetExpressionType(row)
			' Linked filters show the dataset's linked-filter text, or "..." when it is empty so
			' the cell does not look blank; this requires the row to be a filter expression row in
			' a FENSALIXDataViewDataSet.
			If (ExpressionType = ColumnType.LinkedFilter) Then
				Dim dvDataset = DirectCast(row.Table.DataSet, FENSALIXDataViewDataSet)
				If (dvDataset IsNot Nothing) Then
					If (row.IsNull("DataViewFilterExpressionID") = False) Then
						Dim strText As String = dvDataset.GetLinkedFilterText(DirectCast(row, FENSALIX_DataView_FilterExpressionRow))
						If (strText = "") Then
							strText = "..."
						End If
						str = strText
					Else
						str = ""
					End If
				Else
					str = ""
				End If
			ElseIf (ExpressionType = ColumnType.LinkedColumn) Then
				If (FENSALIXBlankLibrary.IsBlank(Value) = False) Then
					Try
						' The value is held as a Guid string and shown as the list name; a string
						' that does not parse as a Guid displays as empty.
						str = FENSALIXListLibrary.GetListName(New Guid(FENSALIXDataTypeConverter.Convert(Of String)(Value)))
					Catch ex As Exception
						'' invalid value
						str = ""
					End Try
				Else
					str = ""
				End If
			ElseIf (ExpressionType = ColumnType.DataUsedInMessage) OrElse (ExpressionType = ColumnType.DataUsedInMessage) Then
				If (FENSALIXBlankLibrary.IsBlank(Value) = False) Then
					Try
						str = FENSALIX_DataView_FilterExpressionDataTable.GetDescriptionForExistsInSentMessagesValue(FENSALIXDataTypeConverter.Convert(Of String)(Value))
					Catch ex As Exception
						'' invalid value
						str = ""
					End Try
				Else
					str = ""
				End If
			ElseIf (ExpressionType = ColumnType.DBColumn) Then
				'' the value is the column name
				If (FENSALIXBlankLibrary.IsBlank(Value) = False) Then
					' For column references the value is a column name, shown by its caption, by
					' the name when the caption is empty, or as empty when the column is unknown.
					Dim col As ICCCAvailableColumn = m_AvailableColumns.FindByColumnName(CType(Value, String))
					If (col IsNot Nothing) Then
						If (col.Caption Is Nothing) OrElse (col.Caption.Length = 0) Then
							str = col.ColumnName
						Else
							str = col.Caption
						End If
					Else
						str = ""
					End If
				Else
					str = ""
				End If
			ElseIf (Len(OtherColumnName) > 0) AndAlso (ExpressionType = ColumnType.HardCodedValue) AndAlso (FENSALIXBlankLibrary.IsBlank(Value) = False) Then

				Dim col As ICCCAvailableColumn = m_AvailableColumns.FindByColumnName(OtherColumnName)
				If (col IsNot Nothing) Then
					' Lookup columns show the lookup's display text for the stored value rather
					' than the raw value.
					If (col.LookupType.HasValue = True) Then
						str = FENSALIXLookup.GetDisplayLookupList(col, FENSALIXDataTypeConverter.Convert(Of String)(Value), m_AvailableColumns)
					Else

						Dim strFormat As String = FENSALIXFieldLibrary.GetFormat(col)
						' Report boolean columns compare the value to "True" ignoring case, so
						' "true" and "TRUE" both count, and the SQL writer renders the result
						' using the column's format.
						If (col.IsReportColumn = True) And (Len(col.CodeDataType) > 0) AndAlso (col.CodeDataType.ToLower = "system.boolean") Then
							Dim sql = FENSALIXObjectFactory.CreateObject(Of DataAccess.CCCSQLLanguageWriter)(Me)
							str = sql.FindBooleanValueAsString(strFormat, String.Equals(FENSALIXDataTypeConverter.Convert(Of String)(Value), "True", StringComparison.OrdinalIgnoreCase))

						ElseIf (Len(strFormat) > 0) Then
							Dim fldType As Type = Nothing
							If (Len(col.CodeDataType) <> 0) Then
								fldType = FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(col.CodeDataType)
							End If
							Dim newValue = Value
							' Only GreaterThanOrEquals converts the value to the column's code
							' type before formatting; every other operator formats the raw value.
							Dim FilterOperator = GetOperator(row)
							If (FilterOperator = FilterOperator.OperatorGreaterThan) Then
							ElseIf (FilterOperator = FilterOperator.OperatorGreaterThanOrEquals) Then
								newValue = FENSALIXDataTypeConverter.Convert(newValue, fldType)
							End If

							' For example, strFormat "N2" with the number 3.5 gives "3.50" in the
							' current culture, while a string value ignores the format.
							str = String.Format("{0:" & strFormat & "}", newValue)
						Else
							str = FENSALIXDataTypeConverter.Convert(Of String)(Value)
						End If
					End If
				Else
					' An other column missing from the list shows the raw value as a string.
					str = FENSALIXDataTypeConverter.Convert(Of String)(Value)
				End If
			ElseIf (ExpressionType = ColumnType.ExpressionColumn) Or (ExpressionType = ColumnType.SQLOnlyExpressionColumn) Then
				str = FENSALIXDataTypeConverter.Convert(Of String)(Value)
			Else
				' Unspecified and any other expression type show nothing.
				str = ""
			End If
		End If
		Return str

	End Function

	''' <summary>
	''' The row must not be Nothing; the result is Unspecified when the column name is empty or the
	''' cell is null.
	''' </summary>
	Protected Function GetExpressionType(ByVal Row As DataRow) As ColumnType
		' created a function to get the value of the expression type irrespective of its name - in case it changes to be different from "ExpressionType"
		If (Len(m_strColumnTypeColumnName) > 0) AndAlso (Row.IsNull(m_strColumnTypeColumnName) = False) Then
			Return FENSALIXDataTypeConverter.Convert(Of ColumnType)(Row(m_strColumnTypeColumnName))
		Else
			Return ColumnType.Unspecified
		End If
	End Function
	''' <summary>
	''' Returns OperatorNone both when no operator column is configured and when the cell is null.
	''' </summary>
	Protected Function GetOperator(ByVal Row As DataRow) As FilterOperator
		' created a function to get the value of the operator irrespective of its name - in case it changes to be different from "FilterOperator"
		If (Len(m_strOperatorColumnName) = 0) Then
			Return FilterOperator.OperatorNone
		ElseIf (Row.IsNull(m_strOperatorColumnName) = False) Then
			Return FENSALIXDataTypeConverter.Convert(Of FilterOperator)(Row(m_strOperatorColumnName))
		Else
			Return FilterOperator.OperatorNone
		End If
	End Function
	''' <summary>
	''' Returns Nothing when the row is Nothing, no column name is configured or the cell is null;
	''' otherwise the cell value is returned as a String.
	''' </summary>
	Protected Function GetOtherColumnName(ByVal Row As DataRow) As String
		' created a function to get the value of the other column irrespective of its name - in case it changes to be different from "ColumnName"
		If (Not Row Is Nothing) AndAlso (Len(m_strOtherColumnColumnName) > 0) AndAlso (Row.IsNull(m_strOtherColumnColumnName) = False) Then
			Return Row(m_strOtherColumnColumnName)
		Else
			Return Nothing
		End If
	End Function

End Class
