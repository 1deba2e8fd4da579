' Plugs the column pick field into a grid column as its cell editor. Initialise stores the
' available column list, and CreateEditControl hands it to every new editor. The cell value goes
' in through SetEditControlValue as a string and comes back out from the field's ColumnList. When
' rows are formatted, blank cells show the same "[All Columns]" placeholder the field uses,
' through FormatValue.
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Grid column editor that edits a column-list cell through a FENSALIXColumnPickField.
''' </summary>
Public Class FENSALIXGridColumnCustomEditorColumnPicker
	Inherits FENSALIXGridColumnCustomEditor

#Region "  Methods  "

	Public Sub Initialise(Grid As Janus.Windows.GridEX.GridEX, FieldColumnName As String, AvailableColumns As ICCCAvailableColumnList)
		' The base receives Nothing as its third argument, and the column list is kept in this
		' class's own field instead.
		MyBase.Initialise(Grid, FieldColumnName, Nothing)

		Me.m_AvailableColumns = AvailableColumns
	End Sub

	Public Overrides Function CreateEditControl(row As System.Data.DataRow, AvailableWidth As Integer) As Control
		Dim ctl As FENSALIXColumnPickField

		ctl = New FENSALIXColumnPickField
		ctl.AvailableColumns = Me.m_AvailableColumns

		Return ctl
	End Function

	Protected Overrides Sub SetEditControlValue(InitialValue As Object, ctl As Control, row As DataRow, ColumnName As String, PlaceCursorAtEnd As Boolean)
		Dim ecv As FENSALIXColumnPickField

		ecv = DirectCast(ctl, FENSALIXColumnPickField)
		ecv.ColumnList = FENSALIXDataTypeConverter.Convert(Of String)(InitialValue)
	End Sub

	Protected Overrides Function GetEditControlValue(ctl As Control, row As DataRow, fldType As Global.EvlaVan.TorbeRel.VallaDor.FENSALIXFieldType) As Object
		Return DirectCast(ctl, FENSALIXColumnPickField).ColumnList
	End Function

	Protected Overrides Sub OnGridFormattingRow(sender As Object, e As Janus.Windows.GridEX.RowLoadEventArgs)
		Dim row As DataRow
		Dim cell As Janus.Windows.GridEX.GridEXCell

		row = FENSALIXJanusGridExLibrary.FindDataRowForGridRow(e.Row)

		cell = e.Row.Cells(Me.ColumnName)
		If cell IsNot Nothing Then
			' Values the library judges blank go through FormatValue as Nothing, so they display
			' the placeholder.
			If FENSALIXBlankLibrary.IsBlank(cell.Value) Then
				cell.Text = FormatValue(Nothing, row)
			Else
				cell.Text = FormatValue(cell.Value, row)
			End If
		End If
	End Sub

	Public Overridable Function FormatValue(Value As Object, row As System.Data.DataRow) As String
		' Len of an empty string is 0, so both Nothing and "" give the placeholder. Any other
		' value is converted to its string form.
		If Value Is Nothing OrElse Len(Value) = 0 Then
			Return "[All Columns]"
		Else

			Return FENSALIXDataTypeConverter.Convert(Of String)(Value)
		End If
	End Function

#End Region

#Region "  Private fields  "

	Private m_AvailableColumns As ICCCAvailableColumnList

#End Region

End Class
