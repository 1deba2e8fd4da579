' Colour cells in a grid are shown as colour names and edited with a colour picker, and a panel
' lists a data view's user-editable conditional formatting rules in a Janus GridEX grid. Setting
' MyDataView builds a filtered, sorted DataView over the Formats table, attaches two colour
' editors and a column picker to the grid, then binds the grid. Each add, edit, delete or reorder
' raises EditedView. Clicking a rule's filter text opens a child settings form on a data view
' derived from that rule. When the parent form reports that child closed with the
' "ConditionalFormatting" token, the returned filter is imported into the selected rule, and the
' rule is created first if needed.
Imports EvlaVan.TorbeRel.VallaDor
Imports Janus.Windows.GridEX

''' <summary>
''' Grid column editor that stores colours as values convertible to and from an ARGB integer and
''' displays them as names.
''' </summary>
Public Class FENSALIXGridColumnCustomEditorColourPicker
	Inherits FENSALIXGridColumnCustomEditor
	''' <summary>
	''' A new picker is created on every call; the row and the available width are not used.
	''' </summary>
	Public Overrides Function CreateEditControl(row As DataRow, AvailableWidth As Integer) As System.Windows.Forms.Control
		Return New FENSALIXColourPicker
	End Function
	Protected Overrides Sub SetEditControlValue(InitialValue As Object, ctl As System.Windows.Forms.Control, row As DataRow, ColumnName As String, PlaceCursorAtEnd As Boolean)
		' The picker holds the colour as its ARGB integer; a value that does not convert to a
		' colour leaves the picker empty.
		Dim ClrToSet As Color? = FENSALIXDataTypeConverter.Convert(Of Color?)(InitialValue)
		If ClrToSet.HasValue Then
			DirectCast(ctl, FENSALIXColourPicker).Value = ClrToSet.Value.ToArgb
		Else
			DirectCast(ctl, FENSALIXColourPicker).Value = Nothing
		End If
	End Sub
	''' <summary>
	''' The ARGB integer is converted back to the bound column's data type, or to Integer when no
	''' row is given; an empty picker gives DBNull so the cell is cleared.
	''' </summary>
	Protected Overrides Function GetEditControlValue(ctl As System.Windows.Forms.Control, row As DataRow, fldType As FENSALIXFieldType) As Object
		Dim myCP As FENSALIXColourPicker = TryCast(ctl, FENSALIXColourPicker)
		Dim typ_Color As Type = GetType(Integer)
		If row IsNot Nothing Then
			typ_Color = row.Table.Columns(ColumnName).DataType
		End If
		If Not myCP.Value.HasValue Then
			Return DBNull.Value
		Else
			Return FENSALIXDataTypeConverter.Convert(myCP.Value.Value, typ_Color)
		End If
	End Function
	''' <summary>
	''' Replaces the cell text on every row load so that stored numbers are shown through
	''' FormatValue rather than as raw integers.
	''' </summary>
	Protected Overrides Sub OnGridFormattingRow(sender As Object, e As RowLoadEventArgs)
		'Override so that the display is CORRECT if zero
		Dim cur_row As DataRow = FENSALIXJanusGridExLibrary.FindDataRowForGridRow(e.Row)
		Dim cell As GridEXCell = e.Row.Cells(ColumnName)
		If cell IsNot Nothing Then
			' A blank value is passed as Nothing, so FormatValue returns an empty string instead
			' of formatting a number.
			If FENSALIXBlankLibrary.IsBlank(cell.Value) Then
				'Its blank, so dont format a number
				cell.Text = FormatValue(Nothing, cur_row)
			Else
				cell.Text = FormatValue(cell.Value, cur_row)
			End If
		End If
	End Sub
	''' <summary>
	''' A known colour returns its library name; otherwise "Custom:" is added to Color.Name, so
	''' FromArgb(255, 18, 52, 86) gives "Custom:ff123456". Nothing, unconvertible values and
	''' Color.Empty give "".
	''' </summary>
	Public Overridable Function FormatValue(Value As Object, row As DataRow) As String
		Dim ClrToSet As Color? = FENSALIXDataTypeConverter.Convert(Of Color?)(Value)
		If ClrToSet.HasValue AndAlso ClrToSet.Value <> Color.Empty Then
			Dim str_Color As String = FENSALIXColourLibrary.GetColourName(ClrToSet.Value)
			If Len(str_Color) = 0 Then
				Return "Custom:" & ClrToSet.Value.Name
			Else
				Return str_Color
			End If
		Else
			Return ""
		End If
	End Function
End Class

Partial Public Class FENSALIXDataViewSettings_ConditionalFormattingPanel
	Inherits CCCbaseUserControl


	''' <summary>
	''' Raised by every handler below that changes the rule list, so the owner can treat the view as
	''' modified.
	''' </summary>
	Public Shadows Event EditedView As EventHandler
	Protected Overridable Sub OnEditedView()
		RaiseEvent EditedView(Me, New EventArgs)
	End Sub
	Private m_DataView As FENSALIXDataViewDataSet
#Region "Properties"
	<System.ComponentModel.Browsable(False)> _
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public Property MyDataView() As FENSALIXDataViewDataSet
		Get
			Return m_DataView
		End Get
		Set(ByVal value As FENSALIXDataViewDataSet)
			' Each assignment re-runs the setup, which builds a new DataView and new editors and
			' adds them to ItemsToDispose.
			m_DataView = value
			SetupConditionalFormatting()
		End Set
	End Property

	Private Sub SetupConditionalFormatting()
		' Skipped in the designer and when no data view is set, so the grid stays unbound.
		If Not IsDesignTime AndAlso MyDataView IsNot Nothing Then

			Dim DV_ConditionalFormat As New DataView(MyDataView.Formats)

			With MyDataView.Formats
				' Only user-editable rules are listed, in ExpressionOrder order; the DataViewID
				' condition is appended below.
				DV_ConditionalFormat.RowFilter = .IsUserEditableColumn.ColumnName & " = True"
				DV_ConditionalFormat.Sort = .ExpressionOrderColumn.ColumnName
			End With
			'This also must filter on MyDataView - Since several views share the items
			DV_ConditionalFormat.RowFilter &= " AND [DataViewID]='" & MyDataView.GetMainDataViewRow.DataViewID.ToString & "'"

			'Setup the colour/Font Pickers
			Dim ColumnList As FENSALIXGridColumnCustomEditorColourPicker = FENSALIXObjectFactory.CreateObject(Of FENSALIXGridColumnCustomEditorColourPicker)(Me)
			' Each editor is tied to a grid column by its key; the two colour editors differ only
			' in the column they serve.
			ColumnList.Initialise(GridConditionalFormatting, "TextBackColour", Nothing)
			ItemsToDispose.Add(ColumnList)
			Dim ColumnListFont As FENSALIXGridColumnCustomEditorColourPicker = FENSALIXObjectFactory.CreateObject(Of FENSALIXGridColumnCustomEditorColourPicker)(Me)
			ColumnListFont.Initialise(GridConditionalFormatting, "TextFontColour", Nothing)
			ItemsToDispose.Add(ColumnListFont)


			Dim ColumnListOfColumns As FENSALIXGridColumnCustomEditorColumnPicker = FENSALIXObjectFactory.CreateObject(Of FENSALIXGridColumnCustomEditorColumnPicker)(Me)
			' The column picker receives the view's available column list as its choices.
			ColumnListOfColumns.Initialise(GridConditionalFormatting, "ColumnList", MyDataView.GetAvailableColumnList)
			ItemsToDispose.Add(ColumnListOfColumns)

			' Binding comes after the editors are registered, and the grid shows the filtered
			' DataView rather than the whole Formats table.
			GridConditionalFormatting.SetDataBinding(DV_ConditionalFormat, "")

		End If
	End Sub

#End Region
	Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
		MyBase.OnLoad(e)
		GridConditionalFormatting.Row = -3
	End Sub


	Private Sub btnRemoveConditionalFormat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveConditionalFormat.Click
		OnEditedView()
		' EditedView is raised before the delete, whether or not a row is current.
		GridConditionalFormatting.Delete()
	End Sub


	Private Sub btnRemoveAllConditionalFormat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveAllConditionalFormat.Click
		OnEditedView()
		' Deletes the first row repeatedly until the grid reports no records, so each Delete must
		' reduce RecordCount.
		While GridConditionalFormatting.RecordCount > 0
			GridConditionalFormatting.Row = 0
			GridConditionalFormatting.Delete()
		End While
	End Sub

	Private Sub ConditionalFormattingUpDown_UpDown(ByVal sender As Object, ByVal e As FENSALIXUpDown.FENSALIXUpDownEventArgs) Handles ConditionalFormattingUpDown.UpDown
		If GridConditionalFormatting.SelectedItems.Count > 0 Then

			' Selected rows are reordered through the ExpressionOrder column in the requested
			' direction; EditedView fires only when something was selected.
			FENSALIXJanusGridExLibrary.MoveOrderedSelectedRows(GridConditionalFormatting, "ExpressionOrder", e.Direction)

			OnEditedView()
		End If
	End Sub

#Region "Edit Conditional Formating"

	<System.ComponentModel.Browsable(False)> _
	Public ReadOnly Property SelectedConditionalFormattingRow() As FENSALIX_DataView_ConditionalFormattingExpressionRow
		Get
			' A negative Row means no record row is current, and the property then returns
			' Nothing.
			If GridConditionalFormatting.Row >= 0 Then
				Return CType(FENSALIXJanusGridExLibrary.FindDataRowForGridRow(GridConditionalFormatting.GetRow), FENSALIX_DataView_ConditionalFormattingExpressionRow)
			Else
				Return Nothing
			End If
		End Get
	End Property

	<System.ComponentModel.Browsable(False)> _
	Public ReadOnly Property SelectedConditionalFormattingRow(ByVal AddNewRowIfNotExists As Boolean) As FENSALIX_DataView_ConditionalFormattingExpressionRow
		Get

			' Row equal to RecordCount is the position just past the last record. Setting
			' TextIsBold and calling UpdateData commits a real row there, so a rule exists to
			' return.
			If AddNewRowIfNotExists AndAlso GridConditionalFormatting.Row = GridConditionalFormatting.RecordCount Then
				'Then Add a New Record
				GridConditionalFormatting.SetValue("TextIsBold", False)
				GridConditionalFormatting.UpdateData()
			End If
			' Calls the parameterless overload, which now finds the committed row.
			Return SelectedConditionalFormattingRow
		End Get
	End Property

	''' <summary>
	''' Fills in the new rule by hand in a fixed order: automatic defaults, then values linked from
	''' the data set, then custom defaults that need that data.
	''' </summary>
	Private Sub GridConditionalFormatting_AddingRecord(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles GridConditionalFormatting.AddingRecord
		OnEditedView()
		'As the Underlying element is a DataView and not a DataTable (grrr)
		'The JanusDeault handling does not work
		'We must do everything here (very much a pain)
		'Janus ONLY changes the first (of the sort) in the the stream!!!!!!!!!!!!!!
		Dim CurRow As FENSALIX_DataView_ConditionalFormattingExpressionRow = CType(FENSALIXJanusGridExLibrary.FindDataRowForGridRow(GridConditionalFormatting.GetRow), FENSALIX_DataView_ConditionalFormattingExpressionRow)

		If CurRow IsNot Nothing Then
			Dim CurTable As FENSALIX_DataView_ConditionalFormattingExpressionDataTable = CurRow.Table
			'Call the Table version that performs ALL the actions
			'(apart from the defaults that need the data)
			CurTable.AutoDefaultValues(CurRow)
			CurTable.SetLinkedColumnValuesFromDataSet(CurRow)

			CurTable.CustomDefaultValues(CurRow)

			' Without this the new row would fail the IsUserEditable filter on the bound DataView
			' and drop out of the grid.
			CurRow.IsUserEditable = True

		End If
	End Sub

	Private Sub GridConditionalFormatting_CellEdited(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridConditionalFormatting.CellEdited
		OnEditedView()
		' Each cell edit is committed straight away, so the underlying row is current for other
		' handlers.
		GridConditionalFormatting.UpdateData()
	End Sub

	''' <summary>
	''' The SampleText cell previews each rule by painting fixed text with the rule's back and font
	''' colours.
	''' </summary>
	Private Sub GridConditionalFormatting_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridConditionalFormatting.FormattingRow
		Dim cellBG As GridEXCell = e.Row.Cells("TextBackColour")
		Dim cellText As GridEXCell = e.Row.Cells("TextFontColour")
		Dim cellSample As GridEXCell = e.Row.Cells("SampleText")
		cellSample.Text = "Sample Text"

		Dim BGColor As Nullable(Of Color) = FENSALIXDataTypeConverter.Convert(Of Nullable(Of Color))(cellBG.Value)
		Dim TextColor As Nullable(Of Color) = FENSALIXDataTypeConverter.Convert(Of Nullable(Of Color))(cellText.Value)

		'Ensure that BG-color is never 'nothing'...
		If Not BGColor.HasValue Then BGColor = BrivaBexStandardAppearanceLibrary.ReadOnlyColourGridCell
		' Missing colours fall back to the standard read-only cell colours, so the sample always
		' gets both colours.
		If Not TextColor.HasValue Then TextColor = BrivaBexStandardAppearanceLibrary.ReadOnlyColourGridCellText

		If BGColor.HasValue Then
			' One format style is created on first need and shared by the back and fore colours.
			If cellSample.FormatStyle Is Nothing Then cellSample.FormatStyle = New GridEXFormatStyle
			cellSample.FormatStyle.BackColor = BGColor.Value
		End If
		If TextColor.HasValue Then
			If cellSample.FormatStyle Is Nothing Then cellSample.FormatStyle = New GridEXFormatStyle
			cellSample.FormatStyle.ForeColor = TextColor.Value
		End If
	End Sub

#Region "Edit Conditional Formatting Filter"
	Private Sub GridConditionalFormatting_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridConditionalFormatting.MouseClick
		' Passes the grid click on as this control's own MouseClick.
		OnMouseClick(e)
		If Not IsDesignTime Then
			Try
				'If the Click was in the FilterDisplayText - Then Show The Filter panel
				Dim ColName As String = ""
				Dim mh_Column As Janus.Windows.GridEX.GridEXColumn = GridConditionalFormatting.ColumnFromPoint()
				If mh_Column IsNot Nothing Then ColName = mh_Column.Key
				' Only a click inside a cell of the FilterDisplayText column opens the filter
				' editor, not a click on its header or other grid areas.
				If ColName = "FilterDisplayText" AndAlso GridConditionalFormatting.HitTest() = Janus.Windows.GridEX.GridArea.Cell Then
					EditConditionalFormattingFilter()
				End If
			Catch ex As NullReferenceException
			End Try
		End If
	End Sub

	''' <summary>
	''' Returns Nothing when no record row is current. Otherwise it returns the rule's saved filter,
	''' or a new view built from the report definition or the data source definition, with only the
	''' filter part included.
	''' </summary>
	Private Function GetDataViewForSelectedConditionalFormat() As FENSALIXDataViewDataSet
		'If no Filter Has been Selected - then Create a New DataView Based Off
		'the MyDataView passed in - Clone the definitions but not the headers
		Dim rowConditional As FENSALIX_DataView_ConditionalFormattingExpressionRow = SelectedConditionalFormattingRow

		Dim dsDataView As FENSALIXDataViewDataSet = Nothing

		'If it exists - then copy the Filter in from the FilterDataViewID
		'otherwise create a new Dataview based on the Datadefinitions
		If GridConditionalFormatting.Row >= 0 Then
			If rowConditional IsNot Nothing AndAlso rowConditional.FilterDataViewID.HasValue Then
				dsDataView = MyDataView.ExportFilter(rowConditional.FilterDataViewID.Value)
			Else
				'Otherwise Just Copy the Main DataView
				Dim dsReportDefinition As FENSALIXReportDataSet = MyDataView.GetReportDefinition
				If dsReportDefinition IsNot Nothing Then
					'Create a Report
					dsDataView = FENSALIXDataViewDataSet.CreateDataView(dsReportDefinition)
				Else
					dsDataView = FENSALIXDataViewDataSet.CreateDataView(MyDataView.GetDataSourceDefinition, Nothing)
				End If
				With dsDataView.GetMainDataViewRow
					'Dont copy these deeper params
					.IncludesColumns = False
					.IncludesConditionalFormatting = False
					.IncludesCriteria = False

					.IncludesFilter = True
					.IncludesSortOrder = False
				End With
			End If
		End If

		If dsDataView IsNot Nothing Then
			' Every filter item is made user-editable so the settings form can change it.
			For Each et_FilterItem As FENSALIX_DataView_FilterExpressionRow In dsDataView.Filters.SelectOrdered
				et_FilterItem.IsUserEditable = True
			Next
		End If

		Return dsDataView
	End Function


	Private Sub EditConditionalFormattingFilter()
		Dim dvFilter As FENSALIXDataViewDataSet = GetDataViewForSelectedConditionalFormat()
		If dvFilter IsNot Nothing Then
			Dim myChildForm As FENSALIXDataViewSettings = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataViewSettings)(Me)
			myChildForm.Initialise(dvFilter, "Filter for Conditional Formatting", True, False, False, False, False, False, False, Nothing, False, False, False)
			' Held WithEvents so that ChildFormClosed on this parent form reaches the handler
			' below.
			m_ParentForm = TryCast(FindForm, CCCbaseForm)
			FENSALIXCheck.CheckCondition(m_ParentForm IsNot Nothing, "Parent form must be a CCCbaseForm")
			' The token passed here is the one the close handler matches, which keeps this panel's
			' child forms apart from others opened by the same parent.
			m_ParentForm.OpenChildForm(myChildForm, "ConditionalFormatting", Nothing)
		End If
	End Sub

	Private WithEvents m_ParentForm As CCCbaseForm

	Private Sub m_ParentForm_ChildFormClosed(ByVal sender As Object, ByVal e As FENSALIXFormClosedEventArgs) Handles m_ParentForm.ChildFormClosed
		If e.FormOpeningToken = "ConditionalFormatting" Then
			Dim RepDataView As FENSALIXDataViewSettings = TryCast(sender, FENSALIXDataViewSettings)
			Dim RepReportChoice As FENSALIXBrowseDataTable = TryCast(sender, FENSALIXBrowseDataTable)
			' With True, a rule is created when the editor was opened from the not-yet-added
			' row and a filter is about to be imported, so the filter has a row to attach to.
			Dim rowConditional As FENSALIX_DataView_ConditionalFormattingExpressionRow
			' A settings form is imported only when closed with OK; a browse table choice is
			' imported whatever its result.
			If RepDataView IsNot Nothing AndAlso RepDataView.DialogResult = Windows.Forms.DialogResult.OK Then
				rowConditional = SelectedConditionalFormattingRow(True)
				MyDataView.Formats.ImportFilterForConditionalFormatRow(rowConditional, RepDataView.DataSet)
			ElseIf RepReportChoice IsNot Nothing Then
				rowConditional = SelectedConditionalFormattingRow(True)
				MyDataView.Formats.ImportFilterForConditionalFormatRow(rowConditional, RepReportChoice.FensalixWinDataGrid1.DataView)
			End If
		End If
	End Sub

#End Region

#End Region


End Class
